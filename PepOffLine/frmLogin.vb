Imports System.IO
Imports System.Text
Imports System.Xml
Imports System.Configuration

''' <summary>
''' Sign-in: LOGIN and SENHA are checked against /PEPOFFLINE/AUTENTICACAO in the encrypted
''' autenticacao.xml; the matching entry becomes Modulo.perfil.
''' </summary>
Public Class frmLogin

    ''' <summary>
    ''' Cancel only empties both fields and puts the cursor back on login; the form stays open and
    ''' no file is read.
    ''' </summary>
    Private Sub btnCancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        Try
            txtLogin.Text = ""
            txtSenha.Text = ""
            txtLogin.Focus()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Signs in by reading the whole authentication file on each click: both fields must be
    ''' non-blank, then the first AUTENTICACAO whose LOGIN and SENHA equal the typed text becomes
    ''' the profile, the menus are opened and this form is hidden.
    ''' </summary>
    Private Sub btnOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Try
            If txtLogin.Text.Trim.Equals("") Then
                txtLogin.Focus()
                ' Each check throws so that the Catch at the end shows the text; focus is set
                ' first, so when the box closes the cursor is already in the empty field.
                Throw New Exception("Campo login obrigatório.")
            End If
            If txtSenha.Text.Trim.Equals("") Then
                txtSenha.Focus()
                Throw New Exception("Campo senha obrigatório.")
            End If

            Dim xml As New XmlDocument
            Dim f As New BLL.Funcao
            Dim input As New StringBuilder
            ' The file is looked for under LocalAppData plus the pathXML setting; if reading or
            ' decrypting throws, its message is shown and nobody is signed in.
            input.Append(File.ReadAllText(Environment.GetEnvironmentVariable("LocalAppData") & ConfigurationManager.AppSettings("pathXML") & "\autenticacao.xml"))
            xml.LoadXml(f.DecryptXML(input, ConfigurationManager.AppSettings("chave")))

            Dim x As XmlNode = Nothing
            For Each no As XmlNode In xml.SelectNodes("/PEPOFFLINE/AUTENTICACAO")
                ' The fields are compared untrimmed, so " MEDICO" does not match an entry
                ' "MEDICO"; when two entries hold the same pair, the earlier one wins because of
                ' Exit For.
                If no("LOGIN").InnerText = txtLogin.Text AndAlso no("SENHA").InnerText = txtSenha.Text Then
                    x = no
                    Exit For
                End If
            Next

            If IsNothing(x) Then
                ' A failed match clears only the password, leaving the login for another try.
                txtSenha.Text = ""
                txtSenha.Focus()
                Throw New Exception("Login ou senha inválido")
            End If

            ' The matched entry must hold all six children; the profile is set here, before the
            ' menus change and before the Load call below.
            perfil = New BLL.Perfil(x("NOME").InnerText, x("DESCR_ESPEC_PRINCIPAL").InnerText, x("NIVEL").InnerText, _
                                    x("ID_EMPRESA_SIST").InnerText, x("ID_USR_SIST").InnerText, x("ID_PESSOA").InnerText)

            Dim mdi As MDIParent1 = CType(Me.MdiParent, MDIParent1)
            ' The five menus are shown and enabled only here, after a match; each name must be the
            ' key of an item in the main window's MenuStrip.
            For Each item As String In New String() {"fmAgenda", "fmIntegracao", "fmUsuario", "fmHelp", "fmSair"}
                mdi.MenuStrip.Items.Item(item).Visible = True
                mdi.MenuStrip.Items.Item(item).Enabled = True
            Next
            mdi.MenuStrip.Visible = True

            ' frmInicio is opened maximized in the main window before Load runs again.
            FormOpen(True, frmInicio, mdi, FormWindowState.Maximized)

            ' Load runs again with the profile set, so it now starts the server-status thread.
            mdi.primeiraVez = "0"
            mdi.MDIParent1_Load(mdi, EventArgs.Empty)
            ' Hidden, not closed: it stays an MDI child, which Sair and Visualizar Agenda count.
            Me.Hide()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub txtLogin_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLogin.KeyPress
        Try
            If e.KeyChar = ControlChars.Cr Then
                txtSenha.Focus()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Enter in the password field submits the form; btnOk_Click reads neither argument, so Nothing
    ''' is passed for both.
    ''' </summary>
    Private Sub txtSenha_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSenha.KeyPress
        Try
            If e.KeyChar = ControlChars.Cr Then
                btnOk_Click(Nothing, Nothing)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' A light yellow background marks the field that has focus; the Leave handlers put white back.
    ''' </summary>
    Private Sub txtLogin_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLogin.Enter
        txtLogin.BackColor = Color.LightYellow
    End Sub

    Private Sub txtLogin_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLogin.Leave
        txtLogin.BackColor = Color.White
    End Sub

    Private Sub txtSenha_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSenha.Enter
        txtSenha.BackColor = Color.LightYellow
    End Sub

    Private Sub txtSenha_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSenha.Leave
        txtSenha.BackColor = Color.White
    End Sub

    Private Sub frmLogin_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtLogin.Focus()
    End Sub

End Class
