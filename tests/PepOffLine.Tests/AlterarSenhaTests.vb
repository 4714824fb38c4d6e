''' <summary>
''' Checks frmAlterarSenha on a fresh copy of the sample data. Alterar types the login, the current
''' password and the new one, clicks OK and returns every message box text, while Senha reads the
''' stored password of the MEDICO entry from the decrypted autenticacao.xml. A successful change
''' must make sign-in refuse the old password and accept the new one at level "Medico". A wrong
''' current password, or a new one equal to it, must give only its own message and leave MED123
''' stored.
''' </summary>
Public Class AlterarSenhaTests

    Private Function Alterar(ByVal login As String, ByVal atual As String, ByVal nova As String) As List(Of String)
        Dim frm As New frmAlterarSenha
        Try
            frm.Show()
            frm.txtAltLogin.Text = login
            frm.txtAltSenhaAtual.Text = atual
            frm.txtAltSenhaNova.Text = nova
            Return Responder(Sub() frm.btnAltOk.PerformClick())
        Finally
            frm.Dispose()
        End Try
    End Function

    Private Function Senha(ByVal dados As String) As String
        Return Ler(dados, "autenticacao.xml").SelectSingleNode("/PEPOFFLINE/AUTENTICACAO[LOGIN='MEDICO']/SENHA").InnerText
    End Function

    <Fact>
    Public Sub Alterar_Senha_grava_a_nova_senha_que_passa_a_valer_no_login()
        Dim dados As String = NovaPasta()

        Assert.Equal({"Sua senha foi alterada com sucesso, ela será válida para os próximos acessos"}, Alterar("MEDICO", "MED123", "NOVA12"))
        Assert.Equal("NOVA12", Senha(dados))

        Dim janela As MDIParent1 = AbrirJanela()
        Try
            Assert.Equal({"Login ou senha inválido"}, Entrar(janela, "MEDICO", "MED123"))
            Assert.Empty(Entrar(janela, "MEDICO", "NOVA12"))
            Assert.Equal("Medico", perfil.nivel)
        Finally
            Fechar(janela)
        End Try
    End Sub

    <Theory>
    <InlineData("ERRADA", "NOVA12", "Login ou senha atual inválido")>
    <InlineData("MED123", "MED123", "A nova senha deve ser diferente da senha atual")>
    Public Sub Alterar_Senha_recusa_senha_atual_errada_e_nova_igual_a_atual(ByVal atual As String, ByVal nova As String, ByVal mensagem As String)
        Dim dados As String = NovaPasta()

        Assert.Equal({mensagem}, Alterar("MEDICO", atual, nova))
        Assert.Equal("MED123", Senha(dados))
    End Sub

End Class
