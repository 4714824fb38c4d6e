' Builds a read-only clinical record for one patient in RichTextBox1, then lets the user print it.
' On load, the form picks one of two builders. One builder covers every consultation of idPessoa.
' The other covers a single consultation, selected by idProntuPac and dataAtendimento and filtered
' to the logged-in profile. Both builders decrypt the same anamnese.xml, walk its sections with
' XPath, and append lines to a StringBuilder. They then put the text in the box and recolour it by
' character offsets. Printing shares _inicioImpressao between the button handler, which resets it,
' and PrintPage, which advances it page by page.
Imports System
Imports System.Configuration
Imports System.Text
Imports System.IO
Imports System.Xml
Imports System.Drawing.Printing
Imports Header
Imports BLL

Public Class frmTodasConsultas

   
#Region "Declaracao de Variaveis"
    ''' <summary>
    ''' Concatenated unquoted into XPath predicates such as [ID_PESSOA=...], so XPath compares it as
    ''' a number; an empty value makes the expression invalid and the builder's Catch shows the
    ''' error.
    ''' </summary>
    Private _idPessoa As String
    ''' <summary>
    ''' Used both as the consultation's ID_PROD_MED and as ID_PRONTU_PAC, ID_PROD_MED_EXAME and
    ''' ID_PROD_MED_PRESCRICAO in the single-consultation view.
    ''' </summary>
    Private _idProntuPac As String
    ''' <summary>
    ''' Matched as quoted text against DT_ATEND_ORDER, so it must equal the stored string exactly;
    ''' it is also parsed with Convert.ToDateTime for display.
    ''' </summary>
    Private _dataAtendimento As String
    ''' <summary>
    ''' Only printed in the first heading line; it is not used to look anything up.
    ''' </summary>
    Private _paciente As String
    ''' <summary>
    ''' Where in RichTextBox1's text the next printed page starts.
    ''' </summary>
    Private _inicioImpressao As Integer
#End Region

#Region "Propriedades"
    ''' <summary>
    ''' These four properties must be set before the form is shown, because Load reads them once to
    ''' choose and run a builder.
    ''' </summary>
    Public Property idPessoa() As String
        Get
            Return _idPessoa
        End Get
        Set(ByVal Value As String)
            _idPessoa = Value
        End Set
    End Property

    Public Property idProntuPac() As String
        Get
            Return _idProntuPac
        End Get
        Set(ByVal Value As String)
            _idProntuPac = Value
        End Set

    End Property

    Public Property dataAtendimento() As String
        Get
            Return _dataAtendimento
        End Get
        Set(ByVal Value As String)
            _dataAtendimento = Value
        End Set

    End Property

    Public Property paciente() As String
        Get
            Return _paciente
        End Get
        Set(ByVal Value As String)
            _paciente = Value
        End Set

    End Property
#End Region

    Private Sub frmTodasConsultas_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' VB's = treats Nothing and "" as equal for strings, so the all-consultations view runs
        ' when both values are Nothing or empty; if either one has text, the single-consultation
        ' view runs.
        If idProntuPac = Nothing And dataAtendimento = Nothing Then
            LerServDiagterTodasConsultas()
        Else
            LerServDiagter()
        End If


    End Sub

#Region "Metodos"
#Region "LerXml"
    Private Sub LerServDiagterTodasConsultas()
        Try
            ' The path is LocalAppData plus the pathXML setting plus \anamnese.xml; the same file
            ' and key are read again by LerServDiagter.
            Dim strCaminhoAnamnese As String = System.Environment.GetEnvironmentVariable("LocalAppData") & ConfigurationManager.AppSettings("pathXML") & "\anamnese.xml"
            Dim xDocAnamnese As New XmlDocument
            Dim funcao As New BLL.Funcao
            Dim inputAnamnese As New StringBuilder

            inputAnamnese.Append(System.IO.File.ReadAllText(strCaminhoAnamnese))
            Dim outputAnamnese As New StringBuilder
            ' The file holds encrypted text; BLL.Funcao.DecryptXML turns it back into XML using
            ' the chave setting before LoadXml parses it.
            outputAnamnese.Append(funcao.DecryptXML(inputAnamnese, ConfigurationManager.AppSettings("chave")))
            xDocAnamnese.LoadXml(outputAnamnese.ToString)

            ' Flags named tem... let a heading be written once, by the first row that reaches it,
            ' and are then cleared.
            Dim temServico As Boolean = True
            Dim s As New StringBuilder
            Dim ultimaDataEscrita As String = ""
            Dim dataAtendimentoNode As String

            'cic - capa do prontuario
            For Each cicNode As XmlNode In xDocAnamnese.SelectNodes("/PEPOFFLINE/ANAMNESE/HISTCONSULTA[ID_PESSOA=" & idPessoa & "]")
                ' Runs once per HISTCONSULTA row of the person, in document order; the patient
                ' heading is written before the first row only, so a person with no rows gets an
                ' empty box.
                If temServico Then
                    s.Append("Ficha do Paciente " & _paciente & vbCr)
                    temServico = False
                End If

                dataAtendimentoNode = cicNode.Item("DT_ATEND").InnerText

                If dataAtendimentoNode = "" Then
                    ' When DT_ATEND is empty, the first 16 characters of DT_ATEND_ORDER are used
                    ' instead; a value shorter than 16 characters makes Substring throw, and the
                    ' Catch reports it.
                    dataAtendimentoNode = cicNode.Item("DT_ATEND_ORDER").InnerText.Substring(0, 16)

                    If dataAtendimentoNode = "" Then
                        Continue For
                    End If
                End If

                ' Looks up the demographic rows whose ID_PROD_MED equals this consultation's
                ' ID_PROD_MED.
                For Each pacienteNode As XmlNode In xDocAnamnese.SelectNodes("/PEPOFFLINE/ANAMNESE/HISTPRODMES[ID_PESSOA=" & idPessoa & "]" & _
                                                                             "[ID_PROD_MED=" & cicNode.Item("ID_PROD_MED").InnerText & "]")
                    ' ultimaDataEscrita keeps the date of the last header written. Only the
                    ' first HISTPRODMES row per consultation is shown, and a later consultation
                    ' whose date text equals the last one written gets no header block at all.
                    If ultimaDataEscrita = dataAtendimentoNode And ultimaDataEscrita <> "" Then
                        Exit For
                    End If

                    s.Append(ControlChars.Cr)

                    s.Append("Data do Atendimento:  " & dataAtendimentoNode & "")
                    s.Append(ControlChars.Cr)
                    s.Append("¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯" & vbCr)


                    If Not IsNothing(pacienteNode) Then
                        s.Append("Paciente:      ")
                        s.Append(pacienteNode.Item("NOME_PACIENTE").InnerText & vbCr)

                        s.Append("Sexo:          " & pacienteNode.Item("SEXO").InnerText & "                       ")
                        s.Append("Data de Nasc.: " & pacienteNode.Item("DT_NASCIMENTO").InnerText & vbCr)

                        s.Append("Solicitante:   ")
                        Dim solicitante As String
                        ' Shows the requester's name only when it equals perfil.nome; otherwise
                        ' DESCR_ESPEC is shown in its place.
                        If (perfil.nome = pacienteNode.Item("NOME_SOLICIT").InnerText) Then
                            solicitante = pacienteNode.Item("NOME_SOLICIT").InnerText
                        Else
                            solicitante = pacienteNode.Item("DESCR_ESPEC").InnerText
                        End If

                        s.Append(solicitante & vbCr)

                        s.Append("CID:           ")
                        s.Append(pacienteNode.Item("COD_DIAG_CID_SOLICITACAO").InnerText & " - " & pacienteNode.Item("DESCR_CID_SOLICITACAO").InnerText & vbCr & vbCr)

                    End If

                    ultimaDataEscrita = dataAtendimentoNode
                Next


                Dim temAnamnese As Boolean = True
                ' Walks this consultation's RESANAMNESE rows by index. Each visited row prints its
                ' whole category, then the index jumps past that category. Example with rows
                ' A,A,B: index 0 prints both A rows and becomes 0+2-1=1, Next moves it to 2, and B
                ' is printed. The jump lands on the next category only when each category's rows
                ' sit together in the file.
                For anamneseAtual As Integer = 0 To xDocAnamnese.SelectNodes("/PEPOFFLINE/ANAMNESE/RESANAMNESE[ID_PRONTU_PAC=" & cicNode.Item("ID_PROD_MED").InnerText & "]").Count - 1
                    Dim resAnamneseCapa = xDocAnamnese.SelectNodes("/PEPOFFLINE/ANAMNESE/RESANAMNESE[ID_PRONTU_PAC=" & cicNode.Item("ID_PROD_MED").InnerText & "]").Item(anamneseAtual)

                    If Not IsNothing(resAnamneseCapa) Then
                        If temAnamnese Then
                            s.Append("ANAMNESE               ")
                            s.Append(ControlChars.Cr)
                            s.Append("¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯")
                            s.Append(ControlChars.Cr)
                            temAnamnese = False
                        End If

                        ' Prints every row of the current category in document order; the XPath is
                        ' rebuilt on each pass, so the count and the row read share one filter.
                        For questaoAtual As Integer = 0 To xDocAnamnese.SelectNodes("/PEPOFFLINE/ANAMNESE/RESANAMNESE[ID_PRONTU_PAC=" & cicNode.Item("ID_PROD_MED").InnerText & "][CATEGORIA='" & resAnamneseCapa.Item("CATEGORIA").InnerText & "']").Count - 1
                            Dim questaoNode = xDocAnamnese.SelectNodes("/PEPOFFLINE/ANAMNESE/RESANAMNESE[ID_PRONTU_PAC=" & cicNode.Item("ID_PROD_MED").InnerText & "][CATEGORIA='" & resAnamneseCapa.Item("CATEGORIA").InnerText & "']").Item(questaoAtual)

                            If Not IsNothing(questaoNode) Then
                                ' The category heading is written once, before its first question.
                                If questaoAtual = 0 And resAnamneseCapa.Item("CATEGORIA").InnerText <> "" Then
                                    s.Append(vbCr & resAnamneseCapa.Item("CATEGORIA").InnerText)
                                    s.Append(ControlChars.Cr)
                                End If

                                s.Append(questaoNode.Item("DESCR_QUESTAO").InnerText)
                                ' XmlNode.Item returns Nothing when the child element is absent,
                                ' so rows without VLR_INIC show DESCR instead.
                                If IsNothing(questaoNode.Item("VLR_INIC")) Then
                                    s.Append(questaoNode.Item("DESCR").InnerText & vbCr)
                                Else
                                    s.Append(questaoNode.Item("VLR_INIC").InnerText & vbCr)
                                End If
                            End If
                        Next
                        ' The loop variable is changed inside the loop; with Next's own +1, the
                        ' index advances by exactly the category's row count.
                        anamneseAtual = anamneseAtual + xDocAnamnese.SelectNodes("/PEPOFFLINE/ANAMNESE/RESANAMNESE[ID_PRONTU_PAC=" & cicNode.Item("ID_PROD_MED").InnerText & "][CATEGORIA='" & resAnamneseCapa.Item("CATEGORIA").InnerText & "']").Count - 1

                    End If
                Next

                'servicodiagterapeutico
                Dim temServicoDiagTerapeutico As Boolean = True
                ' Collects the COD_PROCED values already printed for this consultation, so a
                ' repeated procedure code is listed once.
                Dim servicoCodigoTemp As New List(Of String)
                For Each servDiagTerNode As XmlNode In xDocAnamnese.SelectNodes("/PEPOFFLINE/ANAMNESE/SERVDIAGTER[ID_PROD_MED_EXAME=" & cicNode.Item("ID_PROD_MED").InnerText & "]")
                    If Not IsNothing(servDiagTerNode) Then
                        If temServicoDiagTerapeutico Then
                            s.Append(vbCr & "EXAMES          ")
                            s.Append(ControlChars.Cr)
                            s.Append("¯¯¯¯¯¯")
                            temServicoDiagTerapeutico = False
                        End If

                        ' IIf evaluates both branches, which is harmless here because Contains on
                        ' an empty list returns False; its Object result is converted to Boolean
                        ' by If.
                        If IIf(servicoCodigoTemp.Count = 0, True, Not servicoCodigoTemp.Contains(servDiagTerNode.Item("COD_PROCED").InnerText)) Then
                            s.Append(vbCr & "Código:          ")
                            s.Append(servDiagTerNode.Item("COD_PROCED").InnerText)

                            s.Append(vbCr & "Descrição:       ")
                            s.Append(servDiagTerNode.Item("DESCR_PROCED").InnerText)

                            s.Append(ControlChars.Cr)

                            servicoCodigoTemp.Add(servDiagTerNode.Item("COD_PROCED").InnerText)
                        End If

                    End If
                Next

                'retorno
                Dim temPresc As Boolean = True
                ' Groups RETORNO rows by IDTIPOITEM the same way the anamnese groups by category.
                ' TIPO is written once per group and is followed by all rows of that IDTIPOITEM.
                For itemAtt As Integer = 0 To xDocAnamnese.SelectNodes("/PEPOFFLINE/ANAMNESE/RETORNO[ID_PROD_MED_PRESCRICAO=" & cicNode.Item("ID_PROD_MED").InnerText & "]").Count - 1
                    Dim itemAt = xDocAnamnese.SelectNodes("/PEPOFFLINE/ANAMNESE/RETORNO[ID_PROD_MED_PRESCRICAO=" & cicNode.Item("ID_PROD_MED").InnerText & "]").Item(itemAtt)

                    s.Append(vbCr & itemAt.Item("TIPO").InnerText & vbCr)

                    ' A row with an empty IDTIPOITEM prints only its TIPO line and moves on by one
                    ' index.
                    If itemAt.Item("IDTIPOITEM").InnerText <> "" Then
                        For itemTipoAtual As Integer = 0 To xDocAnamnese.SelectNodes("/PEPOFFLINE/ANAMNESE/RETORNO[ID_PROD_MED_PRESCRICAO=" & cicNode.Item("ID_PROD_MED").InnerText & "][IDTIPOITEM=" & itemAt.Item("IDTIPOITEM").InnerText & "]").Count - 1
                            Dim itemTipo = xDocAnamnese.SelectNodes("/PEPOFFLINE/ANAMNESE/RETORNO[ID_PROD_MED_PRESCRICAO=" & cicNode.Item("ID_PROD_MED").InnerText & "][IDTIPOITEM=" & itemAt.Item("IDTIPOITEM").InnerText & "]").Item(itemTipoAtual)

                            If Not IsNothing(itemTipo) Then
                                If temPresc Then
                                    s.Append(vbCr & "PRESCRIÇÃO          ")
                                    s.Append(ControlChars.Cr)
                                    s.Append("¯¯¯¯¯¯¯¯¯¯")
                                    temPresc = False
                                End If

                                s.Append(vbCr & "Nome Item:       ")
                                s.Append(itemTipo.Item("NOME_ITEM").InnerText)

                                s.Append(vbCr & "Posologia:       ")
                                s.Append(itemTipo.Item("POSOLOGIA").InnerText)

                                s.Append(vbCr & "Descrição:       ")
                                s.Append(itemTipo.Item("DESCR").InnerText)

                                s.Append(vbCr & "Observação:      ")
                                s.Append(itemTipo.Item("OBS").InnerText & vbCr)
                            End If
                        Next
                        ' Skips the rest of the IDTIPOITEM group; the same adjacency rule as the
                        ' anamnese applies.
                        itemAtt = itemAtt + xDocAnamnese.SelectNodes("/PEPOFFLINE/ANAMNESE/RETORNO[ID_PROD_MED_PRESCRICAO=" & cicNode.Item("ID_PROD_MED").InnerText & "][IDTIPOITEM=" & itemAt.Item("IDTIPOITEM").InnerText & "]").Count - 1

                    End If

                Next

            Next

            ' Assigning Text drops earlier formatting, and each line break is stored as a single vbLf
            ' (vbCr and vbCrLf from s are turned into one here), so every offset below is taken
            ' from RichTextBox1.Text, never from s.
            RichTextBox1.Text = s.ToString.Replace(vbCrLf, vbLf).Replace(vbCr, vbLf)

            ' Finds the first line break; the text from offset 0 up to it is the "Ficha do
            ' Paciente" line, which is painted red.
            Dim seleciona(2) As String
            For pos As Integer = 0 To RichTextBox1.Text.Length - 1
                If RichTextBox1.Text.Substring(pos, 1) = vbLf Then
                    seleciona(0) = 0
                    seleciona(1) = pos

                    Exit For
                End If
            Next

            ' Selection offsets are stored as strings and converted to Integer when assigned to
            ' these properties.
            RichTextBox1.SelectionStart = seleciona(0)
            RichTextBox1.SelectionLength = seleciona(1)
            RichTextBox1.SelectionColor = Color.Red
            RichTextBox1.SelectionFont = New Font("Courier New", 12.75, FontStyle.Bold, GraphicsUnit.Point)

            'marcar data azul
            Dim listaSeleciona As New List(Of String())
            Dim temIndex As Boolean = True
            Dim inputHistConsulta As New StringBuilder
            Dim x1 As Integer
            Dim x2 As Integer
            inputHistConsulta.Append(RichTextBox1.Text)
            ' Splitting on the label gives one more piece than there are labels, so UBound equals
            ' the number of date headings to paint blue.
            Dim resultadoData() As String = Split(inputHistConsulta.ToString, "Data do Atendimento: ")
            Dim parada As Integer = UBound(resultadoData, 1)
            temIndex = True
            For i As Integer = 0 To parada - 1
                Dim selecao(2) As String
                If temIndex Then
                    x1 = inputHistConsulta.ToString.IndexOf("Data do Atendimento: ")
                    selecao(0) = x1
                    ' The search label is 21 characters. In this view, the written label has two
                    ' spaces, so the 38 characters span the 22-character label and the 16
                    ' characters after it.
                    selecao(1) = 38
                    temIndex = False
                Else
                    If i = 1 Then
                        ' Each search resumes 38 characters after the previous match. The first
                        ' search uses x1, and the later ones use x2, so one pass finds the labels
                        ' in text order.
                        x2 = inputHistConsulta.ToString.Substring(x1 + 38, inputHistConsulta.ToString.Length - (x1 + 38)).IndexOf("Data do Atendimento: ") + x1 + 38
                        selecao(0) = x2
                        selecao(1) = 38
                    Else
                        x2 = inputHistConsulta.ToString.Substring(x2 + 38, inputHistConsulta.ToString.Length - (x2 + 38)).IndexOf("Data do Atendimento: ") + x2 + 38
                        selecao(0) = x2
                        selecao(1) = 38
                    End If
                End If
                listaSeleciona.Add(selecao)
            Next

            For Each selecaoData In listaSeleciona
                RichTextBox1.SelectionStart = selecaoData(0)
                RichTextBox1.SelectionLength = selecaoData(1)
                RichTextBox1.SelectionColor = Color.Blue
                RichTextBox1.SelectionFont = New Font("Courier New", 12.75, FontStyle.Bold, GraphicsUnit.Point)
            Next

            ' Clearing the selection leaves the caret at the top, so later typing or selection
            ' does not carry the last blue formatting.
            RichTextBox1.SelectionStart = 0
            RichTextBox1.SelectionLength = 0
        Catch ex As Exception
            ' Any failure stops the build. Examples are a missing file, a wrong key, invalid
            ' XPath, or a missing child element that leads to InnerText on Nothing. The text built
            ' so far is then not put into the box.
            MessageBox.Show(ex.Message, "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub


    ''' <summary>
    ''' Builds the view for a single consultation. It uses the same sections as
    ''' LerServDiagterTodasConsultas, but keys each lookup on idProntuPac and restricts it to the
    ''' logged-in profile.
    ''' </summary>
    Private Sub LerServDiagter()
        Try
            Dim strCaminhoAnamnese As String = System.Environment.GetEnvironmentVariable("LocalAppData") & ConfigurationManager.AppSettings("pathXML") & "\anamnese.xml"
            Dim xDocAnamnese As New XmlDocument
            Dim funcao As New BLL.Funcao
            Dim inputAnamnese As New StringBuilder

            inputAnamnese.Append(System.IO.File.ReadAllText(strCaminhoAnamnese))
            Dim outputAnamnese As New StringBuilder
            outputAnamnese.Append(funcao.DecryptXML(inputAnamnese, ConfigurationManager.AppSettings("chave")))
            xDocAnamnese.LoadXml(outputAnamnese.ToString)

            Dim temServico As Boolean = True
            Dim s As New StringBuilder
            Dim consultaVisivel As Boolean = False
            ' A HISTCONSULTA row matches only if four conditions hold: the person, the exact
            ' DT_ATEND_ORDER text, ID_PROD_MED and ID_EXEC must all match. ID_EXEC must equal
            ' perfil.idPessoa, so consultations executed by others yield no rows.
            For Each cicNode As XmlNode In xDocAnamnese.SelectNodes("/PEPOFFLINE/ANAMNESE/HISTCONSULTA[ID_PESSOA=" & idPessoa & "]" & _
                                                                            "[DT_ATEND_ORDER='" & dataAtendimento & "']" & _
                                                                            "[ID_PROD_MED=" & idProntuPac & "]" & _
                                                                            "[ID_EXEC=" & perfil.idPessoa & "]")
                If temServico Then
                    s.Append("Ficha do Paciente " & _paciente & vbCr)
                    temServico = False
                    ' Set only when at least one row matched; it decides whether the "other
                    ' provider" notice is appended after the loop.
                    consultaVisivel = True
                End If

                s.Append(ControlChars.Cr)
                ' The shown date comes from dataAtendimento parsed with the current culture, not
                ' from the XML row; text that cannot be parsed throws and is reported by the
                ' Catch.
                s.Append("Data do Atendimento: " & Convert.ToDateTime(dataAtendimento).ToString("dd/MM/yyyy HH:mm") & "")
                s.Append(vbCrLf)
                s.Append("¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯" & vbCrLf)

                ' Filtered by idProntuPac rather than by the current row, so each matching
                ' consultation row prints the same demographic rows again.
                For Each pacienteNode As XmlNode In xDocAnamnese.SelectNodes("/PEPOFFLINE/ANAMNESE/HISTPRODMES[ID_PESSOA=" & idPessoa & "]" & _
                                                                             "[ID_PROD_MED=" & idProntuPac & "]")
                    If Not IsNothing(pacienteNode) Then

                        s.Append("Paciente:     ")
                        s.Append(pacienteNode.Item("NOME_PACIENTE").InnerText & vbCrLf)

                        s.Append("Sexo:          " & pacienteNode.Item("SEXO").InnerText & "                       ")
                        s.Append("Data de Nasc.: " & pacienteNode.Item("DT_NASCIMENTO").InnerText & vbCr)

                        s.Append("Solicitante:   ")
                        Dim solicitante As String
                        If (perfil.nome = pacienteNode.Item("NOME_SOLICIT").InnerText) Then
                            solicitante = pacienteNode.Item("NOME_SOLICIT").InnerText
                        Else
                            solicitante = pacienteNode.Item("DESCR_ESPEC").InnerText
                        End If

                        s.Append(solicitante & vbCr)

                        s.Append("CID:          ")
                        s.Append(pacienteNode.Item("COD_DIAG_CID_SOLICITACAO").InnerText & " - " & pacienteNode.Item("DESCR_CID_SOLICITACAO").InnerText & vbCrLf & vbCrLf)
                    End If

                Next

                ' The anamnese and the prescription below keep to rows of perfil.idUsrSist, in the
                ' count and in the rows read alike.
                Dim temAnamnese As Boolean = True
                For anamneseAtual As Integer = 0 To xDocAnamnese.SelectNodes("/PEPOFFLINE/ANAMNESE/RESANAMNESE[ID_PRONTU_PAC=" & idProntuPac & "]" & _
                                                                            "[ID_USR_SIST=" & perfil.idUsrSist & "]").Count - 1
                    Dim resAnamneseCapa = xDocAnamnese.SelectNodes("/PEPOFFLINE/ANAMNESE/RESANAMNESE[ID_PRONTU_PAC=" & idProntuPac & "][ID_USR_SIST=" & perfil.idUsrSist & "]").Item(anamneseAtual)

                    If Not IsNothing(resAnamneseCapa) Then
                        If temAnamnese Then
                            s.Append("ANAMNESE")
                            s.Append(vbCrLf)
                            s.Append("¯¯¯¯¯¯¯¯")
                            temAnamnese = False
                        End If

                        ' Unlike the all-consultations view, the category heading is written here
                        ' before its loop, once per category group.
                        If resAnamneseCapa.Item("CATEGORIA").InnerText <> "" Then
                            s.Append(vbCrLf & resAnamneseCapa.Item("CATEGORIA").InnerText)
                            s.Append(vbCrLf)
                        End If

                        For questaoAtual As Integer = 0 To xDocAnamnese.SelectNodes("/PEPOFFLINE/ANAMNESE/RESANAMNESE[ID_PRONTU_PAC=" & idProntuPac & "][ID_USR_SIST=" & perfil.idUsrSist & "][CATEGORIA='" & resAnamneseCapa.Item("CATEGORIA").InnerText & "']").Count - 1
                            Dim questaoNode = xDocAnamnese.SelectNodes("/PEPOFFLINE/ANAMNESE/RESANAMNESE[ID_PRONTU_PAC=" & idProntuPac & "][ID_USR_SIST=" & perfil.idUsrSist & "][CATEGORIA='" & resAnamneseCapa.Item("CATEGORIA").InnerText & "']").Item(questaoAtual)

                            If Not IsNothing(questaoNode) Then
                                s.Append(questaoNode.Item("DESCR_QUESTAO").InnerText)
                                ' DESCR is printed here without the VLR_INIC alternative used in
                                ' the other view.
                                s.Append(questaoNode.Item("DESCR").InnerText & vbCr)
                            End If
                        Next
                        ' Same group skip as in the other view: the index moves past the
                        ' category's rows, which must sit together in the file.
                        anamneseAtual = anamneseAtual + xDocAnamnese.SelectNodes("/PEPOFFLINE/ANAMNESE/RESANAMNESE[ID_PRONTU_PAC=" & idProntuPac & "][ID_USR_SIST=" & perfil.idUsrSist & "][CATEGORIA='" & resAnamneseCapa.Item("CATEGORIA").InnerText & "']").Count - 1
                    End If
                Next

                'servicodiagterapeutico
                Dim temServicoDiagTerapeutico As Boolean = True
                Dim servicoCodigoTemp As New List(Of String)
                ' Exams are also limited to rows of perfil.idUsrSist, and duplicate COD_PROCED
                ' values are dropped.
                For Each servDiagTerNode As XmlNode In xDocAnamnese.SelectNodes("/PEPOFFLINE/ANAMNESE/SERVDIAGTER[ID_PROD_MED_EXAME=" & idProntuPac & "]" & _
                                                                           "[ID_USR_SIST=" & perfil.idUsrSist & "]")
                    If Not IsNothing(servDiagTerNode) Then
                        If temServicoDiagTerapeutico Then
                            s.Append(vbCrLf & "EXAMES")
                            s.Append(vbCrLf)
                            s.Append("¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯¯")
                            s.Append(vbCrLf)
                            temServicoDiagTerapeutico = False
                        End If

                        If IIf(servicoCodigoTemp.Count = 0, True, Not servicoCodigoTemp.Contains(servDiagTerNode.Item("COD_PROCED").InnerText)) Then
                            s.Append(vbCrLf & "Código:          ")
                            s.Append(servDiagTerNode.Item("COD_PROCED").InnerText)

                            s.Append(vbCrLf & "Descrição:       ")
                            s.Append(servDiagTerNode.Item("DESCR_PROCED").InnerText)

                            s.Append(ControlChars.Cr)

                            servicoCodigoTemp.Add(servDiagTerNode.Item("COD_PROCED").InnerText)
                        End If

                    End If
                Next

                'retorno
                Dim temPresc As Boolean = True
                For itemAtt As Integer = 0 To xDocAnamnese.SelectNodes("/PEPOFFLINE/ANAMNESE/RETORNO[ID_PROD_MED_PRESCRICAO=" & idProntuPac & "]" & _
                                                                       "[ID_USR_SIST=" & perfil.idUsrSist & "]").Count - 1
                    Dim itemAt = xDocAnamnese.SelectNodes("/PEPOFFLINE/ANAMNESE/RETORNO[ID_PROD_MED_PRESCRICAO=" & idProntuPac & "][ID_USR_SIST=" & perfil.idUsrSist & "]").Item(itemAtt)

                    ' Written once per IDTIPOITEM group because of the index skip at the end of
                    ' this loop.
                    s.Append(vbCrLf & itemAt.Item("TIPO").InnerText)

                    If itemAt.Item("IDTIPOITEM").InnerText <> "" Then
                        For itemTipoAtual As Integer = 0 To xDocAnamnese.SelectNodes("/PEPOFFLINE/ANAMNESE/RETORNO[ID_PROD_MED_PRESCRICAO=" & idProntuPac & "][ID_USR_SIST=" & perfil.idUsrSist & "][IDTIPOITEM=" & itemAt.Item("IDTIPOITEM").InnerText & "]").Count - 1
                            Dim itemTipo = xDocAnamnese.SelectNodes("/PEPOFFLINE/ANAMNESE/RETORNO[ID_PROD_MED_PRESCRICAO=" & idProntuPac & "][ID_USR_SIST=" & perfil.idUsrSist & "][IDTIPOITEM=" & itemAt.Item("IDTIPOITEM").InnerText & "]").Item(itemTipoAtual)

                            If Not IsNothing(itemTipo) Then
                                If temPresc Then
                                    s.Append(vbCrLf & "PRESCRIÇÃO")
                                    s.Append(vbCrLf)
                                    s.Append("¯¯¯¯¯¯¯¯¯¯")
                                    temPresc = False
                                End If

                                s.Append(vbCrLf & "Nome Item:  ")
                                s.Append(itemTipo.Item("NOME_ITEM").InnerText)

                                s.Append(vbCrLf & "Posologia:  ")
                                s.Append(itemTipo.Item("POSOLOGIA").InnerText)

                                s.Append(vbCrLf & "Descrição:  ")
                                s.Append(itemTipo.Item("DESCR").InnerText)

                                s.Append(vbCrLf & "Observação: ")
                                s.Append(itemTipo.Item("OBS").InnerText & vbCrLf)
                            End If

                        Next

                        ' Advances past the rest of the IDTIPOITEM group, so each group's heading
                        ' and items appear once.
                        itemAtt = itemAtt + xDocAnamnese.SelectNodes("/PEPOFFLINE/ANAMNESE/RETORNO[ID_PROD_MED_PRESCRICAO=" & idProntuPac & "][ID_USR_SIST=" & perfil.idUsrSist & "][IDTIPOITEM=" & itemAt.Item("IDTIPOITEM").InnerText & "]").Count - 1

                    End If

                Next
            Next

            ' When no consultation matched, this notice is the whole text.
            If Not consultaVisivel Then
                s.Append("ESTA CONSULTA NAO PODE SER VISUALIZADA POIS PERTENCE A OUTRO PRESTADOR")
            End If


            ' Replacing vbCrLf before vbCr turns each CR LF pair into one LF instead of two; this
            ' keeps the 38-character highlight aligned.
            RichTextBox1.Text = s.ToString.Replace(vbCrLf, vbLf).Replace(vbCr, vbLf)

            Dim seleciona(2) As String
            For pos As Integer = 0 To RichTextBox1.Text.Length - 1
                If RichTextBox1.Text.Substring(pos, 1) = vbLf Then
                    seleciona(0) = 0
                    seleciona(1) = pos

                    Exit For
                End If
            Next

            RichTextBox1.SelectionStart = seleciona(0)
            RichTextBox1.SelectionLength = seleciona(1)
            RichTextBox1.SelectionColor = Color.Red
            RichTextBox1.SelectionFont = New Font("Courier New", 12.75, FontStyle.Bold, GraphicsUnit.Point)

            'marcar data azul
            Dim listaSeleciona As New List(Of String())
            Dim temIndex As Boolean = True
            Dim inputHistConsulta As New StringBuilder
            Dim x1 As Integer
            Dim x2 As Integer
            inputHistConsulta.Append(RichTextBox1.Text)
            Dim resultadoData() As String = Split(inputHistConsulta.ToString, "Data do Atendimento: ")
            Dim parada As Integer = UBound(resultadoData, 1)
            temIndex = True
            For i As Integer = 0 To parada - 1
                Dim selecao(2) As String
                If temIndex Then
                    x1 = inputHistConsulta.ToString.IndexOf("Data do Atendimento: ")
                    selecao(0) = x1
                    ' Here 38 is the 21-character label, plus the 16 characters of "dd/MM/yyyy
                    ' HH:mm", plus the single LF left after normalisation.
                    selecao(1) = 38
                    temIndex = False
                Else
                    If i = 1 Then
                        x2 = inputHistConsulta.ToString.Substring(x1 + 38, inputHistConsulta.ToString.Length - (x1 + 38)).IndexOf("Data do Atendimento: ") + x1 + 38
                        selecao(0) = x2
                        selecao(1) = 38
                    Else
                        x2 = inputHistConsulta.ToString.Substring(x2 + 38, inputHistConsulta.ToString.Length - (x2 + 38)).IndexOf("Data do Atendimento: ") + x2 + 38
                        selecao(0) = x2
                        selecao(1) = 38
                    End If
                End If
                listaSeleciona.Add(selecao)
            Next

            ' Painted after Text is set; assigning Text earlier would wipe these colours.
            For Each selecaoData In listaSeleciona
                RichTextBox1.SelectionStart = selecaoData(0)
                RichTextBox1.SelectionLength = selecaoData(1)
                RichTextBox1.SelectionColor = Color.Blue
                RichTextBox1.SelectionFont = New Font("Courier New", 12.75, FontStyle.Bold, GraphicsUnit.Point)
            Next
            ' Collapses the selection to the start of the text once the colouring is done.
            RichTextBox1.SelectionStart = 0
            RichTextBox1.SelectionLength = 0
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
#End Region
#End Region

    ''' <summary>
    ''' Both close controls only close the form; nothing is saved or changed.
    ''' </summary>
    Private Sub picFechar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picFechar.Click
        Try
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnFechar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFechar.Click
        Try
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' The offset is reset before each job, so a second print starts from the top instead of where
    ''' the previous job ended.
    ''' </summary>
    Private Sub btnImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImprimir.Click
        Try
            PrintDialog1.Document = PrintDocument1
            If PrintDialog1.ShowDialog() = DialogResult.OK Then
                _inicioImpressao = 0
                PrintDialog1.Document.Print()
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    'imprimir 
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Try
            ' Draws the plain Text from 50,50 with the box's 8.25 pt font, so colours and larger
            ' headings are not printed. What does not fit on this page goes on the next one.
            Dim area As New RectangleF(50, 50, e.PageBounds.Width - 100, e.PageBounds.Height - 100)
            ' The page starts where the previous page stopped, taken from the plain Text, so
            ' formatting is not printed.
            Dim texto As String = RichTextBox1.Text.Substring(_inicioImpressao)
            Dim caracteres, linhas As Integer
            ' MeasureString reports in caracteres how many characters fit in the area, and
            ' DrawString then draws exactly that many.
            e.Graphics.MeasureString(texto, RichTextBox1.Font, area.Size, StringFormat.GenericDefault, caracteres, linhas)
            e.Graphics.DrawString(texto.Substring(0, caracteres), RichTextBox1.Font, Brushes.Black, area)
            _inicioImpressao += caracteres
            ' Another page is requested while characters remain; if an exception is caught before
            ' this line, HasMorePages stays at its default of False and the job ends.
            e.HasMorePages = _inicioImpressao < RichTextBox1.Text.Length

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


End Class
