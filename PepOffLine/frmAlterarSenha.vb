Imports System.Windows.Forms.MessageBox
Imports BLL.Funcao
Imports System.IO
Imports System.Text
Imports System.Xml
Imports System.Configuration


''' <summary>
''' Form for changing a stored password: it checks the three fields, updates the matching record in
''' the encrypted authentication file and reports the outcome in message boxes.
''' </summary>
Public Class frmAlterarSenha

    ''' <summary>
    ''' Cancel empties all three fields and puts focus back on login; it does not touch the
    ''' authentication file.
    ''' </summary>
    Private Sub btnAltCancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAltCancelar.Click
        Try
            txtAltLogin.Text = ""
            txtAltSenhaAtual.Text = ""
            txtAltSenhaNova.Text = ""
            txtAltLogin.Focus()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Each check throws straight into this method's own Catch, which shows the message. The checks
    ''' run in order login, current password, new password, so only the first blank field gets focus
    ''' and a message. Trim is used only for the blank test; AlterarSenha compares the untrimmed
    ''' text.
    ''' </summary>
    Private Sub btnAltOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAltOk.Click
        Try

            If txtAltLogin.Text.Trim.Equals("") Then
                txtAltLogin.Focus()
                Throw New Exception("Campo login obrigatório.")
            End If
            If txtAltSenhaAtual.Text.Trim.Equals("") Then
                txtAltSenhaAtual.Focus()
                Throw New Exception("Campo senha atual obrigatório.")
            End If
            If txtAltSenhaNova.Text.Trim.Equals("") Then
                txtAltSenhaNova.Focus()
                Throw New Exception("Campo nova senha obrigatório.")
            End If

            ' If AlterarSenha throws, the lines below are skipped: the fields keep their contents
            ' and only the error message appears.
            AlterarSenha()

            txtAltLogin.Text = ""
            txtAltSenhaAtual.Text = ""
            txtAltSenhaNova.Text = ""
            txtAltLogin.Focus()

            MessageBox.Show("Sua senha foi alterada com sucesso, ela será válida para os próximos acessos", "ALERTA", MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the file from the LocalAppData folder plus the configured pathXML and decrypts it with
    ''' the configured key through BLL.Funcao. It changes the password of the matching record, then
    ''' encrypts the whole document again and overwrites the file. It signals failure only by
    ''' throwing.
    ''' </summary>
    Private Sub AlterarSenha()
        Dim xml As New System.Xml.XmlDocument
        Dim f As New BLL.Funcao
        Dim input As StringBuilder
        input = New StringBuilder()
        input.Append(File.ReadAllText(Environment.GetEnvironmentVariable("LocalAppData") & _
                                   ConfigurationManager.AppSettings("pathXML") & "\autenticacao.xml"))

        Dim resultado As StringBuilder
        resultado = New StringBuilder()
        resultado.Append(f.DecryptXML(input, ConfigurationManager.AppSettings("chave")))
        xml.LoadXml(resultado.ToString())

        Dim x As XmlNode = Nothing
        ' Only AUTENTICACAO elements directly under the PEPOFFLINE root are searched, and records
        ' lacking a LOGIN or SENHA child are skipped. Login and password must both equal the raw
        ' text box values. The first match wins, so if a login appears twice only the earlier
        ' record is changed.
        For Each no As XmlNode In xml.SelectNodes("/PEPOFFLINE/AUTENTICACAO")
            If no("LOGIN") IsNot Nothing AndAlso no("SENHA") IsNot Nothing AndAlso _
               no("LOGIN").InnerText = txtAltLogin.Text AndAlso no("SENHA").InnerText = txtAltSenhaAtual.Text Then
                x = no
                Exit For
            End If
        Next

        ' A missing login and a wrong current password give the same message.
        If IsNothing(x) Then
            Throw New Exception("Login ou senha atual inválido")
        End If

        ' x was chosen because its SENHA equals the current-password field, so this compares new
        ' with current: current "abc" and new "abc" are rejected.
        If x("SENHA").InnerText = txtAltSenhaNova.Text Then
            Throw New Exception("A nova senha deve ser diferente da senha atual")
        End If

        ' Only this node's SENHA changes. The whole document, including the other records, is
        ' written back through OuterXml.
        x("SENHA").InnerText = txtAltSenhaNova.Text

        input = New StringBuilder()
        input.Append(xml.OuterXml)

        resultado = New StringBuilder()
        resultado.Append(f.EncryptXML(input, ConfigurationManager.AppSettings("chave")))

        ' The file is opened only after encryption has finished, so an exception in EncryptXML
        ' leaves the old file as it was. File.CreateText truncates an existing file, so the
        ' encrypted text replaces all previous content.
        Dim sw As StreamWriter = File.CreateText(Environment.GetEnvironmentVariable("LocalAppData") &
                                          ConfigurationManager.AppSettings("pathXML") & "/autenticacao.xml")

        sw.Write(resultado.ToString())
        sw.Flush()
        sw.Close()

    End Sub
    ''' <summary>
    ''' Enter moves through the fields in order: login, then current password, then new password.
    ''' </summary>
    Private Sub txtAltLogin_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAltLogin.KeyPress
        Try
            If e.KeyChar = ControlChars.Cr Then
                txtAltSenhaAtual.Focus()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub txtAltSenhaAtual_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAltSenhaAtual.KeyPress
        Try
            If e.KeyChar = ControlChars.Cr Then
                txtAltSenhaNova.Focus()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Enter in the last field submits by calling the OK handler directly. Passing Nothing works
    ''' because that handler never reads sender or e.
    ''' </summary>
    Private Sub txtAltSenhaNova_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAltSenhaNova.KeyPress
        Try
            If e.KeyChar = ControlChars.Cr Then
                btnAltOk_Click(Nothing, Nothing)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Each field turns light yellow while it has focus and white again on Leave; the six Enter and
    ''' Leave handlers form three such pairs.
    ''' </summary>
    Private Sub txtAltLogin_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAltLogin.Enter
        Try
            txtAltLogin.BackColor = Color.LightYellow
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub txtAltLogin_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAltLogin.Leave
        Try
            txtAltLogin.BackColor = Color.White
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub txtAltSenhaAtual_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAltSenhaAtual.Enter
        Try
            txtAltSenhaAtual.BackColor = Color.LightYellow
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub txtAltSenhaAtual_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAltSenhaAtual.Leave
        Try
            txtAltSenhaAtual.BackColor = Color.White
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub txtAltSenhaNova_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAltSenhaNova.Enter
        Try
            txtAltSenhaNova.BackColor = Color.LightYellow
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub txtAltSenhaNova_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAltSenhaNova.Leave
        Try
            txtAltSenhaNova.BackColor = Color.White
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Puts the cursor in the login field first, matching the order the validation follows.
    ''' </summary>
    Private Sub frmAlterarSenha_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            txtAltLogin.Focus()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Closing the form discards anything typed; the file is written only by AlterarSenha.
    ''' </summary>
    Private Sub picFechar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picFechar.Click
        Try
            Me.Close()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


End Class
