' Stand-in for the two PEP-Online SOAP services that PepOffLine calls (WsUniAcesso and
' WsPepOffline, namespace http://tempuri.org/, document/literal), served together on localhost.
' It is not the real service: it hands out access keys, keeps the records it creates in memory,
' knows only the patients listed in pacientes.txt, and prints each call it accepts. The next record
' id is kept in proximo-prontuario.txt beside the program, so no id is handed out twice across runs.
Imports System.Net
Imports System.Xml

Module Servidor

    Private Const Soap As String = "http://schemas.xmlsoap.org/soap/envelope/"
    Private Const Tempuri As String = "http://tempuri.org/"

    Private ReadOnly chaves As New HashSet(Of String)
    Private ReadOnly prontuarios As New HashSet(Of String)
    Private pacientes As HashSet(Of String)
    Private proximoProntuario As Integer = 50001
    Private arquivoProntuario As String
    Private ultimaLinha As String

    Sub Main(ByVal args As String())
        Dim porta As String = If(args.Length > 0, args(0), "18080")
        Console.OutputEncoding = Text.Encoding.UTF8
        arquivoProntuario = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "proximo-prontuario.txt")
        If IO.File.Exists(arquivoProntuario) Then proximoProntuario = CInt(IO.File.ReadAllText(arquivoProntuario))
        pacientes = New HashSet(Of String)(IO.File.ReadAllLines(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "pacientes.txt")).Select(Function(l) l.Trim()))
        Dim ouvinte As New HttpListener
        ouvinte.Prefixes.Add("http://localhost:" & porta & "/")
        ouvinte.Start()
        Console.WriteLine("Stand-in do PEP-Online em http://localhost:" & porta & "/")
        Do
            Dim contexto As HttpListenerContext = ouvinte.GetContext()
            Try
                Atender(contexto)
            Catch ex As Exception
                Console.WriteLine("Erro: " & ex.Message)
                Responder(contexto, 500, Envelope("<soap:Fault><faultcode>soap:Server</faultcode><faultstring>" & Escapar(ex.Message) & "</faultstring></soap:Fault>"))
            End Try
        Loop
    End Sub

    Private Sub Atender(ByVal contexto As HttpListenerContext)
        ' The installer download (pathInstalador) is the one GET the program makes.
        If contexto.Request.HttpMethod = "GET" Then
            Console.WriteLine("GET " & contexto.Request.Url.AbsolutePath)
            Responder(contexto, 200, "PepOffLine - instalador", "application/octet-stream")
            Return
        End If

        Dim doc As New XmlDocument
        doc.Load(contexto.Request.InputStream)
        Dim ns As New XmlNamespaceManager(doc.NameTable)
        ns.AddNamespace("s", Soap)
        ns.AddNamespace("t", Tempuri)
        Dim chamada As XmlElement = CType(doc.SelectSingleNode("/s:Envelope/s:Body/*", ns), XmlElement)
        Dim operacao As String = chamada.LocalName
        Dim parametro = Function(nome As String) If(chamada(nome, Tempuri) Is Nothing, "", chamada(nome, Tempuri).InnerText)
        Dim senha As XmlNode = doc.SelectSingleNode("/s:Envelope/s:Header/t:AuthHeader/t:Password", ns)

        Dim resultado As String
        Select Case operacao
            Case "TestarWebService"
                resultado = "true"
            Case "RetornaChaveAcesso"
                resultado = Guid.NewGuid().ToString("N")
                chaves.Add(resultado)
            Case "InserirProntuPac", "InserirDiagPac", "InserirRespPac"
                If senha Is Nothing OrElse Not chaves.Contains(senha.InnerText) Then
                    Throw New Exception("Chave de acesso inválida")
                End If
                If operacao = "InserirProntuPac" Then
                    If pacientes.Contains(parametro("pIdPessoaPac")) Then
                        resultado = proximoProntuario.ToString()
                        prontuarios.Add(resultado)
                        proximoProntuario += 1
                        IO.File.WriteAllText(arquivoProntuario, proximoProntuario.ToString())
                    Else
                        resultado = "Paciente não cadastrado no PEP"
                    End If
                ElseIf prontuarios.Contains(parametro("pIdProntuPac")) Then
                    resultado = "OK"
                Else
                    resultado = "Prontuário " & parametro("pIdProntuPac") & " inexistente"
                End If
            Case Else
                Throw New Exception("Operação desconhecida: " & operacao)
        End Select

        ' The program probes TestarWebService in a tight loop, so a line equal to the last one is not
        ' printed again.
        Dim linha As String = operacao & "(" & String.Join(", ", chamada.ChildNodes.Cast(Of XmlNode).Select(Function(n) n.LocalName & "=" & n.InnerText)) & ") -> " & resultado
        If linha <> ultimaLinha Then Console.WriteLine(linha)
        ultimaLinha = linha
        Responder(contexto, 200, Envelope("<" & operacao & "Response xmlns=""" & Tempuri & """><" & operacao & "Result>" & Escapar(resultado) & "</" & operacao & "Result></" & operacao & "Response>"))
    End Sub

    Private Function Escapar(ByVal texto As String) As String
        Return System.Security.SecurityElement.Escape(texto)
    End Function

    Private Function Envelope(ByVal corpo As String) As String
        Return "<?xml version=""1.0"" encoding=""utf-8""?><soap:Envelope xmlns:soap=""" & Soap & """><soap:Body>" & corpo & "</soap:Body></soap:Envelope>"
    End Function

    Private Sub Responder(ByVal contexto As HttpListenerContext, ByVal status As Integer, ByVal texto As String, Optional ByVal tipo As String = "text/xml; charset=utf-8")
        Dim bytes As Byte() = Text.Encoding.UTF8.GetBytes(texto)
        contexto.Response.StatusCode = status
        contexto.Response.ContentType = tipo
        contexto.Response.ContentLength64 = bytes.Length
        contexto.Response.OutputStream.Write(bytes, 0, bytes.Length)
        contexto.Response.Close()
    End Sub

End Module
