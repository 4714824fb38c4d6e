''' <summary>
''' Exercises sending pending diagnoses and summaries to the PEP-Online web service, started from
''' the menu, at login, on exit and when the connection returns. Pendentes writes both pending
''' files, and JanelaConectada, AbrirJanela and Fechar handle the window. The service address is
''' read from the settings key in Servico; the tests that replace it always put it back in Finally.
''' After each run the tests count what is left in the files: sent entries are removed and failed
''' ones stay.
''' </summary>
Public Class IntegracaoTests

    ''' <summary>
    ''' Settings key for the web service address; changing it at run time is how the tests cut the
    ''' connection and restore it.
    ''' </summary>
    Private Const Servico As String = "PepOffLine_WsPepOffline_Service"

    ''' <summary>
    ''' One pending diagnosis that uses the agenda id as its ID too. The other fields are fixed,
    ''' with CID J02, provider 101 and user 501.
    ''' </summary>
    Private Function Diagnostico(ByVal idAgenda As String, ByVal idPessoa As String) As String
        Return "<DIAGNOSTICO><ID>" & idAgenda & "</ID><ID_AGENDA>" & idAgenda & "</ID_AGENDA><ID_PESSOA>" & idPessoa & "</ID_PESSOA><DESCRICAO>FARINGITE</DESCRICAO><CIDPRINCIPAL>J02</CIDPRINCIPAL><CIDSECUNDARIO></CIDSECUNDARIO><CIDPRINCIPALDESC>FARINGITE AGUDA</CIDPRINCIPALDESC><CIDSECUNDARIODESC></CIDSECUNDARIODESC><DATA_INI_PRONTU>15/12/2026 08:40:00</DATA_INI_PRONTU><DATA_FIM_PRONTU>15/12/2026 08:40:00</DATA_FIM_PRONTU><ID_DIAG_CID_PRINC>2</ID_DIAG_CID_PRINC><ID_DIAG_CID_SEC></ID_DIAG_CID_SEC><ID_INSTAL>1</ID_INSTAL><ID_PRESTADOR>101</ID_PRESTADOR><ID_EMPRESA_SIST>1</ID_EMPRESA_SIST><ID_USR_SIST>501</ID_USR_SIST></DIAGNOSTICO>"
    End Function

    Private Function Resumo(ByVal idAgenda As String, ByVal idPessoa As String, ByVal nome As String) As String
        Return "<RESUMOCONSULTA><ID_AGENDA>" & idAgenda & "</ID_AGENDA><RESUMO>Tosse seca</RESUMO><ID_EMPRESA_SIST>1</ID_EMPRESA_SIST><ID_USR_SIST>501</ID_USR_SIST><DT_HORA_RESP>15/12/2026 08:35:00</DT_HORA_RESP><ID_PESSOA>" & idPessoa & "</ID_PESSOA><NOME_PAC>" & nome & "</NOME_PAC></RESUMOCONSULTA>"
    End Function

    Private Sub Pendentes(ByVal dados As String, ByVal diagnosticos As String, ByVal resumos As String)
        Gravar(dados, "diagnostico.xml", "<PEPOFFLINE>" & diagnosticos & "</PEPOFFLINE>")
        Gravar(dados, "resumoconsulta.xml", "<PEPOFFLINE>" & resumos & "</PEPOFFLINE>")
    End Sub

    ''' <summary>
    ''' Number of entries under the root element, 0 once a run has emptied the file.
    ''' </summary>
    Private Function Contar(ByVal dados As String, ByVal arquivo As String) As Integer
        Return Ler(dados, arquivo).DocumentElement.ChildNodes.Count
    End Function

    ''' <summary>
    ''' The first message is the confirmation question and the second is the outcome, which is why
    ''' the tests read index 1.
    ''' </summary>
    Private Function IntegrarPeloMenu(ByVal janela As MDIParent1) As List(Of String)
        Return Responder(Sub() janela.IntegrarComPEPOnlineToolStripMenuItem.PerformClick(), 2)
    End Function

    <Fact>
    Public Sub Integrar_envia_prontuario_diagnostico_e_resumo_e_registra_o_historico()
        Dim dados As String = NovaPasta()
        Entrar("Medico")
        Pendentes(dados, Diagnostico("1002", "9002"), Resumo("1002", "9002", "MARIA OLIVEIRA"))
        Dim janela As MDIParent1 = JanelaConectada()
        Try
            ' A successful send empties both files and adds the consultation to the local history
            ' with executor 101, the provider of the diagnosis.
            Assert.Equal({"Deseja integrar com o PEP-Online?", "Integração realizada com sucesso, 1 registro cadastrado."}, IntegrarPeloMenu(janela))
        Finally
            Fechar(janela)
        End Try
        Assert.Equal(0, Contar(dados, "diagnostico.xml"))
        Assert.Equal(0, Contar(dados, "resumoconsulta.xml"))
        Dim historico As XmlDocument = Ler(dados, "anamnese.xml")
        Assert.Equal("101", historico.SelectSingleNode("/PEPOFFLINE/ANAMNESE/HISTCONSULTA[ID_PESSOA=9002]/ID_EXEC").InnerText)
        Assert.Equal("101", historico.SelectSingleNode("/PEPOFFLINE/ANAMNESE/HISTPRODMES[ID_PESSOA=9002]/ID_EXEC").InnerText)

        Dim ficha As New frmAnamnese With {.idPessoa = "9002", .paciente = "MARIA OLIVEIRA"}
        Try
            ' Opening the record for that patient shows no message and lists this one consultation
            ' only.
            Assert.Empty(Responder(Sub() ficha.Show()))
            Assert.Equal("15/12/2026 08:40", ficha.dgvHistCons.Rows.Cast(Of DataGridViewRow).Single().Cells(1).Value)
            Assert.Equal("J02 - FARINGITE AGUDA", ficha.dgvHistCons.Rows(0).Cells(2).Value)
            ComDialogo(Of frmTodasConsultas)(Sub() ClicarCelula(ficha.dgvHistCons, 5, 0),
                                             Sub(relatorio) Assert.Contains("J02", relatorio.RichTextBox1.Text))
            ComDialogo(Of frmTodasConsultas)(Sub() ficha.btnTodasConsultas.PerformClick(),
                                             Sub(relatorio) Assert.Contains("Tosse seca", relatorio.RichTextBox1.Text))
        Finally
            ficha.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub Paciente_desconhecido_fica_nos_arquivos_e_e_citado_na_mensagem()
        Dim dados As String = NovaPasta()
        Entrar("Medico")
        ' Patient 9003 is unknown to the service, so nothing is sent and the message ends with the
        ' patient's name. Both entries stay in the files for a later try.
        Pendentes(dados, Diagnostico("1003", "9003"), Resumo("1003", "9003", "PEDRO SANTOS"))
        Dim janela As MDIParent1 = JanelaConectada()
        Try
            Dim mensagens As List(Of String) = IntegrarPeloMenu(janela)
            Assert.StartsWith("Nenhum registro foi incluído no PEP-Online.", mensagens(1))
            Assert.EndsWith("Os pacientes abaixo não estão cadastrados no PEP." & vbCrLf & "Favor providenciar o cadastramento e tente novamente mais tarde." & vbCrLf & "PEDRO SANTOS", mensagens(1))
        Finally
            Fechar(janela)
        End Try
        Assert.Equal(1, Contar(dados, "diagnostico.xml"))
        Assert.Equal(1, Contar(dados, "resumoconsulta.xml"))
    End Sub

    <Fact>
    Public Sub Diagnostico_sem_resumo_e_enviado_sem_interromper_os_seguintes()
        Dim dados As String = NovaPasta()
        Entrar("Medico")
        ' Agenda 1002 has no summary, yet the loop carries on to the next diagnosis. Both leave
        ' the file, and the message counts one record.
        Pendentes(dados, Diagnostico("1002", "9002") & Diagnostico("1001", "9001"), Resumo("1001", "9001", "JOSE DA SILVA"))
        Dim janela As MDIParent1 = JanelaConectada()
        Try
            Assert.Equal("Integração realizada com sucesso, 1 registro cadastrado.", IntegrarPeloMenu(janela)(1))
        Finally
            Fechar(janela)
        End Try
        Assert.Equal(0, Contar(dados, "diagnostico.xml"))
        Assert.Equal(0, Contar(dados, "resumoconsulta.xml"))
    End Sub

    <Fact>
    Public Sub Envio_retomado_manda_so_o_resumo_ao_prontuario_ja_criado_e_guarda_o_que_falhou()
        Dim dados As String = NovaPasta()
        Entrar("Medico")
        ' As a run whose summary was refused leaves it: the diagnosis back in the file, with the
        ' record it was sent to. The stand-in does not know record 1, so the summary fails again.
        Pendentes(dados, Diagnostico("1001", "9001").Replace("</DIAGNOSTICO>", "<ID_PRONTU_PAC>1</ID_PRONTU_PAC><DIAG_ENVIADO>S</DIAG_ENVIADO></DIAGNOSTICO>"), Resumo("1001", "9001", "JOSE DA SILVA"))
        Dim janela As MDIParent1 = JanelaConectada()
        Try
            Assert.Equal("Erro ao incluir resumo", IntegrarPeloMenu(janela)(1))
        Finally
            Fechar(janela)
        End Try
        ' The failed run keeps the record id and the sent mark on the diagnosis, so a later try
        ' can send only the summary. The summary itself stays pending too.
        Dim pendente As XmlNode = Ler(dados, "diagnostico.xml").SelectSingleNode("/PEPOFFLINE/DIAGNOSTICO[ID_AGENDA=1001]")
        Assert.Equal("1", pendente("ID_PRONTU_PAC").InnerText)
        Assert.Equal("S", pendente("DIAG_ENVIADO").InnerText)
        Assert.Equal(1, Contar(dados, "resumoconsulta.xml"))
    End Sub

    <Theory>
    <InlineData("", "", "Não há informações para serem importadas para o PEP-Online")>
    <InlineData("", "<PEPOFFLINE />", "Nenhum diagnóstico cadastrado")>
    <InlineData("<PEPOFFLINE />", "", "Nenhuma anamnese cadastrada")>
    <InlineData("<PEPOFFLINE />", "<PEPOFFLINE />", "Não há informações para serem importadas para o PEP-Online")>
    Public Sub Integrar_recusa_arquivos_ausentes_ou_vazios(ByVal diagnosticos As String, ByVal resumos As String, ByVal mensagem As String)
        Dim dados As String = NovaPasta()
        Entrar("Medico")
        If diagnosticos <> "" Then Gravar(dados, "diagnostico.xml", diagnosticos)
        If resumos <> "" Then Gravar(dados, "resumoconsulta.xml", resumos)
        Dim janela As MDIParent1 = JanelaConectada()
        Try
            Assert.Equal(mensagem, IntegrarPeloMenu(janela)(1))
        Finally
            Fechar(janela)
        End Try
    End Sub

    <Fact>
    Public Sub Resumo_vazio_interrompe_antes_do_envio()
        Dim dados As String = NovaPasta()
        Entrar("Medico")
        ' An empty string still writes a summary file, with an empty root. The run stops before
        ' sending anything and the diagnosis stays in its file.
        Pendentes(dados, Diagnostico("1002", "9002"), "")
        Dim janela As MDIParent1 = JanelaConectada()
        Try
            Assert.Equal("Nenhuma anamnese foi cadastrada", IntegrarPeloMenu(janela)(1))
        Finally
            Fechar(janela)
        End Try
        Assert.Equal(1, Contar(dados, "diagnostico.xml"))
    End Sub

    <Fact>
    Public Sub Inicio_envia_sozinho_o_que_esta_pendente()
        Dim dados As String = NovaPasta()
        ' The first diagnosis has no summary: it goes up alone, and the next one still follows.
        Pendentes(dados, Diagnostico("1001", "9001") & Diagnostico("1002", "9002"), Resumo("1002", "9002", "MARIA OLIVEIRA"))
        Dim janela As MDIParent1 = AbrirJanela()
        Try
            ' Logging in with pending files sends them without asking. Afterwards the history
            ' holds one consultation for person 9002.
            Assert.Equal({"Integração realizada com sucesso, 1 registro cadastrado."}, Entrar(janela, "MEDICO", "MED123", 1))
        Finally
            Fechar(janela)
        End Try
        Assert.Equal(0, Contar(dados, "diagnostico.xml"))
        Assert.Equal(1, Ler(dados, "anamnese.xml").SelectNodes("/PEPOFFLINE/ANAMNESE/HISTCONSULTA[ID_PESSOA=9002]").Count)
    End Sub

    <Fact>
    Public Sub Inicio_devolve_os_menus_quando_o_envio_falha()
        Dim dados As String = NovaPasta()
        Pendentes(dados, Diagnostico("1002", "9002"), "")
        Dim janela As MDIParent1 = AbrirJanela()
        Try
            ' When that automatic send fails, the menu is enabled again and frmInicio leaves its
            ' syncing state. The enabled menu is awaited with Esperar rather than checked at once.
            Assert.Equal({"Nenhuma anamnese foi cadastrada"}, Entrar(janela, "MEDICO", "MED123", 1))
            Assert.True(Esperar(Function() janela.MenuStrip.Items("fmAgenda").Enabled))
            Assert.False(janela.MdiChildren.OfType(Of frmInicio).Single().isSincronizando)
        Finally
            Fechar(janela)
        End Try
    End Sub

    <Fact>
    Public Sub Integracao_espera_a_conexao_para_enviar()
        Dim dados As String = NovaPasta()
        Pendentes(dados, Diagnostico("1002", "9002"), Resumo("1002", "9002", "MARIA OLIVEIRA"))
        Dim endereco As String = Global.PepOffLine.My.MySettings.Default(Servico)
        Global.PepOffLine.My.MySettings.Default(Servico) = "http://localhost:9/WsPepOffline/Service.asmx"
        Dim janela As MDIParent1 = AbrirJanela()
        Try
            ' With the address out of reach, the INTEGRA login sends nothing and shows no message,
            ' and the diagnosis stays. Restoring the address is enough for the pending entries to
            ' be sent, with the usual message.
            Dim mensagens As List(Of String) = Entrar(janela, "INTEGRA", "INT123")
            Assert.Empty(mensagens)
            Assert.Equal(1, Contar(dados, "diagnostico.xml"))

            mensagens = Responder(Sub() Global.PepOffLine.My.MySettings.Default(Servico) = endereco, 1)
            Assert.Equal({"Integração realizada com sucesso, 1 registro cadastrado."}, mensagens)
        Finally
            Global.PepOffLine.My.MySettings.Default(Servico) = endereco
            Fechar(janela)
        End Try
        Assert.Equal(0, Contar(dados, "diagnostico.xml"))
        ' This run leaves no history entry for person 9002, unlike the send from the menu.
        Assert.Equal(0, Ler(dados, "anamnese.xml").SelectNodes("/PEPOFFLINE/ANAMNESE/HISTCONSULTA[ID_PESSOA=9002]").Count)
    End Sub

    <Fact>
    Public Sub Sair_com_pendencias_envia_e_depois_fecha()
        Dim dados As String = NovaPasta()
        Entrar("Medico")
        Pendentes(dados, Diagnostico("1002", "9002"), Resumo("1002", "9002", "MARIA OLIVEIRA"))
        Dim janela As MDIParent1 = JanelaConectada()
        Try
            ' Other child forms are open when exit is chosen. The confirmation comes first and the
            ' send second, and the window is awaited until it is no longer visible.
            janela.NewToolStripMenuItem.PerformClick()
            janela.AlterarSenhaToolStripMenuItem.PerformClick()
            Assert.Equal({"Deseja sair do Sistema?", "Integração realizada com sucesso, 1 registro cadastrado."}, Responder(Sub() janela.fmSair.PerformClick(), 2))
            Assert.True(Esperar(Function() Not janela.Visible))
        Finally
            Fechar(janela)
        End Try
        Assert.Equal(0, Contar(dados, "diagnostico.xml"))
    End Sub

    <Fact>
    Public Sub Status_do_servidor_acompanha_o_stand_in()
        NovaPasta()
        Entrar("Medico")
        Dim endereco As String = Global.PepOffLine.My.MySettings.Default(Servico)
        Dim janela As MDIParent1 = JanelaConectada()
        Try
            ' While connected, the status label reads Conectado followed by a dash. After the
            ' address is switched, lbStatusServ turning 0 marks the loss. The label then reads
            ' Desconectado, and the integration menu refuses straight away.
            Assert.Equal("Cooperativa Exemplo - Status do Servidor: Conectado - ", janela.ToolStripStatusLabel.Text)
            Assert.Equal({"WebService está trabalhando normalmente no momento"}, Responder(Sub() janela.VerificarWebServiceToolStripMenuItem.PerformClick()))

            Global.PepOffLine.My.MySettings.Default(Servico) = "http://localhost:9/WsPepOffline/Service.asmx"
            Assert.True(Esperar(Function() janela.lbStatusServ.Text = "0"))
            Assert.Equal("Cooperativa Exemplo - Status do Servidor: Desconectado", janela.ToolStripStatusLabel.Text)
            Assert.Equal({"Sem conexão no momento, aguarde o retorno de sua conexão"}, Responder(Sub() janela.IntegrarComPEPOnlineToolStripMenuItem.PerformClick()))
        Finally
            Global.PepOffLine.My.MySettings.Default(Servico) = endereco
            Fechar(janela)
        End Try
    End Sub

    <Fact>
    Public Sub Fechar_a_janela_encerra_a_verificacao_do_servidor()
        NovaPasta()
        Entrar("Medico")
        Dim janela As MDIParent1 = JanelaConectada()
        Try
            ' Closing the window must stop the server status thread. Its end is awaited with
            ' Esperar rather than checked at once.
            janela.Close()
            Assert.True(Esperar(Function() Not janela._mThreadStatusServidor.IsAlive))
        Finally
            Fechar(janela)
        End Try
    End Sub

End Class
