''' <summary>
''' Covers the start of the main MDI window: login through the window, the profile it fills, and
''' which menus stay available for each profile and for an outdated version. It also covers the exit
''' prompt. Each test opens its own window over a fresh data folder and closes it with Fechar in
''' Finally.
''' </summary>
Public Class InicioTests

    <Fact>
    Public Sub Login_valido_define_o_perfil_mostra_os_menus_e_abre_o_inicio()
        NovaPasta()
        Dim janela As MDIParent1 = AbrirJanela()
        Try
            ' A valid login shows no message and fills perfil with the level, name and user id.
            ' The menu appears, the login form is hidden rather than closed, frmInicio opens and
            ' the server status thread starts.
            Assert.Empty(Entrar(janela, "MEDICO", "MED123"))

            Assert.Equal("Medico", perfil.nivel)
            Assert.Equal("DR. CARLOS ALMEIDA", perfil.nome)
            Assert.Equal("501", perfil.idUsrSist)
            Assert.True(janela.MenuStrip.Visible)
            Assert.True(janela.MenuStrip.Items("fmAgenda").Enabled)
            Assert.False(janela.MdiChildren.OfType(Of frmLogin).Single().Visible)
            Dim inicio As frmInicio = janela.MdiChildren.OfType(Of frmInicio).Single()
            Assert.False(inicio.pnlDesatualizado.Visible)
            Assert.True(janela.MenuStrip.Items("fmAgenda").Available)
            Assert.True(janela._mThreadStatusServidor.IsAlive)

            janela.AlterarSenhaToolStripMenuItem.PerformClick()
            Assert.Contains(janela.MdiChildren, Function(f) TypeOf f Is frmAlterarSenha)
        Finally
            Fechar(janela)
        End Try
    End Sub

    <Theory>
    <InlineData("", "MED123", "Campo login obrigatório.")>
    <InlineData("MEDICO", "ERRADA", "Login ou senha inválido")>
    Public Sub Login_recusa_campo_vazio_e_senha_errada(ByVal login As String, ByVal senha As String, ByVal mensagem As String)
        NovaPasta()
        Dim janela As MDIParent1 = AbrirJanela()
        Try
            ' A refused login leaves perfil as Nothing and the menu hidden, and the login form
            ' stays among the MDI children.
            Assert.Equal({mensagem}, Entrar(janela, login, senha))

            Assert.Null(perfil)
            Assert.False(janela.MenuStrip.Visible)
            Assert.Contains(janela.MdiChildren, Function(f) TypeOf f Is frmLogin)
        Finally
            Fechar(janela)
        End Try
    End Sub

    <Fact>
    Public Sub Versao_desatualizada_mostra_o_download_e_deixa_apenas_Help_e_Sair()
        Dim dados As String = NovaPasta()
        ' Recording version 0.9.0 makes frmInicio show the download panel and hides every menu
        ' except Help and Sair. Confirming the exit prompt then hides the window.
        Gravar(dados, "infosistema.xml", "<PEPOFFLINE><INFOSISTEMA><VERSAO>0.9.0</VERSAO></INFOSISTEMA></PEPOFFLINE>")
        Dim janela As MDIParent1 = AbrirJanela()
        Try
            Entrar(janela, "MEDICO", "MED123")

            Assert.True(janela.MdiChildren.OfType(Of frmInicio).Single().pnlDesatualizado.Visible)
            Assert.False(janela.MenuStrip.Items("fmAgenda").Available)
            Assert.False(janela.MenuStrip.Items("fmIntegracao").Available)
            Assert.True(janela.MenuStrip.Items("fmHelp").Available)
            Assert.True(janela.MenuStrip.Items("fmSair").Available)

            Assert.Equal({"Deseja sair do Sistema?"}, Responder(Sub() janela.fmSair.PerformClick()))
            Assert.False(janela.Visible)
        Finally
            Fechar(janela)
        End Try
    End Sub

    <Fact>
    Public Sub Perfil_Integracao_deixa_apenas_Sair()
        NovaPasta()
        Dim janela As MDIParent1 = AbrirJanela()
        Try
            ' The INTEGRA profile runs an integration as soon as it logs in, which reports that
            ' nothing is pending. After that, only Sair stays available.
            Assert.Equal({"Não há arquivos para serem integrados"}, Entrar(janela, "INTEGRA", "INT123", 1))
            For Each item As String In {"fmAgenda", "fmIntegracao", "fmUsuario", "fmHelp"}
                Assert.False(janela.MenuStrip.Items(item).Available, item)
            Next
            Assert.True(janela.MenuStrip.Items("fmSair").Available)
        Finally
            Fechar(janela)
        End Try
    End Sub

End Class
