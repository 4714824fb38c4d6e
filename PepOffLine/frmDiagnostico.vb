' Windows form that records, edits and deletes the diagnosis of one appointment: a principal CID
' code, an optional secondary code and free text. The records live in diagnostico.xml under the
' user's local application data folder, and that file is always decrypted on read and encrypted on
' write. Codes are checked against diag_cid.xml, a lookup table loaded as plain XML. idAgenda and
' the other identity properties must be set before Load, because every query and every new record
' is keyed on them. Load fills dgvDiag and the inputs and sets alt, and the save path then uses
' alt to choose between updating the appointment's node and appending a new one.
' verificarEncerramento and verificarCadastros compare diagnostico.xml with resumoconsulta.xml to
' decide whether the appointment may be closed.
Imports System.Xml
Imports System.Text
Imports System.Configuration
Imports System.IO

Public Class frmDiagnostico

#Region "Variaveis"
    ''' <summary>
    ''' Worker thread created on each Concluir click. Its only job is to marshal concluirDiagnostico
    ''' back onto the form's thread through Invoke.
    ''' </summary>
    Dim mThread As System.Threading.Thread
    ''' <summary>
    ''' True from the moment a save is started until concluirDiagnostico finishes on either path.
    ''' While it is True, btnConcluir_Click creates a thread but does not start it.
    ''' </summary>
    Dim blnProcesso As Boolean
    ''' <summary>
    ''' Becomes True after ListarDiagnostico first adds the Excluir image column, so each later call
    ''' removes that column before adding it again and the grid keeps a single trash column.
    ''' </summary>
    Dim primeiraVez As Boolean
#End Region

#Region "Proriedades"
    ''' <summary>
    ''' Appointment key. It is concatenated unquoted into XPath predicates such as ID_AGENDA=5, so
    ''' the comparison is numeric.
    ''' </summary>
    Private _idAgenda As Integer
    Public Property idAgenda() As Integer
        Get
            Return _idAgenda
        End Get
        Set(ByVal value As Integer)
            _idAgenda = value
        End Set
    End Property

    Private _idPessoa As String
    Public Property idPessoa() As String
        Get
            Return _idPessoa
        End Get
        Set(ByVal value As String)
            _idPessoa = value
        End Set
    End Property

    ''' <summary>
    ''' 1 when the appointment already has a DIAGNOSTICO node, so the next save updates that node. 0
    ''' when a save must append a new record. Load, a successful save and a delete keep it current.
    ''' </summary>
    Private _alt As Integer
    Public Property alt() As Integer
        Get
            Return _alt
        End Get
        Set(ByVal value As Integer)
            _alt = value
        End Set
    End Property

    Dim _codCid As String
    Public Property codCid() As String
        Get
            Return _codCid
        End Get
        Set(ByVal value As String)
            _codCid = value
        End Set
    End Property

    ''' <summary>
    ''' Holds Principal or Secundario. It tells ConsultarCid and dgvCid_CellDoubleClick which code
    ''' box and which description box a chosen CID goes into.
    ''' </summary>
    Dim _tipoCid As String
    Public Property tipoCid() As String
        Get
            Return _tipoCid
        End Get
        Set(ByVal value As String)
            _tipoCid = value
        End Set
    End Property

    Dim _paciente As String
    Public Property paciente() As String
        Get
            Return _paciente
        End Get
        Set(ByVal value As String)
            _paciente = value
        End Set
    End Property

    Private _idInstal As String
    Public Property idInstal() As String
        Get
            Return _idInstal
        End Get
        Set(ByVal value As String)
            _idInstal = value
        End Set
    End Property

    Private _idPrestador As String
    Public Property idPrestador() As String
        Get
            Return _idPrestador
        End Get
        Set(ByVal value As String)
            _idPrestador = value
        End Set
    End Property

    ''' <summary>
    ''' Set to S only after verificarCadastros has passed, just before the form closes.
    ''' </summary>
    Private _encerrarConsulta As String
    Public Property encerrarConsulta() As String
        Get
            Return _encerrarConsulta
        End Get
        Set(ByVal value As String)
            _encerrarConsulta = value
        End Set
    End Property

    ''' <summary>
    ''' Builds the screen for the current appointment. The order matters: ListarDiagnostico must
    ''' fill dgvDiag before the inputs are copied from its first row.
    ''' </summary>
    Private Sub frmDiagnostico_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            verificarEncerramento()
            ListarCidAutoComplete()
            ListarDiagnostico()
            lbMessage.Visible = False
            pnlCid.Visible = False
            lbPaciente.Text = _paciente
            TextBox1.Text = ""
            TextBox2.Text = ""
            ' 213 is the button panel's position while the CID search panel is hidden.
            ' ConsultarCid moves it to 348 when the search grid is shown.
            pnlGroupButtons.Top = 213
            Me.Height = 416
            ' The folder setting is concatenated straight onto LocalAppData, so any separator
            ' between the two must come from the pathXML setting itself.
            Dim strXmlFilePath = Environment.GetEnvironmentVariable("LocalAppData") & ConfigurationManager.AppSettings("pathXML") & "\diagnostico.xml"
            Dim node As XmlNode

            If Not File.Exists(strXmlFilePath) Then
                ' With no file there is nothing to edit, so a save must create the file and its
                ' first record.
                alt = 0
                Exit Sub
            Else
                Dim doc As New XmlDocument With {.XmlResolver = Nothing}
                Dim f As New BLL.Funcao
                Dim txtEncrypt As New StringBuilder
                txtEncrypt.Append(System.IO.File.ReadAllText(strXmlFilePath))
                Dim txtDecrypt As New StringBuilder
                ' The file holds encrypted text, so it has to pass through DecryptXML with the
                ' configured key before LoadXml can parse it.
                txtDecrypt.Append(f.DecryptXML(txtEncrypt, ConfigurationManager.AppSettings("chave")))
                doc.LoadXml(txtDecrypt.ToString)
                ' Unquoted numeric comparison: with idAgenda 5, an ID_AGENDA of 5 or 05 matches,
                ' because XPath converts the element text to a number.
                node = doc.SelectSingleNode("/PEPOFFLINE/DIAGNOSTICO[ID_AGENDA=" & idAgenda.ToString & "]")
                If Not IsNothing(node) Then
                    ' This reads from the grid, not from the node just found. The grid's column
                    ' order is 0 principal code, 1 secondary code, 2 and 3 their descriptions, 4
                    ' the diagnosis text, so row 0 is the appointment's first record.
                    txtCidPrinc.Text = dgvDiag.Rows(0).Cells(0).Value
                    txtCidSec.Text = dgvDiag.Rows(0).Cells(1).Value
                    txtDiagnostico.Text = dgvDiag.Rows(0).Cells(4).Value
                    ' The descriptions are set after the codes because each code box's TextChanged
                    ' handler blanks its description box.
                    TextBox1.Text = dgvDiag.Rows(0).Cells(2).Value
                    TextBox2.Text = dgvDiag.Rows(0).Cells(3).Value
                    ' Marks the record as existing, so concluirDiagnostico takes the update branch
                    ' instead of appending a duplicate.
                    alt = 1
                Else
                    alt = 0
                End If
            End If


        Catch ex As Exception
            MessageBox.Show(ex.Message, "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds dgvDiag from diagnostico.xml, keeping only the records of the current appointment.
    ''' It also adds a trash column that dgvDiag_CellClick uses for deletion.
    ''' </summary>
    Private Sub ListarDiagnostico()
        ' An empty file is deleted here. Otherwise the existence checks that follow would treat it
        ' as a record store, and decrypting and parsing empty text would fail.
        If File.Exists(Environment.GetEnvironmentVariable("LocalAppData") & ConfigurationManager.AppSettings("pathXML") & "\diagnostico.xml") Then
            Dim conteudo = File.ReadAllText(Environment.GetEnvironmentVariable("LocalAppData") & ConfigurationManager.AppSettings("pathXML") & "\diagnostico.xml")
            If conteudo = "" Then
                IO.File.Delete(Environment.GetEnvironmentVariable("LocalAppData") & ConfigurationManager.AppSettings("pathXML") & "\diagnostico.xml")
            End If
        End If

        If File.Exists(Environment.GetEnvironmentVariable("LocalAppData") & ConfigurationManager.AppSettings("pathXML") & "\diagnostico.xml") Then
            Dim strXmlFilePath As String = Environment.GetEnvironmentVariable("LocalAppData") & ConfigurationManager.AppSettings("pathXML") & "\diagnostico.xml"
            Dim xDoc As New XmlDocument With {.XmlResolver = Nothing}
            Dim f As New BLL.Funcao
            Dim txtEncrypt As New StringBuilder
            txtEncrypt.Append(System.IO.File.ReadAllText(strXmlFilePath))
            Dim txtDecrypt As New StringBuilder
            txtDecrypt.Append(f.DecryptXML(txtEncrypt, ConfigurationManager.AppSettings("chave")))
            xDoc.LoadXml(txtDecrypt.ToString)
            Dim noDiagnostico As XmlNode
            Dim col As DataGridViewImageColumn

            ' The column order matches the cell indexes that Load and the width rules below read
            ' (0 to 5). ID is numeric, the rest are text.
            Dim dt As New DataTable
            dt.Columns.Add("CIDPRINCIPAL", GetType(String))
            dt.Columns.Add("CIDSECUNDARIO", GetType(String))
            dt.Columns.Add("CIDPRINCIPALDESC", GetType(String))
            dt.Columns.Add("CIDSECUNDARIODESC", GetType(String))
            dt.Columns.Add("DESCRICAO", GetType(String))
            dt.Columns.Add("ID", GetType(Integer))
            Dim dr As DataRow

            ' One grid row per DIAGNOSTICO of this appointment. Usually there is a single row,
            ' because saves update the existing node once alt is 1.
            For Each noDiagnostico In xDoc.SelectNodes("/PEPOFFLINE/DIAGNOSTICO[ID_AGENDA=" & idAgenda.ToString & "]")
                dr = dt.NewRow
                dr(0) = noDiagnostico("CIDPRINCIPAL").InnerText
                dr(1) = noDiagnostico("CIDSECUNDARIO").InnerText
                dr(2) = noDiagnostico("CIDPRINCIPALDESC").InnerText
                dr(3) = noDiagnostico("CIDSECUNDARIODESC").InnerText
                dr(4) = noDiagnostico("DESCRICAO").InnerText
                ' The ID text is converted to Integer when stored, so a non-numeric ID raises
                ' here.
                dr(5) = noDiagnostico("ID").InnerText
                dt.Rows.Add(dr)
            Next
            dgvDiag.DataSource = dt

            With dgvDiag
                ' Rebinding keeps columns added by hand, so the previous Excluir column is removed
                ' first. On the very first call there is none to remove.
                If primeiraVez = True Then
                    .Columns.Remove("Excluir")
                End If

                col = New DataGridViewImageColumn
                dgvDiag.Columns.Add(col)
                ' Index 6 is the position right after the six bound columns. dgvDiag_CellClick
                ' treats a click on column 6 as a delete request.
                .Columns(6).HeaderText = ""
                .Columns(6).Name = "Excluir"
                With CType(.Columns(6), System.Windows.Forms.DataGridViewImageColumn)
                    .Width = 35
                    .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                    ' The icon is loaded from disk on each call, from the program folder plus the
                    ' pathImage setting.
                    .Image = Bitmap.FromFile(Apoio.ProgramFilesx86 & ConfigurationManager.AppSettings("pathImage") & "/trash_16x16.gif")
                    .ToolTipText = "Excluir"
                End With
                primeiraVez = True
            End With

            If dgvDiag.Rows.Count > 0 Then
                ' The decision rests on the first row only. With no secondary description, its
                ' column is hidden and the two remaining text columns take 304 each; otherwise
                ' three columns take 203 each, so the total stays about the same (2 × 304 = 608, 3
                ' × 203 = 609).
                If dgvDiag.Rows(0).Cells(3).Value.ToString.Trim = "" Then
                    dgvDiag.Columns(3).Visible = False
                    dgvDiag.Columns(2).Width = 304
                    dgvDiag.Columns(4).Width = 304
                Else
                    dgvDiag.Columns(3).Visible = True
                    dgvDiag.Columns(2).Width = 203
                    dgvDiag.Columns(4).Width = 203
                End If

            End If

        End If
        ' The grid is hidden whenever it has no rows, including when diagnostico.xml does not
        ' exist and no DataSource was bound on this call.
        If dgvDiag.Rows.Count = 0 Then
            dgvDiag.Visible = False
        Else
            dgvDiag.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Looks up the principal code. Text in the box narrows the search to matching codes or
    ''' descriptions; an empty box opens the full list.
    ''' </summary>
    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        Try
            tipoCid = "Principal"
            If txtCidPrinc.Text.Trim.ToString <> "" Then
                ConsultarCid(txtCidPrinc.Text)
            Else
                lbMessage.Visible = False
                ConsultarCid()
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Same as the principal lookup, but the result goes to the secondary code and its description.
    ''' </summary>
    Private Sub PictureBox2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox2.Click
        Try
            tipoCid = "Secundario"
            If txtCidSec.Text.Trim.ToString <> "" Then
                ConsultarCid(txtCidSec.Text)
            Else
                lbMessage.Visible = False
                ConsultarCid()
            End If


        Catch ex As Exception
            MessageBox.Show(ex.Message, "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub picFechar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picFechar.Click
        Try
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Disables the inputs and starts a new thread that hands concluirDiagnostico to the window's
    ''' own thread, since it reads and changes the controls. blnProcesso stops a second thread from
    ''' starting while a save is running. concluirDiagnostico clears the flag and re-enables the
    ''' controls on both its success and failure paths.
    ''' </summary>
    Private Sub btnConcluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConcluir.Click
        Try
            PictureBox3.Visible = True
            GroupBox1.Enabled = False
            picFechar.Enabled = False
            dgvDiag.Enabled = False
            pnlGroupButtons.Enabled = False

            mThread = New System.Threading.Thread(Sub() Me.Invoke(New MethodInvoker(AddressOf concluirDiagnostico)))

            If blnProcesso = False Then
                mThread.Start()
            End If

            blnProcesso = True

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Returns 1 when the principal code is not in diag_cid.xml, 2 when the secondary code is not,
    ''' and 0 when both are found or empty. The principal is checked first, so 1 wins when both are
    ''' unknown. Any exception, such as a missing table file, also returns 0.
    ''' </summary>
    Private Function validarCID()
        Try
            Dim xDoc As New XmlDocument With {.XmlResolver = Nothing}
            xDoc.Load(Environment.GetEnvironmentVariable("LocalAppData") & ConfigurationManager.AppSettings("pathXML") & "\diag_cid.xml")

            If txtCidPrinc.Text <> "" Then
                ' The quoted XPath comparison is an exact string match. Input is uppercased first
                ' (a00 becomes A00), so a code matches only if the table stores it in upper case.
                Dim node = xDoc.SelectSingleNode("/ROWDATA/ROW[COD_DIAG_CID='" & txtCidPrinc.Text.ToUpper & "']")
                If IsNothing(node) Then
                    Return 1
                End If
            End If

            If txtCidSec.Text <> "" Then
                Dim node = xDoc.SelectSingleNode("/ROWDATA/ROW[COD_DIAG_CID='" & txtCidSec.Text.ToUpper & "']")
                If IsNothing(node) Then
                    Return 2
                End If
            End If
            Return 0

        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Validates the codes, fills in their descriptions, then writes the record in one of three
    ''' ways: update the existing node, append a node to an existing file, or create the file. It
    ''' then records status U, refreshes the screen and re-enables the controls that
    ''' btnConcluir_Click disabled.
    ''' </summary>
    Private Sub concluirDiagnostico()
        Try
            ' This is a static Control setting, so it turns off the cross-thread check for every
            ' control in the process, not only this form.
            Control.CheckForIllegalCrossThreadCalls = False

            Dim valid As Integer = validarCID()
            ' An empty principal code passes validarCID with 0, which is why the blank check is
            ' added here. With valid 0 and a blank principal, the last branch raises CID Principal
            ' obrigatório.
            If valid <> 0 Or txtCidPrinc.Text.Trim = "" Then
                If valid = 1 Then
                    Throw New Exception("CID Princpial inválido")
                ElseIf valid = 2 Then
                    Throw New Exception("CID Secundário inválido")
                Else
                    Throw New Exception("CID Principal obrigatório")
                End If
            End If


            Dim xDoc As New XmlDocument With {.XmlResolver = Nothing}
            xDoc.Load(Environment.GetEnvironmentVariable("LocalAppData") & ConfigurationManager.AppSettings("pathXML") & "\diag_cid.xml")

            If txtCidPrinc.Text <> "" Then
                ' After validation the principal row exists, so its DESCR child supplies the
                ' description that is saved with the code.
                TextBox1.Text = xDoc.SelectSingleNode("/ROWDATA/ROW[COD_DIAG_CID='" & txtCidPrinc.Text.ToUpper & "']")("DESCR").InnerText
            End If

            If txtCidSec.Text <> "" Then
                TextBox2.Text = xDoc.SelectSingleNode("/ROWDATA/ROW[COD_DIAG_CID='" & txtCidSec.Text.ToUpper & "']")("DESCR").InnerText
            Else
                ' Cleared explicitly so that a secondary description left over from a previous
                ' code is not saved when the secondary code is now blank.
                TextBox2.Text = ""
            End If

            ' A blank diagnosis text falls back to the principal code's description, and typed
            ' text is uppercased. IIf evaluates both arguments before choosing one.
            txtDiagnostico.Text = IIf(txtDiagnostico.Text.Trim <> "", txtDiagnostico.Text.ToUpper, TextBox1.Text)

            Dim strXmlFilePath = Environment.GetEnvironmentVariable("LocalAppData") & ConfigurationManager.AppSettings("pathXML") & "\diagnostico.xml"
            If File.Exists(strXmlFilePath) Then

                Dim doc As New XmlDocument With {.XmlResolver = Nothing}
                Dim f As New BLL.Funcao
                Dim txtEncrypt As New StringBuilder
                txtEncrypt.Append(System.IO.File.ReadAllText(strXmlFilePath))
                Dim txtDecrypt As New StringBuilder
                txtDecrypt.Append(f.DecryptXML(txtEncrypt, ConfigurationManager.AppSettings("chave")))
                doc.LoadXml(txtDecrypt.ToString)

                ' The update branch needs both a non-empty root and alt = 1. An existing file with
                ' alt = 0 falls to the append branch below.
                If doc.SelectSingleNode("/PEPOFFLINE").ChildNodes.Count > 0 And alt = 1 Then
                    Dim node As XmlNode
                    ' Only the first DIAGNOSTICO of the appointment is updated, which is the same
                    ' one Load copied into the inputs.
                    node = doc.SelectSingleNode("/PEPOFFLINE/DIAGNOSTICO[ID_AGENDA=" & _idAgenda.ToString & "]")

                    node.SelectSingleNode("./DESCRICAO").InnerText = txtDiagnostico.Text.ToUpper
                    node.SelectSingleNode("./CIDPRINCIPAL").InnerText = txtCidPrinc.Text
                    node.SelectSingleNode("./CIDSECUNDARIO").InnerText = txtCidSec.Text
                    node.SelectSingleNode("./CIDPRINCIPALDESC").InnerText = TextBox1.Text
                    node.SelectSingleNode("./CIDSECUNDARIODESC").InnerText = TextBox2.Text
                    ' Both timestamps are set to the save moment in dd/MM/yyyy HH:mm:ss, for
                    ' example 07/03/2024 14:05:09, and are overwritten on every update.
                    node.SelectSingleNode("./DATA_INI_PRONTU").InnerText = Date.Now.ToString("dd/MM/yyyy HH:mm:ss")
                    node.SelectSingleNode("./DATA_FIM_PRONTU").InnerText = Date.Now.ToString("dd/MM/yyyy HH:mm:ss")

                    Dim xDocCidPrinc As New XmlDocument With {.XmlResolver = Nothing}
                    xDocCidPrinc.Load(Environment.GetEnvironmentVariable("LocalAppData") & ConfigurationManager.AppSettings("pathXML") & "\diag_cid.xml")
                    If txtCidPrinc.Text <> "" Then
                        ' Besides the code text, the table's ID_DIAG_CID for that code is stored.
                        ' The validation above ensures the row exists.
                        node.SelectSingleNode("./ID_DIAG_CID_PRINC").InnerText = xDocCidPrinc.SelectSingleNode("/ROWDATA/ROW[COD_DIAG_CID='" & txtCidPrinc.Text.ToUpper & "']")("ID_DIAG_CID").InnerText
                    Else
                        node.SelectSingleNode("./ID_DIAG_CID_PRINC").InnerText = ""
                    End If

                    Dim xDocCidSec As New XmlDocument With {.XmlResolver = Nothing}
                    xDocCidSec.Load(Environment.GetEnvironmentVariable("LocalAppData") & ConfigurationManager.AppSettings("pathXML") & "\diag_cid.xml")
                    If txtCidSec.Text <> "" Then
                        node.SelectSingleNode("./ID_DIAG_CID_SEC").InnerText = xDocCidSec.SelectSingleNode("/ROWDATA/ROW[COD_DIAG_CID='" & txtCidSec.Text.ToUpper & "']")("ID_DIAG_CID").InnerText
                    Else
                        node.SelectSingleNode("./ID_DIAG_CID_SEC").InnerText = ""
                    End If

                    ' EncryptXML takes text, so the document's text is encrypted and the file is
                    ' overwritten with the result; the plain XML never reaches the disk. Readers
                    ' always decrypt before LoadXml.

                    '####CRIPTOGRAFIA####
                    Dim txtXml As New StringBuilder
                    ' OuterXml serialises the whole document, so every appointment's records are
                    ' re-encrypted and written back, not only the one edited.
                    txtXml.Append(doc.OuterXml)
                    Dim txtCriptografado As New StringBuilder
                    txtCriptografado.Append(f.EncryptXML(txtXml, ConfigurationManager.AppSettings("chave")))
                    Dim arquivo As StreamWriter
                    ' The forward slash reaches the same file as the backslash path read above,
                    ' because Windows accepts both separators.
                    arquivo = System.IO.File.CreateText(Environment.GetEnvironmentVariable("LocalAppData") & ConfigurationManager.AppSettings("pathXML") & "/diagnostico.xml")
                    arquivo.Write(txtCriptografado.ToString)
                    arquivo.Flush()
                    arquivo.Close()

                Else

                    ' Append branch: builds a DIAGNOSTICO with the same seventeen child elements,
                    ' in the same order, that the file-creation branch writes.
                    Dim elem As XmlElement
                    Dim id As XmlElement
                    Dim id_agenda As XmlElement
                    Dim id_pessoa As XmlElement
                    Dim desc As XmlElement
                    Dim idCidPrinc As XmlElement
                    Dim idCidPrincDesc As XmlElement
                    Dim idCidPrincVal As XmlElement
                    Dim idCidSec As XmlElement
                    Dim idCidSecDesc As XmlElement
                    Dim idCidSecVal As XmlElement
                    Dim idInsVal As XmlElement
                    Dim idPrestVal As XmlElement
                    Dim dtIniProntu As XmlElement
                    Dim dtFimProntu As XmlElement
                    Dim idEmpresaSistVal As XmlElement
                    Dim idUsuarioSistVal As XmlElement

                    elem = doc.CreateElement("DIAGNOSTICO")
                    id = doc.CreateElement("ID")
                    id_agenda = doc.CreateElement("ID_AGENDA")
                    id_pessoa = doc.CreateElement("ID_PESSOA")
                    desc = doc.CreateElement("DESCRICAO")
                    idCidPrinc = doc.CreateElement("CIDPRINCIPAL")
                    idCidSec = doc.CreateElement("CIDSECUNDARIO")
                    idCidPrincDesc = doc.CreateElement("CIDPRINCIPALDESC")
                    idCidSecDesc = doc.CreateElement("CIDSECUNDARIODESC")
                    dtIniProntu = doc.CreateElement("DATA_INI_PRONTU")
                    dtFimProntu = doc.CreateElement("DATA_FIM_PRONTU")
                    idCidPrincVal = doc.CreateElement("ID_DIAG_CID_PRINC")
                    idCidSecVal = doc.CreateElement("ID_DIAG_CID_SEC")
                    idInsVal = doc.CreateElement("ID_INSTAL")
                    idPrestVal = doc.CreateElement("ID_PRESTADOR")
                    idEmpresaSistVal = doc.CreateElement("ID_EMPRESA_SIST")
                    idUsuarioSistVal = doc.CreateElement("ID_USR_SIST")

                    Dim noDiagnostico As XmlNode
                    Dim lst As New List(Of Integer)
                    ' Collects every record's ID across all appointments to compute the next one.
                    ' Each ID text becomes an Integer as it is added.
                    For Each noDiagnostico In doc.SelectNodes("/PEPOFFLINE/DIAGNOSTICO")
                        lst.Add(noDiagnostico("ID").InnerText)
                    Next

                    Dim intId As Integer
                    ' The new ID is the highest existing ID plus one. For IDs 3, 1 and 7 the
                    ' sorted list is 1, 3, 7, so the new record gets 8. An empty root starts at 1.
                    If lst.Count = 0 Then
                        intId = 1
                    Else
                        lst.Sort()
                        intId = lst(lst.Count - 1) + 1
                    End If
                    id.InnerText = intId.ToString
                    id_agenda.InnerText = idAgenda.ToString
                    id_pessoa.InnerText = idPessoa.ToString
                    ' Unlike the update and create branches, the diagnosis text is stored here
                    ' exactly as it stands after the fallback step.
                    desc.InnerText = txtDiagnostico.Text
                    ' Validation guarantees a principal code, so the first value is the one taken.
                    ' For an empty secondary code the fallback is TextBox2, which was cleared
                    ' above, so an empty string is stored.
                    idCidPrinc.InnerText = IIf(txtCidPrinc.Text <> "", txtCidPrinc.Text, TextBox1.Text)
                    idCidSec.InnerText = IIf(txtCidSec.Text <> "", txtCidSec.Text, TextBox2.Text)
                    idCidPrincDesc.InnerText = TextBox1.Text
                    idCidSecDesc.InnerText = TextBox2.Text
                    dtIniProntu.InnerText = Date.Now.ToString("dd/MM/yyyy HH:mm:ss")
                    dtFimProntu.InnerText = Date.Now.ToString("dd/MM/yyyy HH:mm:ss")

                    Dim xDocCidPrinc As New XmlDocument With {.XmlResolver = Nothing}
                    xDocCidPrinc.Load(Environment.GetEnvironmentVariable("LocalAppData") & ConfigurationManager.AppSettings("pathXML") & "\diag_cid.xml")
                    If txtCidPrinc.Text <> "" Then
                        idCidPrincVal.InnerText = xDocCidPrinc.SelectSingleNode("/ROWDATA/ROW[COD_DIAG_CID='" & txtCidPrinc.Text.ToUpper & "']")("ID_DIAG_CID").InnerText
                    Else
                        idCidPrincVal.InnerText = ""
                    End If

                    Dim xDocCidSec As New XmlDocument With {.XmlResolver = Nothing}
                    xDocCidSec.Load(Environment.GetEnvironmentVariable("LocalAppData") & ConfigurationManager.AppSettings("pathXML") & "\diag_cid.xml")
                    If txtCidSec.Text <> "" Then
                        idCidSecVal.InnerText = xDocCidSec.SelectSingleNode("/ROWDATA/ROW[COD_DIAG_CID='" & txtCidSec.Text.ToUpper & "']")("ID_DIAG_CID").InnerText
                    Else
                        idCidSecVal.InnerText = ""
                    End If
                    idInsVal.InnerText = _idInstal.ToString
                    idPrestVal.InnerText = _idPrestador.ToString
                    ' The company and user identifiers are copied from perfil as they stand.
                    idEmpresaSistVal.InnerText = perfil.idEmpresaSist
                    idUsuarioSistVal.InnerText = perfil.idUsrSist

                    elem.AppendChild(id)
                    elem.AppendChild(id_agenda)
                    elem.AppendChild(id_pessoa)
                    elem.AppendChild(desc)
                    elem.AppendChild(idCidPrinc)
                    elem.AppendChild(idCidSec)
                    elem.AppendChild(idCidPrincDesc)
                    elem.AppendChild(idCidSecDesc)
                    elem.AppendChild(dtIniProntu)
                    elem.AppendChild(dtFimProntu)
                    elem.AppendChild(idCidPrincVal)
                    elem.AppendChild(idCidSecVal)
                    elem.AppendChild(idInsVal)
                    elem.AppendChild(idPrestVal)
                    elem.AppendChild(idEmpresaSistVal)
                    elem.AppendChild(idUsuarioSistVal)
                    ' The new record goes at the end of the root, after any records of other
                    ' appointments.
                    doc.SelectSingleNode("/PEPOFFLINE").AppendChild(elem)

                    '####CRIPTOGRAFIA####
                    Dim txtXml As New StringBuilder
                    txtXml.Append(doc.OuterXml)
                    Dim txtCriptografado As New StringBuilder
                    txtCriptografado.Append(f.EncryptXML(txtXml, ConfigurationManager.AppSettings("chave")))
                    Dim arquivo As StreamWriter
                    arquivo = System.IO.File.CreateText(Environment.GetEnvironmentVariable("LocalAppData") & ConfigurationManager.AppSettings("pathXML") & "/diagnostico.xml")
                    arquivo.Write(txtCriptografado.ToString)
                    arquivo.Flush()
                    arquivo.Close()
                    ' Later saves from this form now update this record instead of appending
                    ' another.
                    alt = 1
                End If
            Else
                'REALIZA A GRAVAÇÃO DO ARQUIVO XML

                ' First record for any appointment: the root and one DIAGNOSTICO are written in
                ' UTF-8 to memory, then encrypted into the file in the same way as the other paths.
                Dim textoXml As New MemoryStream
                ' UTF8Encoding(False) writes no byte-order mark, so the bytes decoded at the end
                ' hold only the XML text.
                Dim escritor As XmlTextWriter = New XmlTextWriter(textoXml, New System.Text.UTF8Encoding(False))
                escritor.WriteStartDocument()
                escritor.WriteStartElement("PEPOFFLINE")
                escritor.WriteStartElement("DIAGNOSTICO")
                ' A new file always starts its numbering at ID 1, so the append branch's max plus
                ' one continues from here.
                escritor.WriteElementString("ID", "1")
                escritor.WriteElementString("ID_AGENDA", _idAgenda.ToString)
                escritor.WriteElementString("ID_PESSOA", _idPessoa.ToString)
                escritor.WriteElementString("DESCRICAO", txtDiagnostico.Text.ToUpper)
                escritor.WriteElementString("CIDPRINCIPAL", txtCidPrinc.Text)
                escritor.WriteElementString("CIDSECUNDARIO", txtCidSec.Text)
                escritor.WriteElementString("CIDPRINCIPALDESC", TextBox1.Text)
                escritor.WriteElementString("CIDSECUNDARIODESC", TextBox2.Text)

                escritor.WriteElementString("DATA_INI_PRONTU", Date.Now.ToString("dd/MM/yyyy HH:mm:ss"))
                escritor.WriteElementString("DATA_FIM_PRONTU", Date.Now.ToString("dd/MM/yyyy HH:mm:ss"))

                Dim xDocCidPrinc As New XmlDocument With {.XmlResolver = Nothing}
                xDocCidPrinc.Load(Environment.GetEnvironmentVariable("LocalAppData") & ConfigurationManager.AppSettings("pathXML") & "\diag_cid.xml")
                If txtCidPrinc.Text <> "" Then
                    escritor.WriteElementString("ID_DIAG_CID_PRINC", xDocCidPrinc.SelectSingleNode("/ROWDATA/ROW[COD_DIAG_CID='" & txtCidPrinc.Text.ToUpper & "']")("ID_DIAG_CID").InnerText)
                Else
                    escritor.WriteElementString("ID_DIAG_CID_PRINC", "")
                End If

                Dim xDocCidSec As New XmlDocument With {.XmlResolver = Nothing}
                xDocCidSec.Load(Environment.GetEnvironmentVariable("LocalAppData") & ConfigurationManager.AppSettings("pathXML") & "\diag_cid.xml")
                If txtCidSec.Text <> "" Then
                    escritor.WriteElementString("ID_DIAG_CID_SEC", xDocCidSec.SelectSingleNode("/ROWDATA/ROW[COD_DIAG_CID='" & txtCidSec.Text.ToUpper & "']")("ID_DIAG_CID").InnerText)
                Else
                    escritor.WriteElementString("ID_DIAG_CID_SEC", "")
                End If

                escritor.WriteElementString("ID_INSTAL", _idInstal.ToString)
                escritor.WriteElementString("ID_PRESTADOR", _idPrestador.ToString)
                escritor.WriteElementString("ID_EMPRESA_SIST", perfil.idEmpresaSist)
                escritor.WriteElementString("ID_USR_SIST", perfil.idUsrSist)
                ' The two end calls close DIAGNOSTICO and PEPOFFLINE in that order.
                ' WriteEndDocument would also close anything left open.
                escritor.WriteEndElement()
                escritor.WriteEndElement()
                escritor.WriteEndDocument()
                escritor.Flush()
                escritor.Close()
                Dim f As New BLL.Funcao
                Dim txtXml As New StringBuilder
                ' The MemoryStream bytes are turned back into text, because EncryptXML takes a
                ' StringBuilder and not a stream.
                txtXml.Append(System.Text.Encoding.UTF8.GetString(textoXml.ToArray()))
                Dim txtCriptografado As New StringBuilder
                txtCriptografado.Append(f.EncryptXML(txtXml, ConfigurationManager.AppSettings("chave")))
                Dim arquivo As StreamWriter
                arquivo = System.IO.File.CreateText(Environment.GetEnvironmentVariable("LocalAppData") & ConfigurationManager.AppSettings("pathXML") & "/diagnostico.xml")
                arquivo.Write(txtCriptografado.ToString)
                arquivo.Flush()
                arquivo.Close()
                alt = 1
            End If

            Dim st As New BLL.Agenda
            ' Status U is passed with the appointment id, the data folder and the key. The delete
            ' path uses D in the same call.
            st.atualizarStatusAgenda("U", _idAgenda, Environment.GetEnvironmentVariable("LocalAppData") & ConfigurationManager.AppSettings("pathXML"), ConfigurationManager.AppSettings("chave"))

            ' Reloading the grid first lets the verificarEncerramento call that follows see the
            ' record just saved.
            ListarDiagnostico()
            blnProcesso = False
            PictureBox3.Visible = False
            verificarEncerramento()
            MessageBox.Show("Diagnóstico cadastrado com sucesso", "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Information)
            blnProcesso = False
            PictureBox3.Visible = False

            ' This restores every control btnConcluir_Click disabled. The Catch block below
            ' repeats the same list so a failed save does not leave the form locked.
            Me.Enabled = True
            GroupBox1.Enabled = True
            picFechar.Enabled = True
            dgvDiag.Enabled = True
            pnlGroupButtons.Enabled = True

        Catch ex As Exception
            ' Every exception thrown above, including the three validation messages, lands here.
            ' It clears the busy flag so the next Concluir click can start a new save.
            blnProcesso = False
            PictureBox3.Visible = False
            Me.Enabled = True
            GroupBox1.Enabled = True
            picFechar.Enabled = True
            dgvDiag.Enabled = True
            pnlGroupButtons.Enabled = True
            MessageBox.Show(ex.Message, "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Clears only the inputs. Nothing is written to disk, and alt keeps its value.
    ''' </summary>
    Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        Try
            LimparCampos()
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
    ''' Opens the SADT request with the codes and diagnosis text as they stand on the form.
    ''' </summary>
    Private Sub btnSolicSadt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSolicSadt.Click
        Try
            Dim frm As New frmSolicSadt
            frm.CidPrimario = txtCidPrinc.Text
            frm.CidSecundario = txtCidSec.Text
            frm.Diagnostico = txtDiagnostico.Text
            frm.ShowDialog(Me)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Clears the code boxes before their descriptions. The descriptions are set again afterwards
    ''' anyway, so the order has no effect on the result here.
    ''' </summary>
    Private Sub LimparCampos()
        txtDiagnostico.Text = ""
        txtCidPrinc.Text = ""
        txtCidSec.Text = ""
        TextBox1.Text = ""
        TextBox2.Text = ""
        txtDiagnostico.Focus()
    End Sub


    ''' <summary>
    ''' Searches diag_cid.xml for rows whose code or description contains valor, ignoring case. No
    ''' match shows a not-found message, a single match fills the boxes at once, and several matches
    ''' open the search grid in pnlCid for a double-click choice.
    ''' </summary>
    Private Sub ConsultarCid(ByVal valor As String)
        Dim xDoc As New XmlDocument With {.XmlResolver = Nothing}
        xDoc.Load(Environment.GetEnvironmentVariable("LocalAppData") & ConfigurationManager.AppSettings("pathXML") & "\diag_cid.xml")
        Dim lst As New List(Of Xml.XmlNode)
        For Each noCid As XmlNode In xDoc.SelectNodes("/ROWDATA/ROW")
            ' This is a substring test, not a prefix test: A0 matches A00 and also any description
            ' containing A0. Or evaluates both sides, and a row is added once even when both
            ' match.
            If noCid("COD_DIAG_CID").InnerText.ToUpper.IndexOf(valor.ToUpper) <> -1 Or noCid("DESCR").InnerText.ToUpper.IndexOf(valor.ToUpper) <> -1 Then
                lst.Add(noCid)
            End If
        Next

        If lst.Count = 0 Then
            If tipoCid = "Principal" Then
                MessageBox.Show("CID Principal não encontrado", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error)
                TextBox1.Text = ""
            ElseIf tipoCid = "Secundario" Then
                MessageBox.Show("CID Secundário não encontrado", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error)
                TextBox2.Text = ""
            End If

        ElseIf lst.Count = 1 Then

            Dim xDocCid As New XmlDocument With {.XmlResolver = Nothing}
            xDocCid.Load(Environment.GetEnvironmentVariable("LocalAppData") & ConfigurationManager.AppSettings("pathXML") & "\diag_cid.xml")
            ' The code goes first: TextChanged on the code box clears the description box.
            If tipoCid = "Principal" Then
                txtCidPrinc.Text = lst.Item(0)("COD_DIAG_CID").InnerText
                ' The description is looked up again by the matched code. With codes stored in
                ' upper case, this finds the same row held in lst.
                TextBox1.Text = xDocCid.SelectSingleNode("/ROWDATA/ROW[COD_DIAG_CID='" & lst.Item(0)("COD_DIAG_CID").InnerText.ToUpper & "']")("DESCR").InnerText
            ElseIf tipoCid = "Secundario" Then
                txtCidSec.Text = lst.Item(0)("COD_DIAG_CID").InnerText
                TextBox2.Text = xDocCid.SelectSingleNode("/ROWDATA/ROW[COD_DIAG_CID='" & lst.Item(0)("COD_DIAG_CID").InnerText.ToUpper & "']")("DESCR").InnerText
            End If
            pnlGroupButtons.Top = 213
            pnlGroupButtons.Visible = True
            pnlCid.Visible = False

        Else
            lbMessage.Visible = False

            Dim dt As New DataTable
            dt.Columns.Add("COD_DIAG_CID", GetType(String))
            dt.Columns.Add("DESCR", GetType(String))
            Dim dr As DataRow
            For Each noCid As XmlNode In lst
                dr = dt.NewRow
                dr(0) = noCid("COD_DIAG_CID").InnerText
                dr(1) = noCid("DESCR").InnerText
                dt.Rows.Add(dr)
            Next
            dgvCid.DataSource = dt
            If dgvCid.Rows.Count = 0 Then
                lbMessage.Visible = True
            Else
                ' The buttons move down to 348 and are hidden while the search grid is open.
                ' btnCancelarCid_Click and a double-click restore them to 213.
                pnlGroupButtons.Top = 348
                pnlGroupButtons.Visible = False
                pnlCid.Visible = True
                lbMessage.Visible = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Lists CID rows for the active code type: all rows when that type's box is empty, otherwise
    ''' the rows whose code or description contains the box's text.
    ''' </summary>
    Private Sub ConsultarCid()
        Dim xDoc As New XmlDocument With {.XmlResolver = Nothing}
        xDoc.Load(Environment.GetEnvironmentVariable("LocalAppData") & ConfigurationManager.AppSettings("pathXML") & "\diag_cid.xml")
        Dim lst As New List(Of Xml.XmlNode)

        If _tipoCid = "Principal" And txtCidPrinc.Text = "" Then
            For Each noCid As XmlNode In xDoc.SelectNodes("/ROWDATA/ROW")
                lst.Add(noCid)
            Next
        ElseIf _tipoCid = "Secundario" And txtCidSec.Text = "" Then
            For Each noCid As XmlNode In xDoc.SelectNodes("/ROWDATA/ROW")
                lst.Add(noCid)
            Next
        ElseIf _tipoCid = "Principal" Then
            ' The code and description tests are separate Ifs, so a row matching both is added
            ' twice. For example, typing A can list a row whose code is A09 and whose description
            ' contains A twice.
            For Each noCid As XmlNode In xDoc.SelectNodes("/ROWDATA/ROW")
                If noCid("COD_DIAG_CID").InnerText.ToUpper.IndexOf(txtCidPrinc.Text.ToUpper) <> -1 Then
                    lst.Add(noCid)
                End If
                If noCid("DESCR").InnerText.ToUpper.IndexOf(txtCidPrinc.Text.ToUpper) <> -1 Then
                    lst.Add(noCid)
                End If
            Next
        ElseIf _tipoCid = "Secundario" Then
            For Each noCid As XmlNode In xDoc.SelectNodes("/ROWDATA/ROW")
                If noCid("COD_DIAG_CID").InnerText.ToUpper.IndexOf(txtCidSec.Text.ToUpper) <> -1 Then
                    lst.Add(noCid)
                End If
                If noCid("DESCR").InnerText.ToUpper.IndexOf(txtCidSec.Text.ToUpper) <> -1 Then
                    lst.Add(noCid)
                End If
            Next
        End If

        Dim dt As New DataTable
        dt.Columns.Add("COD_DIAG_CID", GetType(String))
        dt.Columns.Add("DESCR", GetType(String))
        Dim dr As DataRow
        For Each noCid As XmlNode In lst
            dr = dt.NewRow
            dr(0) = noCid("COD_DIAG_CID").InnerText
            dr(1) = noCid("DESCR").InnerText
            dt.Rows.Add(dr)
        Next
        dgvCid.DataSource = dt
        ' The buttons are hidden in both cases. The search panel is shown only when there is at
        ' least one row.
        If dgvCid.Rows.Count = 0 Then
            pnlGroupButtons.Visible = False
        Else
            pnlGroupButtons.Visible = False
            pnlGroupButtons.Top = 348
            pnlCid.Visible = True
            lbMessage.Visible = False
        End If
    End Sub

    Private Sub picBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ConsultarCid()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the chosen row's code and then its description (columns 0 and 1 of the search table)
    ''' into the box set for tipoCid, then closes the search panel.
    ''' </summary>
    Private Sub dgvCid_CellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvCid.CellDoubleClick
        Try
            If tipoCid.ToString = "Principal" Then
                txtCidPrinc.Text = dgvCid.Rows(e.RowIndex).Cells(0).Value
                TextBox1.Text = dgvCid.Rows(e.RowIndex).Cells(1).Value
                txtCidPrinc.Focus()
            ElseIf tipoCid.ToString = "Secundario" Then
                txtCidSec.Text = dgvCid.Rows(e.RowIndex).Cells(0).Value
                TextBox2.Text = dgvCid.Rows(e.RowIndex).Cells(1).Value
                txtCidSec.Focus()
            End If
            pnlGroupButtons.Top = 213
            pnlGroupButtons.Visible = True
            pnlCid.Visible = False

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub picFecharCons_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Me.Enabled = True
            GroupBox1.Enabled = True
            picFechar.Enabled = True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' The Enter and Leave handlers only switch the box between light yellow while focused and
    ''' white otherwise.
    ''' </summary>
    Private Sub txtDiagnostico_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDiagnostico.Enter
        Try
            txtDiagnostico.BackColor = Color.LightYellow
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub txtCidPrinc_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCidPrinc.Enter
        Try
            txtCidPrinc.BackColor = Color.LightYellow
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub txtCidSec_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCidSec.Enter
        Try
            txtCidSec.BackColor = Color.LightYellow
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub txtDiagnostico_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDiagnostico.Leave
        Try
            txtDiagnostico.BackColor = Color.White
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub txtCidPrinc_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCidPrinc.Leave
        Try
            txtCidPrinc.BackColor = Color.White
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub txtCidSec_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCidSec.Leave
        Try
            txtCidSec.BackColor = Color.White
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' A click on column 6, the trash image added by ListarDiagnostico, asks for confirmation. It
    ''' then records status D and removes the appointment's record from the encrypted file. Header
    ''' clicks have RowIndex -1 and are ignored.
    ''' </summary>
    Private Sub dgvDiag_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvDiag.CellClick

        Try
            If e.RowIndex >= 0 Then
                If e.ColumnIndex = 6 Then
                    If MessageBox.Show("Excluir diagnóstico?", "Aviso", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                        Dim st As New BLL.Agenda
                        ' The status call happens before the file is changed, so it still runs if
                        ' the file work below fails.
                        st.atualizarStatusAgenda("D", _idAgenda, Environment.GetEnvironmentVariable("LocalAppData") & ConfigurationManager.AppSettings("pathXML"), ConfigurationManager.AppSettings("chave"))

                        Dim doc As New XmlDocument With {.XmlResolver = Nothing}
                        Dim f As New BLL.Funcao
                        Dim txtEncrypt As New StringBuilder
                        txtEncrypt.Append(System.IO.File.ReadAllText(Environment.GetEnvironmentVariable("LocalAppData") & ConfigurationManager.AppSettings("pathXML") & "\diagnostico.xml"))
                        Dim txtDecrypt As New StringBuilder
                        txtDecrypt.Append(f.DecryptXML(txtEncrypt, ConfigurationManager.AppSettings("chave")))
                        doc.LoadXml(txtDecrypt.ToString)
                        Dim NodeToDelete As XmlNode
                        ' This selects the root itself, and only when it holds a DIAGNOSTICO for
                        ' this appointment. Without one the result is Nothing, the next call
                        ' raises, and the Catch shows the message.
                        NodeToDelete = doc.SelectSingleNode("/PEPOFFLINE[DIAGNOSTICO[ID_AGENDA=" & _idAgenda.ToString & "]]")
                        Dim nodeDiagnostico As XmlNode
                        ' The path is absolute, so it searches from the document root and returns
                        ' the first matching record. Only that one is removed.
                        nodeDiagnostico = NodeToDelete.SelectSingleNode("/PEPOFFLINE/DIAGNOSTICO[ID_AGENDA=" & _idAgenda.ToString & "]")
                        NodeToDelete.RemoveChild(nodeDiagnostico)

                        '####CRIPTOGRAFIA####
                        Dim txtXml As New StringBuilder
                        txtXml.Append(doc.OuterXml)
                        Dim txtCriptografado As New StringBuilder
                        txtCriptografado.Append(f.EncryptXML(txtXml, ConfigurationManager.AppSettings("chave")))
                        Dim arquivo As StreamWriter
                        arquivo = System.IO.File.CreateText(Environment.GetEnvironmentVariable("LocalAppData") & ConfigurationManager.AppSettings("pathXML") & "/diagnostico.xml")
                        arquivo.Write(txtCriptografado.ToString)
                        arquivo.Flush()
                        arquivo.Close()

                        ListarDiagnostico()
                        LimparCampos()
                        ' With the record gone, the next save must append again rather than
                        ' update.
                        alt = 0

                    End If
                    ' Runs on both answers, so the close button's state is refreshed even when the
                    ' delete is declined.
                    verificarEncerramento()
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Both code boxes share one autocomplete list made of every table code in upper case.
    ''' </summary>
    Private Sub ListarCidAutoComplete()
        Dim doc As New XmlDocument With {.XmlResolver = Nothing}
        Dim cc As New AutoCompleteStringCollection
        doc.Load(Environment.GetEnvironmentVariable("LocalAppData") & ConfigurationManager.AppSettings("pathXML") & "\diag_cid.xml")

        For Each noCid As XmlNode In doc.SelectNodes("/ROWDATA/ROW")
            cc.Add(noCid("COD_DIAG_CID").InnerText.ToUpper)
        Next
        txtCidPrinc.AutoCompleteCustomSource = cc
        txtCidSec.AutoCompleteCustomSource = cc
    End Sub

    ''' <summary>
    ''' Any edit to the code invalidates its description. This is why code-then-description order is
    ''' used wherever both are set.
    ''' </summary>
    Private Sub txtCidSec_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCidSec.TextChanged
        Try
            TextBox2.Text = ""
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub txtCidPrinc_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCidPrinc.TextChanged
        Try
            TextBox1.Text = ""
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub btnCancelarCid_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelarCid.Click
        Try
            pnlGroupButtons.Top = 213
            pnlGroupButtons.Visible = True
            pnlCid.Visible = False
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' verificarCadastros raises when either record is missing. The Catch then shows the message,
    ''' encerrarConsulta stays unset and the form stays open.
    ''' </summary>
    Private Sub btnEncerrarAtendimento_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEncerrarAtendimento.Click
        Try
            verificarCadastros()
            ' Set before Close, so the value is already in place when the form closes. LerAgenda
            ' on frmAgenda then runs after this form has closed.
            encerrarConsulta = "S"
            Me.Close()
            frmAgenda.LerAgenda()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Raises an exception naming what is missing for this appointment: the RESUMOCONSULTA record,
    ''' the DIAGNOSTICO record, or both. It returns normally only when both exist. A missing file
    ''' counts as a missing record.
    ''' </summary>
    Private Sub verificarCadastros()
        Dim strXMLResumoConsulta, strXMLDiagnostico As String
        strXMLResumoConsulta = Environment.GetEnvironmentVariable("LocalAppData") & ConfigurationManager.AppSettings("pathXML") & "\resumoconsulta.xml"
        Dim xDocres As New XmlDocument With {.XmlResolver = Nothing}
        strXMLDiagnostico = Environment.GetEnvironmentVariable("LocalAppData") & ConfigurationManager.AppSettings("pathXML") & "\diagnostico.xml"
        Dim xDocdiag As New XmlDocument With {.XmlResolver = Nothing}


        Dim blnResCon, blnDiag As Boolean
        blnResCon = False
        blnDiag = False

        If File.Exists(strXMLResumoConsulta) Then
            Dim f As New BLL.Funcao
            Dim txtEncrypt As New StringBuilder
            txtEncrypt.Append(System.IO.File.ReadAllText(strXMLResumoConsulta))
            Dim txtDecrypt As New StringBuilder
            txtDecrypt.Append(f.DecryptXML(txtEncrypt, ConfigurationManager.AppSettings("chave")))
            xDocres.LoadXml(txtDecrypt.ToString)
            Dim node As XmlNode
            ' Same unquoted numeric match on ID_AGENDA as the diagnosis lookups.
            ' resumoconsulta.xml is decrypted with the same key.
            node = xDocres.SelectSingleNode("/PEPOFFLINE/RESUMOCONSULTA[ID_AGENDA=" & idAgenda & "]")
            If Not IsNothing(node) Then
                blnResCon = True
            Else
                blnResCon = False
            End If
        Else
            blnResCon = False
        End If

        If File.Exists(strXMLDiagnostico) Then
            Dim f As New BLL.Funcao
            Dim txtEncrypt As New StringBuilder
            txtEncrypt.Append(System.IO.File.ReadAllText(strXMLDiagnostico))
            Dim txtDecrypt As New StringBuilder
            txtDecrypt.Append(f.DecryptXML(txtEncrypt, ConfigurationManager.AppSettings("chave")))
            xDocdiag.LoadXml(txtDecrypt.ToString)
            Dim node As XmlNode
            node = xDocdiag.SelectSingleNode("/PEPOFFLINE/DIAGNOSTICO[ID_AGENDA=" & idAgenda & "]")
            If Not IsNothing(node) Then
                blnDiag = True
            Else
                blnDiag = False
            End If
        Else
            blnDiag = False
        End If

        ' The three branches cover every case with a record missing. When both are present none of
        ' them raises.
        If blnResCon = False And blnDiag = False Then
            Throw New Exception("Preencha a anamnese e o disgnóstico")
        ElseIf blnResCon = True And blnDiag = False Then
            Throw New Exception("Preencha o disgnóstico")
        ElseIf blnResCon = False And blnDiag = True Then
            Throw New Exception("Preencha a anamnese")
        End If

    End Sub

    ''' <summary>
    ''' Sets btnEncerrarAtendimento.Enabled from the saved records. It starts enabled and is
    ''' disabled when neither file exists, or when exactly one of the two records exists.
    ''' </summary>
    Private Sub verificarEncerramento()
        'verificando se a resumo consulta esta gravado, caso contrario nao permite cadastrar o encerramento e o diagnostico
        btnEncerrarAtendimento.Enabled = True

        Dim strXMLResumoConsulta, strXMLDiagnostico As String
        strXMLResumoConsulta = Environment.GetEnvironmentVariable("LocalAppData") & ConfigurationManager.AppSettings("pathXML") & "\resumoconsulta.xml"
        Dim xDocres As New XmlDocument With {.XmlResolver = Nothing}
        strXMLDiagnostico = Environment.GetEnvironmentVariable("LocalAppData") & ConfigurationManager.AppSettings("pathXML") & "\diagnostico.xml"
        Dim xDocdiag As New XmlDocument With {.XmlResolver = Nothing}

        ' When both files are missing the button is disabled here. The checks below find no
        ' records, and with both records absent no later branch changes the state.
        If Not File.Exists(strXMLDiagnostico) And Not File.Exists(strXMLResumoConsulta) Then
            btnEncerrarAtendimento.Enabled = False
        End If

        Dim blnResCon, blnDiag As Boolean
        blnResCon = False
        blnDiag = False

        If File.Exists(strXMLResumoConsulta) Then
            Dim f As New BLL.Funcao
            Dim txtEncrypt As New StringBuilder
            txtEncrypt.Append(System.IO.File.ReadAllText(strXMLResumoConsulta))
            Dim txtDecrypt As New StringBuilder
            txtDecrypt.Append(f.DecryptXML(txtEncrypt, ConfigurationManager.AppSettings("chave")))
            xDocres.LoadXml(txtDecrypt.ToString)
            Dim node As XmlNode
            node = xDocres.SelectSingleNode("/PEPOFFLINE/RESUMOCONSULTA[ID_AGENDA=" & idAgenda & "]")
            If Not IsNothing(node) Then
                blnResCon = True
            Else
                blnResCon = False
            End If
        Else
            blnResCon = False
        End If

        If File.Exists(strXMLDiagnostico) Then
            Dim f As New BLL.Funcao
            Dim txtEncrypt As New StringBuilder
            txtEncrypt.Append(System.IO.File.ReadAllText(strXMLDiagnostico))
            Dim txtDecrypt As New StringBuilder
            txtDecrypt.Append(f.DecryptXML(txtEncrypt, ConfigurationManager.AppSettings("chave")))
            xDocdiag.LoadXml(txtDecrypt.ToString)
            Dim node As XmlNode
            node = xDocdiag.SelectSingleNode("/PEPOFFLINE/DIAGNOSTICO[ID_AGENDA=" & idAgenda & "]")
            If Not IsNothing(node) Then
                blnDiag = True
            Else
                blnDiag = False
            End If
        Else
            blnDiag = False
        End If

        ' Only the mismatched cases disable the button. When both records exist, or both files
        ' exist but neither holds this appointment, it stays enabled, and verificarCadastros
        ' raises the message when it is clicked.
        If blnResCon = True And blnDiag = False Then
            btnEncerrarAtendimento.Enabled = False
        ElseIf blnResCon = False And blnDiag = True Then
            btnEncerrarAtendimento.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Hovering over a row selects it in both grids. Header cells have RowIndex -1 and are skipped.
    ''' </summary>
    Private Sub dgvCid_CellMouseEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvCid.CellMouseEnter
        Try
            If e.RowIndex <> -1 Then
                dgvCid.Rows(e.RowIndex).Selected = True
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub dgvDiag_CellMouseEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvDiag.CellMouseEnter
        Try
            If e.RowIndex <> -1 Then
                dgvDiag.Rows(e.RowIndex).Selected = True
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region

#Region "Componentes"

#End Region

End Class
