''' <summary>
''' Builds a landscape report of incident counts for each hour of the day, with a chart of the
''' hourly totals and a grouped list of individual records. The constructor loads the layout and
''' binds each section and control field by name or position; callers then set the public properties
''' before the report runs. On data initialization, one stored procedure call returns up to two
''' result sets. The first supplies the 24 hourly totals that become chart points, and the second
''' fills an in-memory table that becomes the report's data source, directly or through a sorted
''' view. GroupBy, the two grouping flags, the Activities and Locations filters and SortBy decide
''' which group sections show and how rows are ordered. ReportStart sets the orientation and chart
''' type and, for location grouping, reorders sections.
''' </summary>
Public Class FieldIncidentCountsByTimeofDayCombined
    Inherits DataDynamics.ActiveReports.ActiveReport
    ''' <summary>
    ''' Loads the layout at once, so every section and control field is set before any property
    ''' setter or event handler touches them.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeReport()
    End Sub
    ''' <summary>
    ''' Sections are declared WithEvents so the handlers below can attach to gh_Event.BeforePrint
    ''' and Detail.Format. They stay Nothing until InitializeReport assigns them from the loaded
    ''' layout.
    ''' </summary>
    Private WithEvents ReportHeader As DataDynamics.ActiveReports.ReportHeader = Nothing
    Private WithEvents PageHeader As DataDynamics.ActiveReports.PageHeader = Nothing
    Private WithEvents gh_Group As DataDynamics.ActiveReports.GroupHeader = Nothing
    Private WithEvents gh_Officer As DataDynamics.ActiveReports.GroupHeader = Nothing
    Private WithEvents gh_Event As DataDynamics.ActiveReports.GroupHeader = Nothing
    Private WithEvents gh_Location As DataDynamics.ActiveReports.GroupHeader = Nothing
    Private WithEvents Detail As DataDynamics.ActiveReports.Detail = Nothing
    Private WithEvents gf_Location As DataDynamics.ActiveReports.GroupFooter = Nothing
    Private WithEvents gf_Event As DataDynamics.ActiveReports.GroupFooter = Nothing
    Private WithEvents gf_Officer As DataDynamics.ActiveReports.GroupFooter = Nothing
    Private WithEvents gf_Group As DataDynamics.ActiveReports.GroupFooter = Nothing
    Private WithEvents PageFooter As DataDynamics.ActiveReports.PageFooter = Nothing
    Private WithEvents ReportFooter As DataDynamics.ActiveReports.ReportFooter = Nothing
    ''' <summary>
    ''' Control fields are filled by position within their section in InitializeReport, so each one
    ''' depends on the control order stored in the layout.
    ''' </summary>
    Private sub_Header As DataDynamics.ActiveReports.SubReport = Nothing
    Private ChartControl As DataDynamics.ActiveReports.ChartControl = Nothing
    Private lblReportName As DataDynamics.ActiveReports.Label = Nothing
    Private tb_GroupName As DataDynamics.ActiveReports.TextBox = Nothing
    Private tb_OfficerName As DataDynamics.ActiveReports.TextBox = Nothing
    Private lblCaseNumber As DataDynamics.ActiveReports.Label = Nothing
    Private Label As DataDynamics.ActiveReports.Label = Nothing
    Private Label2 As DataDynamics.ActiveReports.Label = Nothing
    Private Label3 As DataDynamics.ActiveReports.Label = Nothing
    Private Label5 As DataDynamics.ActiveReports.Label = Nothing
    Private Label6 As DataDynamics.ActiveReports.Label = Nothing
    Private Line4 As DataDynamics.ActiveReports.Line = Nothing
    Private Line2 As DataDynamics.ActiveReports.Line = Nothing
    Private Line7 As DataDynamics.ActiveReports.Line = Nothing
    Private TextBox2 As DataDynamics.ActiveReports.TextBox = Nothing
    Private Line8 As DataDynamics.ActiveReports.Line = Nothing
    Private Line9 As DataDynamics.ActiveReports.Line = Nothing
    Private Line10 As DataDynamics.ActiveReports.Line = Nothing
    Private Label1 As DataDynamics.ActiveReports.Label = Nothing
    Private Label7 As DataDynamics.ActiveReports.Label = Nothing
    Private Label8 As DataDynamics.ActiveReports.Label = Nothing
    Private Label9 As DataDynamics.ActiveReports.Label = Nothing
    Private Label10 As DataDynamics.ActiveReports.Label = Nothing
    Private Label11 As DataDynamics.ActiveReports.Label = Nothing
    Private TextBox3 As DataDynamics.ActiveReports.TextBox = Nothing
    Private tbDetailCaseNumber As DataDynamics.ActiveReports.TextBox = Nothing
    Private tbDetailDate As DataDynamics.ActiveReports.TextBox = Nothing
    Private tbActivityType As DataDynamics.ActiveReports.TextBox = Nothing
    Private tbDetailLocation As DataDynamics.ActiveReports.TextBox = Nothing
    Private TextBox As DataDynamics.ActiveReports.TextBox = Nothing
    Private tbOfficerName As DataDynamics.ActiveReports.TextBox = Nothing
    Private Line3 As DataDynamics.ActiveReports.Line = Nothing
    Private Line1 As DataDynamics.ActiveReports.Line = Nothing
    Private Line11 As DataDynamics.ActiveReports.Line = Nothing
    Private Line12 As DataDynamics.ActiveReports.Line = Nothing
    Private TextBox4 As DataDynamics.ActiveReports.TextBox = Nothing
    Private TextBox5 As DataDynamics.ActiveReports.TextBox = Nothing
    Private TextBox6 As DataDynamics.ActiveReports.TextBox = Nothing
    Private Line13 As DataDynamics.ActiveReports.Line = Nothing
    Private tbActivityTypeTotal As DataDynamics.ActiveReports.TextBox = Nothing
    Private tbTCActivities As DataDynamics.ActiveReports.TextBox = Nothing
    Private TextBox1 As DataDynamics.ActiveReports.TextBox = Nothing
    Private Line6 As DataDynamics.ActiveReports.Line = Nothing
    Private Line5 As DataDynamics.ActiveReports.Line = Nothing
    Private Line As DataDynamics.ActiveReports.Line = Nothing
    Private ActivityType1 As DataDynamics.ActiveReports.TextBox = Nothing
    Private ActivityType2 As DataDynamics.ActiveReports.TextBox = Nothing
    Private ActivityType3 As DataDynamics.ActiveReports.TextBox = Nothing
    Private ActivityType4 As DataDynamics.ActiveReports.TextBox = Nothing
    Private lblPage As DataDynamics.ActiveReports.Label = Nothing
    Private txtPageNumber As DataDynamics.ActiveReports.TextBox = Nothing
    Private Label4 As DataDynamics.ActiveReports.Label = Nothing
    Private txtPageCount As DataDynamics.ActiveReports.TextBox = Nothing
    Private tb_Footer As DataDynamics.ActiveReports.TextBox = Nothing
    Private tb_FooterCopyright As DataDynamics.ActiveReports.TextBox = Nothing
    Private ActivityType5 As DataDynamics.ActiveReports.TextBox = Nothing
    Private ActivityType6 As DataDynamics.ActiveReports.TextBox = Nothing
    Public Sub InitializeReport()
        ' The layout is read from an embedded resource located relative to this type. If the
        ' resource name does not match, loading fails and none of the section fields below get
        ' set.
        Me.LoadLayout(Me.GetType, "JalveZo.DailyEventCountsByTimeofDayCombined.rpx")
        ' Sections are looked up by name, so renaming a section in the layout breaks the matching
        ' line here. The CType fails if the named section is of a different kind.
        Me.ReportHeader = CType(Me.Sections("ReportHeader"), DataDynamics.ActiveReports.ReportHeader)
        Me.PageHeader = CType(Me.Sections("PageHeader"), DataDynamics.ActiveReports.PageHeader)
        Me.gh_Group = CType(Me.Sections("gh_Group"), DataDynamics.ActiveReports.GroupHeader)
        Me.gh_Officer = CType(Me.Sections("gh_Officer"), DataDynamics.ActiveReports.GroupHeader)
        Me.gh_Event = CType(Me.Sections("gh_Event"), DataDynamics.ActiveReports.GroupHeader)
        Me.gh_Location = CType(Me.Sections("gh_Location"), DataDynamics.ActiveReports.GroupHeader)
        Me.Detail = CType(Me.Sections("Detail"), DataDynamics.ActiveReports.Detail)
        Me.gf_Location = CType(Me.Sections("gf_Location"), DataDynamics.ActiveReports.GroupFooter)
        Me.gf_Event = CType(Me.Sections("gf_Event"), DataDynamics.ActiveReports.GroupFooter)
        Me.gf_Officer = CType(Me.Sections("gf_Officer"), DataDynamics.ActiveReports.GroupFooter)
        Me.gf_Group = CType(Me.Sections("gf_Group"), DataDynamics.ActiveReports.GroupFooter)
        Me.PageFooter = CType(Me.Sections("PageFooter"), DataDynamics.ActiveReports.PageFooter)
        Me.ReportFooter = CType(Me.Sections("ReportFooter"), DataDynamics.ActiveReports.ReportFooter)
        ' Controls are taken by index within each section. Reordering controls in the layout binds
        ' a field to a different control, or throws InvalidCastException when the types differ.
        ' For example, sub_Header must be the first control of the report header for
        ' populateHeader to attach its subreport.
        Me.sub_Header = CType(Me.ReportHeader.Controls(0), DataDynamics.ActiveReports.SubReport)
        Me.ChartControl = CType(Me.ReportHeader.Controls(1), DataDynamics.ActiveReports.ChartControl)
        Me.lblReportName = CType(Me.ReportHeader.Controls(2), DataDynamics.ActiveReports.Label)
        Me.tb_GroupName = CType(Me.gh_Group.Controls(0), DataDynamics.ActiveReports.TextBox)
        Me.tb_OfficerName = CType(Me.gh_Officer.Controls(0), DataDynamics.ActiveReports.TextBox)
        ' The event group header holds ten controls at indexes 0 through 9, and the location group
        ' header below holds ten more in the same pattern of labels, lines and one text box.
        Me.lblCaseNumber = CType(Me.gh_Event.Controls(0), DataDynamics.ActiveReports.Label)
        Me.Label = CType(Me.gh_Event.Controls(1), DataDynamics.ActiveReports.Label)
        Me.Label2 = CType(Me.gh_Event.Controls(2), DataDynamics.ActiveReports.Label)
        Me.Label3 = CType(Me.gh_Event.Controls(3), DataDynamics.ActiveReports.Label)
        Me.Label5 = CType(Me.gh_Event.Controls(4), DataDynamics.ActiveReports.Label)
        Me.Label6 = CType(Me.gh_Event.Controls(5), DataDynamics.ActiveReports.Label)
        Me.Line4 = CType(Me.gh_Event.Controls(6), DataDynamics.ActiveReports.Line)
        Me.Line2 = CType(Me.gh_Event.Controls(7), DataDynamics.ActiveReports.Line)
        Me.Line7 = CType(Me.gh_Event.Controls(8), DataDynamics.ActiveReports.Line)
        Me.TextBox2 = CType(Me.gh_Event.Controls(9), DataDynamics.ActiveReports.TextBox)
        Me.Line8 = CType(Me.gh_Location.Controls(0), DataDynamics.ActiveReports.Line)
        Me.Line9 = CType(Me.gh_Location.Controls(1), DataDynamics.ActiveReports.Line)
        Me.Line10 = CType(Me.gh_Location.Controls(2), DataDynamics.ActiveReports.Line)
        Me.Label1 = CType(Me.gh_Location.Controls(3), DataDynamics.ActiveReports.Label)
        Me.Label7 = CType(Me.gh_Location.Controls(4), DataDynamics.ActiveReports.Label)
        Me.Label8 = CType(Me.gh_Location.Controls(5), DataDynamics.ActiveReports.Label)
        Me.Label9 = CType(Me.gh_Location.Controls(6), DataDynamics.ActiveReports.Label)
        Me.Label10 = CType(Me.gh_Location.Controls(7), DataDynamics.ActiveReports.Label)
        Me.Label11 = CType(Me.gh_Location.Controls(8), DataDynamics.ActiveReports.Label)
        Me.TextBox3 = CType(Me.gh_Location.Controls(9), DataDynamics.ActiveReports.TextBox)
        ' In the detail section, the first six controls are text boxes and the last two are lines.
        ' Their bound data fields come from the layout, not from this code.
        Me.tbDetailCaseNumber = CType(Me.Detail.Controls(0), DataDynamics.ActiveReports.TextBox)
        Me.tbDetailDate = CType(Me.Detail.Controls(1), DataDynamics.ActiveReports.TextBox)
        Me.tbActivityType = CType(Me.Detail.Controls(2), DataDynamics.ActiveReports.TextBox)
        Me.tbDetailLocation = CType(Me.Detail.Controls(3), DataDynamics.ActiveReports.TextBox)
        Me.TextBox = CType(Me.Detail.Controls(4), DataDynamics.ActiveReports.TextBox)
        Me.tbOfficerName = CType(Me.Detail.Controls(5), DataDynamics.ActiveReports.TextBox)
        Me.Line3 = CType(Me.Detail.Controls(6), DataDynamics.ActiveReports.Line)
        Me.Line1 = CType(Me.Detail.Controls(7), DataDynamics.ActiveReports.Line)
        Me.Line11 = CType(Me.gf_Location.Controls(0), DataDynamics.ActiveReports.Line)
        Me.Line12 = CType(Me.gf_Location.Controls(1), DataDynamics.ActiveReports.Line)
        Me.TextBox4 = CType(Me.gf_Location.Controls(2), DataDynamics.ActiveReports.TextBox)
        Me.TextBox5 = CType(Me.gf_Location.Controls(3), DataDynamics.ActiveReports.TextBox)
        Me.TextBox6 = CType(Me.gf_Location.Controls(4), DataDynamics.ActiveReports.TextBox)
        Me.Line13 = CType(Me.gf_Location.Controls(5), DataDynamics.ActiveReports.Line)
        Me.tbActivityTypeTotal = CType(Me.gf_Event.Controls(0), DataDynamics.ActiveReports.TextBox)
        Me.tbTCActivities = CType(Me.gf_Event.Controls(1), DataDynamics.ActiveReports.TextBox)
        Me.TextBox1 = CType(Me.gf_Event.Controls(2), DataDynamics.ActiveReports.TextBox)
        Me.Line6 = CType(Me.gf_Event.Controls(3), DataDynamics.ActiveReports.Line)
        Me.Line5 = CType(Me.gf_Event.Controls(4), DataDynamics.ActiveReports.Line)
        Me.Line = CType(Me.gf_Event.Controls(5), DataDynamics.ActiveReports.Line)
        ' The officer and group footers each hold two text boxes, and the report footer holds two
        ' more. All six are only bound here; this class writes no values to them.
        Me.ActivityType1 = CType(Me.gf_Officer.Controls(0), DataDynamics.ActiveReports.TextBox)
        Me.ActivityType2 = CType(Me.gf_Officer.Controls(1), DataDynamics.ActiveReports.TextBox)
        Me.ActivityType3 = CType(Me.gf_Group.Controls(0), DataDynamics.ActiveReports.TextBox)
        Me.ActivityType4 = CType(Me.gf_Group.Controls(1), DataDynamics.ActiveReports.TextBox)
        ' Page footer controls. tb_Footer and tb_FooterCopyright get their text in populatefooter
        ' after all data has been loaded.
        Me.lblPage = CType(Me.PageFooter.Controls(0), DataDynamics.ActiveReports.Label)
        Me.txtPageNumber = CType(Me.PageFooter.Controls(1), DataDynamics.ActiveReports.TextBox)
        Me.Label4 = CType(Me.PageFooter.Controls(2), DataDynamics.ActiveReports.Label)
        Me.txtPageCount = CType(Me.PageFooter.Controls(3), DataDynamics.ActiveReports.TextBox)
        Me.tb_Footer = CType(Me.PageFooter.Controls(4), DataDynamics.ActiveReports.TextBox)
        Me.tb_FooterCopyright = CType(Me.PageFooter.Controls(5), DataDynamics.ActiveReports.TextBox)
        Me.ActivityType5 = CType(Me.ReportFooter.Controls(0), DataDynamics.ActiveReports.TextBox)
        Me.ActivityType6 = CType(Me.ReportFooter.Controls(1), DataDynamics.ActiveReports.TextBox)
    End Sub
#Region "Properties"
    ''' <summary>
    ''' Backing fields for the public properties. Each property reads and writes its field without
    ''' any check, so callers must set the values before the report runs.
    ''' </summary>
    Private _startdate, _enddate As Date
    Private _fkuser, _fkgroup, _usertoget As Integer
    Private _sessionid, _connectionstring As String
    Private _IncludeDetails As Boolean
    Private _ChartType As ReportChartType
    Private _reportname, _reportdescription As String
    Private _Activities, _Locations As String
    Private _ReturnData As String
    Private _GroupBy As String
    Private _SortBy As String
    ''' <summary>
    ''' One total for each hour from 0000 to 2300, set from the first result set and read when the
    ''' chart points are built. A total of zero makes that hour produce no chart point.
    ''' </summary>
    Private _total0000 As Double
    Private _total0100 As Double
    Private _total0200 As Double
    Private _total0300 As Double
    Private _total0400 As Double
    Private _total0500 As Double
    Private _total0600 As Double
    Private _total0700 As Double
    Private _total0800 As Double
    Private _total0900 As Double
    Private _total1000 As Double
    Private _total1100 As Double
    Private _total1200 As Double
    Private _total1300 As Double
    Private _total1400 As Double
    Private _total1500 As Double
    Private _total1600 As Double
    Private _total1700 As Double
    Private _total1800 As Double
    Private _total1900 As Double
    Private _total2000 As Double
    Private _total2100 As Double
    Private _total2200 As Double
    Private _total2300 As Double
    Private _username As String
    ''' <summary>
    ''' Both grouping switches default to False, which keeps the group and officer sections as the
    ''' layout defines them unless a caller turns them off.
    ''' </summary>
    Private _nogroupgrouping As Boolean = False
    Private _nousergrouping As Boolean = False
    Private _totalActivities As Integer
    Private _totalLocations As Integer
    ''' <summary>
    ''' _currentRecord is reset to zero whenever an event group header prints; _Record counts
    ''' FetchData calls.
    ''' </summary>
    Private _currentRecord As Integer = 0
    Private _Record As Integer = 0
    ''' <summary>
    ''' Drives the alternating detail background: True means the next formatted detail row is
    ''' painted white.
    ''' </summary>
    Private flag As Boolean = True
    ''' <summary>
    ''' Replaced with a new DataPoint for each hour that is charted, so no point object is shared
    ''' between two chart entries.
    ''' </summary>
    Private xPoints As New DataDynamics.ActiveReports.Chart.DataPoint

    ''' <summary>
    ''' When True, DataInitialize hides the group header and footer and the event sections, and
    ''' clears the group header's DataField so rows are no longer split by group.
    ''' </summary>
    Public Property NoGroupGrouping() As Boolean
        Get
            Return (_nogroupgrouping)
        End Get
        Set(ByVal value As Boolean)
            _nogroupgrouping = value
        End Set
    End Property

    ''' <summary>
    ''' When True, DataInitialize hides the officer sections and clears the officer header's
    ''' DataField. The location sections are hidden under activity grouping and shown otherwise.
    ''' </summary>
    Public Property NoUserGrouping() As Boolean
        Get
            Return (_nousergrouping)
        End Get
        Set(ByVal value As Boolean)
            _nousergrouping = value
        End Set
    End Property
    Public Property FK_USER() As Integer
        Get
            Return (_fkuser)
        End Get
        Set(ByVal Value As Integer)
            _fkuser = Value
        End Set
    End Property
    Public Property USERTOGET() As Integer
        Get
            Return (_usertoget)
        End Get
        Set(ByVal Value As Integer)
            _usertoget = Value
        End Set
    End Property
    Public Property FK_Group() As Integer
        Get
            Return (_fkgroup)
        End Get
        Set(ByVal Value As Integer)
            _fkgroup = Value
        End Set
    End Property
    ''' <summary>
    ''' Used for this report's own query and also handed to the header subreport in populateHeader.
    ''' </summary>
    Public Property CONNECTIONSTRING() As String
        Get
            Return (_connectionstring)
        End Get
        Set(ByVal Value As String)
            _connectionstring = Value
        End Set
    End Property
    Public Property SESSIONID() As String
        Get
            Return (_sessionid)
        End Get
        Set(ByVal Value As String)
            _sessionid = Value
        End Set
    End Property
    Public Property STARTDATE() As Date
        Get
            Return (_startdate)
        End Get
        Set(ByVal Value As Date)
            _startdate = Value
        End Set
    End Property
    Public Property ENDDATE() As Date
        Get
            Return (_enddate)
        End Get
        Set(ByVal Value As Date)
            _enddate = Value
        End Set
    End Property
    ''' <summary>
    ''' Shown in the page footer after the words "Report generated by".
    ''' </summary>
    Public Property UserName() As String
        Get
            Return (_username)
        End Get
        Set(ByVal Value As String)
            _username = Value
        End Set
    End Property
    Public Property IncludeDetails() As Boolean
        Get
            Return (_IncludeDetails)
        End Get
        Set(ByVal Value As Boolean)
            _IncludeDetails = Value
        End Set
    End Property
    ''' <summary>
    ''' ReportStart reads this to pick the chart series type. DataInitialize reads it to decide
    ''' whether points get an X value: pie points get only a legend text and a Y value.
    ''' </summary>
    Public Property ChartType() As ReportChartType
        Get
            Return (_ChartType)
        End Get
        Set(ByVal Value As ReportChartType)
            _ChartType = Value
        End Set
    End Property
    ''' <summary>
    ''' Shown alone in the report name label, or followed by " - " and ReportDescription when the
    ''' description is not empty.
    ''' </summary>
    Public Property ReportName() As String
        Get
            Return (_reportname)
        End Get
        Set(ByVal Value As String)
            _reportname = Value
        End Set
    End Property
    ''' <summary>
    ''' VB compares Nothing as equal to the empty string, so an unset description also produces the
    ''' name-only label.
    ''' </summary>
    Public Property ReportDescription() As String
        Get
            Return (_reportdescription)
        End Get
        Set(ByVal Value As String)
            _reportdescription = Value
        End Set
    End Property
    Public Property Activities() As String
        Get
            Return (_Activities)
        End Get
        Set(ByVal Value As String)
            _Activities = Value
        End Set
    End Property
    Public Property Locations() As String
        Get
            Return (_Locations)
        End Get
        Set(ByVal Value As String)
            _Locations = Value
        End Set
    End Property
    ''' <summary>
    ''' The FetchData handler sets this to 1 on every fetch after the first; nothing else in this
    ''' class reads it.
    ''' </summary>
    Public Property ReturnData() As String
        Get
            Return (_ReturnData)
        End Get
        Set(ByVal Value As String)
            _ReturnData = Value
        End Set
    End Property
    ''' <summary>
    ''' "Activities" selects the activity-grouped layout in DataInitialize. "Locations" also moves
    ''' the location sections in ReportStart. Any other value, including Nothing, takes the
    ''' location-style branch of DataInitialize.
    ''' </summary>
    Public Property GroupBy() As String
        Get
            Return (_GroupBy)
        End Get
        Set(ByVal Value As String)
            _GroupBy = Value
        End Set
    End Property
    ''' <summary>
    ''' "Date", "CaseNumber" and "Officer" each choose a sort order for whichever view
    ''' DataInitialize builds. Any other value leaves the view unsorted, so rows keep the order the
    ''' procedure returned them in.
    ''' </summary>
    Public Property SortBy() As String
        Get
            Return (_SortBy)
        End Get
        Set(ByVal Value As String)
            _SortBy = Value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Runs the stored procedure and turns its result sets into chart points and report rows, then
    ''' chooses the visible sections and the data source. The header subreport is attached first, so
    ''' it is already in place before the query runs.
    ''' </summary>
    Private Sub Report_DataInitialize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.DataInitialize
        populateHeader()
        Dim dr As DataRow
        Dim SQLReader As SqlClient.SqlDataReader
        Dim reporttable As New DataTable
        ' Eleven columns whose positions 0 through 10 match the dr(n) assignments for the second
        ' result set. Inserting a column here shifts every later index.
        reporttable.Columns.Add(New Data.DataColumn("ActivityType", GetType(String)))
        reporttable.Columns.Add(New Data.DataColumn("GroupName", GetType(String)))
        reporttable.Columns.Add(New Data.DataColumn("OfficerName", GetType(String)))
        reporttable.Columns.Add(New Data.DataColumn("Location", GetType(String)))
        reporttable.Columns.Add(New Data.DataColumn("EventStart", GetType(Date)))
        reporttable.Columns.Add(New Data.DataColumn("EventEnd", GetType(Date)))
        reporttable.Columns.Add(New Data.DataColumn("IncidentDate", GetType(Date)))
        reporttable.Columns.Add(New Data.DataColumn("IncidentTime", GetType(String)))
        reporttable.Columns.Add(New Data.DataColumn("CaseNumber", GetType(String)))
        reporttable.Columns.Add(New Data.DataColumn("DayName", GetType(String)))
        reporttable.Columns.Add(New Data.DataColumn("DayNumber", GetType(String)))
        ' The connection is closed in the Finally block if the reader has not already closed it.
        Dim myconnection As New SqlClient.SqlConnection(CONNECTIONSTRING)
        Dim mycommand As New SqlClient.SqlCommand
        mycommand.CommandType = CommandType.StoredProcedure
        mycommand.CommandText = "r_FieldIncidentCountsbytimeofdaycombined"
        mycommand.Connection = myconnection
        ' Parameters are added in a fixed order and then filled by index, so the Item(n) numbers
        ' below must follow this order: item 0 is @fk_UserToGet and item 8 is @Locations.
        mycommand.Parameters.Add(New SqlClient.SqlParameter("@fk_UserToGet", SqlDbType.Int, 4))
        mycommand.Parameters.Add(New SqlClient.SqlParameter("@StartDate", SqlDbType.DateTime, 8))
        mycommand.Parameters.Add(New SqlClient.SqlParameter("@EndDate", SqlDbType.DateTime, 8))
        mycommand.Parameters.Add(New SqlClient.SqlParameter("@fk_User", SqlDbType.Int, 4))
        mycommand.Parameters.Add(New SqlClient.SqlParameter("@SessionID", SqlDbType.VarChar, 36))
        mycommand.Parameters.Add(New SqlClient.SqlParameter("@fk_Group", SqlDbType.Int, 4))
        mycommand.Parameters.Add(New SqlClient.SqlParameter("@showDetails", SqlDbType.Bit, 1))
        ' The VarChar sizes cap what is sent: a longer Activities string is cut to 8000 characters
        ' and a longer Locations string to 255.
        mycommand.Parameters.Add(New SqlClient.SqlParameter("@Activities", SqlDbType.VarChar, 8000))
        mycommand.Parameters.Add(New SqlClient.SqlParameter("@Locations", SqlDbType.VarChar, 255))
        With mycommand.Parameters
            .Item(0).Value = USERTOGET
            .Item(1).Value = STARTDATE
            .Item(2).Value = ENDDATE
            .Item(3).Value = FK_USER
            ' An unset SessionID, Activities or Locations is Nothing. ADO.NET treats a parameter
            ' with a null Value as not supplied, so the procedure then uses its default or fails.
            .Item(4).Value = SESSIONID
            .Item(5).Value = FK_Group
            ' The Boolean goes to the bit parameter as 1 for True and 0 for False.
            .Item(6).Value = _IncludeDetails
            .Item(7).Value = Activities
            .Item(8).Value = Locations
        End With
        ' Set to Nothing first, so the Finally block can tell whether ExecuteReader ever returned
        ' a reader.
        SQLReader = Nothing
        Try
            myconnection.Open()
            ' CloseConnection ties the connection to the reader, so closing the reader also closes
            ' the connection.
            SQLReader = mycommand.ExecuteReader(CommandBehavior.CloseConnection)
            ' The first result set is expected to hold 24 hourly count columns in order, 0000
            ' through 2300. Each row read overwrites all 24 totals, so after the loop they hold
            ' the counts of the last row. With no rows, they keep their earlier values, which are
            ' zero on a fresh report.
            While SQLReader.Read()
                Dim reporttable0000 As New DataTable
                reporttable0000.Columns.Add("0000", GetType(Integer))
                reporttable0000.Columns.Add("0100", GetType(Integer))
                reporttable0000.Columns.Add("0200", GetType(Integer))
                reporttable0000.Columns.Add("0300", GetType(Integer))
                reporttable0000.Columns.Add("0400", GetType(Integer))
                reporttable0000.Columns.Add("0500", GetType(Integer))
                reporttable0000.Columns.Add("0600", GetType(Integer))
                reporttable0000.Columns.Add("0700", GetType(Integer))
                reporttable0000.Columns.Add("0800", GetType(Integer))
                reporttable0000.Columns.Add("0900", GetType(Integer))
                reporttable0000.Columns.Add("1000", GetType(Integer))
                reporttable0000.Columns.Add("1100", GetType(Integer))
                reporttable0000.Columns.Add("1200", GetType(Integer))
                reporttable0000.Columns.Add("1300", GetType(Integer))
                reporttable0000.Columns.Add("1400", GetType(Integer))
                reporttable0000.Columns.Add("1500", GetType(Integer))
                reporttable0000.Columns.Add("1600", GetType(Integer))
                reporttable0000.Columns.Add("1700", GetType(Integer))
                reporttable0000.Columns.Add("1800", GetType(Integer))
                reporttable0000.Columns.Add("1900", GetType(Integer))
                reporttable0000.Columns.Add("2000", GetType(Integer))
                reporttable0000.Columns.Add("2100", GetType(Integer))
                reporttable0000.Columns.Add("2200", GetType(Integer))
                reporttable0000.Columns.Add("2300", GetType(Integer))

                ' Raw reader values go into Integer columns. A DBNull value is accepted here
                ' because new DataColumns allow nulls by default.
                dr = reporttable0000.NewRow
                dr("0000") = SQLReader.Item(0)
                dr("0100") = SQLReader.Item(1)
                dr("0200") = SQLReader.Item(2)
                dr("0300") = SQLReader.Item(3)
                dr("0400") = SQLReader.Item(4)
                dr("0500") = SQLReader.Item(5)
                dr("0600") = SQLReader.Item(6)
                dr("0700") = SQLReader.Item(7)
                dr("0800") = SQLReader.Item(8)
                dr("0900") = SQLReader.Item(9)
                dr("1000") = SQLReader.Item(10)
                dr("1100") = SQLReader.Item(11)
                dr("1200") = SQLReader.Item(12)
                dr("1300") = SQLReader.Item(13)
                dr("1400") = SQLReader.Item(14)
                dr("1500") = SQLReader.Item(15)
                dr("1600") = SQLReader.Item(16)
                dr("1700") = SQLReader.Item(17)
                dr("1800") = SQLReader.Item(18)
                dr("1900") = SQLReader.Item(19)
                dr("2000") = SQLReader.Item(20)
                dr("2100") = SQLReader.Item(21)
                dr("2200") = SQLReader.Item(22)
                dr("2300") = SQLReader.Item(23)

                reporttable0000.Rows.Add(dr)
                ' DirectCast needs the boxed value to be exactly an Integer. A DBNull or any other
                ' numeric type in these columns throws InvalidCastException, and the Finally block
                ' then closes the reader and connection. Each Integer is widened into its Double
                ' field.
                _total0000 = DirectCast(SQLReader.Item(0), Integer)
                _total0100 = DirectCast(SQLReader.Item(1), Integer)
                _total0200 = DirectCast(SQLReader.Item(2), Integer)
                _total0300 = DirectCast(SQLReader.Item(3), Integer)
                _total0400 = DirectCast(SQLReader.Item(4), Integer)
                _total0500 = DirectCast(SQLReader.Item(5), Integer)
                _total0600 = DirectCast(SQLReader.Item(6), Integer)
                _total0700 = DirectCast(SQLReader.Item(7), Integer)
                _total0800 = DirectCast(SQLReader.Item(8), Integer)
                _total0900 = DirectCast(SQLReader.Item(9), Integer)
                _total1000 = DirectCast(SQLReader.Item(10), Integer)
                _total1100 = DirectCast(SQLReader.Item(11), Integer)
                _total1200 = DirectCast(SQLReader.Item(12), Integer)
                _total1300 = DirectCast(SQLReader.Item(13), Integer)
                _total1400 = DirectCast(SQLReader.Item(14), Integer)
                _total1500 = DirectCast(SQLReader.Item(15), Integer)
                _total1600 = DirectCast(SQLReader.Item(16), Integer)
                _total1700 = DirectCast(SQLReader.Item(17), Integer)
                _total1800 = DirectCast(SQLReader.Item(18), Integer)
                _total1900 = DirectCast(SQLReader.Item(19), Integer)
                _total2000 = DirectCast(SQLReader.Item(20), Integer)
                _total2100 = DirectCast(SQLReader.Item(21), Integer)
                _total2200 = DirectCast(SQLReader.Item(22), Integer)
                _total2300 = DirectCast(SQLReader.Item(23), Integer)
            End While

            'Set the report name Textbox - include Description if not null
            If ReportDescription <> "" Then
                Me.lblReportName.Text = Me.ReportName & " - " & Me.ReportDescription
            Else
                Me.lblReportName.Text = Me.ReportName
            End If
            'build the points
            Dim ctr As Integer = 0
            ' Hours with a zero total are skipped and get no slice, bar or line point. Each hour
            ' has its own fixed color, so an hour keeps the same color from one run to the next.
            If _total0000 <> 0.0 Then
                xPoints = New DataDynamics.ActiveReports.Chart.DataPoint
                ' Points are appended to the chart's first series and then addressed by ctr. That
                ' index is correct because every Add is paired with exactly one ctr += 1 at the
                ' end of the block.
                Me.ChartControl.Series(0).Points.Add(xPoints)
                Me.ChartControl.Series(0).Points(ctr).LegendText = "0000"
                Me.ChartControl.Series(0).Points(ctr).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(System.Drawing.Color.FromArgb(255, 0, 0))
                ' Pie points get no X value. For the other chart types, the hour label becomes the
                ' category on the axis.
                If ChartType <> ReportChartType.pie Then
                    Me.ChartControl.Series(0).Points(ctr).XValue = "0000"
                End If
                ' YValues(0) carries the count: the height at that hour for a bar or line, or the
                ' slice size relative to the other charted hours for a pie.
                Me.ChartControl.Series(0).Points(ctr).YValues(0) = _total0000
                ctr += 1
            End If
            ' Same pattern as the 0000 block. Only the legend text, the X value and the color
            ' differ, and the order of the color and legend assignments does not affect the point.
            If _total0100 <> 0.0 Then
                xPoints = New DataDynamics.ActiveReports.Chart.DataPoint
                Me.ChartControl.Series(0).Points.Add(xPoints)
                Me.ChartControl.Series(0).Points(ctr).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(System.Drawing.Color.FromArgb(128, 64, 4))
                Me.ChartControl.Series(0).Points(ctr).LegendText = "0100"
                If ChartType <> ReportChartType.pie Then
                    Me.ChartControl.Series(0).Points(ctr).XValue = "0100"
                End If
                Me.ChartControl.Series(0).Points(ctr).YValues(0) = _total0100
                ctr += 1
            End If
            If _total0200 <> 0.0 Then
                xPoints = New DataDynamics.ActiveReports.Chart.DataPoint
                Me.ChartControl.Series(0).Points.Add(xPoints)
                Me.ChartControl.Series(0).Points(ctr).LegendText = "0200"
                Me.ChartControl.Series(0).Points(ctr).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(System.Drawing.Color.FromArgb(128, 0, 0))
                If ChartType <> ReportChartType.pie Then
                    Me.ChartControl.Series(0).Points(ctr).XValue = "0200"
                End If
                Me.ChartControl.Series(0).Points(ctr).YValues(0) = _total0200
                ctr += 1
            End If
            If _total0300 <> 0.0 Then
                xPoints = New DataDynamics.ActiveReports.Chart.DataPoint
                Me.ChartControl.Series(0).Points.Add(xPoints)
                Me.ChartControl.Series(0).Points(ctr).LegendText = "0300"
                Me.ChartControl.Series(0).Points(ctr).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(System.Drawing.Color.FromArgb(255, 255, 128))
                If ChartType <> ReportChartType.pie Then
                    Me.ChartControl.Series(0).Points(ctr).XValue = "0300"
                End If
                Me.ChartControl.Series(0).Points(ctr).YValues(0) = _total0300
                ctr += 1
            End If
            If _total0400 <> 0.0 Then
                xPoints = New DataDynamics.ActiveReports.Chart.DataPoint
                Me.ChartControl.Series(0).Points.Add(xPoints)
                Me.ChartControl.Series(0).Points(ctr).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(System.Drawing.Color.FromArgb(255, 128, 64))
                Me.ChartControl.Series(0).Points(ctr).LegendText = "0400"
                If ChartType <> ReportChartType.pie Then
                    Me.ChartControl.Series(0).Points(ctr).XValue = "0400"
                End If
                Me.ChartControl.Series(0).Points(ctr).YValues(0) = _total0400
                ctr += 1
            End If
            If _total0500 <> 0.0 Then
                xPoints = New DataDynamics.ActiveReports.Chart.DataPoint
                Me.ChartControl.Series(0).Points.Add(xPoints)
                Me.ChartControl.Series(0).Points(ctr).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(System.Drawing.Color.FromArgb(255, 128, 0))
                Me.ChartControl.Series(0).Points(ctr).LegendText = "0500"
                If ChartType <> ReportChartType.pie Then
                    Me.ChartControl.Series(0).Points(ctr).XValue = "0500"
                End If
                Me.ChartControl.Series(0).Points(ctr).YValues(0) = _total0500
                ctr += 1
            End If
            If _total0600 <> 0.0 Then
                xPoints = New DataDynamics.ActiveReports.Chart.DataPoint
                Me.ChartControl.Series(0).Points.Add(xPoints)
                Me.ChartControl.Series(0).Points(ctr).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(System.Drawing.Color.FromArgb(128, 64, 0))
                Me.ChartControl.Series(0).Points(ctr).LegendText = "0600"
                If ChartType <> ReportChartType.pie Then
                    Me.ChartControl.Series(0).Points(ctr).XValue = "0600"
                End If
                Me.ChartControl.Series(0).Points(ctr).YValues(0) = _total0600
                ctr += 1
            End If
            If _total0700 <> 0.0 Then
                xPoints = New DataDynamics.ActiveReports.Chart.DataPoint
                Me.ChartControl.Series(0).Points.Add(xPoints)
                Me.ChartControl.Series(0).Points(ctr).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(System.Drawing.Color.FromArgb(128, 128, 0))
                Me.ChartControl.Series(0).Points(ctr).LegendText = "0700"
                If ChartType <> ReportChartType.pie Then
                    Me.ChartControl.Series(0).Points(ctr).XValue = "0700"
                End If
                Me.ChartControl.Series(0).Points(ctr).YValues(0) = _total0700
                ctr += 1
            End If
            If _total0800 <> 0.0 Then
                xPoints = New DataDynamics.ActiveReports.Chart.DataPoint
                Me.ChartControl.Series(0).Points.Add(xPoints)
                Me.ChartControl.Series(0).Points(ctr).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(System.Drawing.Color.FromArgb(0, 255, 128))
                Me.ChartControl.Series(0).Points(ctr).LegendText = "0800"
                If ChartType <> ReportChartType.pie Then
                    Me.ChartControl.Series(0).Points(ctr).XValue = "0800"
                End If
                Me.ChartControl.Series(0).Points(ctr).YValues(0) = _total0800
                ctr += 1
            End If
            If _total0900 <> 0.0 Then
                xPoints = New DataDynamics.ActiveReports.Chart.DataPoint
                Me.ChartControl.Series(0).Points.Add(xPoints)
                Me.ChartControl.Series(0).Points(ctr).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(System.Drawing.Color.FromArgb(0, 255, 64))
                Me.ChartControl.Series(0).Points(ctr).LegendText = "0900"
                If ChartType <> ReportChartType.pie Then
                    Me.ChartControl.Series(0).Points(ctr).XValue = "0900"
                End If
                Me.ChartControl.Series(0).Points(ctr).YValues(0) = _total0900
                ctr += 1
            End If
            ' From 1000 onward the blocks continue unchanged apart from label and color. A new
            ' hour block must add, color, label and set the value of one point and then advance
            ' ctr.
            If _total1000 <> 0.0 Then
                xPoints = New DataDynamics.ActiveReports.Chart.DataPoint
                Me.ChartControl.Series(0).Points.Add(xPoints)
                Me.ChartControl.Series(0).Points(ctr).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(System.Drawing.Color.FromArgb(0, 128, 128))
                Me.ChartControl.Series(0).Points(ctr).LegendText = "1000"
                If ChartType <> ReportChartType.pie Then
                    Me.ChartControl.Series(0).Points(ctr).XValue = "1000"
                End If
                Me.ChartControl.Series(0).Points(ctr).YValues(0) = _total1000
                ctr += 1
            End If
            If _total1100 <> 0.0 Then
                xPoints = New DataDynamics.ActiveReports.Chart.DataPoint
                Me.ChartControl.Series(0).Points.Add(xPoints)
                Me.ChartControl.Series(0).Points(ctr).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(System.Drawing.Color.FromArgb(0, 128, 64))
                Me.ChartControl.Series(0).Points(ctr).LegendText = "1100"
                If ChartType <> ReportChartType.pie Then
                    Me.ChartControl.Series(0).Points(ctr).XValue = "1100"
                End If
                Me.ChartControl.Series(0).Points(ctr).YValues(0) = _total1100
                ctr += 1
            End If
            If _total1200 <> 0.0 Then
                xPoints = New DataDynamics.ActiveReports.Chart.DataPoint
                Me.ChartControl.Series(0).Points.Add(xPoints)
                Me.ChartControl.Series(0).Points(ctr).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(System.Drawing.Color.FromArgb(0, 64, 64))
                Me.ChartControl.Series(0).Points(ctr).LegendText = "1200"
                If ChartType <> ReportChartType.pie Then
                    Me.ChartControl.Series(0).Points(ctr).XValue = "1200"
                End If
                Me.ChartControl.Series(0).Points(ctr).YValues(0) = _total1200
                ctr += 1
            End If
            If _total1300 <> 0.0 Then
                xPoints = New DataDynamics.ActiveReports.Chart.DataPoint
                Me.ChartControl.Series(0).Points.Add(xPoints)
                Me.ChartControl.Series(0).Points(ctr).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(System.Drawing.Color.FromArgb(128, 128, 128))
                Me.ChartControl.Series(0).Points(ctr).LegendText = "1300"
                If ChartType <> ReportChartType.pie Then
                    Me.ChartControl.Series(0).Points(ctr).XValue = "1300"
                End If
                Me.ChartControl.Series(0).Points(ctr).YValues(0) = _total1300
                ctr += 1
            End If
            If _total1400 <> 0.0 Then
                xPoints = New DataDynamics.ActiveReports.Chart.DataPoint
                Me.ChartControl.Series(0).Points.Add(xPoints)
                Me.ChartControl.Series(0).Points(ctr).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(System.Drawing.Color.FromArgb(192, 192, 192))
                Me.ChartControl.Series(0).Points(ctr).LegendText = "1400"
                If ChartType <> ReportChartType.pie Then
                    Me.ChartControl.Series(0).Points(ctr).XValue = "1400"
                End If
                Me.ChartControl.Series(0).Points(ctr).YValues(0) = _total1400
                ctr += 1
            End If
            If _total1500 <> 0.0 Then
                xPoints = New DataDynamics.ActiveReports.Chart.DataPoint
                Me.ChartControl.Series(0).Points.Add(xPoints)
                Me.ChartControl.Series(0).Points(ctr).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(System.Drawing.Color.FromArgb(0, 128, 255))
                Me.ChartControl.Series(0).Points(ctr).LegendText = "1500"
                If ChartType <> ReportChartType.pie Then
                    Me.ChartControl.Series(0).Points(ctr).XValue = "1500"
                End If
                Me.ChartControl.Series(0).Points(ctr).YValues(0) = _total1500
                ctr += 1
            End If
            If _total1600 <> 0.0 Then
                xPoints = New DataDynamics.ActiveReports.Chart.DataPoint
                Me.ChartControl.Series(0).Points.Add(xPoints)
                Me.ChartControl.Series(0).Points(ctr).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(System.Drawing.Color.FromArgb(0, 128, 192))
                Me.ChartControl.Series(0).Points(ctr).LegendText = "1600"
                If ChartType <> ReportChartType.pie Then
                    Me.ChartControl.Series(0).Points(ctr).XValue = "1600"
                End If
                Me.ChartControl.Series(0).Points(ctr).YValues(0) = _total1600
                ctr += 1
            End If
            If _total1700 <> 0.0 Then
                xPoints = New DataDynamics.ActiveReports.Chart.DataPoint
                Me.ChartControl.Series(0).Points.Add(xPoints)
                Me.ChartControl.Series(0).Points(ctr).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(System.Drawing.Color.FromArgb(128, 128, 255))
                Me.ChartControl.Series(0).Points(ctr).LegendText = "1700"
                If ChartType <> ReportChartType.pie Then
                    Me.ChartControl.Series(0).Points(ctr).XValue = "1700"
                End If
                Me.ChartControl.Series(0).Points(ctr).YValues(0) = _total1700
                ctr += 1
            End If
            If _total1800 <> 0.0 Then
                xPoints = New DataDynamics.ActiveReports.Chart.DataPoint
                Me.ChartControl.Series(0).Points.Add(xPoints)
                Me.ChartControl.Series(0).Points(ctr).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(System.Drawing.Color.FromArgb(0, 0, 160))
                Me.ChartControl.Series(0).Points(ctr).LegendText = "1800"
                If ChartType <> ReportChartType.pie Then
                    Me.ChartControl.Series(0).Points(ctr).XValue = "1800"
                End If
                Me.ChartControl.Series(0).Points(ctr).YValues(0) = _total1800
                ctr += 1
            End If
            If _total1900 <> 0.0 Then
                xPoints = New DataDynamics.ActiveReports.Chart.DataPoint
                Me.ChartControl.Series(0).Points.Add(xPoints)
                Me.ChartControl.Series(0).Points(ctr).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(System.Drawing.Color.FromArgb(255, 128, 192))
                Me.ChartControl.Series(0).Points(ctr).LegendText = "1900"
                If ChartType <> ReportChartType.pie Then
                    Me.ChartControl.Series(0).Points(ctr).XValue = "1900"
                End If
                Me.ChartControl.Series(0).Points(ctr).YValues(0) = _total1900
                ctr += 1
            End If
            If _total2000 <> 0.0 Then
                xPoints = New DataDynamics.ActiveReports.Chart.DataPoint
                Me.ChartControl.Series(0).Points.Add(xPoints)
                Me.ChartControl.Series(0).Points(ctr).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(System.Drawing.Color.FromArgb(128, 128, 192))
                Me.ChartControl.Series(0).Points(ctr).LegendText = "2000"
                If ChartType <> ReportChartType.pie Then
                    Me.ChartControl.Series(0).Points(ctr).XValue = "2000"
                End If
                Me.ChartControl.Series(0).Points(ctr).YValues(0) = _total2000
                ctr += 1
            End If
            If _total2100 <> 0.0 Then
                xPoints = New DataDynamics.ActiveReports.Chart.DataPoint
                Me.ChartControl.Series(0).Points.Add(xPoints)
                Me.ChartControl.Series(0).Points(ctr).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(System.Drawing.Color.FromArgb(128, 0, 64))
                Me.ChartControl.Series(0).Points(ctr).LegendText = "2100"
                If ChartType <> ReportChartType.pie Then
                    Me.ChartControl.Series(0).Points(ctr).XValue = "2100"
                End If
                Me.ChartControl.Series(0).Points(ctr).YValues(0) = _total2100
                ctr += 1
            End If
            If _total2200 <> 0.0 Then
                xPoints = New DataDynamics.ActiveReports.Chart.DataPoint
                Me.ChartControl.Series(0).Points.Add(xPoints)
                Me.ChartControl.Series(0).Points(ctr).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(System.Drawing.Color.FromArgb(128, 0, 128))
                Me.ChartControl.Series(0).Points(ctr).LegendText = "2200"
                If ChartType <> ReportChartType.pie Then
                    Me.ChartControl.Series(0).Points(ctr).XValue = "2200"
                End If
                Me.ChartControl.Series(0).Points(ctr).YValues(0) = _total2200
                ctr += 1
            End If
            ' The last hour block. After it, ctr equals the number of non-zero hours, which is
            ' zero when every total is zero, leaving the series with no points.
            If _total2300 <> 0.0 Then
                xPoints = New DataDynamics.ActiveReports.Chart.DataPoint
                Me.ChartControl.Series(0).Points.Add(xPoints)
                Me.ChartControl.Series(0).Points(ctr).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(System.Drawing.Color.FromArgb(0, 0, 0))
                Me.ChartControl.Series(0).Points(ctr).LegendText = "2300"
                If ChartType <> ReportChartType.pie Then
                    Me.ChartControl.Series(0).Points(ctr).XValue = "2300"
                End If
                Me.ChartControl.Series(0).Points(ctr).YValues(0) = _total2300
                ctr += 1
            End If

            ' NextResult moves to the second result set. If the procedure returns only one result
            ' set, the table stays empty and the report has no detail rows.
            If SQLReader.NextResult = True Then
                While SQLReader.Read()
                    ' Columns are copied by position: reader columns 0 through 8 go to
                    ' ActivityType through CaseNumber, and column 7 is turned into a time string
                    ' on the way.
                    dr = reporttable.NewRow
                    dr(0) = SQLReader.Item(0)
                    dr(1) = SQLReader.Item(1)
                    dr(2) = SQLReader.Item(2)
                    dr(3) = SQLReader.Item(3)
                    ' EventStart, EventEnd and IncidentDate are Date columns, so reader columns 4
                    ' to 6 must hold dates or DBNull. A value that cannot convert to Date throws
                    ' when assigned.
                    dr(4) = SQLReader.Item(4)
                    dr(5) = SQLReader.Item(5)
                    dr(6) = SQLReader.Item(6)
                    ' If column 7 holds a DateTime, {0:t} formats it with the current culture's
                    ' short time pattern. For example, 14:05 becomes 2:05 PM under en-US.
                    dr(7) = String.Format("{0:t}", SQLReader.Item(7))
                    dr(8) = SQLReader.Item(8)
                    ' Column 9 carries a day number from 1 to 7, with 1 mapped to Sunday. Matching
                    ' against string literals relies on VB's late-bound comparison of the Object
                    ' value. Any other value leaves DayName as DBNull.
                    Select Case SQLReader.Item(9)
                        Case "1"
                            dr(9) = "Sunday"
                        Case "2"
                            dr(9) = "Monday"
                        Case "3"
                            dr(9) = "Tuesday"
                        Case "4"
                            dr(9) = "Wednesday"
                        Case "5"
                            dr(9) = "Thursday"
                        Case "6"
                            dr(9) = "Friday"
                        Case "7"
                            dr(9) = "Saturday"
                    End Select
                    ' DayNumber keeps the procedure's raw day value, converted to the String
                    ' column type, even when DayName was left unset.
                    dr(10) = SQLReader.Item(9)
                    ' A row is added only after all its columns are set, so a conversion failure
                    ' on any column stops the load before that row enters the table.
                    reporttable.Rows.Add(dr)
                End While
            End If
            ' Because of CloseConnection, closing here also closes the connection, so the checks
            ' in Finally find nothing left open on the normal path.
            SQLReader.Close()

        Finally
            ' On an exception, the reader is closed here. The checks cover ExecuteReader throwing
            ' before any reader existed, and avoid closing a reader twice.
            If Not SQLReader Is Nothing Then
                If Not SQLReader.IsClosed Then
                    SQLReader.Close()
                End If
            End If
            ' This matters when Open succeeded but ExecuteReader failed, because then no reader
            ' owns the connection.
            If myconnection.State = ConnectionState.Open Then
                myconnection.Close()
            End If
        End Try
        ' AcceptChanges marks the added rows as unchanged. The views built below show them either
        ' way, since a DataView's default state filter includes both added and unchanged rows.
        reporttable.AcceptChanges()
        ' GroupBy "Activities" leads here, and any other value takes the Else branch. Within each
        ' branch, the no-group block, the no-user block and the filter block run in that order,
        ' and each assigns DataSource, so the last one to run decides the rows. For example, with
        ' both flags set and Activities non-empty, rows follow the filter block's sort, while
        ' sections hidden by the earlier blocks stay hidden unless the filter block shows them
        ' again.
        If _GroupBy = "Activities" Then
            ' The filter block sits inside this check, so a non-empty Activities or Locations
            ' changes the layout only when at least one grouping flag is set.
            If _nogroupgrouping = True OrElse _nousergrouping = True Then
                If _nogroupgrouping Then
                    ' Hiding the group sections alone would still split rows by group; clearing
                    ' the header's DataField as well removes the group break.
                    Me.gh_Group.Visible = False
                    Me.gh_Group.DataField = String.Empty
                    Me.gf_Group.Visible = False
                    Me.gf_Event.Visible = False
                    Me.gh_Event.Visible = False

                    ' Without a group level, no group field has to lead the sort, so the chosen
                    ' key comes first: date, case number or officer.
                    Dim myview As New DataView(reporttable)
                    If SortBy = "Date" Then
                        myview.Sort = "EventStart, OfficerName, ActivityType ASC"
                    ElseIf SortBy = "CaseNumber" Then
                        myview.Sort = "CaseNumber, EventStart, OfficerName, ActivityType ASC"
                    ElseIf SortBy = "Officer" Then
                        myview.Sort = "OfficerName, EventStart, ActivityType ASC"
                    End If
                    Me.DataSource = myview
                End If
                If _nousergrouping Then
                    Me.gh_Officer.Visible = False
                    Me.gh_Officer.DataField = String.Empty
                    Me.gf_Officer.Visible = False
                    Me.gh_Location.Visible = False
                    Me.gf_Location.Visible = False

                    ' GroupName leads every sort here because the group sections still break on
                    ' it. Rows must arrive ordered by the group field, or the same group would
                    ' start more than once.
                    Dim myview As New DataView(reporttable)
                    If SortBy = "Date" Then
                        myview.Sort = "GroupName, ActivityType ASC, EventStart asc, Location ASC"
                    ElseIf SortBy = "CaseNumber" Then
                        myview.Sort = "GroupName, ActivityType ASC, CaseNumber asc,  Location ASC"
                    ElseIf SortBy = "Officer" Then
                        myview.Sort = "GroupName, ActivityType ASC, OfficerName, Location ASC"
                    End If
                    Me.DataSource = myview
                End If
                ' VB compares Nothing as equal to the empty string, so an unset filter counts as
                ' empty. This block turns the event sections back on even if the no-group block
                ' hid them.
                If Not (Me.Activities = "") Or Not (Me.Locations = "") Then
                    Me.gh_Event.Visible = True
                    Me.gf_Event.Visible = True
                    Me.gh_Location.Visible = False
                    Me.gf_Location.Visible = False
                    ' In every sort option, activity type follows group name, and the chosen key
                    ' comes after that, with officer name as a final tie-breaker for Date and
                    ' CaseNumber.
                    Dim myview As New DataView(reporttable)
                    If SortBy = "Date" Then
                        myview.Sort = "GroupName, ActivityType ASC, EventStart, Location ASC, Officername asc"
                    ElseIf SortBy = "CaseNumber" Then
                        myview.Sort = "GroupName, ActivityType ASC, CaseNumber, Location ASC, Officername asc"
                    ElseIf SortBy = "Officer" Then
                        myview.Sort = "GroupName, ActivityType ASC, OfficerName ASC, Location ASC"
                    End If
                    Me.DataSource = myview
                End If
            Else
                ' With neither flag set, the location sections are hidden and the table is bound
                ' directly without a sort, so group breaks follow the order the procedure returned
                ' the rows in.
                Me.gh_Location.Visible = False
                Me.gf_Location.Visible = False
                Me.DataSource = reporttable
                Me.DataMember = reporttable.TableName
            End If
        Else
            ' Location-style layout: the same three blocks as in the activity branch, but location
            ' sorts right after group name and the location sections show instead of the event
            ' sections. As before, the filter block runs only when a grouping flag is set.
            If _nogroupgrouping = True OrElse _nousergrouping = True Then
                If _nogroupgrouping Then
                    ' Unlike the activity branch, the no-group block here also hides the location
                    ' sections; a later no-user or filter block shows them again.
                    Me.gh_Group.Visible = False
                    Me.gh_Group.DataField = String.Empty
                    Me.gf_Group.Visible = False
                    Me.gf_Event.Visible = False
                    Me.gh_Event.Visible = False
                    Me.gh_Location.Visible = False
                    Me.gf_Location.Visible = False

                    Dim myview As New DataView(reporttable)
                    If SortBy = "Date" Then
                        myview.Sort = "EventStart, OfficerName, ActivityType ASC"
                    ElseIf SortBy = "CaseNumber" Then
                        myview.Sort = "CaseNumber, EventStart, OfficerName, ActivityType ASC"
                    ElseIf SortBy = "Officer" Then
                        myview.Sort = "OfficerName, EventStart, ActivityType ASC"
                    End If
                    Me.DataSource = myview
                End If
                If _nousergrouping Then
                    Me.gh_Officer.Visible = False
                    Me.gh_Officer.DataField = String.Empty
                    Me.gf_Officer.Visible = False
                    ' Location sections are shown and event sections hidden, which reverses what
                    ' the no-group block may have just done when both flags are set.
                    Me.gh_Location.Visible = True
                    Me.gf_Location.Visible = True
                    Me.gh_Event.Visible = False
                    Me.gf_Event.Visible = False

                    ' Location is the second key after GroupName, so each location's rows stay
                    ' together within a group and the location header breaks once for each
                    ' location.
                    Dim myview As New DataView(reporttable)
                    If SortBy = "Date" Then
                        myview.Sort = "GroupName, Location ASC, EventStart, ActivityType ASC"
                    ElseIf SortBy = "CaseNumber" Then
                        myview.Sort = "GroupName, Location ASC, ActivityType ASC, CaseNumber"
                    ElseIf SortBy = "Officer" Then
                        myview.Sort = "GroupName, Location ASC, ActivityType ASC, OfficerName"
                    End If
                    Me.DataSource = myview
                End If
                ' Same visibility as the no-user block. Here officer name is the last tie-breaker
                ' in the Date and CaseNumber orders.
                If Not (Me.Activities = "") Or Not (Me.Locations = "") Then
                    Me.gh_Location.Visible = True
                    Me.gf_Location.Visible = True
                    Me.gh_Event.Visible = False
                    Me.gf_Event.Visible = False
                    Dim myview As New DataView(reporttable)
                    If SortBy = "Date" Then
                        myview.Sort = "GroupName, Location ASC, EventStart, ActivityType ASC, Officername asc"
                    ElseIf SortBy = "CaseNumber" Then
                        myview.Sort = "GroupName, Location ASC, CaseNumber, ActivityType ASC, Officername asc"
                    ElseIf SortBy = "Officer" Then
                        myview.Sort = "GroupName, Location ASC, OfficerName ASC, ActivityType ASC"
                    End If
                    Me.DataSource = myview
                End If
            Else
                ' Default for this branch: location sections on, event sections off, and the table
                ' bound unsorted in the order the procedure returned it.
                Me.gh_Location.Visible = True
                Me.gf_Location.Visible = True
                Me.gh_Event.Visible = False
                Me.gf_Event.Visible = False
                Me.DataSource = reporttable
                Me.DataMember = reporttable.TableName
            End If
        End If
        ' All four margins are set to 0.5 in the report's page units, to go with the landscape
        ' orientation set in ReportStart.
        Me.PageSettings.Margins.Left = 0.5F
        Me.PageSettings.Margins.Right = 0.5F
        Me.PageSettings.Margins.Top = 0.5F
        Me.PageSettings.Margins.Bottom = 0.5F
        ' The footer is filled last; it needs only UserName and the current year.
        populatefooter()
    End Sub
    Private Sub populatefooter()
        Me.tb_Footer.Text = "Report generated by " & Me.UserName
        Me.tb_FooterCopyright.Text = "©" & CStr(Now.Year) & " Fabrikam Corp."
    End Sub
    ''' <summary>
    ''' Builds the header subreport and hands it the same connection string and dates as this
    ''' report. It must run after InitializeReport has set sub_Header.
    ''' </summary>
    Private Sub populateHeader()
        Dim rptHeader As HeaderLandscape = New HeaderLandscape
        rptHeader.ReportType = Nothing
        rptHeader.ConnectionString = CONNECTIONSTRING
        rptHeader.Suffix = "Activity Count By Time of Day Combined"
        rptHeader.STARTDATE = STARTDATE
        rptHeader.ENDDATE = ENDDATE
        rptHeader.Image = "dailyLogGFX.jpg"
        ' Assigning the report to the subreport control makes it render inside the report header's
        ' first control.
        Me.sub_Header.Report = rptHeader
    End Sub
    ''' <summary>
    ''' Runs when the report starts. It sets landscape orientation, moves the location sections when
    ''' grouping by location, and configures the chart for the chosen type.
    ''' </summary>
    Private Sub FieldIncidentCountsByTimeofDayCombined_ReportStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ReportStart
        Me.PageSettings.Orientation = DataDynamics.ActiveReports.Document.PageOrientation.Landscape
        If _GroupBy = "Locations" Then
            ' extra location grouping so move header to 4
            Dim gheader, gfooter As DataDynamics.ActiveReports.Section
            gheader = Nothing
            gfooter = Nothing

            ' These indexes depend on the section order stored in the layout; the code takes the
            ' location header to be at 5 and its footer at 7 before any change.
            gheader = Me.Sections(5)
            gfooter = Me.Sections(7)

            ' The second index, 8, is counted after the first insert has already shifted later
            ' positions by one.
            Me.Sections.Insert(4, gheader)
            Me.Sections.Insert(8, gfooter)
        End If
        ' A ChartType value other than these four leaves the series type from the layout
        ' unchanged.
        Select Case _ChartType
            Case ReportChartType.bar
                Me.ChartControl.Series(0).Type = DataDynamics.ActiveReports.Chart.ChartType.Bar
                Me.ChartControl.Series(0).Legend.Visible = False
            Case ReportChartType.pie
                Me.ChartControl.Series(0).Type = DataDynamics.ActiveReports.Chart.ChartType.Pie
                ' The legend stays visible only for pie charts, because pie points carry their
                ' hour only in the legend text and have no X value.
                Me.ChartControl.Series(0).ChartArea.Projection.ProjectionDY = 1
            Case ReportChartType.line
                Me.ChartControl.Series(0).Type = DataDynamics.ActiveReports.Chart.ChartType.Line
                Me.ChartControl.Series(0).Legend.Visible = False
            Case ReportChartType.none
                ' With no chart, the report header shrinks to 1.25 to remove the space the chart
                ' took.
                Me.ChartControl.Visible = False
                Me.ReportHeader.Height = 1.25F
        End Select

    End Sub
    ''' <summary>
    ''' Resets the record counter each time an event group header prints.
    ''' </summary>
    Private Sub gh_Event_BeforePrint(ByVal sender As Object, ByVal e As System.EventArgs) Handles gh_Event.BeforePrint
        Me._currentRecord = 0
    End Sub
    ''' <summary>
    ''' Alternates the detail background between white and a light gray by flipping flag on each
    ''' formatted row. Starting from True, the first row is white, the second gray and the third
    ''' white. flag is never reset at group breaks, so the pattern runs on across groups.
    ''' </summary>
    Private Sub Detail_Format(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Detail.Format
        If flag Then
            Me.Detail.BackColor = Drawing.Color.White
            flag = False
        Else
            Me.Detail.BackColor = Drawing.Color.WhiteSmoke
            flag = True
        End If
    End Sub
    ''' <summary>
    ''' Counts fetches. From the second fetch on, it stores 1 in ReturnData, converted to the string
    ''' "1", and leaves the fetch arguments untouched, so the rows still come from the bound data
    ''' source.
    ''' </summary>
    Private Sub FieldIncidentCountsByTimeofDayCombined_FetchData(ByVal sender As Object, ByVal eArgs As DataDynamics.ActiveReports.ActiveReport.FetchEventArgs) Handles Me.FetchData
        _Record = _Record + 1
        If _Record > 1 Then
            Me._ReturnData = 1
            Exit Sub
        End If
    End Sub
End Class
