''' <summary>
''' Drives the consultation forms the way a user would: the summary form, the diagnosis form with
''' its CID lookup and SADT request, the patient record with its reports, and printing. Each test
''' takes a fresh data folder, logs in as Medico and opens a form with the agenda 1001 identifiers
''' set before Show. It acts through button clicks or raised events, then checks both the messages
''' shown and the XML files left in the folder. Every form is disposed in Finally, so a failed
''' assertion does not leave a window open for the next test.
''' </summary>
Public Class ConsultaTests

    ''' <summary>
    ''' A summary of agenda 1001 in the same field order the form writes. Putting it on file lets a
    ''' saved diagnosis mark agenda 1001 as attended and allows the visit to be closed.
    ''' </summary>
    Private Const ResumoDe1001 As String = "<PEPOFFLINE><RESUMOCONSULTA><ID_AGENDA>1001</ID_AGENDA><RESUMO>Febre</RESUMO><ID_EMPRESA_SIST>1</ID_EMPRESA_SIST><ID_USR_SIST>501</ID_USR_SIST><DT_HORA_RESP>15/12/2026 08:10:00</DT_HORA_RESP><ID_PESSOA>9001</ID_PESSOA><NOME_PAC>JOSE DA SILVA</NOME_PAC></RESUMOCONSULTA></PEPOFFLINE>"

    ''' <summary>
    ''' The properties are set before Show. Reopening with the same agenda is what loads the saved
    ''' text back into txtResumo.
    ''' </summary>
    Private Function AbrirResumo() As frmResumoConsulta
        Dim frm As New frmResumoConsulta With {.uncp = "1", .idAgenda = 1001, .idPessoa = "9001", .paciente = "JOSE DA SILVA", .data = "15/12/2026", .hora = "08:00", .idInstal = "1", .idPrestador = "101"}
        frm.Show()
        Return frm
    End Function

    ''' <summary>
    ''' Sets the text, clicks Save and returns the list Responder gives back for that click; the
    ''' tests compare it with the expected message boxes.
    ''' </summary>
    Private Function Salvar(ByVal frm As frmResumoConsulta, ByVal texto As String) As List(Of String)
        frm.txtResumo.Text = texto
        Return Responder(Sub() frm.btnSalvar.PerformClick())
    End Function

    Private Function AbrirDiagnostico() As frmDiagnostico
        Dim frm As New frmDiagnostico With {.idAgenda = 1001, .idPessoa = "9001", .paciente = "JOSE DA SILVA", .idInstal = "1", .idPrestador = "101"}
        frm.Show()
        Return frm
    End Function

    ''' <summary>
    ''' Blank codes are written too, so calling it a second time replaces both CID fields. The
    ''' description is always the same and comes back upper-cased as RESFRIADO.
    ''' </summary>
    Private Function Concluir(ByVal frm As frmDiagnostico, ByVal cidPrincipal As String, Optional ByVal cidSecundario As String = "") As List(Of String)
        frm.txtCidPrinc.Text = cidPrincipal
        frm.txtCidSec.Text = cidSecundario
        frm.txtDiagnostico.Text = "resfriado"
        Return Responder(Sub() frm.btnConcluir.PerformClick(), 1)
    End Function

    ''' <summary>
    ''' Same lookup as in the BLL tests: agenda 1001 must exist in agenda.xml, or InnerText is read
    ''' from Nothing.
    ''' </summary>
    Private Function Atendido(ByVal dados As String) As String
        Return Ler(dados, "agenda.xml").SelectSingleNode("/PEPOFFLINE/AGENDA[ID_AGENDA=1001]/ATENDIDO").InnerText
    End Function

    <Fact>
    Public Sub Resumo_e_gravado_e_depois_atualizado()
        Dim dados As String = NovaPasta()
        Entrar("Medico")
        Dim frm As frmResumoConsulta = AbrirResumo()
        ' The first save creates the file. Reopening must show the saved text, and a second save
        ' must update the single RESUMOCONSULTA entry in place rather than add another.
        Assert.Equal({"Resumo da consulta cadastrado com sucesso"}, Salvar(frm, "Dor de cabeça há 3 dias"))
        frm.Dispose()

        frm = AbrirResumo()
        Try
            Assert.Equal("Dor de cabeça há 3 dias", frm.txtResumo.Text)
            Salvar(frm, "Cefaleia há 3 dias, sem febre")

            Dim resumos As XmlNodeList = Ler(dados, "resumoconsulta.xml").SelectNodes("/PEPOFFLINE/RESUMOCONSULTA")
            Assert.Equal(1, resumos.Count)
            ' Field names and their order are checked exactly. The first four values hold the new
            ' text, company 1 and user 501, the same id the MEDICO login sets in InicioTests.
            Assert.Equal({"ID_AGENDA", "RESUMO", "ID_EMPRESA_SIST", "ID_USR_SIST", "DT_HORA_RESP", "ID_PESSOA", "NOME_PAC"}, resumos(0).ChildNodes.Cast(Of XmlNode).Select(Function(n) n.Name))
            Assert.Equal({"1001", "Cefaleia há 3 dias, sem febre", "1", "501"}, resumos(0).ChildNodes.Cast(Of XmlNode).Take(4).Select(Function(n) n.InnerText))
            Assert.Equal("JOSE DA SILVA", resumos(0)("NOME_PAC").InnerText)
        Finally
            frm.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub Resumo_vazio_e_recusado()
        Dim dados As String = NovaPasta()
        Entrar("Medico")
        Dim frm As frmResumoConsulta = AbrirResumo()
        Try
            ' Text made only of spaces counts as empty: the form shows the message and no file is
            ' created.
            Assert.Equal({"Preencha o resumo da consulta"}, Salvar(frm, "   "))
            Assert.False(File.Exists(Path.Combine(dados, "resumoconsulta.xml")))
        Finally
            frm.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub Resumo_fecha_quando_o_diagnostico_encerra_o_atendimento()
        NovaPasta()
        Entrar("Medico")
        Dim frm As frmResumoConsulta = AbrirResumo()
        Try
            ' The diagnosis dialog is answered by setting encerrarConsulta to S. When the dialog
            ' returns, the summary form must have hidden itself.
            ComDialogo(Of frmDiagnostico)(Sub() frm.btnDiagnostico.PerformClick(),
                                          Sub(diagnostico)
                                              Assert.Equal(1001, diagnostico.idAgenda)
                                              diagnostico.encerrarConsulta = "S"
                                          End Sub)
            Assert.False(frm.Visible)
        Finally
            frm.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub Diagnostico_e_gravado_marca_a_agenda_atualizado_e_excluido()
        Dim dados As String = NovaPasta()
        Entrar("Medico")
        ' A summary of agenda 1001 is already on file, so saving a diagnosis is enough to mark the
        ' agenda as attended.
        Gravar(dados, "resumoconsulta.xml", ResumoDe1001)
        Dim frm As frmDiagnostico = AbrirDiagnostico()
        Dim linhas As New List(Of Integer)
        ' Records the thread that raises each TextChanged on the principal CID description. The
        ' check after the save requires all of them to be the test's own thread, so filling that
        ' box must not happen from a worker thread.
        AddHandler frm.TextBox1.TextChanged, Sub() linhas.Add(Threading.Thread.CurrentThread.ManagedThreadId)
        Try
            Assert.Equal({"Diagnóstico cadastrado com sucesso"}, Concluir(frm, "J00"))
            Assert.Equal({Threading.Thread.CurrentThread.ManagedThreadId}, linhas.Distinct())
            Dim diagnostico As XmlNode = Ler(dados, "diagnostico.xml").SelectSingleNode("/PEPOFFLINE/DIAGNOSTICO[ID_AGENDA=1001]")
            ' ID_DIAG_CID_PRINC 1 and NASOFARINGITE AGUDA are the catalog values for J00. The
            ' DESCRICAO typed as resfriado is stored upper-cased.
            Assert.Equal({"ID", "ID_AGENDA", "ID_PESSOA", "DESCRICAO", "CIDPRINCIPAL", "CIDSECUNDARIO", "CIDPRINCIPALDESC", "CIDSECUNDARIODESC", "DATA_INI_PRONTU", "DATA_FIM_PRONTU", "ID_DIAG_CID_PRINC", "ID_DIAG_CID_SEC", "ID_INSTAL", "ID_PRESTADOR", "ID_EMPRESA_SIST", "ID_USR_SIST"}, diagnostico.ChildNodes.Cast(Of XmlNode).Select(Function(n) n.Name))
            Assert.Equal("NASOFARINGITE AGUDA", diagnostico("CIDPRINCIPALDESC").InnerText)
            Assert.Equal("1", diagnostico("ID_DIAG_CID_PRINC").InnerText)
            Assert.Equal("RESFRIADO", diagnostico("DESCRICAO").InnerText)
            Assert.Equal("S", Atendido(dados))

            ' Concluding again with new codes rewrites the same entry: there is still one
            ' DIAGNOSTICO, now with the descriptions of both J02 and R51.
            Concluir(frm, "J02", "R51")
            Dim diagnosticos As XmlNodeList = Ler(dados, "diagnostico.xml").SelectNodes("/PEPOFFLINE/DIAGNOSTICO")
            Assert.Equal(1, diagnosticos.Count)
            Assert.Equal("FARINGITE AGUDA", diagnosticos(0)("CIDPRINCIPALDESC").InnerText)
            Assert.Equal("CEFALEIA", diagnosticos(0)("CIDSECUNDARIODESC").InnerText)

            ' Clicking column 6 of row 0 asks for confirmation. Once it is answered, no diagnosis
            ' is left in the file and the attended flag is cleared again.
            Assert.Equal({"Excluir diagnóstico?"}, Responder(Sub() ClicarCelula(frm.dgvDiag, 6, 0)))
            Assert.Equal(0, Ler(dados, "diagnostico.xml").SelectNodes("/PEPOFFLINE/DIAGNOSTICO").Count)
            Assert.Equal("", Atendido(dados))
        Finally
            frm.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub Consulta_de_CID_lista_o_catalogo_e_preenche_o_codigo_escolhido()
        NovaPasta()
        Entrar("Medico")
        Dim frm As frmDiagnostico = AbrirDiagnostico()
        Try
            ' PictureBox1 opens the catalog panel with seven CID rows. A double click on row 2,
            ' column 0 copies the code and its description into the principal fields and hides the
            ' panel.
            Disparar(frm.PictureBox1, "OnClick", EventArgs.Empty)
            Assert.True(frm.pnlCid.Visible)
            Assert.Equal(7, frm.dgvCid.Rows.Count)
            Disparar(frm.dgvCid, "OnCellDoubleClick", New DataGridViewCellEventArgs(0, 2))
            Assert.Equal("I10", frm.txtCidPrinc.Text)
            Assert.Equal("HIPERTENSAO ESSENCIAL", frm.TextBox1.Text)
            Assert.False(frm.pnlCid.Visible)

            ' Part of a description typed in the secondary field is resolved by PictureBox2: cefal
            ' finds R51 with CEFALEIA.
            frm.txtCidSec.Text = "cefal"
            Disparar(frm.PictureBox2, "OnClick", EventArgs.Empty)
            Assert.Equal("R51", frm.txtCidSec.Text)
            Assert.Equal("CEFALEIA", frm.TextBox2.Text)
        Finally
            frm.Dispose()
        End Try
    End Sub

    <Theory>
    <InlineData("Z99", "", "CID Princpial inválido")>
    <InlineData("J00", "Z99", "CID Secundário inválido")>
    <InlineData("", "", "CID Principal obrigatório")>
    Public Sub Diagnostico_recusa_CID_desconhecido_e_sem_CID_principal(ByVal principal As String, ByVal secundario As String, ByVal mensagem As String)
        Dim dados As String = NovaPasta()
        Entrar("Medico")
        Dim frm As frmDiagnostico = AbrirDiagnostico()
        Try
            Assert.Equal({mensagem}, Concluir(frm, principal, secundario))
            Assert.False(File.Exists(Path.Combine(dados, "diagnostico.xml")))
        Finally
            frm.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub Encerrar_Atendimento_exige_resumo_e_diagnostico()
        Dim dados As String = NovaPasta()
        Entrar("Medico")
        ' The summary on file belongs to agenda 1002, so agenda 1001 has none. Closing is refused
        ' and encerrarConsulta stays Nothing.
        Gravar(dados, "resumoconsulta.xml", ResumoDe1001.Replace(">1001<", ">1002<"))
        Dim frm As frmDiagnostico = AbrirDiagnostico()
        Try
            Assert.Equal({"Preencha a anamnese e o disgnóstico"}, Responder(Sub() frm.btnEncerrarAtendimento.PerformClick()))
            Assert.Null(frm.encerrarConsulta)
        Finally
            frm.Dispose()
        End Try

        Gravar(dados, "resumoconsulta.xml", ResumoDe1001)
        frm = AbrirDiagnostico()
        Try
            ' With the right summary on file, the close button starts disabled and is enabled only
            ' after the diagnosis is concluded. Closing then shows no message and sets
            ' encerrarConsulta to S.
            Assert.False(frm.btnEncerrarAtendimento.Enabled)
            Concluir(frm, "J00")
            Assert.True(frm.btnEncerrarAtendimento.Enabled)
            Assert.Empty(Responder(Sub() frm.btnEncerrarAtendimento.PerformClick()))
            Assert.Equal("S", frm.encerrarConsulta)
        Finally
            frm.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Runs a procedure search and returns COD_PROCED for each result row, in grid order. The cast
    ''' expects the grid's DataSource to be a DataTable.
    ''' </summary>
    Private Function Codigos(ByVal sadt As frmSolicSadt, ByVal busca As String) As String()
        sadt.txtBuscaProced.Text = busca
        sadt.btnBuscaProced.PerformClick()
        Return CType(sadt.dgResultBuscaProced.DataSource, DataTable).Rows.Cast(Of DataRow).Select(Function(r) CStr(r("COD_PROCED"))).ToArray()
    End Function

    <Fact>
    Public Sub SADT_mostra_o_diagnostico_e_busca_procedimentos_por_codigo_e_descricao()
        NovaPasta()
        Entrar("Medico")
        Dim frm As frmDiagnostico = AbrirDiagnostico()
        Try
            ' The SADT dialog takes the CID and diagnosis text as they stand on the diagnosis
            ' form. The search matches part of a code, where 4030 gives two codes, or a word of
            ' the description, where RADIOGRAFIA gives one.
            frm.txtCidPrinc.Text = "J00"
            frm.txtDiagnostico.Text = "RESFRIADO"
            ComDialogo(Of frmSolicSadt)(Sub() frm.btnSolicSadt.PerformClick(),
                                        Sub(sadt)
                                            Assert.Equal("J00", sadt.lblCidPrimario.Text)
                                            Assert.Equal("RESFRIADO", sadt.txtDiagnostico.Text)
                                            Assert.Equal(3, sadt.cboGrupoProced.Items.Count)
                                            Assert.Equal({"40301630", "40302040"}, Codigos(sadt, "4030"))
                                            Assert.Equal({"40808041"}, Codigos(sadt, "RADIOGRAFIA"))
                                        End Sub)
        Finally
            frm.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub Ficha_do_paciente_lista_o_historico_e_abre_os_relatorios()
        Dim dados As String = NovaPasta()
        Entrar("Medico")
        ' Another user's anamnese and prescription rows for the first consultation, ahead of the
        ' user's own: the single consultation report leaves them out.
        Dim historico As XmlDocument = Ler(dados, "anamnese.xml")
        Dim outros As XmlDocumentFragment = historico.CreateDocumentFragment()
        outros.InnerXml = "<RESANAMNESE><ID_PESSOA>9001</ID_PESSOA><DESCR_QUESTAO>Alergias: </DESCR_QUESTAO><VLR_INIC></VLR_INIC><DESCR>DIPIRONA</DESCR><ID_PRONTU_PAC>7001</ID_PRONTU_PAC><CATEGORIA>ANAMNESE</CATEGORIA><ID_USR_SIST>502</ID_USR_SIST></RESANAMNESE>" &
            "<RETORNO><ID_PESSOA>9001</ID_PESSOA><TIPO>RECEITA</TIPO><DESCR>Uso oral</DESCR><NOME_ITEM>AMOXICILINA 500MG</NOME_ITEM><IDTIPOITEM>1</IDTIPOITEM><POSOLOGIA>1 cápsula de 8 em 8 horas</POSOLOGIA><OBS></OBS><ID_PROD_MED_PRESCRICAO>7001</ID_PROD_MED_PRESCRICAO><ID_USR_SIST>502</ID_USR_SIST></RETORNO>"
        historico.SelectSingleNode("/PEPOFFLINE/ANAMNESE").PrependChild(outros)
        Gravar(dados, "anamnese.xml", historico.OuterXml)
        ' The patient has two consultations. Row 0 shows its time without seconds, and column 2
        ' joins the code and the description as J00 - NASOFARINGITE AGUDA.
        Dim frm As New frmAnamnese With {.idPessoa = "9001", .paciente = "JOSE DA SILVA"}
        Try
            frm.Show()
            Assert.Equal(2, frm.dgvHistCons.Rows.Count)
            Assert.Equal("10/11/2026 09:00", frm.dgvHistCons.Rows(0).Cells(1).Value)
            Assert.Equal("J00 - NASOFARINGITE AGUDA", frm.dgvHistCons.Rows(0).Cells(2).Value)

            ' Column 5 of a row opens that consultation alone. Its prescription and exam appear,
            ' while the other consultation's drug and the rows of user 502 added above are left
            ' out.
            ComDialogo(Of frmTodasConsultas)(Sub() ClicarCelula(frm.dgvHistCons, 5, 0),
                                             Sub(relatorio)
                                                 Assert.Contains("Data do Atendimento: 10/11/2026 09:00", relatorio.RichTextBox1.Text)
                                                 Assert.Contains("PARACETAMOL 750MG", relatorio.RichTextBox1.Text)
                                                 Assert.Contains("HEMOGRAMA COMPLETO", relatorio.RichTextBox1.Text)
                                                 Assert.DoesNotContain("LOSARTANA", relatorio.RichTextBox1.Text)
                                                 Assert.DoesNotContain("AMOXICILINA", relatorio.RichTextBox1.Text)
                                                 Assert.DoesNotContain("DIPIRONA", relatorio.RichTextBox1.Text)
                                             End Sub)
            ' The full record lists every consultation of the patient, so the other consultation's
            ' drug and complaint appear here as well.
            ComDialogo(Of frmTodasConsultas)(Sub() frm.btnTodasConsultas.PerformClick(),
                                             Sub(relatorio)
                                                 Assert.Contains("Ficha do Paciente JOSE DA SILVA", relatorio.RichTextBox1.Text)
                                                 Assert.Contains("PARACETAMOL 750MG", relatorio.RichTextBox1.Text)
                                                 Assert.Contains("LOSARTANA 50MG", relatorio.RichTextBox1.Text)
                                                 Assert.Contains("Dor de garganta", relatorio.RichTextBox1.Text)
                                             End Sub)
        Finally
            frm.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub Imprimir_respeita_o_cancelar_e_segue_nas_paginas_seguintes()
        NovaPasta()
        Entrar("Medico")
        Dim relatorio As New frmTodasConsultas With {.idPessoa = "9001", .paciente = "JOSE DA SILVA"}
        Try
            relatorio.Show()
            ' Cancelling the print dialog must end quietly, with no message box.
            Assert.Empty(Responder(Sub() relatorio.btnImprimir.PerformClick(), respostas:={DialogResult.Cancel}))

            ' A history of about five letter pages, printed as the print controller does: pages are
            ' asked for while HasMorePages is set.
            relatorio.RichTextBox1.Text = String.Join(vbLf, Enumerable.Repeat(relatorio.RichTextBox1.Text, 8))
            ' Calls the protected OnPrintPage through reflection on an 850 by 1100 bitmap with a
            ' 650 by 900 margin area, using a fresh event argument for each page. The cap of 20
            ' stops the loop if HasMorePages never clears. The range check then requires more than
            ' one page but fewer than the cap.
            Dim paginas As Integer = 0
            Using folha As New Bitmap(850, 1100), g As Graphics = Graphics.FromImage(folha)
                Dim pagina As Printing.PrintPageEventArgs
                Do
                    pagina = New Printing.PrintPageEventArgs(g, New Rectangle(100, 100, 650, 900), New Rectangle(0, 0, 850, 1100), Nothing)
                    GetType(Printing.PrintDocument).GetMethod("OnPrintPage", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(relatorio.PrintDocument1, {pagina})
                    paginas += 1
                Loop While pagina.HasMorePages AndAlso paginas < 20
            End Using
            Assert.InRange(paginas, 2, 19)
        Finally
            relatorio.Dispose()
        End Try
    End Sub

End Class
