Imports System.Xml
Imports System.Text
Imports System.Configuration
Imports System.IO

''' <summary>
''' Consultation summary (anamnese) of one appointment, idAgenda: one RESUMOCONSULTA per ID_AGENDA
''' in the encrypted resumoconsulta.xml under LocalAppData plus the pathXML setting. Its children
''' keep the order ID_AGENDA, RESUMO, ID_EMPRESA_SIST, ID_USR_SIST, DT_HORA_RESP, ID_PESSOA,
''' NOME_PAC, because Integracao reads them by position.
''' </summary>
Public Class frmResumoConsulta

#Region "Proriedades"
    Public Property uncp As String
    ''' <summary>
    ''' The caller sets these before showing the form; idAgenda is the key of the entry, while data
    ''' and hora are only joined with a space for lbData, e.g. "15/12/2026" and "08:00" give
    ''' "15/12/2026 08:00".
    ''' </summary>
    Public Property idAgenda As Integer
    Public Property idPessoa As String
    Public Property paciente As String
    Public Property data As String
    Public Property hora As String
    Public Property idInstal As String
    Public Property idPrestador As String
#End Region

    ''' <summary>
    ''' Load and Salvar both read the file afresh through this; a missing file yields an empty
    ''' PEPOFFLINE root, and the resolver is cleared so that loading fetches no external resource.
    ''' </summary>
    Private Function LerResumos() As XmlDocument
        Dim doc As New XmlDocument With {.XmlResolver = Nothing}
        Dim strXmlFilePath As String = Environment.GetEnvironmentVariable("LocalAppData") & ConfigurationManager.AppSettings("pathXML") & "\resumoconsulta.xml"
        If File.Exists(strXmlFilePath) Then
            Dim f As New BLL.Funcao
            Dim txtEncrypt As New StringBuilder
            txtEncrypt.Append(File.ReadAllText(strXmlFilePath))
            doc.LoadXml(f.DecryptXML(txtEncrypt, ConfigurationManager.AppSettings("chave")))
        Else
            ' The empty root gives Salvar a DocumentElement to append to, and the first save then
            ' creates the file.
            doc.LoadXml("<PEPOFFLINE />")
        End If
        Return doc
    End Function

    Private Sub frmResumoConsulta_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            lbPaciente.Text = paciente
            lbData.Text = data & " " & hora
            ' The predicate compares ID_AGENDA as a number: idAgenda 1001 builds [ID_AGENDA=1001],
            ' which matches an element whose text is 1001; only the first match is used.
            Dim node As XmlNode = LerResumos().SelectSingleNode("/PEPOFFLINE/RESUMOCONSULTA[ID_AGENDA=" & idAgenda.ToString & "]")
            If Not IsNothing(node) Then
                ' With no entry the text box stays empty; a matching entry must have a RESUMO
                ' child.
                txtResumo.Text = node("RESUMO").InnerText
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Adds the entry of this appointment, or updates it when it is already there, then marks the
    ''' appointment as attended if its diagnosis exists too.
    ''' </summary>
    Private Sub btnSalvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSalvar.Click
        Try
            ' Only blank or whitespace text is refused; the text is saved untrimmed.
            If txtResumo.Text.Trim = "" Then
                txtResumo.Focus()
                Throw New Exception("Preencha o resumo da consulta")
            End If

            ' The file is read again instead of reusing what Load read, and is then written back
            ' whole, so entries of other appointments saved in the meantime are kept.
            Dim doc As XmlDocument = LerResumos()
            Dim node As XmlNode = doc.SelectSingleNode("/PEPOFFLINE/RESUMOCONSULTA[ID_AGENDA=" & idAgenda.ToString & "]")
            If IsNothing(node) Then
                node = doc.CreateElement("RESUMOCONSULTA")
                ' Children are created here only for a new entry; an existing entry keeps its own
                ' children, and only their text is replaced below.
                For Each campo As String In New String() {"ID_AGENDA", "RESUMO", "ID_EMPRESA_SIST", "ID_USR_SIST", "DT_HORA_RESP", "ID_PESSOA", "NOME_PAC"}
                    node.AppendChild(doc.CreateElement(campo))
                Next
                doc.DocumentElement.AppendChild(node)
            End If
            node("ID_AGENDA").InnerText = idAgenda.ToString
            node("RESUMO").InnerText = txtResumo.Text
            ' The company and user come from the signed-in profile, so whoever saves last is
            ' recorded; with no profile set, this line throws and the message is shown.
            node("ID_EMPRESA_SIST").InnerText = perfil.idEmpresaSist
            node("ID_USR_SIST").InnerText = perfil.idUsrSist
            ' The stamp uses a 24-hour clock, e.g. 15/12/2026 14:05:09; in a custom format the
            ' slash is the current culture's date separator.
            node("DT_HORA_RESP").InnerText = Date.Now.ToString("dd/MM/yyyy HH:mm:ss")
            node("ID_PESSOA").InnerText = idPessoa
            node("NOME_PAC").InnerText = paciente

            '####CRIPTOGRAFIA####
            Dim f As New BLL.Funcao
            Dim txt As New StringBuilder
            txt.Append(doc.OuterXml)
            ' The whole document is encrypted with the chave setting and replaces the file.
            File.WriteAllText(Environment.GetEnvironmentVariable("LocalAppData") & ConfigurationManager.AppSettings("pathXML") & "\resumoconsulta.xml", f.EncryptXML(txt, ConfigurationManager.AppSettings("chave")))

            Dim st As New BLL.Agenda
            ' This runs only after the write has returned; if any step above throws, the status is
            ' left as it was and the error is shown instead of the success box.
            st.atualizarStatusAgenda("U", idAgenda, Environment.GetEnvironmentVariable("LocalAppData") & ConfigurationManager.AppSettings("pathXML"), ConfigurationManager.AppSettings("chave"))

            MessageBox.Show("Resumo da consulta cadastrado com sucesso", "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' The consultation ends here when the diagnosis form was closed through "Encerrar Atendimento".
    ''' </summary>
    Private Sub btnDiagnostico_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDiagnostico.Click
        Try
            ' Each click creates a new diagnosis form and passes it the appointment and the
            ' patient; ShowDialog blocks until that form closes, and only encerrarConsulta "S"
            ' closes this form as well.
            Dim frm As New frmDiagnostico
            frm.idAgenda = idAgenda
            frm.idPessoa = idPessoa
            frm.paciente = paciente
            frm.idInstal = idInstal
            frm.idPrestador = idPrestador
            frm.ShowDialog(Me)
            If frm.encerrarConsulta = "S" Then
                Me.Close()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnFechar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFechar.Click
        Try
            ' Closing asks nothing, so text not yet saved is lost.
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

End Class
