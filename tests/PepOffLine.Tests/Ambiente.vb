''' <summary>
''' Test helpers: a fresh data folder with the sample data under LocalAppData, the encrypted XML
''' files read and written as the program does, and the message boxes answered as a user would.
''' </summary>
Public Module Ambiente

    Public ReadOnly Property Chave As String
        Get
            Return ConfigurationManager.AppSettings("chave")
        End Get
    End Property

    ''' <summary>
    ''' Points LocalAppData at a new folder holding a copy of the sample data, and ProgramFiles(x86)
    ''' at the program's folder with its images; returns the data folder.
    ''' </summary>
    Public Function NovaPasta() As String
        Dim raiz As String = Path.Combine(Path.GetTempPath(), "pep-" & Guid.NewGuid().ToString("N"))
        Dim dados As String = Path.Combine(raiz, "PepOffLine", "XML")
        Directory.CreateDirectory(dados)
        For Each arquivo As String In Directory.GetFiles(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Dados"))
            File.Copy(arquivo, Path.Combine(dados, Path.GetFileName(arquivo)))
        Next
        Environment.SetEnvironmentVariable("LocalAppData", raiz)
        Environment.SetEnvironmentVariable("ProgramFiles(x86)", AppDomain.CurrentDomain.BaseDirectory)
        Return dados
    End Function

    Public Function Ler(ByVal dados As String, ByVal nome As String) As XmlDocument
        Dim doc As New XmlDocument
        doc.LoadXml(New BLL.Funcao().DecryptXML(New Text.StringBuilder(File.ReadAllText(Path.Combine(dados, nome))), Chave))
        Return doc
    End Function

    Public Sub Gravar(ByVal dados As String, ByVal nome As String, ByVal xml As String)
        File.WriteAllText(Path.Combine(dados, nome), New BLL.Funcao().EncryptXML(New Text.StringBuilder(xml), Chave))
    End Sub

    Public Sub Entrar(ByVal nivel As String)
        perfil = New BLL.Perfil("DR. CARLOS ALMEIDA", "CLINICA MEDICA", nivel, "1", "501", "101")
    End Sub

    ''' <summary>
    ''' Opens the main window as the program starts it: its default instance, with no profile.
    ''' </summary>
    Public Function AbrirJanela() As MDIParent1
        perfil = Nothing
        Dim janela As MDIParent1 = Global.PepOffLine.My.MyProject.Forms.MDIParent1
        janela.Show()
        Application.DoEvents()
        Return janela
    End Function

    ''' <summary>
    ''' The main window with a profile already set, so Load skips the sign-in and, with primeiraVez
    ''' "0", starts the server-status thread; returned once the stand-in answered.
    ''' </summary>
    Public Function JanelaConectada() As MDIParent1
        Dim janela As MDIParent1 = Global.PepOffLine.My.MyProject.Forms.MDIParent1
        janela.primeiraVez = "0"
        janela.Show()
        Assert.True(Esperar(Function() janela.lbStatusServ.Text = "1"), "o stand-in não respondeu")
        Return janela
    End Function

    ''' <summary>
    ''' Types login and password into the open sign-in form and presses OK; returns the messages.
    ''' </summary>
    Public Function Entrar(ByVal janela As MDIParent1, ByVal login As String, ByVal senha As String, Optional ByVal esperadas As Integer = 0) As List(Of String)
        Dim frm As frmLogin = janela.MdiChildren.OfType(Of frmLogin).Single()
        frm.txtLogin.Text = login
        frm.txtSenha.Text = senha
        Return Responder(Sub() frm.btnOk.PerformClick(), esperadas)
    End Function

    ''' <summary>
    ''' Stops the server-status threads through the close flags, as Sair does, and closes the window.
    ''' </summary>
    Public Sub Fechar(ByVal janela As MDIParent1)
        For Each inicio As frmInicio In janela.MdiChildren.OfType(Of frmInicio)
            inicio.clickedClose = "1"
        Next
        Esperar(Function()
                    janela.clickedClose = "1"
                    Return janela._mThreadStatusServidor Is Nothing OrElse Not janela._mThreadStatusServidor.IsAlive
                End Function)
        janela.Dispose()
        ' Sair flags the default frmInicio as closed, which only the end of the process clears.
        Global.PepOffLine.My.MyProject.Forms.frmInicio = Nothing
    End Sub

    ''' <summary>
    ''' Runs acao while a timer answers every message box it opens, also those of worker threads,
    ''' until esperadas boxes were seen: each text is collected and the answers are given in turn
    ''' (Yes once they run out). A print dialog takes the next answer too (OK once they run out); a
    ''' file dialog is answered with arquivo, typed in and confirmed.
    ''' </summary>
    Public Function Responder(ByVal acao As Action, Optional ByVal esperadas As Integer = 0, Optional ByVal respostas As DialogResult() = Nothing, Optional ByVal arquivo As String = Nothing) As List(Of String)
        Const Privado As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        Dim textos As New List(Of String)
        Dim fila As New Queue(Of DialogResult)(If(respostas, {}))
        Dim campo = GetType(MessageBox).GetNestedType("MessageBoxForm", Reflection.BindingFlags.NonPublic).GetField("msgbox_text", Privado)
        Dim dono = GetType(CommonDialog).GetNestedType("DialogForm", Reflection.BindingFlags.NonPublic).GetField("owner", Privado)
        Dim relogio As New Timer With {.Interval = 50}
        AddHandler relogio.Tick, Sub()
                                     For Each form As Form In Application.OpenForms.Cast(Of Form).ToList()
                                         If Not form.Visible Then Continue For
                                         If campo.DeclaringType.IsInstanceOfType(form) AndAlso form.DialogResult = DialogResult.None Then
                                             textos.Add(CStr(campo.GetValue(form)))
                                             form.DialogResult = If(fila.Count > 0, fila.Dequeue(), DialogResult.Yes)
                                         ElseIf dono.DeclaringType.IsInstanceOfType(form) AndAlso TypeOf dono.GetValue(form) Is PrintDialog Then
                                             If form.DialogResult = DialogResult.None Then form.DialogResult = If(fila.Count > 0, fila.Dequeue(), DialogResult.OK)
                                         ElseIf arquivo IsNot Nothing AndAlso dono.DeclaringType.IsInstanceOfType(form) Then
                                             Dim dialogo As Object = dono.GetValue(form)
                                             CType(GetType(FileDialog).GetField("fileNameComboBox", Privado).GetValue(dialogo), ComboBox).Text = arquivo
                                             GetType(FileDialog).GetMethod("OnClickOpenSaveButton", Privado).Invoke(dialogo, {dialogo, EventArgs.Empty})
                                         End If
                                     Next
                                 End Sub
        relogio.Start()
        Try
            acao()
            Esperar(Function() textos.Count >= esperadas)
            Esperar(Function() False, 200)
        Finally
            relogio.Stop()
            relogio.Dispose()
        End Try
        Return textos
    End Function

    ''' <summary>
    ''' Runs acao, which opens a T as a dialog, works that dialog with usar once it shows, then
    ''' closes it. A failure inside usar is raised here, after acao returns.
    ''' </summary>
    Public Sub ComDialogo(Of T As Form)(ByVal acao As Action, ByVal usar As Action(Of T))
        Dim aberto As Boolean = False
        Dim falha As Exception = Nothing
        Dim relogio As New Timer With {.Interval = 50}
        AddHandler relogio.Tick, Sub()
                                     Dim frm As T = Application.OpenForms.OfType(Of T).FirstOrDefault(Function(f) f.Visible)
                                     If frm Is Nothing OrElse aberto Then Return
                                     aberto = True
                                     relogio.Stop()
                                     Try
                                         usar(frm)
                                     Catch ex As Exception
                                         falha = ex
                                     Finally
                                         frm.Close()
                                     End Try
                                 End Sub
        relogio.Start()
        Try
            acao()
        Finally
            relogio.Dispose()
        End Try
        Assert.True(aberto, GetType(T).Name & " não abriu")
        If falha IsNot Nothing Then Throw New Exception(falha.Message, falha)
    End Sub

    ''' <summary>
    ''' Raises an event of a control as the mouse does, through its protected On... method.
    ''' </summary>
    Public Sub Disparar(ByVal controle As Control, ByVal metodo As String, ByVal args As EventArgs)
        controle.GetType().GetMethod(metodo, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {args.GetType()}, Nothing).Invoke(controle, {args})
    End Sub

    Public Sub ClicarCelula(ByVal grade As DataGridView, ByVal coluna As Integer, ByVal linha As Integer)
        Disparar(grade, "OnCellClick", New DataGridViewCellEventArgs(coluna, linha))
    End Sub

    ''' <summary>
    ''' Pumps the message loop until condicao holds or the time runs out.
    ''' </summary>
    Public Function Esperar(ByVal condicao As Func(Of Boolean), Optional ByVal milissegundos As Integer = 10000) As Boolean
        Dim limite As Date = Date.Now.AddMilliseconds(milissegundos)
        Do Until condicao()
            If Date.Now > limite Then Return False
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
        Return True
    End Function

End Module
