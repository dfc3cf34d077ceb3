''' <summary>
''' Prints a release form for one property-on-hand record as an ActiveReports report whose layout
''' comes from an embedded .rpx resource. The constructor loads that layout and assigns the section
''' and control fields by position. The caller must then set CONNECTIONSTRING, PK_PROPERTYONHAND,
''' FK_USER and SESSIONID before the report runs, because DataInitialize reads them to fill the
''' header subreport and to call the r_PropertyOnHandReleaseForm stored procedure. The result rows
''' are copied into an in-memory DataTable that becomes the report's data source. FetchData then
''' rewrites the statement label for each record from its first field.
''' </summary>
Public Class PropertyOnHandRelease

#Region " ActiveReports Designer generated code "
    Inherits DataDynamics.ActiveReports.ActiveReport
    ''' <summary>
    ''' The layout is loaded at construction, so every control field below is assigned before any
    ''' property is set or the report runs.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        '
        ' Required for ActiveReports Designer support
        '
        InitializeReport()
    End Sub
	
    'ActiveReports 3 requires this to be at least "protected". For the VB Report Wizard to work with it, it MUST be declared above the Region/EndRegion statement.
    Private WithEvents PageHeader As DataDynamics.ActiveReports.PageHeader
    Private WithEvents Detail As DataDynamics.ActiveReports.Detail
    Private WithEvents PageFooter As DataDynamics.ActiveReports.PageFooter
    ''' <summary>
    ''' Holds the page-header subreport; populateHeader assigns its Report during DataInitialize.
    ''' </summary>
    Private SUB_HEADER As DataDynamics.ActiveReports.SubReport
    Private Label1 As DataDynamics.ActiveReports.Label
    ''' <summary>
    ''' Its text is overwritten for every record in FetchData, so text set on it in the layout does
    ''' not reach the printed page.
    ''' </summary>
    Private lbl_Statement As DataDynamics.ActiveReports.Label
    Private Label2 As DataDynamics.ActiveReports.Label
    Private Label3 As DataDynamics.ActiveReports.Label
    Private Label4 As DataDynamics.ActiveReports.Label
    Private Label5 As DataDynamics.ActiveReports.Label
    Private Label6 As DataDynamics.ActiveReports.Label
    Private Label7 As DataDynamics.ActiveReports.Label
    Private Label8 As DataDynamics.ActiveReports.Label
    Private tb_Description As DataDynamics.ActiveReports.TextBox
    Private Label9 As DataDynamics.ActiveReports.Label
    Private Label10 As DataDynamics.ActiveReports.Label
    Private tb_Details As DataDynamics.ActiveReports.TextBox
    Private Line1 As DataDynamics.ActiveReports.Line
    Private IncidentTime7 As DataDynamics.ActiveReports.Label
    Private IncidentTime8 As DataDynamics.ActiveReports.Label
    Private IncidentTime9 As DataDynamics.ActiveReports.Label
    Private Line2 As DataDynamics.ActiveReports.Line
    Private Line3 As DataDynamics.ActiveReports.Line
    Private IncidentTime10 As DataDynamics.ActiveReports.Label
    Private IncidentTime11 As DataDynamics.ActiveReports.Label
    Private IncidentTime12 As DataDynamics.ActiveReports.Label
    Private Line13 As DataDynamics.ActiveReports.Line
    Private Line14 As DataDynamics.ActiveReports.Line
    Private Label11 As DataDynamics.ActiveReports.Label
    Private Label12 As DataDynamics.ActiveReports.Label
    Private Label13 As DataDynamics.ActiveReports.Label
    Private Line15 As DataDynamics.ActiveReports.Line
    Private Line16 As DataDynamics.ActiveReports.Line
    Private Label14 As DataDynamics.ActiveReports.Label
    Private Label15 As DataDynamics.ActiveReports.Label
    Private Label16 As DataDynamics.ActiveReports.Label
    Private Brand1 As DataDynamics.ActiveReports.Label
    Private Model1 As DataDynamics.ActiveReports.Label
    Private Brand2 As DataDynamics.ActiveReports.Label
    Private quantity1 As DataDynamics.ActiveReports.Label
    Private value1 As DataDynamics.ActiveReports.Label
    Private Brand3 As DataDynamics.ActiveReports.Label
	
    Public Sub InitializeReport()
        ' The layout is read from the resource named here, which is embedded beside this type;
        ' sections are then looked up by name and controls by index within the loaded layout.
        Me.LoadLayout(Me.GetType(), "JalveZo.PropertyOnHandRelease.rpx")
        Me.PageHeader = CType(Me.Sections("PageHeader"),DataDynamics.ActiveReports.PageHeader)
        Me.Detail = CType(Me.Sections("Detail"),DataDynamics.ActiveReports.Detail)
        Me.PageFooter = CType(Me.Sections("PageFooter"),DataDynamics.ActiveReports.PageFooter)
        ' Controls are taken by their index within each section, so these casts depend on the
        ' control order saved in the .rpx. Inserting or reordering a control in the designer
        ' shifts the indexes, and then either throws InvalidCastException or binds a field to the
        ' wrong control.
        Me.SUB_HEADER = CType(Me.PageHeader.Controls(0),DataDynamics.ActiveReports.SubReport)
        Me.Label1 = CType(Me.Detail.Controls(0),DataDynamics.ActiveReports.Label)
        Me.lbl_Statement = CType(Me.Detail.Controls(1),DataDynamics.ActiveReports.Label)
        Me.Label2 = CType(Me.Detail.Controls(2),DataDynamics.ActiveReports.Label)
        Me.Label3 = CType(Me.Detail.Controls(3),DataDynamics.ActiveReports.Label)
        Me.Label4 = CType(Me.Detail.Controls(4),DataDynamics.ActiveReports.Label)
        Me.Label5 = CType(Me.Detail.Controls(5),DataDynamics.ActiveReports.Label)
        Me.Label6 = CType(Me.Detail.Controls(6),DataDynamics.ActiveReports.Label)
        Me.Label7 = CType(Me.Detail.Controls(7),DataDynamics.ActiveReports.Label)
        Me.Label8 = CType(Me.Detail.Controls(8),DataDynamics.ActiveReports.Label)
        Me.tb_Description = CType(Me.Detail.Controls(9),DataDynamics.ActiveReports.TextBox)
        Me.Label9 = CType(Me.Detail.Controls(10),DataDynamics.ActiveReports.Label)
        Me.Label10 = CType(Me.Detail.Controls(11),DataDynamics.ActiveReports.Label)
        Me.tb_Details = CType(Me.Detail.Controls(12),DataDynamics.ActiveReports.TextBox)
        Me.Line1 = CType(Me.Detail.Controls(13),DataDynamics.ActiveReports.Line)
        Me.IncidentTime7 = CType(Me.Detail.Controls(14),DataDynamics.ActiveReports.Label)
        Me.IncidentTime8 = CType(Me.Detail.Controls(15),DataDynamics.ActiveReports.Label)
        Me.IncidentTime9 = CType(Me.Detail.Controls(16),DataDynamics.ActiveReports.Label)
        Me.Line2 = CType(Me.Detail.Controls(17),DataDynamics.ActiveReports.Line)
        Me.Line3 = CType(Me.Detail.Controls(18),DataDynamics.ActiveReports.Line)
        Me.IncidentTime10 = CType(Me.Detail.Controls(19),DataDynamics.ActiveReports.Label)
        Me.IncidentTime11 = CType(Me.Detail.Controls(20),DataDynamics.ActiveReports.Label)
        Me.IncidentTime12 = CType(Me.Detail.Controls(21),DataDynamics.ActiveReports.Label)
        Me.Line13 = CType(Me.Detail.Controls(22),DataDynamics.ActiveReports.Line)
        Me.Line14 = CType(Me.Detail.Controls(23),DataDynamics.ActiveReports.Line)
        Me.Label11 = CType(Me.Detail.Controls(24),DataDynamics.ActiveReports.Label)
        Me.Label12 = CType(Me.Detail.Controls(25),DataDynamics.ActiveReports.Label)
        Me.Label13 = CType(Me.Detail.Controls(26),DataDynamics.ActiveReports.Label)
        Me.Line15 = CType(Me.Detail.Controls(27),DataDynamics.ActiveReports.Line)
        Me.Line16 = CType(Me.Detail.Controls(28),DataDynamics.ActiveReports.Line)
        Me.Label14 = CType(Me.Detail.Controls(29),DataDynamics.ActiveReports.Label)
        Me.Label15 = CType(Me.Detail.Controls(30),DataDynamics.ActiveReports.Label)
        Me.Label16 = CType(Me.Detail.Controls(31),DataDynamics.ActiveReports.Label)
        Me.Brand1 = CType(Me.Detail.Controls(32),DataDynamics.ActiveReports.Label)
        Me.Model1 = CType(Me.Detail.Controls(33),DataDynamics.ActiveReports.Label)
        Me.Brand2 = CType(Me.Detail.Controls(34),DataDynamics.ActiveReports.Label)
        Me.quantity1 = CType(Me.Detail.Controls(35),DataDynamics.ActiveReports.Label)
        Me.value1 = CType(Me.Detail.Controls(36),DataDynamics.ActiveReports.Label)
        Me.Brand3 = CType(Me.Detail.Controls(37),DataDynamics.ActiveReports.Label)
    End Sub

#End Region

#Region "Properties"
    ''' <summary>
    ''' These are backing fields for the properties below; the integers start at 0 and the strings
    ''' at Nothing until the caller assigns them.
    ''' </summary>
    Private _pkpropertyonhand As Integer
    Private _fkuser As Integer
    Private _sessionid As String
    Private _connectionstring As String
    Private _username As String

    Public Property PK_PROPERTYONHAND() As Integer
        Get
            Return _pkpropertyonhand
        End Get
        Set(ByVal Value As Integer)
            _pkpropertyonhand = Value
        End Set
    End Property

    Public Property FK_USER() As Integer
        Get
            Return _fkuser
        End Get
        Set(ByVal Value As Integer)
            _fkuser = Value
        End Set
    End Property

    ''' <summary>
    ''' DataInitialize uses this twice: it is handed to the header subreport and it opens the
    ''' SqlConnection for the query.
    ''' </summary>
    Public Property CONNECTIONSTRING() As String
        Get
            Return _connectionstring
        End Get
        Set(ByVal Value As String)
            _connectionstring = Value
        End Set
    End Property

    Public Property SESSIONID() As String
        Get
            Return _sessionid
        End Get
        Set(ByVal Value As String)
            _sessionid = Value
        End Set
    End Property

    Public Property UserName() As String
        Get
            Return _username
        End Get
        Set(ByVal Value As String)
            _username = Value
        End Set
    End Property
#End Region
    ''' <summary>
    ''' Creates a fresh Header report on each call, passes it this report's connection string and a
    ''' fixed suffix, and hosts it in the page-header subreport. CONNECTIONSTRING must therefore
    ''' already be set when this runs.
    ''' </summary>
    Private Sub populateHeader()
        Dim rpt As Header = New Header
        rpt.ReportType = Nothing
        rpt.ConnectionString = CONNECTIONSTRING
        rpt.Suffix = "Property Manager"

        ' Load values into SubReport
        SUB_HEADER.Report = rpt
    End Sub
    ''' <summary>
    ''' Runs once when the report starts gathering data, before any FetchData, so it builds the data
    ''' source and sets up the page in one place.
    ''' </summary>
    Private Sub PropertyOnHandRelease_DataInitialize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.DataInitialize
        '-- Header
        populateHeader()
        '------------------------------------------------------------------
        Dim rptRow As DataRow
        Dim rptTable As New DataTable
        Dim rptConn As SqlClient.SqlConnection
        Dim rptCmd As SqlClient.SqlCommand
        Dim rptReader As SqlClient.SqlDataReader
        ' All ten columns are typed String, including Value, Quantity and TotalValue, so values
        ' placed in them are held as strings.
        rptTable.Columns.Add(New DataColumn("PropertyCategory", Type.GetType("System.String")))
        rptTable.Columns.Add(New DataColumn("Description", Type.GetType("System.String")))
        rptTable.Columns.Add(New DataColumn("Brand", Type.GetType("System.String")))
        rptTable.Columns.Add(New DataColumn("Model", Type.GetType("System.String")))
        rptTable.Columns.Add(New DataColumn("SerialNumber", Type.GetType("System.String")))
        rptTable.Columns.Add(New DataColumn("Value", Type.GetType("System.String")))
        rptTable.Columns.Add(New DataColumn("Quantity", Type.GetType("System.String")))
        rptTable.Columns.Add(New DataColumn("TotalValue", Type.GetType("System.String")))
        rptTable.Columns.Add(New DataColumn("MethodOfRelease", Type.GetType("System.String")))
        rptTable.Columns.Add(New DataColumn("Details", Type.GetType("System.String")))

        ' The connection is created here but opened only inside the Try, so the Finally can close
        ' it whichever way the query ends. The filled DataTable stays usable after that.
        rptConn = New SqlClient.SqlConnection(CONNECTIONSTRING)
        rptCmd = New SqlClient.SqlCommand
        rptCmd.CommandType = CommandType.StoredProcedure
        rptCmd.CommandText = "r_PropertyOnHandReleaseForm"
        rptCmd.Connection = rptConn
        ' Parameters are filled below by index, so the order of these Add calls must match the
        ' .Item(0), .Item(1) and .Item(2) assignments.
        rptCmd.Parameters.Add(New SqlClient.SqlParameter("@fk_PropertyOnHand", SqlDbType.Int))
        rptCmd.Parameters.Add(New SqlClient.SqlParameter("@fk_User", SqlDbType.Int, 4))
        rptCmd.Parameters.Add(New SqlClient.SqlParameter("@SessionID", SqlDbType.VarChar, 36))

        With rptCmd.Parameters
            .Item(0).Value = Me.PK_PROPERTYONHAND
            .Item(1).Value = Me.FK_USER
            .Item(2).Value = Me.SESSIONID
        End With

        rptReader = Nothing
        Try
            rptConn.Open()
            ' CloseConnection ties the connection to the reader, so closing the reader after the
            ' loop also closes the connection.
            rptReader = rptCmd.ExecuteReader(CommandBehavior.CloseConnection)
            Do While rptReader.Read()
                rptRow = rptTable.NewRow()

                ' Result columns are copied by ordinal, not by name. The procedure's first ten
                ' columns must therefore come back in the same order as the table's columns above,
                ' and a result with fewer than ten columns makes GetValue throw.
                rptRow(0) = rptReader.GetValue(0)
                rptRow(1) = rptReader.GetValue(1)
                rptRow(2) = rptReader.GetValue(2)
                rptRow(3) = rptReader.GetValue(3)
                rptRow(4) = rptReader.GetValue(4)
                rptRow(5) = rptReader.GetValue(5)
                rptRow(6) = rptReader.GetValue(6)
                rptRow(7) = rptReader.GetValue(7)
                rptRow(8) = rptReader.GetValue(8)
                rptRow(9) = rptReader.GetValue(9)

                rptTable.Rows.Add(rptRow)
            Loop
            rptReader.Close()
        Finally
            ' This runs on success and on failure. The reader is still Nothing if Open or
            ' ExecuteReader threw, so it is checked before closing, and the connection is closed
            ' directly in case the reader never took it over.
            If (Not (rptReader) Is Nothing AndAlso Not rptReader.IsClosed) Then
                rptReader.Close()
            End If
            If rptConn.State = ConnectionState.Open Then
                rptConn.Close()
            End If
        End Try
        ' Marks the loaded rows as unchanged before binding; if the procedure returns no rows, the
        ' report is bound to an empty table.
        rptTable.AcceptChanges()
        ' Binding the in-memory table makes each of its rows one Detail record, with FetchData
        ' fired for each row.
        MyBase.DataSource = rptTable
        MyBase.DataMember = rptTable.TableName
        ' Set margins
        MyBase.PageSettings.Margins.Left = 0.5
        ' These are set after LoadLayout has run, so they replace any margins stored in the
        ' layout.
        MyBase.PageSettings.Margins.Right = 0.5
        MyBase.PageSettings.Margins.Top = 0.25
        MyBase.PageSettings.Margins.Bottom = 0.25

        populatefooter()
    End Sub
    Private Sub populatefooter()
    End Sub
    Private Sub PropertyOnHandRelease_FetchData(ByVal sender As Object, ByVal eArgs As DataDynamics.ActiveReports.ActiveReport.FetchEventArgs) Handles MyBase.FetchData
        ' Fields(0) is the first bound column, PropertyCategory. A row whose category is
        ' Electronics therefore yields "The following Electronics property was released to the
        ' undersigned below."
        lbl_Statement.Text = "The following " & Me.Fields(0).Value & " property was released to the undersigned below."
    End Sub

End Class
