' Shows a clinic schedule built from encrypted XML files in the local application data folder.
' Each list is rebuilt the same way: the file is read, its text and the "chave" setting go to
' Funcao.DecryptXML, and the result is loaded into an XmlDocument. On load, the PRESTADOR and UNCP
' combos are filled first, then the date combo, and only then the two grids, because the grids
' filter by the combos' SelectedValue. Changing a combo refills the grids. Editing the status cell
' of dgvHorarioVago writes the text back into horariovago.xml, re-encrypted, and reloads that
' grid. The editandoCell flag, set by the begin and end edit events, decides whether a value
' change counts as a user edit to save.
Imports System.Xml
Imports System.Text
Imports System.IO
Imports System.Configuration
Imports BLL

Public Class frmAgenda


    ''' <summary>
    ''' Holds "1" between CellBeginEdit and CellEndEdit of dgvHorarioVago and "0" after that. It
    ''' starts as Nothing, so cell values set while the grid is filled before any edit are never
    ''' saved.
    ''' </summary>
    Public Property editandoCell() As String
        Get
            Return _editandoCell
        End Get
        Set(ByVal value As String)
            _editandoCell = value
        End Set
    End Property

    Private _editandoCell As String


    ''' <summary>
    ''' Order matters here. ListarUNCP must run before ListarDias, which reads the rows bound to
    ''' cboUNCP, and all three combos must be bound before LerAgenda and LerProximosHorariosVagos
    ''' read their SelectedValue. Any exception skips the remaining steps and is shown in a message
    ''' box, leaving later controls unfilled.
    ''' </summary>
    Public Sub frmAgenda_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try


            lbUsuario.Text = perfil.nome
            lbUsuario.Text = lbUsuario.Text + " - " + perfil.nivel
            ' The specialty is appended only when descrEspecPrincipal is not empty, giving either
            ' "nome - nivel" or "nome - nivel - descr".
            lbUsuario.Text = lbUsuario.Text & IIf(perfil.descrEspecPrincipal = "", "", " - " & perfil.descrEspecPrincipal)

            ' Only the nivel values "Medico" and "Secretaria" choose an image; any other value
            ' leaves picPerfil unchanged. The path joins Apoio.ProgramFilesx86() with the
            ' "pathImage" setting.
            If perfil.nivel = "Medico" Then
                picPerfil.Image = Image.FromFile(Apoio.ProgramFilesx86() & ConfigurationManager.AppSettings("pathImage") & "/Medico.jpg")

            ElseIf perfil.nivel = "Secretaria" Then
                picPerfil.Image = Image.FromFile(Apoio.ProgramFilesx86() & ConfigurationManager.AppSettings("pathImage") & "/Secretaria.jpg")
            End If


            ListarMedico()
            ListarUNCP()
            ListarDias()

            Dim DataAtual As Date
            ' The selected date text is parsed with the current culture, and its DayOfWeek is
            ' passed to getDiaSemana; cboData_SelectionChangeCommitted rebuilds the same label the
            ' same way.
            DataAtual = Convert.ToDateTime(cboData.SelectedValue)

            Dim bll As New Funcao

            Me.lbData.Text = bll.getDiaSemana(DataAtual.DayOfWeek) + ", " & cboData.SelectedValue


            LerAgenda()
            LerProximosHorariosVagos()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub


    ''' <summary>
    ''' Fills cboMedico from the PRESTADOR nodes of infoclinica.xml. Every ID_PESSOA must parse as
    ''' Int32, or Convert.ToInt32 throws and the whole load stops. The DataView sorts by NOME, so
    ''' the combo lists names alphabetically and its SelectedValue is the ID_PESSOA used as
    ''' ID_PRESTADOR in the grid filters.
    ''' </summary>
    Private Sub ListarMedico()

        Dim path As String = Environment.GetEnvironmentVariable("LocalAppData") + ConfigurationManager.AppSettings("pathXML") + "\infoclinica.xml"

        Dim docXML As New Xml.XmlDocument

        Dim bll As New Funcao


        Dim xmlEncrypted As New StringBuilder
        xmlEncrypted.Append(File.ReadAllText(path))

        Dim xml As New StringBuilder
        xml.Append(bll.DecryptXML(xmlEncrypted, ConfigurationManager.AppSettings("chave")))
        docXML.LoadXml(xml.ToString)

        Dim dtMedico As New DataTable

        dtMedico.Columns.Add("ID_PESSOA", GetType(Integer))
        dtMedico.Columns.Add("NOME", GetType(String))

        For Each nodes As XmlNode In docXML.SelectNodes("/PEPOFFLINE/INFOCLINICA/PRESTADOR")

            Dim dr As DataRow = dtMedico.NewRow
            dr(0) = Convert.ToInt32(nodes.Item("ID_PESSOA").InnerText)
            dr(1) = nodes.Item("NOME").InnerText

            dtMedico.Rows.Add(dr)
        Next nodes

        Dim dvMedicoPorNome As New DataView(dtMedico)
        dvMedicoPorNome.Sort = "NOME"

        With Me.cboMedico
            .DataSource = dvMedicoPorNome
            .DisplayMember = "NOME"
            .ValueMember = "ID_PESSOA"
        End With
    End Sub

    ''' <summary>
    ''' Fills cboUNCP from the UNCP nodes in document order, with no sort. ID_INSTAL is the
    ''' ValueMember, so the number compared against UNCP in every XPath filter is the ID_INSTAL of
    ''' the selected row.
    ''' </summary>
    Private Sub ListarUNCP()

        Dim path As String = Environment.GetEnvironmentVariable("LocalAppData") + ConfigurationManager.AppSettings("pathXML") + "\infoclinica.xml"

        Dim docXML As New Xml.XmlDocument

        Dim bll As New Funcao

        Dim xmlEncrypted As New StringBuilder
        xmlEncrypted.Append(File.ReadAllText(path))

        Dim xml As New StringBuilder
        xml.Append(bll.DecryptXML(xmlEncrypted, ConfigurationManager.AppSettings("chave")))
        docXML.LoadXml(xml.ToString)

        Dim dtUNCP As New DataTable
        ' Column order matters: ListarDias reads index 1 of each bound row as the ID_INSTAL value.
        dtUNCP.Columns.Add("ENDERECO", GetType(String))
        dtUNCP.Columns.Add("ID_INSTAL", GetType(Integer))

        For Each nodes As XmlNode In docXML.SelectNodes("/PEPOFFLINE/INFOCLINICA/UNCP")

            Dim dr As DataRow = dtUNCP.NewRow

            dr(0) = nodes.Item("ENDERECO").InnerText
            dr(1) = Convert.ToInt32(nodes.Item("ID_INSTAL").InnerText)

            dtUNCP.Rows.Add(dr)

        Next nodes

        With Me.cboUNCP
            .DataSource = dtUNCP
            .DisplayMember = "ENDERECO"
            .ValueMember = "ID_INSTAL"


        End With
    End Sub

    ''' <summary>
    ''' Builds the date list from agenda.xml for every UNCP in cboUNCP, not only the selected one,
    ''' and without filtering by prestador. For this reason cboUNCP must already be bound.
    ''' </summary>
    Private Sub ListarDias()
        '********percorrer cboUNCP********
        Dim mList As New List(Of Integer)
        For j As Integer = 0 To cboUNCP.Items.Count - 1
            ' Item(1) is the ID_INSTAL column of the DataRowView bound by ListarUNCP. If dtUNCP's
            ' columns were reordered, this would read ENDERECO and Convert.ToInt32 would throw.
            mList.Add(Convert.ToInt32(CType(cboUNCP.Items(j), System.Data.DataRowView).Item(1)))
        Next

        Dim listaDiasAgenda As New List(Of String)
        Dim docXML As New Xml.XmlDocument
        Dim bll As New Funcao

        Dim xmlEncrypted As New StringBuilder
        xmlEncrypted.Append(File.ReadAllText(Environment.GetEnvironmentVariable("LocalAppData") + ConfigurationManager.AppSettings("pathXML") + "\agenda.xml"))
        Dim xml As New StringBuilder
        xml.Append(bll.DecryptXML(xmlEncrypted, ConfigurationManager.AppSettings("chave")))
        docXML.LoadXml(xml.ToString)

        'carrega a listaDiasAgenda com as datas disponiveis para o calendario
        For Each uncp As Integer In mList
            ' The unquoted number makes XPath compare UNCP numerically, converting each UNCP text
            ' to a number. For example, uncp 7 matches both <UNCP>7</UNCP> and <UNCP>07</UNCP>.
            For Each nodes As XmlNode In docXML.SelectNodes("/PEPOFFLINE/AGENDA[UNCP=" + uncp.ToString + "]")
                listaDiasAgenda.Add(nodes.Item("DATA").InnerText)
            Next nodes
        Next uncp

        Dim dt As New DataTable
        dt.Columns.Add("DATA", GetType(String))

        ' Using the date strings as Hashtable keys drops duplicates, so three appointments on one
        ' day give a single entry. Key order in a Hashtable is arbitrary, which is why the
        ' DataView below sorts the result.
        Dim tabela As New Hashtable()
        For Each s As String In listaDiasAgenda
            tabela(s) = Nothing
        Next

        Dim lista As New ArrayList(tabela.Keys)
        For Each item As String In lista
            Dim dr As DataRow = dt.NewRow
            dr(0) = item
            dt.Rows.Add(dr)
        Next item

        Dim dv As New DataView(dt)
        ' DATA is a String column, so the dates are ordered by their text character by character,
        ' not by calendar value.
        dv.Sort = "DATA"

        With Me.cboData
            .DataSource = dv
            .DisplayMember = "DATA"
            .ValueMember = "DATA"
        End With
    End Sub


    ''' <summary>
    ''' Rebuilds dgvHorarioVago from horariovago.xml for the selected UNCP and prestador. It does
    ''' not filter by the selected date, so slots from every date appear. Columns are cleared and
    ''' added again on each call, so repeated reloads never stack duplicate columns.
    ''' </summary>
    Private Sub LerProximosHorariosVagos()

        Dim uncp As Integer = Convert.ToInt32(cboUNCP.SelectedValue)
        Dim idPresta As Integer = Convert.ToInt32(Me.cboMedico.SelectedValue)

        Dim docXML As New Xml.XmlDocument
        Dim bll As New Funcao


        Dim xmlEncrypted As New StringBuilder
        xmlEncrypted.Append(File.ReadAllText(Environment.GetEnvironmentVariable("LocalAppData") + ConfigurationManager.AppSettings("pathXML") + "\horariovago.xml"))

        Dim xml As New StringBuilder
        xml.Append(bll.DecryptXML(xmlEncrypted, ConfigurationManager.AppSettings("chave")))
        docXML.LoadXml(xml.ToString)

        'configurando dgv
        With Me.dgvHorarioVago
            .Columns.Clear()

            .Columns.Add("UNCP", "uncp")
            .Columns.Add("DATA", "Data")
            .Columns.Add("HORA", "Hora")
            .Columns.Add("DESCR_DIA_SEMANA", "Dia da Semana")
            .Columns.Add("NOME_PAC", "Status")

            ' UNCP stays hidden but keeps a value per row. Only column 4 (NOME_PAC, titled Status)
            ' can be edited, and it is the only value dgvHorarioVago_CellValueChanged writes back.
            .Columns(0).Visible = False

            .Columns(1).Width = 100
            .Columns(2).Width = 100
            .Columns(3).Width = 160
            .Columns(4).Width = 603

            .Columns(0).ReadOnly = True
            .Columns(1).ReadOnly = True
            .Columns(2).ReadOnly = True
            .Columns(3).ReadOnly = True
            .Columns(4).ReadOnly = False
        End With

        Dim node As Xml.XmlNode
        ' The XPath is evaluated once to get the count and again on every pass to fetch item i.
        ' The loop therefore runs once for each matching HORARIOVAGO node.
        For i As Integer = 0 To docXML.SelectNodes("/PEPOFFLINE/HORARIOVAGO[UNCP=" & uncp & "][ID_PRESTADOR=" & idPresta.ToString & "]").Count - 1
            node = docXML.SelectNodes("/PEPOFFLINE/HORARIOVAGO[UNCP=" & uncp & "][ID_PRESTADOR=" & idPresta.ToString & "]").Item(i)

            If Not IsNothing(node) Then
                With dgvHorarioVago
                    ' One row is added per pass, so the row appended on pass i sits at index i and
                    ' Rows(i) addresses it. Setting these values raises CellValueChanged, which
                    ' saves nothing because editandoCell is not "1" outside a user edit.
                    .Rows.Add()
                    .Rows(i).Cells(0).Value = node.Item("UNCP").InnerText
                    .Rows(i).Cells(1).Value = node.Item("DATA").InnerText
                    .Rows(i).Cells(2).Value = node.Item("HORA").InnerText
                    .Rows(i).Cells(3).Value = node.Item("DESCR_DIA_SEMANA").InnerText
                    .Rows(i).Cells(4).Value = node.Item("NOME_PAC").InnerText

                End With
            End If

        Next

        ' The grid is hidden whenever no slot matches the selected UNCP and prestador.
        If dgvHorarioVago.Rows.Count = 0 Then
            dgvHorarioVago.Visible = False
        Else
            dgvHorarioVago.Visible = True
        End If

        ' Coloring runs after all rows exist, because formatarRowGrid walks the rows currently in
        ' the grid.
        formatarRowGrid(dgvHorarioVago, 4)
    End Sub
    '**************************************************************************************

    Public Sub LerAgenda()

        ' Lists the AGENDA entries that match the selected UNCP, date and prestador. UNCP and
        ' ID_PRESTADOR are compared numerically, while DATA is quoted and must equal the combo
        ' text exactly. The 14 text columns and the two link columns are rebuilt on every call.
        Dim uncp As Integer = Convert.ToInt32(cboUNCP.SelectedValue)

        '''''''''''''''''''''''''''''''''' FILTRO DE DATA ''''''''''''''''''''''''''
        Dim data As String = cboData.SelectedValue

        Dim idPresta As Integer = Convert.ToInt32(Me.cboMedico.SelectedValue)

        Dim docXML As New Xml.XmlDocument
        Dim bll As New Funcao


        Dim xmlEncrypted As New StringBuilder
        xmlEncrypted.Append(File.ReadAllText(Environment.GetEnvironmentVariable("LocalAppData") + ConfigurationManager.AppSettings("pathXML") + "\agenda.xml"))

        Dim xml As New StringBuilder
        xml.Append(bll.DecryptXML(xmlEncrypted, ConfigurationManager.AppSettings("chave")))
        docXML.LoadXml(xml.ToString)


        'configurando dgv
        With Me.dgvAgenda
            .Columns.Clear()

            .Columns.Add("UNCP", "uncp")
            .Columns.Add("ID_AGENDA", "ID_Agenda")
            .Columns.Add("DESCR_TIPO_AGENDATO", "Tipo")
            .Columns.Add("DATA", "Data")
            .Columns.Add("HORA", "Hora")
            .Columns.Add("ID_PESSOA", "ID_Pessoa")
            .Columns.Add("NOME_PAC", "Paciente")
            .Columns.Add("IDADE", "Idade")
            .Columns.Add("COD_TIPO_SEXO", "Sexo")
            .Columns.Add("NOME_CONVENIO_SAUDE", "Convênio")
            .Columns.Add("TXT_COMPL", "Observações")
            .Columns.Add("DATA_CONFIRM", "Confirmado?")
            .Columns.Add("FONE_CONTATO", "Fone")

            .Columns.Add("STATUS", "STATUS")

            ' Columns 0, 1 and 5 are hidden but still hold UNCP, ID_AGENDA and ID_PESSOA, which
            ' dgvAgenda_CellClick reads by index.
            .Columns(0).Visible = False
            .Columns(1).Visible = False
            .Columns(5).Visible = False

            .Columns(2).Width = 57
            .Columns(3).Width = 68
            .Columns(4).Width = 38
            .Columns(6).Width = 120
            .Columns(7).Width = 60
            .Columns(8).Width = 35
            .Columns(9).Width = 100
            .Columns(10).Width = 127
            .Columns(11).Width = 67
            .Columns(12).Width = 75
            .Columns(13).Width = 57

            'adicionar link "Anamnese" coluna 14
            Dim colunaAnamnese As New DataGridViewLinkColumn
            ' Added after the 14 text columns, this lands at index 14, with the next link column
            ' at 15; dgvAgenda_CellClick depends on those indexes. UseColumnTextForLinkValue shows
            ' the same Text in every row.
            dgvAgenda.Columns.Add(colunaAnamnese)

            .Columns(14).HeaderText = ""
            .Columns(14).Name = "anamnese"

            With CType(.Columns(14), DataGridViewLinkColumn)
                .Width = 61
                .Text = "Anamnese"
                .UseColumnTextForLinkValue = True
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .LinkColor = Color.DarkBlue
                .VisitedLinkColor = Color.DarkBlue
                .LinkBehavior = LinkBehavior.HoverUnderline
                .ActiveLinkColor = Color.DarkBlue
            End With

            'adicionar link "Ficha do paciente" coluna 15
            Dim colunaFicha As New DataGridViewLinkColumn
            dgvAgenda.Columns.Add(colunaFicha)

            .Columns(15).HeaderText = ""
            .Columns(15).Name = "ficha_paciente"

            With CType(.Columns(15), DataGridViewLinkColumn)
                .Width = 99
                .Text = "Ficha do Paciente"
                .UseColumnTextForLinkValue = True
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .LinkColor = Color.DarkBlue
                .VisitedLinkColor = Color.DarkBlue
                .LinkBehavior = LinkBehavior.HoverUnderline
                .ActiveLinkColor = Color.DarkBlue
            End With

        End With

        ' For Secretaria, both link columns are hidden and Paciente widens from 120 to 280 pixels.
        ' dgvAgenda_CellClick also ignores clicks for every nivel other than Medico.
        If perfil.nivel = "Secretaria" Then
            dgvAgenda.Columns(14).Visible = False
            dgvAgenda.Columns(15).Visible = False

            dgvAgenda.Columns(6).Width = 280
        End If

        Dim node As Xml.XmlNode
        ' As in LerProximosHorariosVagos, the query runs once for the count and again for each
        ' item.
        For i As Integer = 0 To docXML.SelectNodes("/PEPOFFLINE/AGENDA[UNCP=" & uncp.ToString & "][DATA='" & data & "'][ID_PRESTADOR=" & idPresta.ToString & "]").Count - 1
            node = docXML.SelectNodes("/PEPOFFLINE/AGENDA[UNCP=" & uncp.ToString & "][DATA='" & data & "'][ID_PRESTADOR=" & idPresta.ToString & "]").Item(i)

            If Not IsNothing(node) Then
                With dgvAgenda
                    .Rows.Add()
                    .Rows(i).Cells(0).Value = node.Item("UNCP").InnerText
                    .Rows(i).Cells(1).Value = node.Item("ID_AGENDA").InnerText
                    .Rows(i).Cells(2).Value = node.Item("DESCR_TIPO_AGENDATO").InnerText
                    .Rows(i).Cells(3).Value = node.Item("DATA").InnerText
                    .Rows(i).Cells(4).Value = node.Item("HORA").InnerText
                    .Rows(i).Cells(5).Value = node.Item("ID_PESSOA").InnerText
                    .Rows(i).Cells(6).Value = node.Item("NOME_PAC").InnerText
                    .Rows(i).Cells(7).Value = node.Item("IDADE").InnerText
                    .Rows(i).Cells(8).Value = node.Item("COD_TIPO_SEXO").InnerText
                    .Rows(i).Cells(9).Value = node.Item("NOME_CONVENIO_SAUDE").InnerText
                    .Rows(i).Cells(10).Value = node.Item("TXT_COMPL").InnerText
                    .Rows(i).Cells(11).Value = node.Item("DATA_CONFIRM").InnerText
                    .Rows(i).Cells(12).Value = node.Item("FONE_CONTATO").InnerText

                    Dim idAgenda As String = node.Item("ID_AGENDA").InnerText

                    ' STATUS is looked up by ID_AGENDA across the whole file, regardless of UNCP,
                    ' date or prestador. SelectSingleNode returns the first match in document
                    ' order. Only "S" shows "Atendido"; any other value blanks the cell, and with
                    ' no match the cell stays empty.
                    Dim noAgenda As Xml.XmlNode = docXML.SelectSingleNode("/PEPOFFLINE/AGENDA[ID_AGENDA=" & idAgenda.ToString & "]")

                    If Not IsNothing(noAgenda) Then
                        .Rows(i).Cells(13).Value = IIf(noAgenda.Item("ATENDIDO").InnerText = "S", "Atendido", "")
                    End If
                End With

            End If
        Next

        ' The grid is hidden when no appointment matches.
        If dgvAgenda.Rows.Count = 0 Then
            dgvAgenda.Visible = False
        Else
            dgvAgenda.Visible = True
        End If
        formatarRowGrid(dgvAgenda, 6)
    End Sub
    ''' <summary>
    ''' Colors the text of column cell in every row: red when the value is "HORARIO BLOQUEADO",
    ''' green when it is "HORARIO VAGO", and black otherwise. It runs after each grid reload, after
    ''' dgvAgenda is sorted and when the tab changes.
    ''' </summary>
    Private Sub formatarRowGrid(ByVal dgv As DataGridView, ByVal cell As Integer)
        For i As Integer = 0 To dgv.Rows.Count - 1
            If dgv.Rows(i).Cells(cell).Value = "HORARIO BLOQUEADO" Then
                dgv.Rows(i).Cells(cell).Style.ForeColor = Color.Red
            ElseIf dgv.Rows(i).Cells(cell).Value = "HORARIO VAGO" Then
                dgv.Rows(i).Cells(cell).Style.ForeColor = Color.Green
            Else
                dgv.Rows(i).Cells(cell).Style.ForeColor = Color.Black
            End If
        Next
    End Sub

    ''' <summary>
    ''' A new UNCP refreshes both grids; the date list is not rebuilt.
    ''' </summary>
    Private Sub cboUNCP_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboUNCP.SelectionChangeCommitted
        Try
            LerAgenda()
            LerProximosHorariosVagos()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Saves a user's edit of a Status cell. It acts only while editandoCell is "1". When the edit
    ''' is committed, CellValueChanged fires before CellEndEdit resets the flag to "0", so user
    ''' edits are saved and values set while filling the grid are not.
    ''' </summary>
    Private Sub dgvHorarioVago_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvHorarioVago.CellValueChanged

        Try
            Dim uncp As Integer = Convert.ToInt32(cboUNCP.SelectedValue)

            If _editandoCell = "1" Then

                ' Only column 4 is editable, so valueCell is the new Status text.
                Dim valueCell As String = dgvHorarioVago.Rows(e.RowIndex).Cells(e.ColumnIndex).Value

                Dim docXML As New Xml.XmlDocument
                Dim bll As New Funcao

                Dim xmlEncrypted As New StringBuilder
                xmlEncrypted.Append(File.ReadAllText(Environment.GetEnvironmentVariable("LocalAppData") + ConfigurationManager.AppSettings("pathXML") + "\horariovago.xml"))

                Dim xml As New StringBuilder
                xml.Append(bll.DecryptXML(xmlEncrypted, ConfigurationManager.AppSettings("chave")))
                docXML.LoadXml(xml.ToString)

                ' The slot is identified by the time and date in columns 2 and 1 together with the
                ' selected UNCP. ID_PRESTADOR is not part of the match, so the first HORARIOVAGO
                ' in document order with the same UNCP, date and time is updated.
                Dim hora As String = dgvHorarioVago.Rows(e.RowIndex).Cells(2).Value
                Dim data As String = dgvHorarioVago.Rows(e.RowIndex).Cells(1).Value

                If Not IsNothing(hora) And Not IsNothing(data) Then
                    Dim node As Xml.XmlNode
                    ' DATA and HORA are matched as quoted strings, so they must equal the stored
                    ' text exactly.
                    node = docXML.SelectSingleNode("/PEPOFFLINE/HORARIOVAGO[UNCP=" + uncp.ToString + "][DATA='" + data + "'][HORA='" + hora + "']")

                    If Not IsNothing(node) Then
                        node.SelectSingleNode("./NOME_PAC").InnerText = valueCell

                        ' The document's text is encrypted and the file is overwritten with the
                        ' result; the plain XML never reaches the disk.
                        xmlEncrypted = New StringBuilder
                        xmlEncrypted.Append(docXML.OuterXml)

                        Dim xmlEncriptado As New StringBuilder
                        xmlEncriptado.Append(bll.EncryptXML(xmlEncrypted, ConfigurationManager.AppSettings("chave")))

                        ' CreateText replaces the whole file. When no node matched, the file is
                        ' left untouched, but the grid below is still reloaded.
                        Dim sw1 As System.IO.StreamWriter = System.IO.File.CreateText(Environment.GetEnvironmentVariable("LocalAppData") + ConfigurationManager.AppSettings("pathXML") + "/horariovago.xml")
                        sw1.Write(xmlEncriptado.ToString)
                        sw1.Flush()
                        sw1.Close()

                    End If

                    ' The grid is rebuilt once the edit has ended; rebuilding it inside the edit
                    ' removes the cell being committed.
                    Me.BeginInvoke(New MethodInvoker(AddressOf LerProximosHorariosVagos))

                End If

            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' A new date refreshes both grids and then rebuilds the weekday label the same way the load
    ''' does.
    ''' </summary>
    Private Sub cboData_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboData.SelectionChangeCommitted
        Try
            LerAgenda()
            LerProximosHorariosVagos()

            Dim DataAtual As Date
            DataAtual = Convert.ToDateTime(cboData.SelectedValue)
            Dim bll As New Funcao
            Me.lbData.Text = bll.getDiaSemana(DataAtual.DayOfWeek) + ", " & cboData.SelectedValue
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Sub

    ''' <summary>
    ''' Reacts only for the Medico nivel. A click on column 14 (the Anamnese link) or column 6
    ''' (Paciente) opens frmResumoConsulta as a modal dialog, and column 15 opens frmAnamnese.
    ''' RowIndex -1 is the header and is skipped.
    ''' </summary>
    Private Sub dgvAgenda_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvAgenda.CellClick
        Try
            If perfil.nivel = "Medico" Then


                If e.ColumnIndex = 14 Or e.ColumnIndex = 6 Then

                    If e.RowIndex >= 0 Then
                        ' A hidden ID_AGENDA of "0" shows the message instead of opening a form.
                        If String.CompareOrdinal(dgvAgenda.Rows(e.RowIndex).Cells(1).Value, "0") = 0 Then
                            MessageBox.Show("Nenhum paciente cadastrado para este horário", "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Else

                            Dim frm As New frmResumoConsulta

                            frm.uncp = Convert.ToString(cboUNCP.SelectedValue)
                            frm.idAgenda = Convert.ToInt32(dgvAgenda.Rows(e.RowIndex).Cells(1).Value)
                            ' An empty ID_PESSOA is passed as 0; otherwise the cell text is passed
                            ' as it stands.
                            frm.idPessoa = IIf(dgvAgenda.Rows(e.RowIndex).Cells(5).Value = "", 0, dgvAgenda.Rows(e.RowIndex).Cells(5).Value)
                            frm.paciente = dgvAgenda.Rows(e.RowIndex).Cells(6).Value
                            frm.data = dgvAgenda.Rows(e.RowIndex).Cells(3).Value
                            frm.hora = dgvAgenda.Rows(e.RowIndex).Cells(4).Value
                            ' idInstal and idPrestador receive the raw SelectedValue of cboUNCP
                            ' and cboMedico, which are the ID_INSTAL and ID_PESSOA numbers.
                            frm.idInstal = cboUNCP.SelectedValue
                            frm.idPrestador = cboMedico.SelectedValue

                            frm.ShowDialog(Me)
                        End If
                    End If

                End If

                If e.ColumnIndex = 15 Then

                    If e.RowIndex >= 0 Then

                        If String.CompareOrdinal(dgvAgenda.Rows(e.RowIndex).Cells(1).Value, "0") = 0 Then
                            MessageBox.Show("Nenhum paciente cadastrado para este horário", "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Else

                            Dim frm As New frmAnamnese

                            frm.idPessoa = IIf(dgvAgenda.Rows(e.RowIndex).Cells(5).Value = "", 0, dgvAgenda.Rows(e.RowIndex).Cells(5).Value)
                            ' An empty patient name is passed as 0 rather than as text.
                            frm.paciente = IIf(dgvAgenda.Rows(e.RowIndex).Cells(6).Value = "", 0, dgvAgenda.Rows(e.RowIndex).Cells(6).Value)
                            frm.ShowDialog(Me)

                        End If

                    End If
                End If

            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Colors are reapplied to the Paciente column after every user sort.
    ''' </summary>
    Private Sub dgvAgenda_Sorted(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvAgenda.Sorted
        Try
            formatarRowGrid(dgvAgenda, 6)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Only dgvAgenda is recolored when the tab changes; dgvHorarioVago is not.
    ''' </summary>
    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        Try
            formatarRowGrid(dgvAgenda, 6)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Resets the flag so that later value changes, including the reload queued by
    ''' CellValueChanged, are not saved.
    ''' </summary>
    Private Sub dgvHorarioVago_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvHorarioVago.CellEndEdit
        Try
            editandoCell = "0"
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub dgvHorarioVago_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles dgvHorarioVago.CellBeginEdit
        Try
            ' Marks the start of a user edit, the only state in which CellValueChanged writes to
            ' horariovago.xml.
            editandoCell = "1"
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' A new prestador rebinds cboUNCP from infoclinica.xml, whose list does not depend on the
    ''' prestador, and then refreshes both grids. cboData is not rebuilt here.
    ''' </summary>
    Private Sub cboMedico_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboMedico.SelectionChangeCommitted
        Try
            ListarUNCP()
            LerAgenda()
            LerProximosHorariosVagos()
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
    ''' Hovering over a data row selects it; RowIndex -1 is the header row and is ignored.
    ''' </summary>
    Private Sub dgvHorarioVago_CellMouseEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvHorarioVago.CellMouseEnter
        Try
            If e.RowIndex <> -1 Then
                dgvHorarioVago.Rows(e.RowIndex).Selected = True
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Same hover selection as dgvHorarioVago, applied to the appointment grid.
    ''' </summary>
    Private Sub dgvAgenda_CellMouseEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvAgenda.CellMouseEnter
        Try
            If e.RowIndex <> -1 Then
                dgvAgenda.Rows(e.RowIndex).Selected = True
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

End Class
