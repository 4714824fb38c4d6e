' Reads an encrypted local XML file, decrypts it with a key from the app settings and fills
' dgvHistCons with one patient's past consultations and their principal and secondary CID
' diagnoses. The Load handler calls LerDiagnostico and then shows the patient name, so idPessoa
' and paciente must be set before the form is shown. Clicks on the grid and on btnTodasConsultas
' open frmTodasConsultas with the same person and patient values. The picture-box handlers show or
' hide detail grids and swap their plus and minus icons.
Imports System.Xml
Imports System.Text
Imports System.IO
Imports BLL
Imports System.Configuration

Public Class frmAnamnese

    ''' <summary>
    ''' Set to True once the "Selecionar" image column has been added, so that a later call to
    ''' LerDiagnostico removes it before adding another and the column is not doubled.
    ''' </summary>
    Private _primeiraVez As Boolean = False
    ''' <summary>
    ''' Put directly into the XPath predicates, so it must not be Nothing and must be a plain number
    ''' for the queries to parse.
    ''' </summary>
    Public Property idPessoa As String
    Public Property paciente As String
    Private Sub LerDiagnostico()

        ' The pathXML setting is joined straight onto the LocalAppData folder with no separator,
        ' so the setting has to begin with a backslash for the path to be valid.
        Dim nomeArquivoXML As String = Environment.GetEnvironmentVariable("LocalAppData") & ConfigurationManager.AppSettings("pathXML") + "\anamnese.xml"

        Dim xmlDoc As New XmlDocument
        Dim nodeHist As XmlNode

        Dim fx As New Funcao

        'LER ARQUIVO 
        Dim conteudoEncriptado As New StringBuilder
        ' The whole file is read at once; a missing file throws here, and the Load handler reports
        ' it in a message box.
        conteudoEncriptado.Append(File.ReadAllText(nomeArquivoXML))
        'DESCRIPTOGRAFAR ARQUIVO
        Dim conteudoDescriptografado As New StringBuilder
        ' The decrypted text must be well-formed XML, or LoadXml below throws.
        conteudoDescriptografado.Append(fx.DecryptXML(conteudoEncriptado, ConfigurationManager.AppSettings("chave")))
        ' With no resolver, external DTDs and entities named in the decrypted text are not fetched
        ' while it loads.
        xmlDoc.XmlResolver = Nothing
        xmlDoc.LoadXml(conteudoDescriptografado.ToString())
        'CRIAR O DATATABLE
        Dim dt As DataTable
        dt = New DataTable()
        ' The column order is relied on by index: 0 is the id, 1 the formatted date, 2 and 3 the
        ' diagnoses, 4 the raw order date; the image column added later becomes index 5, which the
        ' cell handlers expect.
        dt.Columns.Add("ID_PROD_MED", GetType(String))
        dt.Columns.Add("DT_ATEND", GetType(String))
        dt.Columns.Add("CID_PRINCIPAL", GetType(String))
        dt.Columns.Add("CID_SECUNDARIO", GetType(String))
        dt.Columns.Add("DT_ATEND_ORDER", GetType(String))

        Dim dataAnterior As String = ""

        ' An empty idPessoa becomes 0 so this predicate stays valid XPath; the nodes come in
        ' document order, which the duplicate-date check below depends on.
        For Each nodeHist In xmlDoc.SelectNodes("/PEPOFFLINE/ANAMNESE/HISTCONSULTA[ID_PESSOA=" & _
        Microsoft.VisualBasic.IIf(_idPessoa.ToString = "", 0, _idPessoa.ToString) & "]")
            If Not IsNothing(nodeHist) Then

                ' Each HISTCONSULTA must have ID_PROD_MED, DT_ATEND and DT_ATEND_ORDER children,
                ' since a missing child comes back as Nothing and reading InnerText then throws.
                Dim idProd = nodeHist("ID_PROD_MED").InnerText

                Dim newRow As DataRow = dt.NewRow()
                newRow(0) = idProd

                'VALIDA DATA 
                Dim dataFormat As String


                ' An empty DT_ATEND falls back to DT_ATEND_ORDER; both are parsed with the current
                ' culture and cut to minute precision, so seconds are lost.
                If nodeHist("DT_ATEND").InnerText = String.Empty Then
                    Dim dataConvert As DateTime = Convert.ToDateTime(nodeHist("DT_ATEND_ORDER").InnerText)
                    dataFormat = dataConvert.ToString("dd/MM/yyyy HH:mm")
                Else
                    Dim dataConvert As DateTime = Convert.ToDateTime(nodeHist("DT_ATEND").InnerText)
                    dataFormat = dataConvert.ToString("dd/MM/yyyy HH:mm")
                End If

                ' Only a row whose formatted time equals the one just before it is skipped, so two
                ' records in the same minute collapse into one, while the same minute appearing
                ' again after a different one is kept.
                If dataAnterior <> "" And dataFormat = dataAnterior Then
                    Continue For
                End If

                dataAnterior = dataFormat

                newRow(1) = dataFormat

                ' If several SERVDIAGTER nodes match, each pass overwrites columns 2 and 3, so the
                ' last one wins; a code with an empty description still yields "code - ".
                For Each nodeServDiagter As XmlNode In xmlDoc.SelectNodes("/PEPOFFLINE/ANAMNESE/SERVDIAGTER[ID_PESSOA=" & idPessoa.ToString & "][ID_PROD_MED_EXAME=" & idProd.ToString & "]")
                    newRow(2) = Microsoft.VisualBasic.IIf(nodeServDiagter("COD_DIAG_CID").InnerText = "" And _
                                                          nodeServDiagter("DESCR_DIAG_CID").InnerText = "", "", _
                                                          nodeServDiagter("COD_DIAG_CID").InnerText & " - " & nodeServDiagter("DESCR_DIAG_CID").InnerText)
                    newRow(3) = Microsoft.VisualBasic.IIf(nodeServDiagter("COD_DIAG_CID_SECUNDARIO").InnerText = "" And _
                                                        nodeServDiagter("DESCR_DIAG_CID_SECUNDARIO").InnerText = "", "", _
                                                        nodeServDiagter("COD_DIAG_CID_SECUNDARIO").InnerText & " - " & nodeServDiagter("DESCR_DIAG_CID_SECUNDARIO").InnerText)

                Next

                'Essa parte considera que o histórico de produção da conta,
                'somente é exibido se o CRM do médico que realizou as ações nele for o mesmo chaveado no login do sistema,
                'e as informações de diagnóstico o mesmo vale, salvo se o paciente for encaminhado para outras clínicas onde obrigatoriamente pode não ter o mesmo CRM de login e exige a exibição das produções realizadas.
                For Each nodeHistProdMed As XmlNode In xmlDoc.SelectNodes("/PEPOFFLINE/ANAMNESE/HISTPRODMES[ID_PESSOA=" & idPessoa & "][ID_PROD_MED=" & idProd.ToString & "]")
                    ' Any HISTPRODMES node executed by someone other than Modulo.perfil.idPessoa
                    ' blanks both diagnoses, even ones set from SERVDIAGTER, and because the blank
                    ' is "" rather than DBNull a later matching node cannot refill column 2.
                    If nodeHistProdMed("ID_EXEC").InnerText <> Modulo.perfil.idPessoa Then
                        newRow(2) = ""
                        newRow(3) = ""
                    Else
                        ' A new DataRow starts as DBNull, so this fills the solicitation CID only
                        ' when no SERVDIAGTER node matched and nothing has cleared the column.
                        If newRow(2) Is System.DBNull.Value Then
                            If nodeHistProdMed("COD_DIAG_CID_SOLICITACAO").InnerText <> "" Then
                                newRow(2) = nodeHistProdMed("COD_DIAG_CID_SOLICITACAO").InnerText
                                If nodeHistProdMed("DESCR_CID_SOLICITACAO").InnerText <> "" Then
                                    newRow(2) = newRow(2) & " - " & nodeHistProdMed("DESCR_CID_SOLICITACAO").InnerText
                                End If

                            End If
                        End If
                    End If

                Next
                ' The raw DT_ATEND_ORDER text is kept apart from the display date and is what the
                ' image-column click passes on.
                newRow(4) = nodeHist("DT_ATEND_ORDER").InnerText

                dt.Rows.Add(newRow)

            End If
        Next

        ' Binding generates grid columns 0 to 4 from the DataTable columns.
        dgvHistCons.DataSource = dt
        dgvHistCons.Visible = True
        btnTodasConsultas.Visible = True


        ' The image column is added only when there are rows; otherwise the grid and the
        ' all-consultations button are hidden.
        If (dgvHistCons.Rows.Count > 0) Then
            With dgvHistCons

                If _primeiraVez Then
                    .Columns.Remove("Selecionar")
                End If

                Dim dgBotao As New DataGridViewImageColumn
                .Columns.Add(dgBotao)
                'Funciona Como Header
                .Columns(5).HeaderText = ""
                .Columns(5).Name = "Selecionar"
                With CType(.Columns(5), DataGridViewImageColumn)
                    .Width = 30
                    .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                    ' The icon is loaded from disk; a missing file throws before _primeiraVez is
                    ' set, and the error reaches the Load handler.
                    .Image = System.Drawing.Image.FromFile(Apoio.ProgramFilesx86() + ConfigurationManager.AppSettings("pathImage") + "/search.gif")
                    .ToolTipText = "Selecionar"
                End With

                _primeiraVez = True
            End With
        Else
            dgvHistCons.Visible = False
            btnTodasConsultas.Visible = False

        End If

    End Sub

    Private Sub btnFechar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFechar.Click
        Try
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' The grid is filled before the label, so if LerDiagnostico throws, the patient name is not
    ''' shown and only the error message appears.
    ''' </summary>
    Private Sub frmAnamnese_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.LerDiagnostico()
            lbPaciente.Text = _paciente


        Catch ex As Exception
            MessageBox.Show(ex.Message, "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Only flips grid visibility; unlike the other toggles it changes no icon.
    ''' </summary>
    Private Sub picConsulta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            If dgvHistCons.Visible = True Then
                dgvHistCons.Visible = False
            Else
                dgvHistCons.Visible = True
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' The icon follows the state: plus when the grid is hidden, minus when it is shown, and it is
    ''' read from disk on every click.
    ''' </summary>
    Private Sub picMedicamento_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picMedicamento.Click
        Try
            If dgvRetorno.Visible = True Then
                dgvRetorno.Visible = False
                picMedicamento.Image = System.Drawing.Image.FromFile(Apoio.ProgramFilesx86() + ConfigurationManager.AppSettings("pathImage") + "/plus.GIF")
            Else
                dgvRetorno.Visible = True
                picMedicamento.Image = System.Drawing.Image.FromFile(Apoio.ProgramFilesx86() + ConfigurationManager.AppSettings("pathImage") + "/minus.GIF")
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub picResAnamnese_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picResAnamnese.Click
        Try
            If dgvResAnamnese.Visible = True Then
                dgvResAnamnese.Visible = False
                picResAnamnese.Image = System.Drawing.Image.FromFile(Apoio.ProgramFilesx86() + ConfigurationManager.AppSettings("pathImage") + "/plus.GIF")
            Else
                dgvResAnamnese.Visible = True
                picResAnamnese.Image = System.Drawing.Image.FromFile(Apoio.ProgramFilesx86() + ConfigurationManager.AppSettings("pathImage") + "/minus.GIF")
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub picServDiagter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picServDiagter.Click
        Try
            If dgvServDiagter.Visible = True Then
                dgvServDiagter.Visible = False
                picServDiagter.Image = System.Drawing.Image.FromFile(Apoio.ProgramFilesx86() + ConfigurationManager.AppSettings("pathImage") + "/plus.GIF")
            Else
                dgvServDiagter.Visible = True
                picServDiagter.Image = System.Drawing.Image.FromFile(Apoio.ProgramFilesx86() + ConfigurationManager.AppSettings("pathImage") + "/minus.GIF")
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
    ''' Clicks on the header row (index -1) are ignored, and only column 5, the image column, opens
    ''' the detail; it passes the raw order date from cell 4.
    ''' </summary>
    Private Sub dgvHistCons_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvHistCons.CellClick
        Try
            If e.RowIndex >= 0 Then
                If e.ColumnIndex = 5 Then
                    Dim idProduProntu As String = dgvHistCons.Rows(e.RowIndex).Cells(0).Value
                    Dim dataAtendimento As String = dgvHistCons.Rows(e.RowIndex).Cells(4).Value
                    Dim frm As New frmTodasConsultas
                    frm.idProntuPac = idProduProntu
                    frm.idPessoa = idPessoa
                    frm.dataAtendimento = dataAtendimento
                    frm.paciente = paciente
                    frm.ShowDialog(Me)

                End If
            End If


        Catch ex As Exception
            MessageBox.Show(ex.Message, "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    ''' <summary>
    ''' A double-click anywhere in a row opens the same detail, but it passes the formatted display
    ''' date from cell 1 rather than the raw date in cell 4.
    ''' </summary>
    Private Sub dgvHistCons_CellMouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgvHistCons.CellMouseDoubleClick
        Try
            If e.RowIndex >= 0 Then
                Dim idProduProntu As String = dgvHistCons.Rows(e.RowIndex).Cells(0).Value
                Dim dataAtendimento As String = dgvHistCons.Rows(e.RowIndex).Cells(1).Value

                Dim frm As New frmTodasConsultas
                frm.idProntuPac = idProduProntu
                frm.idPessoa = idPessoa
                frm.dataAtendimento = dataAtendimento
                frm.paciente = paciente
                frm.ShowDialog(Me)

            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' The product id and date are passed as Nothing, so frmTodasConsultas gets only the person and
    ''' the patient name.
    ''' </summary>
    Private Sub btnTodasConsultas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTodasConsultas.Click
        Try
            Dim idProduProntu As String = Nothing
            Dim dataAtendimento As String = Nothing

            Dim frm As New frmTodasConsultas
            frm.idProntuPac = idProduProntu
            frm.idPessoa = idPessoa
            frm.dataAtendimento = dataAtendimento
            frm.paciente = paciente
            frm.ShowDialog(Me)

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Hovering selects the row under the pointer; the header row, with index -1, is skipped.
    ''' </summary>
    Private Sub dgvHistCons_CellMouseEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvHistCons.CellMouseEnter
        Try
            If e.RowIndex <> -1 Then
                Me.dgvHistCons.Rows(e.RowIndex).Selected = True
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
End Class
