' Shows a procedure-request form that callers pre-fill through the diagnosis and CID properties
' before it loads. On load, a group combo box is filled from a local XML file and sorted by
' description. The search button reads a second XML file and lists active rows of the configured
' level whose code or description contains the typed text. The search text goes through
' XPathLiteral so it can be placed safely in the query. Both files sit in a folder built from the
' LocalAppData variable plus the pathXML setting.
Imports System.Data.SqlClient
Imports System.Data
Imports System.Xml
Imports System.Configuration.ConfigurationManager
Imports System.Text

Public Class frmSolicSadt

    Private _cidPrimario As String
    Public Property CidPrimario() As String
        Get
            Return _cidPrimario
        End Get
        Set(ByVal value As String)
            _cidPrimario = value
        End Set
    End Property

    Private _cidSecundario As String
    Public Property CidSecundario() As String
        Get
            Return _cidSecundario
        End Get
        Set(ByVal value As String)
            _cidSecundario = value
        End Set
    End Property

    Private _diagnostico As String
    Public Property Diagnostico() As String
        Get
            Return _diagnostico
        End Get
        Set(ByVal value As String)
            _diagnostico = value
        End Set
    End Property

    ''' <summary>
    ''' Load copies the properties once, so they must be set before the form is shown. Any
    ''' exception, including a missing or malformed XML file, appears in a message box and the form
    ''' stays open.
    ''' </summary>
    Private Sub frmSolicSadt_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            txtDiagnostico.Text = Diagnostico
            lblCidPrimario.Text = CidPrimario
            lblCidSecundario.Text = CidSecundario
            ListarGrupoProced()


        Catch ex As Exception
            MessageBox.Show(ex.Message, "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

#Region "Procedimentos"

    Private Sub ListarGrupoProced()

        ' pathXML is joined with no separator. For example, "\Pep" gives
        ' ...\Local\Pep\grupo-procedimentos.xml.
        Dim filePath As String = Environment.GetEnvironmentVariable("LocalAppData") + System.Configuration.ConfigurationManager.AppSettings("pathXML") + "\grupo-procedimentos.xml"

        Dim xmlGrupoProced As New XmlDocument
        xmlGrupoProced.LoadXml(System.IO.File.ReadAllText(filePath))

        Dim dt As New DataTable
        dt.Columns.Add("DESCR", GetType(String))
        dt.Columns.Add("ID_PROCED", GetType(Integer))


        For Each n As XmlNode In xmlGrupoProced.SelectNodes("/ROWDATA/ROW")

            Dim row As DataRow = dt.NewRow()
            row(0) = n.Item("DESCR").InnerText
            ' If a ROW lacks ID_PROCED, n.Item returns Nothing and this line throws. Non-numeric
            ' text throws FormatException.
            row(1) = Convert.ToInt32(n.Item("ID_PROCED").InnerText)
            dt.Rows.Add(row)

        Next

        ' Binding the sorted view lists groups alphabetically, while ValueMember still returns the
        ' numeric ID.
        Dim defaultView As New DataView(dt)
        defaultView.Sort = "DESCR"

        With cboGrupoProced
            .SelectedIndex = -1
            .DataSource = defaultView
            .DisplayMember = "DESCR"
            .ValueMember = "ID_PROCED"
        End With

    End Sub


    Private Sub BuscaProced()

        Dim filePath As String = Environment.GetEnvironmentVariable("LocalAppData") + System.Configuration.ConfigurationManager.AppSettings("pathXML") + "\procedimentos.xml"

        Dim xmlProced As New XmlDocument
        xmlProced.LoadXml(System.IO.File.ReadAllText(filePath))

        Dim consulta As XmlNodeList = Nothing

        ' IsNumeric chooses the field to search. "0301" is matched against COD_PROCED, while
        ' "consulta" is matched against DESCR. XPath contains is a case-sensitive substring test.
        If IsNumeric(txtBuscaProced.Text) Then

            consulta = xmlProced.SelectNodes("/ROWDATA/ROW[COD_TIPO_NIVEL_PROCED='" & System.Configuration.ConfigurationManager.AppSettings("nivelProced") & "'][IND_INATIVO='N'][COD_PROCED[contains(.," & XPathLiteral(txtBuscaProced.Text) & ")]]")

        Else

            consulta = xmlProced.SelectNodes("/ROWDATA/ROW[COD_TIPO_NIVEL_PROCED='" & System.Configuration.ConfigurationManager.AppSettings("nivelProced") & "'][IND_INATIVO='N'][DESCR[contains(.," & XPathLiteral(txtBuscaProced.Text) & ")]]")

        End If

        Dim dt As New DataTable
        dt.Columns.Add("ID_PROCED", GetType(Integer))
        dt.Columns.Add("COD_PROCED", GetType(String))
        dt.Columns.Add("DESCR", GetType(String))
        dt.Columns.Add("COD_TIPO_NIVEL_PROCED", GetType(String))

        For Each n As XmlNode In consulta

            Dim row As DataRow = dt.NewRow()
            ' The text goes into an Integer column, so the DataRow converts it. Non-numeric text
            ' throws here.
            row(0) = n.Item("ID_PROCED").InnerText
            row(1) = n.Item("COD_PROCED").InnerText
            row(2) = n.Item("DESCR").InnerText
            row(3) = n.Item("COD_TIPO_NIVEL_PROCED").InnerText

            dt.Rows.Add(row)
        Next

        With dgResultBuscaProced
            .Visible = True
            .DataSource = dt
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
        End With
    End Sub

    ''' <summary>
    ''' XPath 1.0 string literals have no escape character, so text containing a single quote is
    ''' split and rejoined with concat. For example, "ab" gives 'ab', and "d'a" gives
    ''' concat('d',"'",'a'). Nothing becomes '', which matches every row.
    ''' </summary>
    Private Function XPathLiteral(ByVal value As String) As String
        If value Is Nothing Then value = ""
        If Not value.Contains("'") Then Return "'" & value & "'"
        Return "concat('" & value.Replace("'", "',""'"",'") & "')"
    End Function


    Private Sub btnBuscaProced_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBuscaProced.Click
        BuscaProced()
    End Sub

#End Region

End Class
