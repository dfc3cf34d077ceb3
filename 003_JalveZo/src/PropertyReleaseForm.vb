''' <summary>
''' Builds a property release letter as an ActiveReports report bound to rows from the
''' r_PropertyOnHandReleaseForm stored procedure. Construction loads the embedded layout and picks
''' the controls by their position. Before running it, the caller sets the connection string, record
''' key, user key and session id, and may set ISSHOWHEADER. At DataInitialize the header subreport
''' is either filled or hidden. The procedure's first four columns are then copied into a
''' four-column DataTable, which becomes the data source, and fixed page margins are set.
''' </summary>
Public Class PropertyReleaseForm

#Region " ActiveReports Designer generated code "
    Inherits DataDynamics.ActiveReports.ActiveReport
    ''' <summary>
    ''' The layout is loaded at construction, so the control fields exist before DataInitialize
    ''' fills or hides them.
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
    ''' This page-header subreport is filled by populateHeader, or hidden when ISSHOWHEADER is
    ''' False.
    ''' </summary>
    Private sub_header As DataDynamics.ActiveReports.SubReport
    Private Label1 As DataDynamics.ActiveReports.Label
    Private Label25 As DataDynamics.ActiveReports.Label
    Private tbpk_PropertyOnHand As DataDynamics.ActiveReports.TextBox
    Private Label27 As DataDynamics.ActiveReports.Label
    Private Label28 As DataDynamics.ActiveReports.Label
    Private Label29 As DataDynamics.ActiveReports.Label
    Private Line13 As DataDynamics.ActiveReports.Line
    Private IncidentTime12 As DataDynamics.ActiveReports.Label
    Private Label22 As DataDynamics.ActiveReports.Label
    Private IncidentTime27 As DataDynamics.ActiveReports.Label
    Private Line4 As DataDynamics.ActiveReports.Line
    Private Line5 As DataDynamics.ActiveReports.Line
    Private IncidentTime15 As DataDynamics.ActiveReports.Label
    Private IncidentTime13 As DataDynamics.ActiveReports.Label
    Private IncidentTime16 As DataDynamics.ActiveReports.Label
    Private IncidentTime14 As DataDynamics.ActiveReports.Label
    Private Line14 As DataDynamics.ActiveReports.Line
    Private Line15 As DataDynamics.ActiveReports.Line
    Private Line16 As DataDynamics.ActiveReports.Line
    Private Label30 As DataDynamics.ActiveReports.Label
    Private Label31 As DataDynamics.ActiveReports.Label
    Private Label32 As DataDynamics.ActiveReports.Label
    Private Line17 As DataDynamics.ActiveReports.Line
    Private Line18 As DataDynamics.ActiveReports.Line
    Private Label33 As DataDynamics.ActiveReports.Label
    Private Label34 As DataDynamics.ActiveReports.Label
    Private Label35 As DataDynamics.ActiveReports.Label
    Private Label36 As DataDynamics.ActiveReports.Label
    Private Line19 As DataDynamics.ActiveReports.Line
    Private Line20 As DataDynamics.ActiveReports.Line
    Private pk_PropertyOnHand1 As DataDynamics.ActiveReports.TextBox
    Private pk_PropertyOnHand2 As DataDynamics.ActiveReports.TextBox
    Private pk_PropertyOnHand3 As DataDynamics.ActiveReports.TextBox
	
    Public Sub InitializeReport()
        ' Controls are fetched by position within their section, so the indexes below must follow
        ' the control order saved in PropertyReleaseForm.rpx. Otherwise the casts throw or bind
        ' the wrong control.
        Me.LoadLayout(Me.GetType(), "JalveZo.PropertyReleaseForm.rpx")
        Me.PageHeader = CType(Me.Sections("PageHeader"),DataDynamics.ActiveReports.PageHeader)
        Me.Detail = CType(Me.Sections("Detail"),DataDynamics.ActiveReports.Detail)
        Me.PageFooter = CType(Me.Sections("PageFooter"),DataDynamics.ActiveReports.PageFooter)
        Me.sub_header = CType(Me.PageHeader.Controls(0),DataDynamics.ActiveReports.SubReport)
        Me.Label1 = CType(Me.Detail.Controls(0),DataDynamics.ActiveReports.Label)
        Me.Label25 = CType(Me.Detail.Controls(1),DataDynamics.ActiveReports.Label)
        Me.tbpk_PropertyOnHand = CType(Me.Detail.Controls(2),DataDynamics.ActiveReports.TextBox)
        Me.Label27 = CType(Me.Detail.Controls(3),DataDynamics.ActiveReports.Label)
        Me.Label28 = CType(Me.Detail.Controls(4),DataDynamics.ActiveReports.Label)
        Me.Label29 = CType(Me.Detail.Controls(5),DataDynamics.ActiveReports.Label)
        Me.Line13 = CType(Me.Detail.Controls(6),DataDynamics.ActiveReports.Line)
        Me.IncidentTime12 = CType(Me.Detail.Controls(7),DataDynamics.ActiveReports.Label)
        Me.Label22 = CType(Me.Detail.Controls(8),DataDynamics.ActiveReports.Label)
        Me.IncidentTime27 = CType(Me.Detail.Controls(9),DataDynamics.ActiveReports.Label)
        Me.Line4 = CType(Me.Detail.Controls(10),DataDynamics.ActiveReports.Line)
        Me.Line5 = CType(Me.Detail.Controls(11),DataDynamics.ActiveReports.Line)
        Me.IncidentTime15 = CType(Me.Detail.Controls(12),DataDynamics.ActiveReports.Label)
        Me.IncidentTime13 = CType(Me.Detail.Controls(13),DataDynamics.ActiveReports.Label)
        Me.IncidentTime16 = CType(Me.Detail.Controls(14),DataDynamics.ActiveReports.Label)
        Me.IncidentTime14 = CType(Me.Detail.Controls(15),DataDynamics.ActiveReports.Label)
        Me.Line14 = CType(Me.Detail.Controls(16),DataDynamics.ActiveReports.Line)
        Me.Line15 = CType(Me.Detail.Controls(17),DataDynamics.ActiveReports.Line)
        Me.Line16 = CType(Me.Detail.Controls(18),DataDynamics.ActiveReports.Line)
        Me.Label30 = CType(Me.Detail.Controls(19),DataDynamics.ActiveReports.Label)
        Me.Label31 = CType(Me.Detail.Controls(20),DataDynamics.ActiveReports.Label)
        Me.Label32 = CType(Me.Detail.Controls(21),DataDynamics.ActiveReports.Label)
        Me.Line17 = CType(Me.Detail.Controls(22),DataDynamics.ActiveReports.Line)
        Me.Line18 = CType(Me.Detail.Controls(23),DataDynamics.ActiveReports.Line)
        Me.Label33 = CType(Me.Detail.Controls(24),DataDynamics.ActiveReports.Label)
        Me.Label34 = CType(Me.Detail.Controls(25),DataDynamics.ActiveReports.Label)
        Me.Label35 = CType(Me.Detail.Controls(26),DataDynamics.ActiveReports.Label)
        Me.Label36 = CType(Me.Detail.Controls(27),DataDynamics.ActiveReports.Label)
        Me.Line19 = CType(Me.Detail.Controls(28),DataDynamics.ActiveReports.Line)
        Me.Line20 = CType(Me.Detail.Controls(29),DataDynamics.ActiveReports.Line)
        Me.pk_PropertyOnHand1 = CType(Me.Detail.Controls(30),DataDynamics.ActiveReports.TextBox)
        Me.pk_PropertyOnHand2 = CType(Me.Detail.Controls(31),DataDynamics.ActiveReports.TextBox)
        Me.pk_PropertyOnHand3 = CType(Me.Detail.Controls(32),DataDynamics.ActiveReports.TextBox)
    End Sub

#End Region

#Region "Properties"
    Private _pkpropertyonhand As Integer
    Private _fkuser As Integer
    Private _sessionid As String
    Private _connectionstring As String
    Private _username As String
    ''' <summary>
    ''' Defaults to True, so the letter shows the header unless the caller turns it off before the
    ''' report runs.
    ''' </summary>
    Private _isshowheader As Boolean = True

    Public Property ISSHOWHEADER() As Boolean
        Get
            Return _isshowheader
        End Get
        Set(ByVal Value As Boolean)
            _isshowheader = Value
        End Set
    End Property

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
    ''' Opens the query connection and, when the header is shown, is also handed to the Header
    ''' subreport.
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
    ''' Fires once before any record is read; the header choice, the query, the data binding and the
    ''' margins are all handled here.
    ''' </summary>
    Private Sub PropertyReleaseForm_DataInitialize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.DataInitialize
        '-- Header
        If Me.ISSHOWHEADER Then
            populateHeader()
        Else
            ' Hiding the subreport instead of calling populateHeader means no Header report is
            ' created or assigned.
            Me.sub_header.Visible = False
        End If

        '------------------------------------------------------------------
        Dim rptRow As DataRow
        Dim rptTable As New DataTable
        Dim rptConn As SqlClient.SqlConnection
        Dim rptCmd As SqlClient.SqlCommand
        Dim rptReader As SqlClient.SqlDataReader
        ' Only this first column is typed Int32, so whatever the procedure returns first must
        ' convert to an integer when it is assigned to a row.
        rptTable.Columns.Add(New DataColumn("pk_PropertyOnHand", Type.GetType("System.Int32")))
        rptTable.Columns.Add(New DataColumn("Description", Type.GetType("System.String")))
        rptTable.Columns.Add(New DataColumn("PropertyReleaseMethod", Type.GetType("System.String")))
        rptTable.Columns.Add(New DataColumn("Note", Type.GetType("System.String")))
        ' The connection is created here but opened only inside the Try, so the Finally can close
        ' it on any path.
        rptConn = New SqlClient.SqlConnection(CONNECTIONSTRING)
        rptCmd = New SqlClient.SqlCommand
        rptCmd.CommandType = CommandType.StoredProcedure
        rptCmd.CommandText = "r_PropertyOnHandReleaseForm"
        rptCmd.Connection = rptConn
        ' The order of these Add calls fixes the indexes used by the value assignments that
        ' follow.
        rptCmd.Parameters.Add(New SqlClient.SqlParameter("@fk_PropertyOnHand", SqlDbType.Int, 4))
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
            ' With CloseConnection, closing the reader also closes the connection.
            rptReader = rptCmd.ExecuteReader(CommandBehavior.CloseConnection)

            Do While rptReader.Read()
                rptRow = rptTable.NewRow()

                ' Columns 0 to 3 are copied by ordinal. The procedure's first four columns must
                ' line up with pk_PropertyOnHand, Description, PropertyReleaseMethod and Note, and
                ' any further columns it returns are ignored.
                rptRow(0) = rptReader.GetValue(0)
                rptRow(1) = rptReader.GetValue(1)
                rptRow(2) = rptReader.GetValue(2)
                rptRow(3) = rptReader.GetValue(3)

                rptTable.Rows.Add(rptRow)
            Loop

            rptReader.Close()
        Finally
            ' Covers the exception paths: the reader is still Nothing if Open or ExecuteReader
            ' threw, and the connection is closed directly if it is still open.
            If (Not (rptReader) Is Nothing AndAlso Not rptReader.IsClosed) Then
                rptReader.Close()
            End If
            If rptConn.State = ConnectionState.Open Then
                rptConn.Close()
            End If
        End Try
        ' Rows are marked unchanged and the table then becomes the data source, one Detail record
        ' per row; an empty result binds an empty table.
        rptTable.AcceptChanges()
        MyBase.DataSource = rptTable
        MyBase.DataMember = rptTable.TableName
        ' Set margins
        MyBase.PageSettings.Margins.Left = 0.5
        ' These are set after LoadLayout, so they replace any margins stored in the .rpx.
        MyBase.PageSettings.Margins.Right = 0.5
        MyBase.PageSettings.Margins.Top = 0.25
        MyBase.PageSettings.Margins.Bottom = 0.25


        populatefooter()
    End Sub
    Private Sub populatefooter()
    End Sub
    ''' <summary>
    ''' Creates a new Header report with this report's connection string and a fixed suffix, and
    ''' places it in the page-header subreport. It is called only when ISSHOWHEADER is True.
    ''' </summary>
    Private Sub populateHeader()
        Dim rpt As Header = New Header
        rpt.ReportType = Nothing
        rpt.ConnectionString = CONNECTIONSTRING
        rpt.Suffix = "Property Release Letter"

        ' Load values into SubReport
        sub_header.Report = rpt
    End Sub

End Class
