Public Class MDIParent1

    ''' <summary>
    ''' Thread running StatusServidor; it is created only in MDIParent1_Load when primeiraVez is
    ''' "0", and it is aborted either by closeIt or by the loop itself once a close flag reads "1".
    ''' </summary>
    Public _mThreadStatusServidor As Threading.Thread

    ''' <summary>
    ''' Worker for integrar. A new Thread object is built on every request from Sair or the
    ''' integration menu, but only one built while _blnProcesso was False is ever started.
    ''' </summary>
    Private _mThread As Threading.Thread
    ''' <summary>
    ''' True from the moment a run of integrar is started until that run ends, normally or through
    ''' its Catch; both menu handlers test it, so at most one run is active at a time.
    ''' </summary>
    Private _blnProcesso As Boolean
    ''' <summary>
    ''' String flag that is not assigned in this class; the load handler starts the status thread
    ''' only when it equals "0".
    ''' </summary>
    Private _primeiraVez As String
    ''' <summary>
    ''' Close request kept as a string: Integer assignments such as clickedClose = 1 store "1".
    ''' StatusServidor and integrar treat "1" here or on frmInicio as a request to shut down.
    ''' </summary>
    Private _clickedClose As String
    Private _isSincronizando As Boolean

    ''' <summary>
    ''' Parameterless delegate that fechaForm hands to Invoke so that closeIt runs on the window's
    ''' own thread.
    ''' </summary>
    Private Delegate Sub fecharDelegate()

#Region "Propriedades"
    Public Property primeiraVez() As String
        Get
            Return _primeiraVez
        End Get
        Set(ByVal value As String)
            _primeiraVez = value
        End Set
    End Property

    Public Property clickedClose() As String
        Get
            Return _clickedClose
        End Get
        Set(ByVal value As String)
            _clickedClose = value
        End Set
    End Property

    ''' <summary>
    ''' True while integrar is sending records, and the exit menu checks it.
    ''' </summary>
    Public Property isSincronizando() As Boolean
        Get
            Return _isSincronizando
        End Get
        Set(ByVal value As Boolean)
            _isSincronizando = value
        End Set
    End Property
#End Region

#Region "Eventos"

    ''' <summary>
    ''' Shows the agenda as a child of this window. With three or more children open, the default
    ''' instances of frmAgenda and frmAlterarSenha are disposed first; VB's default-instance
    ''' property builds a new frmAgenda on the next access, so the agenda then reopens in a fresh
    ''' state.
    ''' </summary>
    Private Sub NewToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewToolStripMenuItem.Click
        Try

            Dim intQtd As Integer = MdiChildren.Length

            If intQtd >= 3 Then
                frmAgenda.Dispose()
                frmAlterarSenha.Dispose()
            End If

            frmAgenda.MdiParent = Me
            frmAgenda.Show()

        Catch ex As Exception
            ' Handlers in this class report a failure by showing the exception's message in an
            ' error box; the form is left as it was.
            MessageBox.Show(ex.Message, "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Uses the default frmAlterarSenha instance, so repeated clicks work on one form instead of
    ''' opening copies.
    ''' </summary>
    Private Sub AlterarSenhaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AlterarSenhaToolStripMenuItem.Click
        Try
            frmAlterarSenha.MdiParent = Me
            frmAlterarSenha.Show()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Copies the local agenda.xml, unchanged, into the folder the user picks. Only the folder part
    ''' of the chosen path is used: the copy is named agenda.xml whatever file name was typed in the
    ''' dialog.
    ''' </summary>
    Private Sub SalvarEmDiscoExternoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SalvarEmDiscoExternoToolStripMenuItem.Click
        Try

            Dim dial As New SaveFileDialog()
            dial.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
            dial.Title = "Salvar Como"
            dial.FileName = "agenda"
            dial.Filter = "Arquivo Xml (*.xml)|*.xml"

            ' Cancelling the dialog leaves without copying anything.
            If dial.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Dim infoReader As System.IO.FileInfo
                Dim strPath As String = dial.FileName
                ' Keeps everything up to and including the last separator. Example: a chosen path
                ' C:\Docs\minha.xml becomes C:\Docs\, so the target becomes C:\Docs\agenda.xml.
                strPath = strPath.Substring(0, strPath.LastIndexOf(IO.Path.DirectorySeparatorChar) + 1)
                ' The source is LocalAppData followed by the pathXML setting and the file name, so
                ' that setting must begin with a separator; every local file path in this class is
                ' built the same way.
                infoReader = New System.IO.FileInfo(System.Environment.GetEnvironmentVariable("LocalAppData") & System.Configuration.ConfigurationManager.AppSettings("pathXML") & "\agenda.xml")
                ' CopyTo without an overwrite argument throws when agenda.xml already exists in
                ' that folder; the Catch then shows the IOException message and the existing file
                ' is left in place.
                infoReader.CopyTo(strPath & "agenda.xml")

                MessageBox.Show("Arquivo exportado com sucesso", "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Replaces the local agenda.xml with the contents of a file the user picks. The text is taken
    ''' as it is, with no check that it parses as XML or holds an agenda.
    ''' </summary>
    Private Sub ImportarParaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImportarParaToolStripMenuItem.Click
        Try
            Dim dial As New OpenFileDialog()
            dial.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
            dial.Title = "Importar agenda"
            dial.FileName = "agenda.xml"
            dial.Filter = "Arquivo Xml (*.xml)|*.xml"

            ' Cancelling the dialog leaves the local agenda untouched.
            If dial.ShowDialog() = DialogResult.OK Then

                Dim infoReader As System.IO.FileInfo
                Dim strFileName As String = dial.FileName
                infoReader = New System.IO.FileInfo(strFileName)

                Dim sourceStream As IO.StreamReader
                Dim destinationStream As IO.StreamWriter
                Dim textoArquivo As New Text.StringBuilder

                ' The chosen file is read, and closed, before the local agenda is touched, so one
                ' that cannot be read leaves the local agenda as it was.
                sourceStream = IO.File.OpenText(strFileName)
                textoArquivo.Append(sourceStream.ReadToEnd())
                sourceStream.Close()

                ' Any existing local agenda is deleted; the chosen file's text then becomes the new
                ' local agenda.xml.
                If System.IO.File.Exists(System.Environment.GetEnvironmentVariable("LocalAppData") & System.Configuration.ConfigurationManager.AppSettings("pathXML") & "\agenda.xml") Then
                    System.IO.File.Delete(System.Environment.GetEnvironmentVariable("LocalAppData") & System.Configuration.ConfigurationManager.AppSettings("pathXML") & "\agenda.xml")
                End If
                ' OpenText reads UTF-8, or the encoding a byte order mark names, and CreateText
                ' writes UTF-8, so the stored agenda is UTF-8 whatever encoding the source used.
                destinationStream = IO.File.CreateText(System.Environment.GetEnvironmentVariable("LocalAppData") & System.Configuration.ConfigurationManager.AppSettings("pathXML") & "\agenda.xml")
                destinationStream.Write(textoArquivo.ToString())
                destinationStream.Flush()
                destinationStream.Close()

                MessageBox.Show("Arquivo importado com sucesso", "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Starts the blink timer, then handles two separate cases. With perfil unset, the four top
    ''' menus are disabled, the strip is hidden and FormOpen is called with frmLogin, this window
    ''' and Maximized; independently, the status thread starts when primeiraVez is "0".
    ''' </summary>
    Public Sub MDIParent1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Timer1 acts only while lbStatusServ is "1", so starting it before the status thread
        ' exists has no effect until the first successful probe.
        Timer1.Start()

        Try

            ' A perfil of Nothing is treated here as no one logged in.
            If IsNothing(perfil) Then
                MenuStrip.Items.Item("fmAgenda").Enabled = False
                MenuStrip.Items.Item("fmIntegracao").Enabled = False
                MenuStrip.Items.Item("fmHelp").Enabled = False
                MenuStrip.Items.Item("fmSair").Enabled = False

                MenuStrip.Visible = False

                FormOpen(True, frmLogin, Me, FormWindowState.Maximized)
            End If

            If primeiraVez = "0" Then
                ' The loading gif marks the integration menu as still connecting until
                ' StatusServidor's first probe replaces it with the green or the red ball.
                IntegrarComPEPOnlineToolStripMenuItem.Image = Image.FromFile(ProgramFilesx86() & System.Configuration.ConfigurationManager.AppSettings("pathImage") & "/Carregando.gif")
                ' A new Thread is a foreground thread by default and would keep the process alive
                ' after the window closes; closeIt and the loop's own Abort are what end it.
                _mThreadStatusServidor = New Threading.Thread(AddressOf StatusServidor)
                _mThreadStatusServidor.Start()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Exit menu. Nothing happens unless more than one MDI child is open. After a Yes it refuses
    ''' while this window or frmInicio is synchronizing, closes at once for the "Integracao" level,
    ''' and otherwise first sends pending records when diagnostico.xml has entries and the server is
    ''' online.
    ''' </summary>
    Private Sub SairToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles fmSair.Click
        Try

            If MdiChildren.Length > 1 Then
                Dim resposta As DialogResult = MessageBox.Show("Deseja sair do Sistema?", "Aviso", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

                ' Any answer other than No goes on; with YesNo buttons that means Yes.
                If resposta <> DialogResult.No Then
                    ' Or evaluates both flags; the one on frmInicio covers a synchronization that
                    ' form started.
                    If frmInicio.isSincronizando = True Or isSincronizando = True Then
                        MessageBox.Show("Aguarde o término da sincronização.", "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        ' The "Integracao" level closes without sending anything. perfil must be
                        ' set at this point, or reading nivel throws and the Catch shows the
                        ' error.
                        If perfil.nivel.Equals("Integracao") Then
                            ' Both flags are set before closing so that StatusServidor, on its
                            ' next pass, also ends itself.
                            clickedClose = 1
                            frmInicio.clickedClose = 1
                            fechaForm()
                        Else
                            ' And evaluates both sides, so verificarArquivos runs, and may show
                            ' its own error box, even while the server is offline. When both hold,
                            ' the close is handed to integrar: the flags below make it call
                            ' fechaForm after it has shown its result.
                            If verificarArquivos() And lbStatusServ.Text = "1" Then

                                clickedClose = 1
                                frmInicio.clickedClose = 1
                                ' This shared switch turns off the cross-thread check for every
                                ' control in the process, not only for this window.
                                Control.CheckForIllegalCrossThreadCalls = False
                                _mThread = New Threading.Thread(AddressOf integrar)

                                ' _blnProcesso keeps a second run from starting while one is
                                ' active. A new Thread object is built each time, but it is
                                ' only started when no run is in progress. The flags are set
                                ' before the start, so a run that ends at once clears them.
                                If Not _blnProcesso Then
                                    _blnProcesso = True
                                    Me.isSincronizando = False
                                    _mThread.Start()
                                End If

                                ' The menus stay disabled and the waiting panel stays visible
                                ' until integrar restores them through Invoke, at its end or in
                                ' its Catch.
                                MenuStrip.Items.Item("fmAgenda").Enabled = False
                                MenuStrip.Items.Item("fmIntegracao").Enabled = False
                                pnlSincronizando.Visible = True
                                Me.Label5.Location = New Point(140, 22)
                                Me.Label5.Text = "Aguarde ..."

                                ' Leaves with the window still open; it closes only when
                                ' integrar's run ends normally and calls fechaForm.
                                Exit Sub
                            Else
                                ' No pending diagnoses, an unreadable diagnosis file or an offline
                                ' server closes straight away; any records not sent stay in the
                                ' local files for a later run.
                                clickedClose = 1
                                frmInicio.clickedClose = 1
                                fechaForm()
                            End If
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Tells whether the decrypted diagnostico.xml holds at least one child under its PEPOFFLINE
    ''' root. A missing file falls through to the end, where a VB Function returns its default,
    ''' False. A decryption or parse error, or a file with no such root (SelectSingleNode gives
    ''' Nothing and ChildNodes throws), shows the message and also yields False.
    ''' </summary>
    Private Function verificarArquivos() As Boolean
        Try
            Dim strPath As String = System.Environment.GetEnvironmentVariable("LocalAppData") & System.Configuration.ConfigurationManager.AppSettings("pathXML") & "\diagnostico.xml"

            If System.IO.File.Exists(strPath) Then
                Dim xmlXML As New Xml.XmlDocument
                Dim fc As New BLL.Funcao
                Dim originalXml As New Text.StringBuilder
                originalXml.Append(IO.File.ReadAllText(strPath))

                Dim newXml As New Text.StringBuilder
                newXml.Append(fc.DecryptXML(originalXml, System.Configuration.ConfigurationManager.AppSettings("chave")))

                xmlXML.LoadXml(newXml.ToString())
                Dim nodeRaiz As Xml.XmlNode = xmlXML.SelectSingleNode("/PEPOFFLINE")

                ' Any child counts, whatever its name; integrar later looks only at DIAGNOSTICO
                ' children.
                If nodeRaiz.ChildNodes.Count > 0 Then
                    Return True
                Else
                    Return False
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Marshals closeIt onto the window's thread with Invoke, so it can be called both from the UI
    ''' thread and from the integrar worker; Invoke waits until closeIt has returned.
    ''' </summary>
    Public Sub fechaForm()
        Try

            Me.Invoke(New fecharDelegate(AddressOf closeIt))

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Disposes the default About, agenda and password forms, stops the status thread and closes
    ''' the window, in that order. If any step throws, its message is shown and the later steps,
    ''' Close included, do not run.
    ''' </summary>
    Private Sub closeIt()
        Try
            frmAbout.Dispose()
            frmAgenda.Dispose()
            frmAlterarSenha.Dispose()
            ' Abort raises ThreadAbortException inside StatusServidor, which ends its endless
            ' loop.
            _mThreadStatusServidor.Abort()
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Closing the window, also with its close button, stops the status thread as Sair does.
    ''' </summary>
    Private Sub MDIParent1_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' The status loop checks this flag at the start of each pass, so its thread ends after the
        ' probe in progress returns, not at the moment the window closes.
        clickedClose = 1
    End Sub

    ''' <summary>
    ''' Starts a manual integration after a Yes, and only while lbStatusServ is "1". "0" means the
    ''' last probe failed; any other text means StatusServidor has not yet finished its first probe,
    ''' so the user is told the server is still connecting.
    ''' </summary>
    Sub IntegrarComPEPOnlineToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IntegrarComPEPOnlineToolStripMenuItem.Click
        Try
            If Me.lbStatusServ.Text = "1" Then
                Control.CheckForIllegalCrossThreadCalls = False

                Dim resposta As DialogResult = MessageBox.Show("Deseja integrar com o PEP-Online?", "Aviso", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

                ' Returning here leaves the flags and the menus untouched.
                If resposta = DialogResult.No Then
                    Return
                Else
                    ' Unlike the Sair path, clickedClose is not set here, so integrar closes the
                    ' window afterwards only when an exit was already requested.
                    _mThread = New Threading.Thread(AddressOf integrar)

                    ' The flags are set before the start, so a run that ends at once clears
                    ' them.
                    If Not _blnProcesso Then
                        _blnProcesso = True
                        Me.isSincronizando = False
                        _mThread.Start()
                    End If

                    MenuStrip.Items.Item("fmAgenda").Enabled = False
                    MenuStrip.Items.Item("fmIntegracao").Enabled = False
                    ' Shown even when a run was already active and no new thread started; the
                    ' running thread hides it again when it finishes.
                    pnlSincronizando.Visible = True
                    Me.Label5.Location = New Point(140, 22)
                    Me.Label5.Text = "Aguarde ..."
                    Exit Sub
                End If
            ElseIf Me.lbStatusServ.Text = "0" Then
                MessageBox.Show("Sem conexão no momento, aguarde o retorno de sua conexão", "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            Else
                MessageBox.Show("Conectando servidor...", "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Worker-thread routine that sends each DIAGNOSTICO row of diagnostico.xml to the service and
    ''' then the matching RESUMOCONSULTA of resumoconsulta.xml, removing each sent record from its
    ''' encrypted file as it goes, so a run that stops part-way can be resumed. A row goes through
    ''' InserirProntuPac, InserirDiagPac and InserirRespPac, using the record id the first call
    ''' returns. Any exception, including the validation ones below, ends the run in the Catch,
    ''' which restores the menus and shows the message.
    ''' </summary>
    Public Sub integrar()
        Try

            Dim fc As New BLL.Funcao()
            Dim originalXml As New Text.StringBuilder
            Dim newXml As New Text.StringBuilder
            Dim cripXml As New Text.StringBuilder

            ' This turns off the cross-thread check. Even so, this worker thread changes Label5, the
            ' panel and the menus, and shows its messages, only through Invoke on the window's own
            ' thread, because the drawing is not safe from two threads at once.
            Control.CheckForIllegalCrossThreadCalls = False

            ' These paths use a backslash and the rewrites inside the loop use a forward slash;
            ' Windows resolves both to the same files.
            Dim strPath As String = System.Environment.GetEnvironmentVariable("LocalAppData") & System.Configuration.ConfigurationManager.AppSettings("pathXML") & "\diagnostico.xml"
            Dim strPathResumo As String = System.Environment.GetEnvironmentVariable("LocalAppData") & System.Configuration.ConfigurationManager.AppSettings("pathXML") & "\resumoconsulta.xml"

            Dim DocumentXML As New Xml.XmlDocument()
            Dim DocumentResumoXML As New Xml.XmlDocument()
            Dim DocumentNomePacXML As New Xml.XmlDocument()

            ' The three checks report the most specific case: both files missing, then each one
            ' alone. Past them both files exist, so the block below runs and loads both.
            If Not System.IO.File.Exists(strPath) And Not System.IO.File.Exists(strPathResumo) Then
                Throw New Exception("Não há informações para serem importadas para o PEP-Online")
            End If

            If Not System.IO.File.Exists(strPath) Then
                Throw New Exception("Nenhum diagnóstico cadastrado")
            End If

            If Not System.IO.File.Exists(strPathResumo) Then
                Throw New Exception("Nenhuma anamnese cadastrada")
            End If

            If System.IO.File.Exists(strPath) Or System.IO.File.Exists(strPathResumo) Then

                If System.IO.File.Exists(strPath) Then

                    DocumentXML = New Xml.XmlDocument()
                    fc = New BLL.Funcao()
                    originalXml = New Text.StringBuilder()
                    originalXml.Append(IO.File.ReadAllText(strPath))
                    newXml = New Text.StringBuilder()
                    ' Each load of these files takes the same three steps: read the whole file,
                    ' DecryptXML with the "chave" setting, LoadXml. A wrong key or a damaged file
                    ' throws here, before anything has been sent.
                    newXml.Append(fc.DecryptXML(originalXml, System.Configuration.ConfigurationManager.AppSettings("chave")))
                    DocumentXML.LoadXml(newXml.ToString())
                    Dim nodeRaiz As Xml.XmlNode = DocumentXML.SelectSingleNode("/PEPOFFLINE")

                    ' An empty diagnosis root stops the run before any service call;
                    ' isSincronizando becomes True only once there is something to send.
                    If nodeRaiz.ChildNodes.Count = 0 Then
                        Throw New Exception("Não há informações para serem importadas para o PEP-Online")
                    Else
                        Me.isSincronizando = True
                        ' Invoke runs the label change on the window's thread and waits for it, so
                        ' the new text is in place before the first service call.
                        Me.Invoke(Sub()
                                      Me.Label5.Location = New Point(4, 22)
                                      Me.Label5.Text = "Sincronizando informações - aguarde ..."
                                  End Sub)
                    End If
                End If

                If System.IO.File.Exists(strPathResumo) Then
                    DocumentResumoXML = New Xml.XmlDocument()
                    fc = New BLL.Funcao()
                    originalXml = New Text.StringBuilder
                    originalXml.Append(IO.File.ReadAllText(strPathResumo))
                    newXml = New Text.StringBuilder
                    newXml.Append(fc.DecryptXML(originalXml, System.Configuration.ConfigurationManager.AppSettings("chave")))
                    DocumentResumoXML.LoadXml(newXml.ToString())
                    Dim nodeRaizResumo As Xml.XmlNode = DocumentResumoXML.SelectSingleNode("/PEPOFFLINE")

                    ' So the run needs at least one RESUMOCONSULTA, even though the loop below
                    ' still sends a diagnosis whose ID_AGENDA has no summary.
                    If nodeRaizResumo.ChildNodes.Count = 0 Then
                        Throw New Exception("Nenhuma anamnese foi cadastrada")
                    End If
                End If
            End If

            ' The access service issues a key for this login, system and permission; that key is
            ' set once as the AuthHeader Password and goes with every WsPepOffline call in the
            ' loop, together with the operator and system names.
            Dim servicoPep As New WsPepOffline.Service
            Dim servicoAcesso As New WsUniAcesso.Service
            Dim header As New WsPepOffline.AuthHeader()

            Dim token As String
            Dim sistema As String = System.Configuration.ConfigurationManager.AppSettings("SISTEMA")
            ' perfil.idUsrSist is the operator for both the key request and the header; if it or
            ' the key request throws, nothing has been sent yet and the Catch reports the error.
            Dim login As String = perfil.idUsrSist
            Dim senha As String = "<ACCESS_PASSWORD>"
            Dim codigoSist As String = "<SYSTEM_CODE>"
            token = servicoAcesso.RetornaChaveAcesso(login, _
                                                    sistema, _
                                                    System.Configuration.ConfigurationManager.AppSettings("PERMISSAO"), _
                                                    "WsPepOffLine", _
                                                    senha, _
                                                    codigoSist)

            header.Operador = login
            header.Sistema = System.Configuration.ConfigurationManager.AppSettings("SISTEMA")
            header.Servico = "WsPepOffLine"
            header.Password = token
            servicoPep.AuthHeaderValue = header

            ' Read again from disk just before the loop, so the document the loop trims and writes
            ' back matches the current file.
            fc = New BLL.Funcao()
            originalXml = New Text.StringBuilder()
            originalXml.Append(IO.File.ReadAllText(strPath))
            newXml = New Text.StringBuilder()
            newXml.Append(fc.DecryptXML(originalXml, System.Configuration.ConfigurationManager.AppSettings("chave")))
            DocumentXML.LoadXml(newXml.ToString())

            ' count is the number of summaries sent, not of diagnoses, and picks the wording of
            ' the final message; mensagem gathers the names of rows whose record id was rejected.
            Dim count As Integer = 0
            Dim mensagem As New Text.StringBuilder
            Dim idProntuario As String = "0"
            Dim arr As String() = New String(2) {}
            Dim arrAg As New List(Of String())
            Dim retorno As String = String.Empty

            Dim pNome As String = ""

            Dim idPessoaPac As String = String.Empty
            Dim dtAtend As String = String.Empty

            ' A list taken before the loop: each sent row is removed from DocumentXML, which would
            ' end a walk over the live node list.
            For Each row As Xml.XmlNode In DocumentXML.SelectNodes("/PEPOFFLINE/DIAGNOSTICO").Cast(Of Xml.XmlNode).ToList()
                If Not IsNothing(row) Then

                    ' Each of these child elements must exist: a missing one makes Item return
                    ' Nothing and the InnerText call throws, ending the run with the rows before
                    ' this one already sent and removed.
                    Dim cidPrincipal As String = row.Item("CIDPRINCIPAL").InnerText
                    Dim cidPrincipalDesc As String = row.Item("CIDPRINCIPALDESC").InnerText
                    Dim cidSecundario As String = row.Item("CIDSECUNDARIO").InnerText
                    Dim cidSecundarioDesc As String = row.Item("CIDSECUNDARIODESC").InnerText
                    Dim idEmpresaSist As String = row.Item("ID_EMPRESA_SIST").InnerText
                    Dim idAgenda As String = row.Item("ID_AGENDA").InnerText
                    Dim idInstal As String = row.Item("ID_INSTAL").InnerText
                    Dim idPessoa As String = row.Item("ID_PESSOA").InnerText
                    Dim idPrestador As String = row.Item("ID_PRESTADOR").InnerText
                    Dim idUsrSist As String = row.Item("ID_USR_SIST").InnerText
                    Dim dtIni As String = row.Item("DATA_INI_PRONTU").InnerText
                    Dim idUsrContr As String = ""
                    ' The description sent with each new record carries the current local time,
                    ' formatted by the machine's culture.
                    Dim descPront As String = "IMPORTAÇÃO DE DADOS DO PEPOFFLINE - " & Date.Now.ToString()
                    Dim dtAtendPront As String = row.Item("DATA_FIM_PRONTU").InnerText
                    Dim descrProntu As String = row.Item("DESCRICAO").InnerText

                    ' idPessoaPac and dtAtend carry the patient id and start date to
                    ' fc.inserirAnamnese at the end of the pass.
                    idPessoaPac = idPessoa
                    dtAtend = row.Item("DATA_INI_PRONTU").InnerText

                    fc = New BLL.Funcao()
                    originalXml = New Text.StringBuilder
                    ' resumoconsulta.xml is decrypted again on every pass because earlier passes
                    ' rewrite it as summaries are removed.
                    originalXml.Append(IO.File.ReadAllText(strPathResumo))
                    newXml = New Text.StringBuilder
                    newXml.Append(fc.DecryptXML(originalXml, System.Configuration.ConfigurationManager.AppSettings("chave")))
                    DocumentNomePacXML.LoadXml(newXml.ToString())
                    ' The patient name comes from the consultation summary with the same ID_AGENDA
                    ' in resumoconsulta.xml; a diagnosis without one has no name. The id is placed
                    ' in the XPath without quotes, so it is compared as a number: 123 also matches a
                    ' stored 0123.
                    pNome = DocumentNomePacXML.SelectSingleNode("/PEPOFFLINE/RESUMOCONSULTA[ID_AGENDA=" & idAgenda.ToString() & "]")?.Item("NOME_PAC").InnerText

                    '1 - Chamada do WebService para inserir prontuário
                    ' A record created on an earlier run, kept in ID_PRONTU_PAC, is not created again.
                    idProntuario = If(IsNothing(row.Item("ID_PRONTU_PAC")), servicoPep.InserirProntuPac(idEmpresaSist, idAgenda, idInstal, idPessoa, idPrestador, idUsrSist, dtIni, idUsrContr, descPront, dtAtendPront, descrProntu), row.Item("ID_PRONTU_PAC").InnerText)

                    ' The reply counts as a record id only if it is all digits: "4512" passes,
                    ' while an empty string or an error text fails. A failed row is neither sent
                    ' on, removed nor marked, so the next run tries it again from the first call;
                    ' only its patient name is added to the message. A service call that throws
                    ' ends the run instead.
                    If System.Text.RegularExpressions.Regex.IsMatch(idProntuario, "^[0-9]+$") Then

                        '2 - Chamada do WebService para inserir diagnóstico
                        Dim idDiagCid As String = row.Item("ID_DIAG_CID_PRINC").InnerText
                        ' DIAG_ENVIADO marks a diagnosis already accepted on an earlier run.
                        retorno = If(Not IsNothing(row.Item("DIAG_ENVIADO")), "OK", servicoPep.InserirDiagPac(idDiagCid, _
                                                             idEmpresaSist, _
                                                             idProntuario, _
                                                             idUsrSist, _
                                                             dtIni, _
                                                             dtAtendPront, _
                                                             "", _
                                                             ""))

                        ' Any reply other than "OK" aborts the loop before this row is removed.
                        ' Rows handled in earlier passes are already gone from the file. The record
                        ' stays on the service, so its id is kept with the row for the next run.
                        If retorno <> "OK" Then
                            If IsNothing(row.Item("ID_PRONTU_PAC")) Then row.AppendChild(DocumentXML.CreateElement("ID_PRONTU_PAC")).InnerText = idProntuario
                            IO.File.WriteAllText(strPath, fc.EncryptXML(New Text.StringBuilder(DocumentXML.OuterXml), System.Configuration.ConfigurationManager.AppSettings("chave")))
                            Throw New Exception("Erro ao incluir diagnostico")
                        End If

                        arr(0) = idPessoa
                        arr(1) = idAgenda
                        arrAg.Add(arr)

                        'Remove diagnostico 
                        Dim nodeRaizDiagnostico As Xml.XmlNode = row.SelectSingleNode("/PEPOFFLINE[DIAGNOSTICO[ID_AGENDA=" & idAgenda & "][ID_PESSOA=" & idPessoa & "]]")
                        nodeRaizDiagnostico.RemoveChild(row.SelectSingleNode("/PEPOFFLINE/DIAGNOSTICO[ID_AGENDA=" & idAgenda & "][ID_PESSOA=" & idPessoa & "]"))
                        ' EncryptXML takes text, so the trimmed document's text is encrypted and
                        ' written over the file; the plain XML never reaches the disk.
                        originalXml = New Text.StringBuilder
                        originalXml.Append(DocumentXML.OuterXml)
                        cripXml = New Text.StringBuilder
                        cripXml.Append(fc.EncryptXML(originalXml, System.Configuration.ConfigurationManager.AppSettings("chave")))

                        Dim destinationStream As IO.StreamWriter
                        ' Writing here, before the summary call, takes the diagnosis off the disk
                        ' before the summary is tried; the failure branch below writes it back,
                        ' marked.
                        destinationStream = IO.File.CreateText(System.Environment.GetEnvironmentVariable("LocalAppData") & System.Configuration.ConfigurationManager.AppSettings("pathXML") & "/diagnostico.xml")
                        destinationStream.Write(cripXml.ToString())
                        destinationStream.Flush()
                        destinationStream.Close()

                        'COMEÇA IMPORTAÇÃO DE ANAMNESE
                        fc = New BLL.Funcao()
                        originalXml = New Text.StringBuilder
                        originalXml.Append(IO.File.ReadAllText(strPathResumo))
                        newXml = New Text.StringBuilder
                        newXml.Append(fc.DecryptXML(originalXml, System.Configuration.ConfigurationManager.AppSettings("chave")))
                        DocumentResumoXML.LoadXml(newXml.ToString())

                        ' Matched by ID_AGENDA alone. With no summary for this agenda the pass
                        ' ends here: the diagnosis stays sent and removed, count does not grow and
                        ' fc.inserirAnamnese is not called.
                        Dim nodeResumo As Xml.XmlNode = DocumentResumoXML.SelectSingleNode("/PEPOFFLINE/RESUMOCONSULTA[ID_AGENDA=" & idAgenda.ToString & "]")

                        If Not IsNothing(nodeResumo) Then
                            ' The summary's own company, user and agenda values replace the
                            ' diagnosis values for InserirRespPac; idAgenda keeps the summary's
                            ' value for the rest of the pass.
                            idEmpresaSist = nodeResumo.Item("ID_EMPRESA_SIST").InnerText
                            idUsrSist = nodeResumo.Item("ID_USR_SIST").InnerText
                            Dim dtHoraResp As String = nodeResumo.Item("DT_HORA_RESP").InnerText
                            Dim resumo As String = nodeResumo.Item("RESUMO").InnerText
                            Dim vlrFinal As String = ""
                            idAgenda = nodeResumo.Item("ID_AGENDA").InnerText
                            descPront = "IMPORTAÇÃO DE DADOS DO PEPOFFLINE - " & Date.Now.ToString()

                            '1 - Chamada do WebService para inserir anamnese
                            retorno = servicoPep.InserirRespPac(idEmpresaSist, _
                                                                 idUsrSist, _
                                                                 dtHoraResp, _
                                                                 resumo, _
                                                                 vlrFinal, _
                                                                 idAgenda, _
                                                                 idProntuario, _
                                                                 descPront)

                            ' Incremented before the reply is checked; a failed reply throws, and
                            ' the Catch shows no count, so the message never includes a failed
                            ' summary.
                            count = count + 1

                            ' The diagnosis, already removed, goes back to its file marked as sent
                            ' to this record, so a later run sends only the summary.
                            If retorno <> "OK" Then
                                If IsNothing(row.Item("ID_PRONTU_PAC")) Then row.AppendChild(DocumentXML.CreateElement("ID_PRONTU_PAC")).InnerText = idProntuario
                                If IsNothing(row.Item("DIAG_ENVIADO")) Then row.AppendChild(DocumentXML.CreateElement("DIAG_ENVIADO")).InnerText = "S"
                                ' DocumentElement.AppendChild puts the row back at the end of the
                                ' root, after any rows still waiting.
                                DocumentXML.DocumentElement.AppendChild(row)
                                IO.File.WriteAllText(strPath, fc.EncryptXML(New Text.StringBuilder(DocumentXML.OuterXml), System.Configuration.ConfigurationManager.AppSettings("chave")))
                                Throw New Exception("Erro ao incluir resumo")
                            End If

                            arr(0) = idPessoa
                            arr(1) = idAgenda
                            arrAg.Add(arr)

                            'Remove resumo
                            Dim nodeRaizResumoRemove As Xml.XmlNode = DocumentResumoXML.SelectSingleNode("/PEPOFFLINE[RESUMOCONSULTA[ID_AGENDA=" & idAgenda.ToString() & "]]")
                            nodeRaizResumoRemove.RemoveChild(nodeRaizResumoRemove.SelectSingleNode("/PEPOFFLINE/RESUMOCONSULTA[ID_AGENDA=" & idAgenda.ToString() & "]"))

                            originalXml = New Text.StringBuilder
                            originalXml.Append(DocumentResumoXML.OuterXml)
                            cripXml = New Text.StringBuilder
                            cripXml.Append(fc.EncryptXML(originalXml, System.Configuration.ConfigurationManager.AppSettings("chave")))

                            ' Written at once, so a failure later in the run does not send this
                            ' summary again.
                            destinationStream = IO.File.CreateText(System.Environment.GetEnvironmentVariable("LocalAppData") & System.Configuration.ConfigurationManager.AppSettings("pathXML") & "/resumoconsulta.xml")
                            destinationStream.Write(cripXml.ToString())
                            destinationStream.Flush()
                            destinationStream.Close()

                            'FIM ANAMNESE
                            If perfil.nivel = "Medico" Then
                                fc = New BLL.Funcao()
                                fc.inserirAnamnese(idProntuario, _
                                                   idPessoaPac, _
                                                   idAgenda, _
                                                   dtAtend, _
                                                   resumo, _
                                                   pNome, _
                                                   cidPrincipal, _
                                                   cidPrincipalDesc, _
                                                   cidSecundario, _
                                                   cidSecundarioDesc, _
                                                   descrProntu, _
                                                   System.Environment.GetEnvironmentVariable("LocalAppData") & System.Configuration.ConfigurationManager.AppSettings("pathXML"), _
                                                   System.Configuration.ConfigurationManager.AppSettings("chave"), _
                                                   idPrestador)

                            End If
                        End If
                        'FIM DO PROCESSO DE ANAMNESE

                    Else
                        ' pNome is Nothing when no summary matched, and then only a line break is
                        ' appended.
                        mensagem.Append(vbCrLf & pNome)
                    End If
                End If
            Next

            ' Cleared before the result message; the menus come back inside the same Invoke.
            _blnProcesso = False
            ' Invoke blocks this worker until the message box is closed, so isSincronizando and
            ' the close request below are handled only after the user has dismissed the result.
            Me.Invoke(Sub()
                          pnlSincronizando.Visible = False
                          MenuStrip.Items.Item("fmAgenda").Enabled = True
                          MenuStrip.Items.Item("fmIntegracao").Enabled = True

                          Dim msgNaoCadastrados As String = vbCrLf & vbCrLf & "Os pacientes abaixo não estão cadastrados no PEP." & vbCrLf & "Favor providenciar o cadastramento e tente novamente mais tarde."

                          ' Example: two summaries sent and one rejected record give the plural
                          ' message, then the not-registered notice with that patient's name on
                          ' its own line; with no rejected record, IIf adds nothing.
                          If count = 0 Then
                              MessageBox.Show("Nenhum registro foi incluído no PEP-Online. " & IIf(mensagem.ToString.Equals(""), "", msgNaoCadastrados & mensagem.ToString) & "", "AVISO", MessageBoxButtons.OK, MessageBoxIcon.Information)
                          ElseIf count = 1 Then
                              MessageBox.Show("Integração realizada com sucesso, " & count.ToString & " registro cadastrado." & IIf(mensagem.ToString.Equals(""), "", msgNaoCadastrados & mensagem.ToString) & "", "AVISO", MessageBoxButtons.OK, MessageBoxIcon.Information)
                          Else
                              MessageBox.Show("Integração realizada com sucesso, " & count.ToString & " registros foram cadastrados." & IIf(mensagem.ToString.Equals(""), "", msgNaoCadastrados & mensagem.ToString) & "", "AVISO", MessageBoxButtons.OK, MessageBoxIcon.Information)
                          End If
                      End Sub)

            Me.isSincronizando = False
            ' The window closes only after a run that ends normally; an exit asked for through
            ' Sair or frmInicio waits until this point.
            If clickedClose = "1" Or frmInicio.clickedClose = "1" Then
                fechaForm()
            End If

        Catch ex As Exception
            ' The Catch does not close the window even when the run was started by Sair: the error
            ' is shown, the menus return, and an exit has to be asked for again.
            _blnProcesso = False
            Me.isSincronizando = False

            Me.Invoke(Sub()
                          pnlSincronizando.Visible = False
                          MenuStrip.Items.Item("fmAgenda").Enabled = True
                          MenuStrip.Items.Item("fmIntegracao").Enabled = True

                          MessageBox.Show(ex.Message, "ALERTA", MessageBoxButtons.OK, MessageBoxIcon.Error)
                      End Sub)
        End Try
    End Sub

    ''' <summary>
    ''' Appends one consultation to the decrypted anamnese.xml under /PEPOFFLINE/ANAMNESE as five
    ''' sibling records, HISTCONSULTA, HISTPRODMES, RESANAMNESE, RETORNO and SERVDIAGTER, each
    ''' carrying the patient id and the record id, then encrypts the document back over the file.
    ''' The file and its ANAMNESE node must already exist: a missing file throws at ReadAllText, a
    ''' missing node at AppendChild, and either way the message is shown and nothing is written.
    ''' </summary>
    Private Sub inserirAnamnese(ByVal idProntuPac As String, ByVal idPessoaPac As String, ByVal idAgenda As String, ByVal dtAtend As String, ByVal descrAnamnese As String, ByVal nomePaciente As String, ByVal cidPrincipal As String, ByVal cidPrincipalDesc As String, ByVal cidSecundario As String, ByVal cidSecundarioDesc As String, ByVal txtDiag As String)

        Try
            Dim strPath As String = System.Environment.GetEnvironmentVariable("LocalAppData") & System.Configuration.ConfigurationManager.AppSettings("pathXML") & "\anamnese.xml"
            Dim newDoc As New Xml.XmlDocument()
            Dim fc As New BLL.Funcao
            Dim originalXml As New Text.StringBuilder
            Dim newXml As New Text.StringBuilder
            Dim cripXml As New Text.StringBuilder

            originalXml = New Text.StringBuilder
            originalXml.Append(IO.File.ReadAllText(strPath))
            newXml = New Text.StringBuilder
            newXml.Append(fc.DecryptXML(originalXml, System.Configuration.ConfigurationManager.AppSettings("chave")))
            newDoc.LoadXml(newXml.ToString())

            '1 - Inclusão dos dados da consulta
            Dim consulta As Xml.XmlNode = newDoc.CreateElement("HISTCONSULTA")
            Dim idPessoa = newDoc.CreateElement("ID_PESSOA")
            Dim dtAtendPes = newDoc.CreateElement("DT_ATEND")
            Dim idProdMed = newDoc.CreateElement("ID_PROD_MED")
            Dim dtAtendOrder = newDoc.CreateElement("DT_ATEND_ORDER")
            idPessoa.InnerText = idPessoaPac
            ' Convert.ToDateTime parses the start date with the current culture and throws on text
            ' it cannot read, before any write; DT_ATEND holds it as day/month/year with 24-hour
            ' time, while DT_ATEND_ORDER keeps the text as received.
            dtAtendPes.InnerText = Convert.ToDateTime(dtAtend).ToString("dd/MM/yyyy HH:mm")
            idProdMed.InnerText = idProntuPac
            dtAtendOrder.InnerText = dtAtend
            consulta.AppendChild(idPessoa)
            consulta.AppendChild(dtAtendPes)
            consulta.AppendChild(idProdMed)
            consulta.AppendChild(dtAtendOrder)
            ' Each record is appended as the last child of ANAMNESE, so the five records of one
            ' consultation sit next to each other in this order.
            newDoc.SelectSingleNode("/PEPOFFLINE/ANAMNESE").AppendChild(consulta)

            '2 - Inclusão dos dados do paciente
            Dim paciente As Xml.XmlNode = newDoc.CreateElement("HISTPRODMES")
            Dim idPessoaPacient = newDoc.CreateElement("ID_PESSOA")
            Dim dtAtendPaci = newDoc.CreateElement("DT_ATEND_PAC")
            Dim nomeSolicit = newDoc.CreateElement("NOME_SOLICIT")
            Dim idProduMed = newDoc.CreateElement("ID_PROD_MED")
            Dim codDiagCidSolicit = newDoc.CreateElement("COD_DIAG_CID_SOLICITACAO")
            Dim descrCidSolici = newDoc.CreateElement("DESCR_CID_SOLICITACAO")
            Dim nomePaci = newDoc.CreateElement("NOME_PACIENTE")
            Dim idAgendaPac = newDoc.CreateElement("ID_AGENDA")

            idPessoaPacient.InnerText = idPessoaPac
            dtAtendPaci.InnerText = dtAtend
            ' Fields with no source here are written as empty elements, so each record still has
            ' its full set of children.
            nomeSolicit.InnerText = ""
            idProduMed.InnerText = idProntuPac
            codDiagCidSolicit.InnerText = cidPrincipal
            descrCidSolici.InnerText = cidPrincipalDesc
            nomePaci.InnerText = nomePaciente
            idAgendaPac.InnerText = idAgenda

            paciente.AppendChild(idPessoaPacient)
            paciente.AppendChild(dtAtendPaci)
            paciente.AppendChild(nomeSolicit)
            paciente.AppendChild(idProduMed)
            paciente.AppendChild(codDiagCidSolicit)
            paciente.AppendChild(descrCidSolici)
            paciente.AppendChild(nomePaci)
            paciente.AppendChild(idAgendaPac)

            newDoc.SelectSingleNode("/PEPOFFLINE/ANAMNESE").AppendChild(paciente)

            '3 - Inclusão do resumo da anamnese
            Dim resAna As Xml.XmlNode = newDoc.CreateElement("RESANAMNESE")
            Dim idPessoaResAna = newDoc.CreateElement("ID_PESSOA")
            Dim descrQuestao = newDoc.CreateElement("DESCR_QUESTAO")
            Dim vlrInic = newDoc.CreateElement("VLR_INIC")
            Dim idProntuPacResAna = newDoc.CreateElement("ID_PRONTU_PAC")
            Dim categoria = newDoc.CreateElement("CATEGORIA")

            idPessoaResAna.InnerText = idPessoaPac
            descrQuestao.InnerText = descrAnamnese
            vlrInic.InnerText = ""
            idProntuPacResAna.InnerText = idProntuPac
            categoria.InnerText = ""

            resAna.AppendChild(idPessoaResAna)
            resAna.AppendChild(descrQuestao)
            resAna.AppendChild(vlrInic)
            resAna.AppendChild(idProntuPacResAna)
            resAna.AppendChild(categoria)

            newDoc.SelectSingleNode("/PEPOFFLINE/ANAMNESE").AppendChild(resAna)

            '4 - Inclusão do retorno
            Dim retorno As Xml.XmlNode = newDoc.CreateElement("RETORNO")
            Dim idPessoaRetorno = newDoc.CreateElement("ID_PESSOA")
            Dim tipo = newDoc.CreateElement("TIPO")
            Dim descr = newDoc.CreateElement("DESCR")
            Dim nomeItem = newDoc.CreateElement("NOME_ITEM")
            Dim idTipoItem = newDoc.CreateElement("IDTIPOITEM")
            Dim posologia = newDoc.CreateElement("POSOLOGIA")
            Dim observacao = newDoc.CreateElement("OBS")
            Dim idProdMedPrescrica = newDoc.CreateElement("ID_PROD_MED_PRESCRICAO")

            idPessoaRetorno.InnerText = idPessoaPac
            tipo.InnerText = ""
            descr.InnerText = ""
            nomeItem.InnerText = ""
            idTipoItem.InnerText = ""
            posologia.InnerText = ""
            observacao.InnerText = ""
            idProdMedPrescrica.InnerText = idProntuPac

            ' RETORNO is attached before its children are added; the second AppendChild below
            ' moves the same node to the end, where it already is, so only one RETORNO is written.
            newDoc.SelectSingleNode("/PEPOFFLINE/ANAMNESE").AppendChild(retorno)
            retorno.AppendChild(idPessoaRetorno)
            retorno.AppendChild(tipo)
            retorno.AppendChild(descr)
            retorno.AppendChild(nomeItem)
            retorno.AppendChild(idTipoItem)
            retorno.AppendChild(posologia)
            retorno.AppendChild(observacao)
            retorno.AppendChild(idProdMedPrescrica)

            newDoc.SelectSingleNode("/PEPOFFLINE/ANAMNESE").AppendChild(retorno)

            '5 - Inclusão dos serviços de diagnóstico
            Dim servDiagTer As Xml.XmlNode = newDoc.CreateElement("SERVDIAGTER")
            Dim idPessoaServDiagTer = newDoc.CreateElement("ID_PESSOA")
            Dim codProced = newDoc.CreateElement("COD_PROCED")
            Dim descrProced = newDoc.CreateElement("DESCR_PROCED")
            Dim txt = newDoc.CreateElement("TXT")
            Dim codDiagCid = newDoc.CreateElement("COD_DIAG_CID")
            Dim descrDiagCid = newDoc.CreateElement("DESCR_DIAG_CID")
            Dim codDiagCidSecund = newDoc.CreateElement("COD_DIAG_CID_SECUNDARIO")
            Dim descrDiagCidSecund = newDoc.CreateElement("DESCR_DIAG_CID_SECUNDARIO")
            Dim idProdMedExame = newDoc.CreateElement("ID_PROD_MED_EXAME")

            idPessoaServDiagTer.InnerText = idPessoaPac
            codProced.InnerText = ""
            descrProced.InnerText = ""
            ' TXT receives the diagnosis text, next to the principal and secondary CID codes and
            ' descriptions.
            txt.InnerText = txtDiag
            codDiagCid.InnerText = cidPrincipal
            descrDiagCid.InnerText = cidPrincipalDesc
            codDiagCidSecund.InnerText = cidSecundario
            descrDiagCidSecund.InnerText = cidSecundarioDesc
            idProdMedExame.InnerText = idProntuPac

            servDiagTer.AppendChild(idPessoaServDiagTer)
            servDiagTer.AppendChild(codProced)
            servDiagTer.AppendChild(descrProced)
            servDiagTer.AppendChild(txt)
            servDiagTer.AppendChild(codDiagCid)
            servDiagTer.AppendChild(descrDiagCid)
            servDiagTer.AppendChild(codDiagCidSecund)
            servDiagTer.AppendChild(descrDiagCidSecund)
            servDiagTer.AppendChild(idProdMedExame)

            newDoc.SelectSingleNode("/PEPOFFLINE/ANAMNESE").AppendChild(servDiagTer)


            ' Same as in integrar: the document's text is encrypted over the same file.
            originalXml = New Text.StringBuilder
            originalXml.Append(newDoc.OuterXml)
            cripXml = New Text.StringBuilder
            cripXml.Append(fc.EncryptXML(originalXml, System.Configuration.ConfigurationManager.AppSettings("chave")))

            Dim destinationStream As IO.StreamWriter
            ' CreateText truncates the file before writing, so the encrypted text fully replaces
            ' the old content.
            destinationStream = IO.File.CreateText(System.Environment.GetEnvironmentVariable("LocalAppData") & System.Configuration.ConfigurationManager.AppSettings("pathXML") & "/anamnese.xml")
            destinationStream.Write(cripXml.ToString())
            destinationStream.Flush()
            destinationStream.Close()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on its own thread and probes the service in an endless loop until an exit is requested,
    ''' updating the menu icon, lbStatusServ and the status bar when the status changes.
    ''' </summary>
    Private Sub StatusServidor()
        ' Set again here because this thread also reads lbStatusServ directly, outside Invoke.
        Control.CheckForIllegalCrossThreadCalls = False

        ' Exit Try only leaves the Try block, so the loop ends only through the thread's abort.
        While 1 = 1
            Try
                ' A "1" in either flag ends the thread: Abort on the current thread throws
                ' ThreadAbortException here, the Catch below catches it, and the runtime raises it
                ' again at the end of that Catch, so the loop never resumes.
                If clickedClose = 1 Or frmInicio.clickedClose = 1 Then
                    _mThreadStatusServidor.Abort()
                    Exit Try
                Else
                    ' Each pass that is not closing writes "0" to both flags.
                    clickedClose = 0
                    frmInicio.clickedClose = 0
                    ' A new proxy is built for every pass; TestarWebService's return value is
                    ' ignored, and only whether it throws decides the status.
                    Dim ws As New WsPepOffline.Service
                    ws.TestarWebService()

                    ' The pause between probes is 1 ms, so how often the service is probed depends
                    ' mostly on how long each TestarWebService call takes.
                    Threading.Thread.Sleep(1)

                    ' The window is updated on its own thread, and only when the status changes: its
                    ' drawing is not safe from two threads at once.
                    If Me.lbStatusServ.Text <> "1" Then
                        Me.Invoke(Sub()
                                      IntegrarComPEPOnlineToolStripMenuItem.Image = Image.FromFile(ProgramFilesx86() & System.Configuration.ConfigurationManager.AppSettings("pathImage") & "/ball_greenS.gif")
                                      Me.lbStatusServ.Text = "1"
                                      Me.ToolStripStatusLabel.Text = "Cooperativa Exemplo - Status do Servidor: Conectado - "
                                      Me.ToolStripStatusLabel.ForeColor = Color.Green
                                      Me.ToolStripStatusLabel1.Text = "Você já pode utilizar o PEP Online"
                                      Me.ToolStripStatusLabel1.ForeColor = Color.Blue
                                  End Sub)
                    End If
                End If
            Catch ode As ObjectDisposedException
            Catch ex As Exception
                ' A failed probe marks the server offline with the red ball, a red status text and
                ' an empty second label, once per change of status.
                If clickedClose = 1 Or frmInicio.clickedClose = 1 Then
                    _mThreadStatusServidor.Abort()
                Else
                    clickedClose = 0
                    frmInicio.clickedClose = 0
                    If Me.lbStatusServ.Text <> "0" Then
                        Me.Invoke(Sub()
                                      IntegrarComPEPOnlineToolStripMenuItem.Image = Image.FromFile(ProgramFilesx86() & System.Configuration.ConfigurationManager.AppSettings("pathImage") & "/ball_redS.gif")
                                      Me.lbStatusServ.Text = "0"
                                      Me.ToolStripStatusLabel.Text = "Cooperativa Exemplo - Status do Servidor: Desconectado"
                                      Me.ToolStripStatusLabel.ForeColor = Color.Red
                                      Me.ToolStripStatusLabel1.Text = ""
                                  End Sub)
                    End If
                End If
            End Try
        End While

    End Sub

    ''' <summary>
    ''' A one-off check, independent of the status thread: a fresh proxy is called, and its success
    ''' or exception picks the message. Until the status thread's first result, it only says the
    ''' server is connecting.
    ''' </summary>
    Private Sub VerificarWebServiceToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VerificarWebServiceToolStripMenuItem.Click
        If Me.lbStatusServ.Text <> "1" And Me.lbStatusServ.Text <> "0" Then
            MessageBox.Show("Conectando servidor...", "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        Else
            Try
                Dim ws As New WsPepOffline.Service
                ' Only whether the call throws decides the message; its value is not read.
                ws.TestarWebService()
                MessageBox.Show("WebService está trabalhando normalmente no momento", "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Catch ex As Exception
                MessageBox.Show("WebService não está trabalhando no momento", "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Opens a new About dialog modally each time; it is a separate instance from the default
    ''' frmAbout that closeIt disposes.
    ''' </summary>
    Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        Try
            Dim frm As New frmAbout
            frm.ShowDialog()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' A new dialog is built on each click; ShowDialog does not dispose the form, which is simply
    ''' dropped once it closes.
    ''' </summary>
    Private Sub LerXMLToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LerXMLToolStripMenuItem.Click
        Try
            Dim frm As New frmLerXML
            frm.ShowDialog()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Allowed only while lbStatusServ is "1"; the download itself is left to
    ''' BLL.Funcao.downloadPepOffline, given the pathInstalador setting and a new WebBrowser
    ''' control.
    ''' </summary>
    Private Sub DownloadPepOfflineToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DownloadPepOfflineToolStripMenuItem1.Click
        Try
            If lbStatusServ.Text = "1" Then
                Dim wb As New WebBrowser()
                BLL.Funcao.downloadPepOffline(System.Configuration.ConfigurationManager.AppSettings("pathInstalador"), wb)
                Return

            Else
                MessageBox.Show("Você não tem conexão para fazer o download, aguarde o retorno", "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Each tick flips ToolStripStatusLabel1 while online, so its text blinks; offline, the label
    ''' keeps the visibility it had at the last online tick.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        If lbStatusServ.Text = "1" Then
            If Not Me.ToolStripStatusLabel1.Visible Then
                Me.ToolStripStatusLabel1.Visible = True
            Else
                Me.ToolStripStatusLabel1.Visible = False
            End If
        End If

    End Sub

    ''' <summary>
    ''' Process.Start hands the portal address to the shell, which opens it in the default browser.
    ''' </summary>
    Private Sub ToolStripStatusLabel1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripStatusLabel1.Click
        Process.Start("https://portal.example/pep")
    End Sub

#End Region

End Class
