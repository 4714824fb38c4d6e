' Shows the start screen inside the main MDI window and drives the sync of offline diagnoses and
' consultation summaries to the PEP-Online web service. On load it lays out the panels for the
' user's profile, compares the local version for profiles other than Integracao, and starts
' StatusServidor on its own thread. StatusServidor checks the encrypted diagnosis file for entries
' and probes the service, then starts integrar on a second thread. integrar sends each diagnosis
' and its matching summary, removes what was accepted and rewrites both encrypted files under
' LocalAppData. The UI thread and the two worker threads share _blnProcesso, isSincronizando and
' the clickedClose flags, and the workers change controls through Invoke.
Imports System.Configuration

Public Class frmInicio

    ''' <summary>
    ''' Holds the thread that runs integrar; StatusServidor builds a new one on each pass that
    ''' reaches the probe, and starts it only when no run is marked as active.
    ''' </summary>
    Private _mThread As System.Threading.Thread
    ''' <summary>
    ''' True while an integrar run is active. It is read and written by both the status thread and
    ''' the integrar thread.
    ''' </summary>
    Private _blnProcesso As Boolean
    ''' <summary>
    ''' Runs StatusServidor. It is started in both branches of Load, and it aborts itself when
    ''' either close flag reads 1.
    ''' </summary>
    Private _mThreadStatusServidor As System.Threading.Thread
    ''' <summary>
    ''' Turns True once the probe succeeds and the panel shows the syncing state. It goes back to
    ''' False when integrar ends, when there is nothing to send, or on any failure, and the public
    ''' property exposes it.
    ''' </summary>
    Private _isSincronizando As Boolean
    ''' <summary>
    ''' Held as a String but written as 1 and 0 and compared with 1, so VB's implicit numeric
    ''' conversion decides each test; an unset value does not equal 1.
    ''' </summary>
    Private _clickedClose As String

    Public Property isSincronizando As Boolean
        Get
            Return _isSincronizando
        End Get
        Set(ByVal value As Boolean)
            _isSincronizando = value
        End Set
    End Property

    ''' <summary>
    ''' FormClosed sets this to 1, and StatusServidor polls it together with the main window's flag
    ''' of the same name.
    ''' </summary>
    Public Property clickedClose As String
        Get
            Return _clickedClose
        End Get
        Set(ByVal value As String)
            _clickedClose = value
        End Set
    End Property


    ''' <summary>
    ''' Both branches place the same panels and labels in the "waiting for connection" state before
    ''' the status thread starts. Only the non-Integracao branch runs the version check and keeps
    ''' the agenda and user menus.
    ''' </summary>
    Public Sub frmInicio_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            pnlLabel.Visible = False
            pnlSincronizando.Visible = False
            pnlDesatualizado.Visible = False
            ' The Integracao profile may only integrate. Every menu except fmSair is hidden and no
            ' version check is done for it.
            If perfil.nivel.Equals("Integracao") Then
                Label1.Text = "PERFIL COM PERMISSÃO APENAS PARA INTEGRAÇÃO"
                isSincronizando = False
                pnlDesatualizado.Visible = False
                pnlLabel.Visible = False
                ' pnlLabel gets a different width in each branch (556 against 525) while the other
                ' positions match.
                pnlLabel.Size = New Size(556, 55)
                pnlSincronizando.Location = New Point(334, 219)
                pnlDesatualizado.Location = New Point(232, 232)
                Label5.Location = New Point(77, 22)
                Label5.Text = "Aguardando Conexão ..."
                picSincronizando.Visible = False
                picAguardandoRede.Visible = True
                ' Menu items are looked up by key in MDIParent1's MenuStrip. A key that is not
                ' present yields Nothing, and the property access then throws into the Catch
                ' below.
                My.Forms.MDIParent1.MenuStrip.Items.Item("fmAgenda").Visible = False
                My.Forms.MDIParent1.MenuStrip.Items.Item("fmIntegracao").Visible = False
                My.Forms.MDIParent1.MenuStrip.Items.Item("fmUsuario").Visible = False
                My.Forms.MDIParent1.MenuStrip.Items.Item("fmHelp").Visible = False
                My.Forms.MDIParent1.MenuStrip.Items.Item("fmSair").Visible = True
                My.Forms.MDIParent1.MenuStrip.Items.Item("fmSair").Enabled = True
                ' The status thread starts only after the panels are placed, so its first Invoke
                ' works on the laid-out controls.
                _mThreadStatusServidor = New System.Threading.Thread(AddressOf Me.StatusServidor)
                _mThreadStatusServidor.Start()

            Else
                Label1.Text = "ÁREA RESTRITA PARA USUÁRIOS DO PEP-ONLINE"
                isSincronizando = False
                pnlDesatualizado.Visible = False
                pnlLabel.Visible = False
                pnlLabel.Size = New Size(525, 55)
                pnlSincronizando.Location = New Point(334, 219)
                pnlDesatualizado.Location = New Point(232, 232)
                Label5.Location = New Point(77, 22)
                Label5.Text = "Aguardando Conexão ..."
                picSincronizando.Visible = False
                picAguardandoRede.Visible = True
                ' Runs on the UI thread before the status thread exists, and decides whether
                ' pnlDesatualizado or pnlLabel is shown first.
                verificarVersao()
                _mThreadStatusServidor = New System.Threading.Thread(AddressOf Me.StatusServidor)
                _mThreadStatusServidor.Start()
            End If

        Catch ex As Exception
            ' Any failure during load leaves the sync flag cleared and reports the message; the
            ' status thread is not started if the throw came before it.
            isSincronizando = False
            MessageBox.Show(ex.Message, "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Compares the version from BLL.Versao.getVersion with the VERSAO element of the decrypted
    ''' infosistema.xml. It shows either the normal label or the out-of-date panel, and in the
    ''' latter case it narrows the main menus.
    ''' </summary>
    Private Sub verificarVersao()
        ' The check repeats the profile test because StatusServidor also calls this through Invoke
        ' for every profile.
        If (Not perfil.nivel.Equals("Integracao")) Then
            Dim versao As String = String.Empty
            versao = BLL.Versao.getVersion
            Dim versaoXml As String = String.Empty
            ' Rooted at LocalAppData, like every other local file.
            Dim arquivoInfoSistema As String = Environment.GetEnvironmentVariable("LocalAppData") & ConfigurationManager.AppSettings("pathXML") & "\infosistema.xml"
            Dim doc As New Xml.XmlDocument
            If IO.File.Exists(arquivoInfoSistema) Then
                doc = New Xml.XmlDocument()
                Dim bll_funcao As New BLL.Funcao
                Dim txtCrypt As New System.Text.StringBuilder
                txtCrypt.Append(IO.File.ReadAllText(arquivoInfoSistema))
                Dim txtXML As New System.Text.StringBuilder
                ' The file on disk is ciphertext. DecryptXML with the "chave" setting, the same
                ' key used for every local XML file here, turns it back into XML text.
                txtXML.Append(bll_funcao.DecryptXML(txtCrypt, ConfigurationManager.AppSettings("chave")))
                doc.LoadXml(txtXML.ToString())
                ' A file without a /PEPOFFLINE/INFOSISTEMA node gives Nothing here, and the next
                ' line then throws. The Catch in Load or in StatusServidor picks that up.
                Dim node As Xml.XmlNode = doc.SelectSingleNode("/PEPOFFLINE/INFOSISTEMA")
                If (node.ChildNodes.Count > 0) Then
                    ' When the file is missing, or INFOSISTEMA has no children, versaoXml keeps
                    ' its initial value and is compared as it stands.
                    versaoXml = node("VERSAO").InnerText
                End If
            End If

            ' The comparison is exact text equality, so "1.2" and "1.2.0" count as different
            ' versions.
            If versaoXml = versao Then
                pnlDesatualizado.Visible = False
                pnlLabel.Visible = True
            Else
                ' When out of date, Agenda and Integracao are hidden and only Help and Sair stay
                ' usable. The user is then left with the download button on this panel.
                pnlDesatualizado.Visible = True
                pnlLabel.Visible = False
                My.Forms.MDIParent1.MenuStrip.Items.Item("fmAgenda").Visible = False
                My.Forms.MDIParent1.MenuStrip.Items.Item("fmIntegracao").Visible = False
                My.Forms.MDIParent1.MenuStrip.Items.Item("fmHelp").Visible = True
                My.Forms.MDIParent1.MenuStrip.Items.Item("fmHelp").Enabled = True
                My.Forms.MDIParent1.MenuStrip.Items.Item("fmSair").Visible = True
                My.Forms.MDIParent1.MenuStrip.Items.Item("fmSair").Enabled = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' Downloads the installer only when the main window's lbStatusServ label reads "1"; any other
    ''' text shows the "no connection" notice.
    ''' </summary>
    Private Sub btnNovaVersao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNovaVersao.Click
        Try
            If My.Forms.MDIParent1.lbStatusServ.Text = "1" Then
                ' The installer location comes from the pathInstalador setting, and a new
                ' WebBrowser control is handed to the download routine.
                BLL.Funcao.downloadPepOffline(ConfigurationManager.AppSettings.Item("pathInstalador"), New Windows.Forms.WebBrowser)
            Else
                MessageBox.Show("Você não tem conexão para fazer o download, aguarde o retorno.", "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Only hides the out-of-date panel. The menus stay as verificarVersao left them.
    ''' </summary>
    Private Sub PictureBox2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox2.Click
        Try
            pnlDesatualizado.Visible = False
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Each pass checks the close flags and then looks for pending diagnoses. With entries it
    ''' probes the service; a throw from the probe means no connection. With no entries, or after
    ''' one successful probe, the loop exits and the thread ends. Within this file the thread is
    ''' started only from Load.
    ''' </summary>
    Private Sub StatusServidor()
        ' The window and the main window's menus are changed, and messages shown, only through
        ' Invoke on the window's own thread: the drawing is not safe from two threads at once. The
        ' main window is this form's MdiParent; My.Forms here would build a new one on this thread.
        System.Windows.Forms.Control.CheckForIllegalCrossThreadCalls = False
        Do
            Try
                ' Abort on the current thread raises ThreadAbortException at once. The thread
                ' therefore ends as soon as either window has been closed.
                If clickedClose = 1 OrElse CType(MdiParent, MDIParent1).clickedClose = 1 Then
                    _mThreadStatusServidor.Abort()
                    Exit Sub
                End If
                ' Both flags are written back as 0, so later passes compare a known value instead
                ' of an unset one.
                clickedClose = 0
                CType(MdiParent, MDIParent1).clickedClose = 0

                ' True only when the diagnosis file exists, decrypts and its root has children. A
                ' missing file or a read error gives False.
                If verificarArquivos() Then
                    Me.Invoke(Sub()
                                  If Not perfil.nivel.Equals("Integracao") Then
                                      Label5.Text = "Verificando Conexão ..."
                                      picAguardandoRede.Visible = True
                                  End If
                                  pnlSincronizando.Visible = True
                              End Sub)
                    ' TestarWebService is the connectivity probe. If it throws, control jumps to
                    ' the Catch below, and that is how "no connection yet" is told apart from a
                    ' working link.
                    Dim servicoPep As New WsPepOffline.Service
                    servicoPep.TestarWebService()
                    Threading.Thread.Sleep(1)
                    ' Past the probe, the panel switches to the syncing picture, and Agenda,
                    ' Integracao and Usuario are disabled until integrar re-enables them.
                    Me.Invoke(Sub()
                                  Label5.Location = New Point(4, 22)
                                  Label5.Text = "Sincronizando informações - aguarde ..."
                                  isSincronizando = True
                                  picSincronizando.Visible = True
                                  picAguardandoRede.Visible = False
                                  System.Windows.Forms.Control.CheckForIllegalCrossThreadCalls = False
                                  My.Forms.MDIParent1.MenuStrip.Items.Item("fmAgenda").Enabled = False
                                  My.Forms.MDIParent1.MenuStrip.Items.Item("fmIntegracao").Enabled = False
                                  My.Forms.MDIParent1.MenuStrip.Items.Item("fmUsuario").Enabled = False
                              End Sub)
                    ' A new Thread object is built on each pass, but it is started only when
                    ' _blnProcesso shows no run active.
                    _mThread = New System.Threading.Thread(AddressOf Me.integrar)

                    ' _blnProcesso keeps a second integrar thread from starting while one runs.
                    ' integrar sets it back to False on both success and failure, so it is set
                    ' before the start: set after it, it would stay True behind a run that ended
                    ' at once.
                    If Not _blnProcesso = True Then
                        _blnProcesso = True
                        _mThread.Start()
                    End If
                    ' The version check runs on the UI thread right after integrar starts,
                    ' restoring pnlLabel or pnlDesatualizado under the sync panel.
                    Me.Invoke(New MethodInvoker(AddressOf verificarVersao))
                    Exit Do
                Else
                    ' With nothing to send, the idle label is shown. Only the Integracao profile
                    ' is told there are no files.
                    Me.Invoke(Sub()
                                  pnlLabel.Visible = True
                                  pnlSincronizando.Visible = False
                                  verificarVersao()
                                  If perfil.nivel.Equals("Integracao") Then
                                      MessageBox.Show("Não há arquivos para serem integrados", "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                  End If
                              End Sub)
                    ' Set from the status thread itself, outside the Invoke.
                    isSincronizando = False
                    Exit Do
                End If

            Catch ex As Exception
                ' Reached mainly when the probe fails. The close flags are checked again before
                ' any retry so that closing a window still ends the thread.
                isSincronizando = False
                If clickedClose = 1 OrElse CType(MdiParent, MDIParent1).clickedClose = 1 Then
                    _mThreadStatusServidor.Abort()
                    Exit Sub
                End If
                clickedClose = 0
                CType(MdiParent, MDIParent1).clickedClose = 0
                ' Only the Integracao profile keeps trying while entries are pending. The other
                ' profiles give up after one failure and fall back to the idle label.
                If perfil.nivel.Equals("Integracao") Then
                    If verificarArquivos() Then
                        ' Puts the panel back into the "waiting for connection" state that Load
                        ' set up.
                        Me.Invoke(Sub()
                                      pnlSincronizando.Visible = True
                                      Label5.Location = New Point(77, 22)
                                      Label5.Text = "Aguardando Conexão ..."
                                      picSincronizando.Visible = False
                                      picAguardandoRede.Visible = True
                                      pnlSincronizando.Visible = True
                                  End Sub)
                        ' The loop goes back to the close check and the probe with no pause
                        ' between tries.
                        Continue Do
                    Else
                        Me.Invoke(Sub()
                                      pnlLabel.Visible = True
                                      pnlSincronizando.Visible = False
                                      If perfil.nivel.Equals("Integracao") Then
                                          MessageBox.Show("Não há arquivos para serem integrados", "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                      End If
                                  End Sub)
                        Exit Do
                    End If
                Else
                    ' Profiles other than Integracao end the thread here; the version check
                    ' restores the panel that matches the local version.
                    Me.Invoke(Sub()
                                  pnlLabel.Visible = True
                                  pnlSincronizando.Visible = False
                                  verificarVersao()
                              End Sub)
                    Exit Do
                End If
            End Try
        Loop
    End Sub

    ''' <summary>
    ''' Requires both diagnostico.xml and resumoconsulta.xml to exist and to hold entries. It then
    ''' obtains an access key and sends each DIAGNOSTICO: a record via InserirProntuPac unless
    ''' ID_PRONTU_PAC is present, the diagnosis unless DIAG_ENVIADO is present, then the summary
    ''' with the same ID_AGENDA. Accepted entries are removed, and each file is re-encrypted right
    ''' after its change, so a later failure keeps what was already sent.
    ''' </summary>
    Public Sub integrar()

        Try

            Dim bll_funcao As New BLL.Funcao, txtCrypt As New System.Text.StringBuilder

            Dim xmlDiagnostico As String = Environment.GetEnvironmentVariable("LocalAppData") & ConfigurationManager.AppSettings("pathXML") & "\diagnostico.xml"
            Dim xmlResumo As String = Environment.GetEnvironmentVariable("LocalAppData") & ConfigurationManager.AppSettings("pathXML") & "\resumoconsulta.xml"

            Dim doc As New Xml.XmlDocument
            Dim docResumo As New Xml.XmlDocument
            System.Windows.Forms.Control.CheckForIllegalCrossThreadCalls = False

            ' And rather than AndAlso evaluates both tests. Each missing-file case gets its own
            ' message: both missing, only the diagnoses missing, or only the summaries missing.
            If Not IO.File.Exists(xmlDiagnostico) And Not IO.File.Exists(xmlResumo) Then
                Throw New Exception("Não há informações para serem importadas para o PEP-Online")
            Else
                If Not IO.File.Exists(xmlDiagnostico) Then
                    Throw New Exception("Nenhum diagnóstico cadastrado")
                End If
                If Not IO.File.Exists(xmlResumo) Then
                    Throw New Exception("Nenhuma anamnese cadastrada")
                End If
            End If

            ' By this point both files exist, so both blocks run; each one only confirms that its
            ' root element has children.
            If IO.File.Exists(xmlDiagnostico) Or IO.File.Exists(xmlResumo) Then
                If IO.File.Exists(xmlDiagnostico) Then
                    doc = New Xml.XmlDocument()
                    bll_funcao = New BLL.Funcao
                    txtCrypt = New System.Text.StringBuilder
                    txtCrypt.Append(IO.File.ReadAllText(xmlDiagnostico))
                    Dim txtXML As New System.Text.StringBuilder
                    txtXML.Append(bll_funcao.DecryptXML(txtCrypt, ConfigurationManager.AppSettings("chave")))
                    doc.LoadXml(txtXML.ToString())
                    Dim node As Xml.XmlNode = doc.SelectSingleNode("/PEPOFFLINE")
                    If node.ChildNodes.Count = 0 Then
                        Throw New Exception("Não há informações para serem importadas para o PEP-Online")
                    End If
                    ' The status label is written through Invoke because this method runs on the
                    ' integrar thread.
                    Me.Invoke(Sub()
                                  Label5.Location = New Point(4, 22)
                                  Label5.Text = "Sincronizando informações - aguarde ..."
                              End Sub)
                End If
                If IO.File.Exists(xmlResumo) Then
                    docResumo = New Xml.XmlDocument()
                    bll_funcao = New BLL.Funcao
                    txtCrypt = New System.Text.StringBuilder
                    txtCrypt.Append(IO.File.ReadAllText(xmlResumo))
                    Dim txtXML As New System.Text.StringBuilder
                    txtXML.Append(bll_funcao.DecryptXML(txtCrypt, ConfigurationManager.AppSettings("chave")))
                    docResumo.LoadXml(txtXML.ToString())
                    Dim nodeResumo As Xml.XmlNode = docResumo.SelectSingleNode("/PEPOFFLINE")
                    If nodeResumo.ChildNodes.Count = 0 Then
                        Throw New Exception("Nenhuma anamnese foi cadastrada")
                    End If
                End If

            End If

            ' servicoAcesso issues the access key, and servicoPep receives every insert.
            Dim servicoPep As New WsPepOffline.Service
            Dim servicoAcesso As New WsUniAcesso.Service
            Dim auth As New WsPepOffline.AuthHeader
            Dim sistema As String = ConfigurationManager.AppSettings("SISTEMA")
            Dim idUsrSist As String = perfil.idUsrSist
            Dim metodoAcesso As String = "<ACCESS_METHOD_KEY>"
            Dim passw As String = "<ACCESS_PASSWORD>"
            ' The access key must be obtained and set in the AuthHeader before the first call on
            ' servicoPep.
            Dim chaveAcesso As String = servicoAcesso.RetornaChaveAcesso(idUsrSist, sistema, ConfigurationManager.AppSettings("PERMISSAO"), "WsPepOffLine", metodoAcesso, passw)
            ' The header carries the user id, the SISTEMA setting and the service name. The
            ' Password field holds the issued access key rather than a user password.
            auth.Operador = idUsrSist
            auth.Sistema = ConfigurationManager.AppSettings("SISTEMA")
            auth.Servico = "WsPepOffLine"
            auth.Password = chaveAcesso

            ' The header is attached once, and every later call on servicoPep sends it.
            servicoPep.AuthHeaderValue = auth
            bll_funcao = New BLL.Funcao
            txtCrypt = New System.Text.StringBuilder
            ' The diagnosis file is read and decrypted again, and doc is reloaded from it,
            ' replacing the copy used for validation.
            txtCrypt.Append(IO.File.ReadAllText(xmlDiagnostico))

            Dim txtDecriptado As New System.Text.StringBuilder
            txtDecriptado.Append(bll_funcao.DecryptXML(txtCrypt, ConfigurationManager.AppSettings("chave")))

            doc.LoadXml(txtDecriptado.ToString())
            ' cont counts summaries sent and picks the final message. textoFalha collects the
            ' names of patients whose record was refused.
            Dim cont As Integer = 0
            Dim textoFalha As New System.Text.StringBuilder
            Dim idProntuario As String = "0"
            Dim vetor(2) As String
            Dim listaTxt As New Generic.List(Of String())
            Dim idDiagCid As String
            Dim retorno As String = String.Empty
            Dim codPessoa As String = String.Empty

            ' A list taken before the loop: each sent entry is removed from doc, which would end a
            ' walk over the live node list.
            For Each node As Xml.XmlNode In doc.SelectNodes("/PEPOFFLINE/DIAGNOSTICO").Cast(Of Xml.XmlNode).ToList()

                ' Every element read below has to exist in the DIAGNOSTICO entry; a missing one
                ' makes InnerText throw and ends the whole run in the Catch.
                If Not IsNothing(node) Then

                    Dim vlrCidPr As String = node("CIDPRINCIPAL").InnerText
                    Dim vlrCidPrDesc As String = node("CIDPRINCIPALDESC").InnerText
                    Dim vlrCidSec As String = node("CIDSECUNDARIO").InnerText
                    Dim vlrCidSecDesc As String = node("CIDSECUNDARIODESC").InnerText


                    Dim idEmpresaSist As String = node("ID_EMPRESA_SIST").InnerText
                    Dim idAgenda As String = node("ID_AGENDA").InnerText
                    Dim idInstal As String = node("ID_INSTAL").InnerText
                    Dim idPessoa As String = node("ID_PESSOA").InnerText
                    Dim idPrestador As String = node("ID_PRESTADOR").InnerText
                    Dim idUsrSistDiag As String = node("ID_USR_SIST").InnerText
                    Dim data_ini_prontu As String = node("DATA_INI_PRONTU").InnerText
                    Dim idUsrContr As String = ""
                    ' The description stamps the current date and time in the machine's culture
                    ' format.
                    Dim descricao As String = "IMPORTAÇÃO DE DADOS DO PEPOFFLINE - " & Date.Now.ToString
                    Dim data_fim_prontu As String = node("DATA_FIM_PRONTU").InnerText
                    Dim procedimentosDescricao As String = node("DESCRICAO").InnerText

                    codPessoa = idPessoa
                    Dim dataIniProntu As String = node("DATA_INI_PRONTU").InnerText

                    bll_funcao = New BLL.Funcao
                    txtCrypt = New System.Text.StringBuilder
                    ' The summary file is re-read for each diagnosis, so it reflects the summaries
                    ' removed and rewritten on earlier iterations.
                    txtCrypt.Append(IO.File.ReadAllText(xmlResumo))

                    Dim txtXML As New System.Text.StringBuilder
                    txtXML.Append(bll_funcao.DecryptXML(txtCrypt, ConfigurationManager.AppSettings("chave")))

                    docResumo.LoadXml(txtXML.ToString())

                    ' The patient name is read before the insert so the failure branch can list
                    ' it. A diagnosis without a summary with this ID_AGENDA has no name to list.
                    Dim nomePac As String = docResumo.SelectSingleNode("/PEPOFFLINE/RESUMOCONSULTA[ID_AGENDA=" & idAgenda.ToString & "]")?.Item("NOME_PAC").InnerText
                    ' A record created on an earlier run, kept in ID_PRONTU_PAC, is not created again.
                    idProntuario = If(IsNothing(node("ID_PRONTU_PAC")), servicoPep.InserirProntuPac(idEmpresaSist, idAgenda, idInstal, idPessoa, idPrestador, idUsrSistDiag, data_ini_prontu, idUsrContr, descricao, data_fim_prontu, procedimentosDescricao), node("ID_PRONTU_PAC").InnerText)

                    ' Only an all-digit reply counts as a record id. For example, "4711" passes,
                    ' while a reply such as "12a" sends the patient's name to the failure list and
                    ' leaves the entry in the file.
                    If System.Text.RegularExpressions.Regex.IsMatch(idProntuario, "^[0-9]+$") Then

                        ' The principal CID id from the entry is what InserirDiagPac receives.
                        idDiagCid = node("ID_DIAG_CID_PRINC").InnerText
                        ' DIAG_ENVIADO marks a diagnosis already accepted on an earlier run.
                        retorno = If(IsNothing(node("DIAG_ENVIADO")), servicoPep.InserirDiagPac(idDiagCid, idEmpresaSist, idProntuario, idUsrSistDiag, data_ini_prontu, data_fim_prontu, "", ""), "OK")
                        ' A reply other than "OK" aborts the run before the local entry is
                        ' removed. The record stays on the service, so its id is kept with the
                        ' entry for the next run.
                        If Not retorno = "OK" Then
                            ' The id is appended as a new child of the entry. The whole document
                            ' is then encrypted and written over the file before the throw.
                            If IsNothing(node("ID_PRONTU_PAC")) Then node.AppendChild(doc.CreateElement("ID_PRONTU_PAC")).InnerText = idProntuario
                            IO.File.WriteAllText(xmlDiagnostico, bll_funcao.EncryptXML(New System.Text.StringBuilder(doc.OuterXml), ConfigurationManager.AppSettings("chave")))
                            Throw New Exception("Erro ao incluir diagnostico.")
                        End If

                        vetor(0) = idPessoa
                        vetor(1) = idAgenda
                        listaTxt.Add(vetor)

                        ' Removes the sent diagnosis from the in-memory document, encrypts its text
                        ' and overwrites the file; the plain XML never reaches the disk. The entry
                        ' is deleted locally only after both the record and the diagnosis inserts
                        ' have returned.
                        Dim noApagar As Xml.XmlNode = node.SelectSingleNode("/PEPOFFLINE[DIAGNOSTICO[ID_AGENDA=" + idAgenda + "][ID_PESSOA=" & idPessoa & "]]")
                        noApagar.RemoveChild(node.SelectSingleNode("/PEPOFFLINE/DIAGNOSTICO[ID_AGENDA=" + idAgenda + "][ID_PESSOA=" & idPessoa & "]"))

                        txtCrypt = New System.Text.StringBuilder
                        txtCrypt.Append(doc.OuterXml)

                        Dim txtCriptografado As New System.Text.StringBuilder
                        txtCriptografado.Append(bll_funcao.EncryptXML(txtCrypt, ConfigurationManager.AppSettings("chave")))

                        Dim gravador As IO.StreamWriter
                        ' CreateText overwrites the file. The forward slash resolves to the same
                        ' file that xmlDiagnostico names.
                        gravador = IO.File.CreateText(Environment.GetEnvironmentVariable("LocalAppData") & ConfigurationManager.AppSettings("pathXML") & "/diagnostico.xml")
                        gravador.Write(txtCriptografado.ToString())
                        gravador.Flush()
                        gravador.Close()

                        ' The summary file is decrypted afresh so the lookup below sees the
                        ' current state on disk.
                        bll_funcao = New BLL.Funcao
                        txtCrypt = New System.Text.StringBuilder
                        txtCrypt.Append(IO.File.ReadAllText(xmlResumo))

                        txtDecriptado = New System.Text.StringBuilder
                        txtDecriptado.Append(bll_funcao.DecryptXML(txtCrypt, ConfigurationManager.AppSettings("chave")))

                        docResumo.LoadXml(txtDecriptado.ToString())
                        ' Summaries are matched by ID_AGENDA alone. A diagnosis with no matching
                        ' summary has already been removed, and it neither sends a summary nor
                        ' adds to cont.
                        Dim noResumo As Xml.XmlNode = docResumo.SelectSingleNode("/PEPOFFLINE/RESUMOCONSULTA[ID_AGENDA=" & idAgenda.ToString & "]")
                        If Not IsNothing(noResumo) Then
                            ' The company and user ids sent with the summary come from the summary
                            ' entry, replacing the diagnosis values.
                            idEmpresaSist = noResumo("ID_EMPRESA_SIST").InnerText
                            idUsrSistDiag = noResumo("ID_USR_SIST").InnerText
                            Dim dtHoraResp As String = noResumo("DT_HORA_RESP").InnerText
                            Dim txtResumo As String = noResumo("RESUMO").InnerText
                            Dim vlrFinal As String = ""
                            idAgenda = noResumo("ID_AGENDA").InnerText

                            Dim descricaoResumo As String = "IMPORTAÇÃO DE DADOS DO PEPOFFLINE - " & Date.Now.ToString

                            ' The summary is tied to the record id obtained or reused above.
                            ' vlrFinal is sent empty.
                            retorno = servicoPep.InserirRespPac(idEmpresaSist, idUsrSistDiag, dtHoraResp, txtResumo, vlrFinal, idAgenda, idProntuario, descricaoResumo)

                            ' The count rises before the reply is checked. A refused summary
                            ' throws below, and the Catch message replaces the final count
                            ' message.
                            cont = cont + 1

                            ' The diagnosis, already removed, goes back to its file marked as sent
                            ' to this record, so a later run sends only the summary.
                            If Not retorno = "OK" Then
                                If IsNothing(node("ID_PRONTU_PAC")) Then node.AppendChild(doc.CreateElement("ID_PRONTU_PAC")).InnerText = idProntuario
                                If IsNothing(node("DIAG_ENVIADO")) Then node.AppendChild(doc.CreateElement("DIAG_ENVIADO")).InnerText = "S"
                                ' AppendChild puts the entry back at the end of the root, so it
                                ' now follows the entries still pending.
                                doc.DocumentElement.AppendChild(node)
                                IO.File.WriteAllText(xmlDiagnostico, bll_funcao.EncryptXML(New System.Text.StringBuilder(doc.OuterXml), ConfigurationManager.AppSettings("chave")))
                                Throw New Exception("Erro ao incluir resumo")
                            End If

                            vetor(0) = idPessoa
                            vetor(1) = idAgenda
                            listaTxt.Add(vetor)

                            ' Same removal pattern as for the diagnosis, keyed on ID_AGENDA only,
                            ' followed by an encrypted overwrite of resumoconsulta.xml.
                            Dim noApagarResumo As Xml.XmlNode = docResumo.SelectSingleNode("/PEPOFFLINE[RESUMOCONSULTA[ID_AGENDA=" & idAgenda.ToString & "]]")
                            noApagarResumo.RemoveChild(noApagarResumo.SelectSingleNode("/PEPOFFLINE/RESUMOCONSULTA[ID_AGENDA=" & idAgenda.ToString & "]"))

                            txtCrypt = New System.Text.StringBuilder
                            txtCrypt.Append(docResumo.OuterXml)

                            Dim txtCriptografadoResumo As New System.Text.StringBuilder
                            txtCriptografadoResumo.Append(bll_funcao.EncryptXML(txtCrypt, ConfigurationManager.AppSettings("chave")))

                            Dim gravadorResumo As IO.StreamWriter
                            gravadorResumo = IO.File.CreateText(Environment.GetEnvironmentVariable("LocalAppData") & ConfigurationManager.AppSettings("pathXML") & "/resumoconsulta.xml")
                            gravadorResumo.Write(txtCriptografadoResumo.ToString())
                            gravadorResumo.Flush()
                            gravadorResumo.Close()

                            ' For the Medico profile, the data from the diagnosis and the summary,
                            ' the local folder and the key also go to BLL.Funcao.inserirAnamnese.
                            If perfil.nivel = "Medico" Then
                                bll_funcao = New BLL.Funcao
                                bll_funcao.inserirAnamnese(idProntuario, codPessoa, idAgenda, dataIniProntu, txtResumo, nomePac, vlrCidPr, vlrCidPrDesc, vlrCidSec, vlrCidSecDesc, procedimentosDescricao, Environment.GetEnvironmentVariable("LocalAppData") & ConfigurationManager.AppSettings("pathXML"), ConfigurationManager.AppSettings("chave"), idPrestador)
                            End If
                        End If

                    Else
                        ' When no summary supplied a name, nomePac is Nothing and only a line
                        ' break is appended.
                        textoFalha.Append(vbCrLf + nomePac)
                    End If
                End If
            Next

            ' Cleared before the UI update so that a later pass of the status thread can start a
            ' new run.
            _blnProcesso = False
            ' The menus disabled in StatusServidor are enabled again. The message depends on cont:
            ' 0 gives "nothing included", 1 the singular form, and for example 2 gives "2
            ' registros foram cadastrados". The list of unregistered patients is appended only
            ' when textoFalha has text.
            Me.Invoke(Sub()
                          pnlSincronizando.Visible = False
                          Label1.Visible = True
                          pnlLabel.Visible = True
                          isSincronizando = False
                          My.Forms.MDIParent1.MenuStrip.Items.Item("fmAgenda").Enabled = True
                          My.Forms.MDIParent1.MenuStrip.Items.Item("fmIntegracao").Enabled = True
                          My.Forms.MDIParent1.MenuStrip.Items.Item("fmUsuario").Enabled = True
                          Dim textoPacientesNaoCadastrados As String = vbCrLf + vbCrLf + "Os pacientes abaixo não estão cadastrados no PEP." + vbCrLf + "Favor providenciar o cadastramento e tente novamente mais tarde."

                          If (cont = 0) Then
                              MessageBox.Show("Nenhum registro foi incluído no PEP-Online. " & IIf(textoFalha.ToString.Equals(""), "", textoPacientesNaoCadastrados + textoFalha.ToString) & "", "AVISO", MessageBoxButtons.OK, MessageBoxIcon.Information)
                          ElseIf (cont = 1) Then
                              MessageBox.Show("Integração realizada com sucesso, " + cont.ToString + " registro cadastrado." & IIf(textoFalha.ToString.Equals(""), "", textoPacientesNaoCadastrados + textoFalha.ToString) & "", "AVISO", MessageBoxButtons.OK, MessageBoxIcon.Information)
                          ElseIf (cont > 1) Then
                              MessageBox.Show("Integração realizada com sucesso, " + cont.ToString + " registros foram cadastrados." & IIf(textoFalha.ToString.Equals(""), "", textoPacientesNaoCadastrados + textoFalha.ToString) & "", "AVISO", MessageBoxButtons.OK, MessageBoxIcon.Information)
                          End If
                      End Sub)
        Catch ex As Exception
            _blnProcesso = False
            ' On any failure the flags are cleared so the next sync can start, and the menus
            ' disabled in StatusServidor are enabled again.
            Me.Invoke(Sub()
                          pnlSincronizando.Visible = False
                          isSincronizando = False
                          My.Forms.MDIParent1.MenuStrip.Items.Item("fmAgenda").Enabled = True
                          My.Forms.MDIParent1.MenuStrip.Items.Item("fmIntegracao").Enabled = True
                          My.Forms.MDIParent1.MenuStrip.Items.Item("fmUsuario").Enabled = True
                          MessageBox.Show(ex.Message, "ALERTA", MessageBoxButtons.OK, MessageBoxIcon.Error)
                      End Sub)
        End Try
    End Sub

    ''' <summary>
    ''' Closing this window, also with the main window, stops the status thread as Sair does: the
    ''' Integracao profile's thread would otherwise keep waiting for a connection.
    ''' </summary>
    Private Sub frmInicio_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        clickedClose = 1
    End Sub

    ''' <summary>
    ''' Reports whether diagnostico.xml holds at least one child under /PEPOFFLINE. A missing file
    ''' falls through to the default False, and any read or decrypt error shows a message box and
    ''' also returns False.
    ''' </summary>
    Private Function verificarArquivos() As Boolean

        Try

            Dim xmlDiagnostico As String = Environment.GetEnvironmentVariable("LocalAppData") & ConfigurationManager.AppSettings("pathXML") & "\diagnostico.xml"

            If IO.File.Exists(xmlDiagnostico) Then
                Dim doc As New Xml.XmlDocument()
                Dim bll_funcao As New BLL.Funcao
                Dim txtCrypt As New System.Text.StringBuilder
                txtCrypt.Append(IO.File.ReadAllText(xmlDiagnostico))
                Dim txtXML As New System.Text.StringBuilder
                txtXML.Append(bll_funcao.DecryptXML(txtCrypt, ConfigurationManager.AppSettings("chave")))
                doc.LoadXml(txtXML.ToString())
                Dim node As Xml.XmlNode = doc.SelectSingleNode("/PEPOFFLINE")
                ' With the default XmlDocument settings, whitespace between elements is not kept,
                ' so an empty root counts zero children.
                If node.ChildNodes.Count > 0 Then
                    Return True
                Else
                    Return False
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

End Class
