''' <summary>
''' Lets the user pick an XML file, then reads it, decrypts its text with BLL.Funcao.DecryptXML
''' using the "chave" app setting as key, and shows the result in TextBox2. Decrypting depends on
''' the path that the picking step leaves in TextBox1. Errors from reading or decrypting appear in a
''' message box rather than propagating.
''' </summary>
Public Class frmLerXML

    Private Sub btnCarregarXML_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCarregarXML.Click
        Dim OpenFileDialog As New OpenFileDialog
        OpenFileDialog.Title = "Abrir Como"
        OpenFileDialog.FileName = "Nome Arquivo"
        OpenFileDialog.Filter = "Arquivo Xml (*.xml)|*.xml"
        Dim strArquivo As String
        ' The dialog result is not checked: on cancel, FileName keeps the preset "Nome Arquivo",
        ' which has no ".xml", so TextBox1 is left unchanged.
        OpenFileDialog.ShowDialog()
        strArquivo = OpenFileDialog.FileName
        ' This is a case-insensitive substring test, so "Dados.XML" passes, and so does
        ' "a.xml.bak".
        If strArquivo.IndexOf(".xml", StringComparison.OrdinalIgnoreCase) <> -1 Then
            Me.TextBox1.Text = strArquivo
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Try
            Dim sbXmlOriginal As New Text.StringBuilder
            ' TextBox1 holds the path chosen with btnCarregarXML; with none chosen yet, or a file
            ' that does not decrypt with the key, the error is shown.
            sbXmlOriginal.Append(System.IO.File.ReadAllText(Me.TextBox1.Text))

            Dim oFuncao As New BLL.Funcao
            Dim sbXmlDescriptografado As New Text.StringBuilder
            sbXmlDescriptografado.Append(oFuncao.DecryptXML(sbXmlOriginal, System.Configuration.ConfigurationManager.AppSettings("chave")))
            Me.TextBox2.Text = sbXmlDescriptografado.ToString
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Try
            ' Any error raised while the form closes is shown in the same alert.
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

End Class
