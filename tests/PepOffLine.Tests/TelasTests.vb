''' <summary>
''' Drives the main window's menu items with PerformClick and checks the messages, files and child
''' forms that follow. Each test first calls NovaPasta for a data folder and Entrar with a profile,
''' then takes the My.Forms default MDIParent1 and releases it in Finally, so the next test gets a
''' new instance. Responder runs an action, answers its message boxes, can supply a chosen file
''' path, and returns the shown message texts in order.
''' </summary>
Public Class TelasTests

    ''' <summary>
    ''' Shows and returns the shared My.Forms default instance; it stays the same object until
    ''' disposed.
    ''' </summary>
    Private Function JanelaSemStatus() As MDIParent1
        Dim janela As MDIParent1 = Global.PepOffLine.My.MyProject.Forms.MDIParent1
        janela.Show()
        Return janela
    End Function

    <Fact>
    Public Sub Importar_agenda_substitui_a_local_que_a_agenda_passa_a_listar()
        Dim dados As String = NovaPasta()
        ' A random name in the temp folder keeps runs from colliding.
        Dim origem As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".xml")
        ' The source is one encrypted AGENDA record, dated 20/12/2026 for CARLA NUNES, built with
        ' the same EncryptXML and Chave the program reads with.
        File.WriteAllText(origem, New BLL.Funcao().EncryptXML(New Text.StringBuilder("<PEPOFFLINE><AGENDA><UNCP>1</UNCP><ID_AGENDA>2001</ID_AGENDA><DESCR_TIPO_AGENDATO>CONSULTA</DESCR_TIPO_AGENDATO><DATA>20/12/2026</DATA><HORA>10:00</HORA><ID_PESSOA>9005</ID_PESSOA><NOME_PAC>CARLA NUNES</NOME_PAC><IDADE>52</IDADE><COD_TIPO_SEXO>F</COD_TIPO_SEXO><NOME_CONVENIO_SAUDE>UNIMED</NOME_CONVENIO_SAUDE><TXT_COMPL></TXT_COMPL><DATA_CONFIRM></DATA_CONFIRM><FONE_CONTATO></FONE_CONTATO><ATENDIDO></ATENDIDO><ID_PRESTADOR>101</ID_PRESTADOR></AGENDA></PEPOFFLINE>"), Chave))
        Entrar("Medico")
        Dim janela As MDIParent1 = JanelaSemStatus()
        Try
            Assert.Equal({"Arquivo importado com sucesso"}, Responder(Sub() janela.ImportarParaToolStripMenuItem.PerformClick(), 1, arquivo:=origem))
            ' The data folder's agenda.xml must equal the source text exactly, so import copies
            ' the encrypted file as it is.
            Assert.Equal(File.ReadAllText(origem), File.ReadAllText(Path.Combine(dados, "agenda.xml")))

            janela.NewToolStripMenuItem.PerformClick()
            ' Single also asserts that the click opened exactly one agenda form.
            Dim agenda As frmAgenda = janela.MdiChildren.OfType(Of frmAgenda).Single()
            Assert.Equal("20/12/2026", agenda.cboData.SelectedValue)
            ' Cell 6 holds the patient name; a single row shows the imported file replaced the
            ' local agenda instead of adding to it.
            Assert.Equal({"CARLA NUNES"}, agenda.dgvAgenda.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(6).Value)))
        Finally
            janela.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub Exportar_agenda_grava_no_destino_e_recusa_uma_segunda_vez()
        Dim dados As String = NovaPasta()
        Dim destino As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(destino)
        Entrar("Medico")
        Dim janela As MDIParent1 = JanelaSemStatus()
        Try
            ' The chosen name copia.xml is not what gets written: the next line finds agenda.xml
            ' in the chosen folder.
            Assert.Equal({"Arquivo exportado com sucesso"}, Responder(Sub() janela.SalvarEmDiscoExternoToolStripMenuItem.PerformClick(), 1, arquivo:=Path.Combine(destino, "copia.xml")))
            Assert.Equal(File.ReadAllText(Path.Combine(dados, "agenda.xml")), File.ReadAllText(Path.Combine(destino, "agenda.xml")))

            ' Exporting again into the folder that already holds agenda.xml must be refused, with
            ' the last message naming that file.
            Dim mensagens As List(Of String) = Responder(Sub() janela.SalvarEmDiscoExternoToolStripMenuItem.PerformClick(), 1, arquivo:=Path.Combine(destino, "copia.xml"))
            Assert.DoesNotContain("Arquivo exportado com sucesso", mensagens)
            Assert.Contains("agenda.xml", mensagens.Last())
        Finally
            janela.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub Ler_XML_decripta_o_arquivo_escolhido_e_About_mostra_a_versao()
        Dim dados As String = NovaPasta()
        Entrar("Medico")
        Dim janela As MDIParent1 = JanelaSemStatus()
        Try
            ' ComDialogo runs the given checks on the frmLerXML that the menu click opens.
            ComDialogo(Of frmLerXML)(Sub() janela.LerXMLToolStripMenuItem.PerformClick(),
                                     Sub(leitor)
                                         ' Reading before any file is chosen yields exactly one
                                         ' message.
                                         Assert.Single(Responder(Sub() leitor.Button1.PerformClick()))
                                         Responder(Sub() leitor.btnCarregarXML.PerformClick(), arquivo:=Path.Combine(dados, "infosistema.xml"))
                                         Assert.Equal(Path.Combine(dados, "infosistema.xml"), leitor.TextBox1.Text)
                                         ' Button1 decrypts the chosen file into TextBox2, where
                                         ' the plain VERSAO tag appears.
                                         leitor.Button1.PerformClick()
                                         Assert.Contains("<VERSAO>1.0.0</VERSAO>", leitor.TextBox2.Text)
                                         leitor.Button2.PerformClick()
                                         ' Button2 only has to hide the reader form.
                                         Assert.False(leitor.Visible)
                                     End Sub)
            ComDialogo(Of frmAbout)(Sub() janela.AboutToolStripMenuItem.PerformClick(), Sub(sobre) Assert.Equal("Versão 1.0.0", sobre.lbVersao.Text))
        Finally
            janela.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub Sair_fecha_a_janela_so_quando_confirmado_e_sem_sincronizacao()
        NovaPasta()
        Entrar("Secretaria")
        Dim janela As MDIParent1 = JanelaConectada()
        Try
            ' Child forms are opened so exiting is checked with windows still open.
            janela.NewToolStripMenuItem.PerformClick()
            janela.AlterarSenhaToolStripMenuItem.PerformClick()

            Assert.Equal({"Deseja sair do Sistema?"}, Responder(Sub() janela.fmSair.PerformClick(), respostas:={DialogResult.No}))
            Assert.True(janela.Visible)

            janela.isSincronizando = True
            ' While syncing, a confirmed exit shows a second warning and the window stays up.
            Assert.Equal({"Deseja sair do Sistema?", "Aguarde o término da sincronização."}, Responder(Sub() janela.fmSair.PerformClick(), 2))
            Assert.True(janela.Visible)

            janela.isSincronizando = False
            ' With no answers given the confirmation is accepted, and with sync cleared the window
            ' closes.
            Assert.Equal({"Deseja sair do Sistema?"}, Responder(Sub() janela.fmSair.PerformClick()))
            Assert.False(janela.Visible)
        Finally
            Fechar(janela)
        End Try
    End Sub

End Class
