''' <summary>
''' About box. On load it shows "Versão " followed by BLL.Versao.getVersion in lbVersao, and
''' clicking picFechar closes the form. Both handlers show any exception's message in an error box
''' instead of propagating it.
''' </summary>
Public Class frmAbout

    Private Sub frmAbout_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            lbVersao.Text = "Versão " & BLL.Versao.getVersion
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub picFechar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picFechar.Click
        Try
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

End Class
