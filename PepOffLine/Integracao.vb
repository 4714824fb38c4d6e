' Uploads consultations recorded offline to the PEP-Online service. integrar decrypts the local
' diagnostico.xml and resumoconsulta.xml files and sends each diagnosis entry through
' WsPepOffline, followed by its matching consultation summary. After each upload it removes the
' sent entry from its file and writes the file back encrypted. Parametros carries the caller's
' flags, status label, progress panel and menu strip, so integrar can show progress and re-enable
' the menu when it finishes. Both files must exist and hold entries, and the auth header is set on
' the service before the first upload call.
Imports System.Configuration
Imports Header
Imports System.Threading.Thread
Imports System.Xml
Imports System.IO
Imports BLL
Imports System.Text

Public Class Integracao
    ''' <summary>
    ''' Holds the flags and controls that integrar updates. The Boolean and String arguments are
    ''' copied into fields despite ByRef, so later changes through these properties stay in this
    ''' object and never reach the caller's variables. The controls are references, so changes to
    ''' them show on the caller's form.
    ''' </summary>
    Public Class Parametros
        Public _mThreadStatusServidor As Threading.Thread

        Private _mThread As Threading.Thread
        Public Sub New(ByRef blnProcesso As Boolean,
                       ByRef isSincronizando As Boolean,
                       ByRef label5 As Label,
                       ByRef pnlSincronizando As Panel,
                       ByRef MenuStrip As MenuStrip,
                       ByRef clickedClose As String)
            _blnProcesso = blnProcesso
            _isSincronizando = isSincronizando
            _label5 = label5
            _pnlSincronizando = pnlSincronizando
            _MenuStrip = MenuStrip
            _clickedClose = clickedClose
        End Sub
        Private _blnProcesso As Boolean
        Public Property blnProcesso() As Boolean
            Get
                Return _blnProcesso
            End Get
            Set(ByVal value As Boolean)
                _blnProcesso = value
            End Set
        End Property
        Private _isSincronizando As Boolean
        Public Property isSincronizando() As Boolean
            Get
                Return _isSincronizando
            End Get
            Set(ByVal value As Boolean)
                _isSincronizando = value
            End Set
        End Property
        Private _label5 As Windows.Forms.Label
        Public Property label5() As Windows.Forms.Label
            Get
                Return _label5
            End Get
            Set(ByVal value As Windows.Forms.Label)
                _label5 = value
            End Set
        End Property

        Private _pnlSincronizando As Windows.Forms.Panel
        Public Property pnlSincronizando() As Windows.Forms.Panel
            Get
                Return _pnlSincronizando
            End Get
            Set(ByVal value As Windows.Forms.Panel)
                _pnlSincronizando = value
            End Set
        End Property

        Private _MenuStrip As Windows.Forms.MenuStrip
        Public Property MenuStrip() As Windows.Forms.MenuStrip
            Get
                Return _MenuStrip
            End Get
            Set(ByVal value As Windows.Forms.MenuStrip)
                _MenuStrip = value
            End Set
        End Property

        Private _clickedClose As String
        Public Property clickedClose() As String
            Get
                Return _clickedClose
            End Get
            Set(ByVal value As String)
                _clickedClose = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' p must hold a Parametros. The conversion below sits outside the Try, so any other argument
    ''' type raises an exception that the Catch never handles.
    ''' </summary>
    Public Sub integrar(p As Object)

        Dim params As Parametros = p

        Try
            Dim xmlAuth As PepOffLine.WsPepOffline.AuthHeader
            Dim xmlPathDiagnostico, usuario, sistema, chave_acesso As String
            Dim func As Funcao = New Funcao
            Dim xml As StringBuilder = New StringBuilder
            Dim xmlDecrypto As StringBuilder = New StringBuilder

            Dim msg_erro_paciente As String

            ' The controls in params are changed directly from this method. Turning this check off
            ' stops WinForms from throwing when that happens on a thread other than the one that
            ' created them.
            System.Windows.Forms.Control.CheckForIllegalCrossThreadCalls = False

            ' Each path joins the LocalAppData variable, the pathXML setting and a file name with
            ' no separator added, so pathXML must begin with one. For example, "\PepOffLine"
            ' yields ...\AppData\Local\PepOffLine\diagnostico.xml.
            xmlPathDiagnostico = Environment.GetEnvironmentVariable("LocalAppData") & ConfigurationManager.AppSettings("pathXML") + "\diagnostico.xml"
            Dim pathResumo = Environment.GetEnvironmentVariable("LocalAppData") & ConfigurationManager.AppSettings("pathXML") + "\resumoconsulta.xml"

            Dim xmlDiagnostico As XmlDocument = New XmlDocument()
            Dim xmlResumo As XmlDocument = New XmlDocument
            Dim xmlResumoPaciente As XmlDocument = New XmlDocument

            ' These checks give one message when neither file exists and a specific one when only
            ' one of them is missing. Past them both files exist, so the condition below and both
            ' inner blocks always hold.
            If Not System.IO.File.Exists(xmlPathDiagnostico) And Not System.IO.File.Exists(pathResumo) Then
                Throw New Exception("Não há informações para serem importadas para o PEP-Online")
            End If
            If Not System.IO.File.Exists(xmlPathDiagnostico) Then
                Throw New Exception("Nenhum diagnóstico cadastrado")
            End If

            If Not System.IO.File.Exists(pathResumo) Then
                Throw New Exception("Nenhuma anamnese cadastrada")
            End If

            If System.IO.File.Exists(xmlPathDiagnostico) Or System.IO.File.Exists(pathResumo) Then
                If System.IO.File.Exists(xmlPathDiagnostico) Then
                    xmlDiagnostico = New XmlDocument()
                    func = New Funcao
                    xml = New System.Text.StringBuilder
                    xml.Append(System.IO.File.ReadAllText(xmlPathDiagnostico))
                    xmlDecrypto = New System.Text.StringBuilder
                    ' The file is read as text and decrypted with the chave setting before
                    ' parsing. LoadXml throws on text that is not XML, which ends the run through
                    ' the Catch.
                    xmlDecrypto.Append(func.DecryptXML(xml, ConfigurationManager.AppSettings("chave")))
                    xmlDiagnostico.LoadXml(xmlDecrypto.ToString())
                    Dim diag As XmlNode = xmlDiagnostico.SelectSingleNode("/PEPOFFLINE")

                    ' If the root is not PEPOFFLINE, diag is Nothing and this access throws. Only
                    ' a non-empty diagnosis file switches the status label into syncing mode.
                    If diag.ChildNodes.Count = 0 Then
                        Throw New Exception("Não há informações para serem importadas para o PEP-Online")
                    Else
                        params.isSincronizando = True
                        params.label5.Location = New System.Drawing.Point(4, 22)
                        params.label5.Text = "Sincronizando informações - aguarde ..."
                    End If
                End If

                If System.IO.File.Exists(pathResumo) Then
                    xmlResumo = New XmlDocument()
                    func = New Funcao
                    xml = New System.Text.StringBuilder
                    xml.Append(System.IO.File.ReadAllText(pathResumo))
                    xmlDecrypto = New System.Text.StringBuilder
                    xmlDecrypto.Append(func.DecryptXML(xml, ConfigurationManager.AppSettings("chave")))
                    xmlResumo.LoadXml(xmlDecrypto.ToString())
                    Dim resumoX As XmlNode = xmlResumo.SelectSingleNode("/PEPOFFLINE")

                    ' This check runs after the label already shows syncing. The Catch clears that
                    ' state again.
                    If resumoX.ChildNodes.Count = 0 Then
                        Throw New Exception("Nenhuma anamnese foi cadastrada")
                    End If

                End If

            End If

            Dim ws As PepOffLine.WsPepOffline.Service = New PepOffLine.WsPepOffline.Service
            Dim wsUniAcesso As PepOffLine.WsUniAcesso.Service = New PepOffLine.WsUniAcesso.Service

            xmlAuth = New PepOffLine.WsPepOffline.AuthHeader
            sistema = ConfigurationManager.AppSettings("SISTEMA")
            usuario = perfil.idUsrSist
            Dim acesso = "<ACCESS_KEY>"
            Dim metodo = "<ACCESS_METHOD>"
            ' The access key returned for this operator, system, permission and service name
            ' becomes the header's Password. Every later call on ws carries this header, so it
            ' must be assigned before the loop.
            chave_acesso = wsUniAcesso.RetornaChaveAcesso(usuario, sistema, ConfigurationManager.AppSettings("PERMISSAO"), "WsPepOffLine", acesso, metodo)

            xmlAuth.Operador = usuario
            xmlAuth.Sistema = ConfigurationManager.AppSettings("SISTEMA")
            xmlAuth.Servico = "WsPepOffLine"
            xmlAuth.Password = chave_acesso

            ws.AuthHeaderValue = xmlAuth

            ' Decrypted again into xmlDiagnostico; the loop walks this document and saves its
            ' removals back to the file.
            func = New Funcao
            xml = New System.Text.StringBuilder
            xml.Append(System.IO.File.ReadAllText(xmlPathDiagnostico))
            xmlDecrypto = New System.Text.StringBuilder
            xmlDecrypto.Append(func.DecryptXML(xml, ConfigurationManager.AppSettings("chave")))
            xmlDiagnostico.LoadXml(xmlDecrypto.ToString())
            ' contador counts summaries the service accepted and selects the final message.
            ' msg_sinc collects patient names for entries whose record insert was refused.
            Dim contador As Integer = 0
            Dim msg_sinc As New StringBuilder()

            Dim id_prontuario As String = "0"
            Dim parmDiag(2) As String
            Dim lstPessoa As New List(Of String())
            Dim retorno As String = String.Empty
            Dim nome_pac As String = ""
            Dim id_pessoa_temp As String = String.Empty
            Dim dt_atend As String = String.Empty

            ' A list taken before the loop: each uploaded entry is removed from xmlDiagnostico,
            ' which would end a walk over the live node list.
            For Each xNodeinsereDiagnostico As XmlNode In xmlDiagnostico.SelectNodes("/PEPOFFLINE/DIAGNOSTICO").Cast(Of XmlNode).ToList()
                If Not IsNothing(xNodeinsereDiagnostico) Then

                    ' Values are read by child position, not by name, so reordering or inserting
                    ' elements in DIAGNOSTICO shifts every field. Index 8 feeds both data_ini_prontu
                    ' and dt_atend.
                    Dim cidPrincipal = xNodeinsereDiagnostico.ChildNodes(4).InnerText
                    Dim cidPrincipalDesc = xNodeinsereDiagnostico.ChildNodes(6).InnerText
                    Dim cidSecundario = xNodeinsereDiagnostico.ChildNodes(5).InnerText
                    Dim cidSecundarioDesc = xNodeinsereDiagnostico.ChildNodes(7).InnerText
                    Dim id_empresa_sist = xNodeinsereDiagnostico.ChildNodes(14).InnerText
                    Dim idagenda = xNodeinsereDiagnostico.ChildNodes(1).InnerText
                    Dim id_instal = xNodeinsereDiagnostico.ChildNodes(12).InnerText
                    Dim id_pessoa = xNodeinsereDiagnostico.ChildNodes(2).InnerText
                    Dim id_prestador = xNodeinsereDiagnostico.ChildNodes(13).InnerText
                    Dim id_usr_sist = xNodeinsereDiagnostico.ChildNodes(15).InnerText
                    Dim data_ini_prontu = xNodeinsereDiagnostico.ChildNodes(8).InnerText
                    Dim id_usr_contr = ""
                    ' A new timestamped message is built for each entry, so each record shows the
                    ' time of its own upload.
                    Dim msg_sincronizacao = "IMPORTAÇÃO DE DADOS DO PEPOFFLINE - " & Date.Now.ToString
                    Dim data_fim_prontu = xNodeinsereDiagnostico.ChildNodes(9).InnerText
                    Dim descricao = xNodeinsereDiagnostico.ChildNodes(3).InnerText

                    id_pessoa_temp = id_pessoa
                    ' These copies are kept for the inserirAnamnese call further down.
                    dt_atend = xNodeinsereDiagnostico.ChildNodes(8).InnerText

                    ' The summary file is decrypted again for every entry to look up the patient
                    ' name. The copy on disk already lacks summaries removed by earlier
                    ' iterations.
                    func = New Funcao
                    xml = New System.Text.StringBuilder
                    xml.Append(System.IO.File.ReadAllText(pathResumo))
                    xmlDecrypto = New System.Text.StringBuilder
                    xmlDecrypto.Append(func.DecryptXML(xml, ConfigurationManager.AppSettings("chave")))
                    xmlResumoPaciente.LoadXml(xmlDecrypto.ToString())

                    ' idagenda goes into the predicate unquoted, so XPath compares numerically;
                    ' "0123" matches an ID_AGENDA of 123. An entry without a summary has no name
                    ' here; only its diagnosis is sent, further below.
                    nome_pac = xmlResumoPaciente.SelectSingleNode("/PEPOFFLINE/RESUMOCONSULTA[ID_AGENDA=" + idagenda.ToString + "]")?.ChildNodes(6).InnerText

                    ' The service answers with the new record's ID as text, which is used below to
                    ' attach the diagnosis and the summary.
                    id_prontuario = ws.InserirProntuPac(id_empresa_sist, idagenda, id_instal, id_pessoa, id_prestador, id_usr_sist, data_ini_prontu, id_usr_contr, msg_sincronizacao, data_fim_prontu, descricao)

                    ' Only an all-digit answer counts as success. For example, "4512" continues,
                    ' while "" or any message text adds the patient name to msg_sinc and leaves
                    ' the entry in the file for a later run. A Nothing answer makes IsMatch throw.
                    If (System.Text.RegularExpressions.Regex.IsMatch(id_prontuario, "^[0-9]+$")) Then
                        Dim id_diag_cid As String = xNodeinsereDiagnostico.ChildNodes(10).InnerText
                        ' ChildNodes(10) supplies the diagnosis ID. Any answer other than exactly
                        ' "OK" ends the whole run, and this entry stays in diagnostico.xml because
                        ' removal happens only after this check.
                        retorno = ws.InserirDiagPac(id_diag_cid, id_empresa_sist, id_prontuario, id_usr_sist, data_ini_prontu, data_fim_prontu, "", "")

                        If retorno <> "OK" Then
                            Throw New Exception("Erro ao incluir diagnostico")
                        End If

                        parmDiag(0) = id_pessoa
                        parmDiag(1) = idagenda
                        lstPessoa.Add(parmDiag)

                        ' Both queries are absolute, so they search the whole document rather than
                        ' this node. The first returns the root when a matching entry exists. The
                        ' second returns the first DIAGNOSTICO in document order with the same
                        ' ID_AGENDA and ID_PESSOA, which is then detached.
                        Dim xndRaizDiagnostico As XmlNode = xNodeinsereDiagnostico.SelectSingleNode("/PEPOFFLINE[DIAGNOSTICO[ID_AGENDA=" + idagenda + "][ID_PESSOA=" + id_pessoa + "]]")
                        xndRaizDiagnostico.RemoveChild(xNodeinsereDiagnostico.SelectSingleNode("/PEPOFFLINE/DIAGNOSTICO[ID_AGENDA=" + idagenda + "][ID_PESSOA=" + id_pessoa + "]"))

                        ' The file must end up encrypted with the same key, because every read
                        ' above decrypts it first; the plain XML never reaches the disk.
                        xml = New StringBuilder
                        ' The removal is saved before the summary is sent. If the summary step
                        ' then fails, this diagnosis is already gone from disk while its summary
                        ' stays in resumoconsulta.xml.
                        xml.Append(xmlDiagnostico.OuterXml)

                        Dim xmlCrypto As StringBuilder = New StringBuilder
                        xmlCrypto.Append(func.EncryptXML(xml, ConfigurationManager.AppSettings("chave")))

                        ' Windows treats "/" and "\" alike, so this overwrites the same file that
                        ' was read above.
                        Dim sw As StreamWriter = System.IO.File.CreateText(Environment.GetEnvironmentVariable("LocalAppData") & ConfigurationManager.AppSettings("pathXML") + "/diagnostico.xml")
                        sw.Write(xmlCrypto.ToString())
                        sw.Flush()
                        sw.Close()

                        ' The file is read again so the removal below applies to its current
                        ' contents, including removals saved in earlier iterations.
                        func = New Funcao
                        xml = New System.Text.StringBuilder
                        xml.Append(System.IO.File.ReadAllText(pathResumo))
                        xmlDecrypto = New System.Text.StringBuilder
                        xmlDecrypto.Append(func.DecryptXML(xml, ConfigurationManager.AppSettings("chave")))
                        xmlResumo.LoadXml(xmlDecrypto.ToString())

                        Dim resumoX As XmlNode = xmlResumo.SelectSingleNode("/PEPOFFLINE/RESUMOCONSULTA[ID_AGENDA=" + idagenda.ToString + "]")

                        ' When no summary matches this agenda ID, only the diagnosis is uploaded
                        ' and contador does not change.
                        If Not IsNothing(resumoX) Then

                            ' Summary fields are read by position: 0 is the agenda ID, 1 the
                            ' summary text, 2 the company, 3 the user and 4 the response time.
                            ' vlr_final is always sent empty, and the summary is attached to the
                            ' record ID returned above.
                            Dim id_empresa_sist_resumo = resumoX.ChildNodes(2).InnerText
                            Dim id_usr_sist_resumo = resumoX.ChildNodes(3).InnerText
                            Dim dt_hora_resp = resumoX.ChildNodes(4).InnerText
                            Dim resumo = resumoX.ChildNodes(1).InnerText
                            Dim vlr_final = ""
                            Dim id_agenda_resumo = resumoX.ChildNodes(0).InnerText

                            msg_sincronizacao = "IMPORTAÇÃO DE DADOS DO PEPOFFLINE - " & Date.Now.ToString
                            retorno = ws.InserirRespPac(id_empresa_sist_resumo, id_usr_sist_resumo, dt_hora_resp, resumo, vlr_final, id_agenda_resumo, id_prontuario, msg_sincronizacao)

                            ' The count rises before the answer is checked, but a non-"OK" answer
                            ' throws, so a count that includes it is never shown.
                            contador = contador + 1

                            If retorno <> "OK" Then
                                Throw New Exception("Erro ao incluir resumo")
                            End If

                            parmDiag(0) = id_pessoa
                            parmDiag(1) = id_agenda_resumo
                            lstPessoa.Add(parmDiag)

                            Dim xndRaizResumo As XmlNode = xmlResumo.SelectSingleNode("/PEPOFFLINE[RESUMOCONSULTA[ID_AGENDA=" + id_agenda_resumo.ToString + "]]")
                            ' This removes the first RESUMOCONSULTA with this agenda ID. The file
                            ' is then rewritten encrypted, the same way as the diagnosis file.
                            xndRaizResumo.RemoveChild(xndRaizResumo.SelectSingleNode("/PEPOFFLINE/RESUMOCONSULTA[ID_AGENDA=" + id_agenda_resumo.ToString + "]"))

                            xml = New StringBuilder
                            xml.Append(xmlResumo.OuterXml)

                            xmlCrypto = New StringBuilder
                            xmlCrypto.Append(func.EncryptXML(xml, ConfigurationManager.AppSettings("chave")))

                            sw = System.IO.File.CreateText(Environment.GetEnvironmentVariable("LocalAppData") & ConfigurationManager.AppSettings("pathXML") + "/resumoconsulta.xml")
                            sw.Write(xmlCrypto.ToString())
                            sw.Flush()
                            sw.Close()

                            ' Only for the "Medico" level is the data also passed to
                            ' inserirAnamnese, along with the XML folder and the key.
                            If perfil.nivel = "Medico" Then

                                func = New Funcao
                                func.inserirAnamnese(id_prontuario, id_pessoa_temp, id_agenda_resumo, dt_atend, resumo, nome_pac, cidPrincipal, cidPrincipalDesc, cidSecundario, cidSecundarioDesc, descricao,
                                                     Environment.GetEnvironmentVariable("LocalAppData") & ConfigurationManager.AppSettings("pathXML"), ConfigurationManager.AppSettings("chave"), id_prestador)
                            End If
                        End If

                    Else
                        ' nome_pac is Nothing when the entry has no summary. That appends only a
                        ' line break, but it still makes msg_sinc non-empty, so the
                        ' unregistered-patients notice appears.
                        msg_sinc.Append(vbCrLf & nome_pac)

                    End If
                End If
            Next

            ' The success path clears the running flag, hides the progress panel and re-enables
            ' the three menu items, looked up by name.
            params.blnProcesso = False
            params.pnlSincronizando.Visible = False
            params.MenuStrip.Items("fmAgenda").Enabled = True
            params.MenuStrip.Items("fmIntegracao").Enabled = True
            params.MenuStrip.Items("fmUsuario").Enabled = True

            msg_erro_paciente = vbCrLf & "" & vbCrLf & "Os pacientes abaixo não estão cadastrados no PEP." & vbCrLf & "Favor providenciar o cadastramento e tente novamente mais tarde."

            ' The message depends on contador: 0 reports nothing included, 1 uses the singular,
            ' and 3 gives "... 3 registros foram cadastrados.". The patient list is appended only
            ' when msg_sinc is not empty.
            If contador = 0 Then
                MessageBox.Show("Nenhum registro foi incluído no PEP-Online. " & IIf(msg_sinc.ToString.Equals(""), "", msg_erro_paciente & msg_sinc.ToString) & "", "AVISO", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ElseIf contador = 1 Then
                MessageBox.Show("Integração realizada com sucesso, " & contador.ToString() & " registro cadastrado." & IIf(msg_sinc.ToString.Equals(""), "", msg_erro_paciente & msg_sinc.ToString) & "", "AVISO", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                MessageBox.Show("Integração realizada com sucesso, " & contador.ToString() & " registros foram cadastrados." & IIf(msg_sinc.ToString.Equals(""), "", msg_erro_paciente & msg_sinc.ToString) & "", "AVISO", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            ' MessageBox.Show blocks, so isSincronizando stays True until the result box is
            ' closed.
            params.isSincronizando = False

            ' When either clickedClose holds "1", fechaForm runs, and only after the result box
            ' has been closed.
            If params.clickedClose = "1" Or frmInicio.clickedClose = "1" Then
                MDIParent1.fechaForm()
            End If
        Catch ex As Exception
            ' Any failure resets the same UI state as the success path, plus isSincronizando, and
            ' then shows only the exception text. Entries already removed from the files stay
            ' removed.
            params.blnProcesso = False
            params.isSincronizando = False
            params.pnlSincronizando.Visible = False
            params.MenuStrip.Items("fmAgenda").Enabled = True
            params.MenuStrip.Items("fmIntegracao").Enabled = True
            params.MenuStrip.Items("fmUsuario").Enabled = True

            MessageBox.Show(ex.Message, "ALERTA", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Sub

End Class
