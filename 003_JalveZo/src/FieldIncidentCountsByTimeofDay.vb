' Builds a landscape ActiveReports report of field incident counts for each hour of the day, with
' a chart for each activity type and group and an optional list of the underlying events. Callers
' set the public properties and then run the report. DataInitialize fills the header subreport and
' calls a summary stored procedure whose rows hold 24 hourly counts plus activity type and group
' keys. For each summary row it calls a detail procedure and appends that row's events to a shared
' table, which becomes the report's data source, either directly or through a sorted view chosen
' by the grouping flags. The summary rows stay in a second table that the event group header
' filters to draw its chart, and the detail rows alternate background colours.
Imports System.Drawing

''' <summary>
''' Inherits the ActiveReports base class so that the Handles clauses below attach to its
''' DataInitialize, ReportStart and FetchData events.
''' </summary>
Public Class FieldIncidentCountsByTimeofDay
    Inherits DataDynamics.ActiveReports.ActiveReport

    ''' <summary>
    ''' The constructor loads the layout right away, so every section and control field is bound
    ''' before any property setter or report event touches it.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeReport()
    End Sub
    ''' <summary>
    ''' Loads the layout and then binds each field, finding sections by name and controls by
    ''' position. Control indices follow the order in the layout file. Adding, removing or
    ''' reordering controls there shifts these positions: the field is bound to the wrong control,
    ''' or CType throws InvalidCastException when the control type differs.
    ''' </summary>
    Public Sub InitializeReport()
        ' The resource name must match the embedded layout file exactly, because LoadLayout looks
        ' it up in the assembly that contains this type.
        Me.LoadLayout(Me.GetType(), "JalveZo.DailyEventCountsByTimeofDay.rpx")
        Me.ReportHeader = CType(Me.Sections("ReportHeader"), DataDynamics.ActiveReports.ReportHeader)
        Me.PageHeader = CType(Me.Sections("PageHeader"), DataDynamics.ActiveReports.PageHeader)
        Me.gh_Group = CType(Me.Sections("gh_Group"), DataDynamics.ActiveReports.GroupHeader)
        Me.gh_Officer = CType(Me.Sections("gh_Officer"), DataDynamics.ActiveReports.GroupHeader)
        Me.gh_Event = CType(Me.Sections("gh_Event"), DataDynamics.ActiveReports.GroupHeader)
        Me.Detail = CType(Me.Sections("Detail"), DataDynamics.ActiveReports.Detail)
        Me.gf_Event = CType(Me.Sections("gf_Event"), DataDynamics.ActiveReports.GroupFooter)
        Me.gf_Officer = CType(Me.Sections("gf_Officer"), DataDynamics.ActiveReports.GroupFooter)
        Me.gf_Group = CType(Me.Sections("gf_Group"), DataDynamics.ActiveReports.GroupFooter)
        Me.PageFooter = CType(Me.Sections("PageFooter"), DataDynamics.ActiveReports.PageFooter)
        Me.ReportFooter = CType(Me.Sections("ReportFooter"), DataDynamics.ActiveReports.ReportFooter)
        ' sub_Header must be bound here before DataInitialize calls populateHeader, which assigns
        ' its Report.
        Me.sub_Header = CType(Me.ReportHeader.Controls(0), DataDynamics.ActiveReports.SubReport)
        Me.lblReportName = CType(Me.ReportHeader.Controls(1), DataDynamics.ActiveReports.Label)
        Me.tb_GroupName = CType(Me.gh_Group.Controls(0), DataDynamics.ActiveReports.TextBox)
        Me.tb_OfficerName = CType(Me.gh_Officer.Controls(0), DataDynamics.ActiveReports.TextBox)
        Me.lblCaseNumber = CType(Me.gh_Event.Controls(0), DataDynamics.ActiveReports.Label)
        Me.Label = CType(Me.gh_Event.Controls(1), DataDynamics.ActiveReports.Label)
        Me.Label2 = CType(Me.gh_Event.Controls(2), DataDynamics.ActiveReports.Label)
        Me.Label3 = CType(Me.gh_Event.Controls(3), DataDynamics.ActiveReports.Label)
        Me.Label1 = CType(Me.gh_Event.Controls(4), DataDynamics.ActiveReports.Label)
        Me.Label5 = CType(Me.gh_Event.Controls(5), DataDynamics.ActiveReports.Label)
        Me.TextBox2 = CType(Me.gh_Event.Controls(6), DataDynamics.ActiveReports.TextBox)
        ' This chart sits in the event group header and is rebuilt for every group by
        ' gh_Event_Format.
        Me.ChartControl = CType(Me.gh_Event.Controls(7), DataDynamics.ActiveReports.ChartControl)
        Me.tbDetailCaseNumber = CType(Me.Detail.Controls(0), DataDynamics.ActiveReports.TextBox)
        Me.tbDetailDate = CType(Me.Detail.Controls(1), DataDynamics.ActiveReports.TextBox)
        Me.tbIncidentType = CType(Me.Detail.Controls(2), DataDynamics.ActiveReports.TextBox)
        Me.tbDetailLocation = CType(Me.Detail.Controls(3), DataDynamics.ActiveReports.TextBox)
        Me.TextBox = CType(Me.Detail.Controls(4), DataDynamics.ActiveReports.TextBox)
        Me.tbOfficerName = CType(Me.Detail.Controls(5), DataDynamics.ActiveReports.TextBox)
        Me.tbIncidentTotal = CType(Me.gf_Event.Controls(0), DataDynamics.ActiveReports.TextBox)
        Me.tbTCIncidents = CType(Me.gf_Event.Controls(1), DataDynamics.ActiveReports.TextBox)
        Me.TextBox1 = CType(Me.gf_Event.Controls(2), DataDynamics.ActiveReports.TextBox)
        Me.ActivityType1 = CType(Me.gf_Officer.Controls(0), DataDynamics.ActiveReports.TextBox)
        Me.ActivityType2 = CType(Me.gf_Officer.Controls(1), DataDynamics.ActiveReports.TextBox)
        Me.ActivityType4 = CType(Me.gf_Group.Controls(0), DataDynamics.ActiveReports.TextBox)
        Me.ActivityType3 = CType(Me.gf_Group.Controls(1), DataDynamics.ActiveReports.TextBox)
        Me.tb_Footer = CType(Me.PageFooter.Controls(0), DataDynamics.ActiveReports.TextBox)
        Me.txtPageCount = CType(Me.PageFooter.Controls(1), DataDynamics.ActiveReports.TextBox)
        Me.Label4 = CType(Me.PageFooter.Controls(2), DataDynamics.ActiveReports.Label)
        Me.txtPageNumber = CType(Me.PageFooter.Controls(3), DataDynamics.ActiveReports.TextBox)
        Me.lblPage = CType(Me.PageFooter.Controls(4), DataDynamics.ActiveReports.Label)
        Me.tb_FooterCopyright = CType(Me.PageFooter.Controls(5), DataDynamics.ActiveReports.TextBox)
        Me.ActivityType5 = CType(Me.ReportFooter.Controls(0), DataDynamics.ActiveReports.TextBox)
        Me.TotalEventsIncident = CType(Me.ReportFooter.Controls(1), DataDynamics.ActiveReports.TextBox)
    End Sub
#Region "ActiveReports Designer generated code"
    ''' <summary>
    ''' WithEvents lets the Handles clauses for gh_Event and Detail attach to whatever instance
    ''' InitializeReport assigns here. Assigning a new object to a field moves those handlers to it.
    ''' </summary>
    Private WithEvents ReportHeader As DataDynamics.ActiveReports.ReportHeader
    Private WithEvents PageHeader As DataDynamics.ActiveReports.PageHeader
    Private WithEvents gh_Group As DataDynamics.ActiveReports.GroupHeader
    Private WithEvents gh_Officer As DataDynamics.ActiveReports.GroupHeader
    Private WithEvents gh_Event As DataDynamics.ActiveReports.GroupHeader
    Private WithEvents Detail As DataDynamics.ActiveReports.Detail
    Private WithEvents gf_Event As DataDynamics.ActiveReports.GroupFooter
    Private WithEvents gf_Officer As DataDynamics.ActiveReports.GroupFooter
    Private WithEvents gf_Group As DataDynamics.ActiveReports.GroupFooter
    Private WithEvents PageFooter As DataDynamics.ActiveReports.PageFooter
    Private WithEvents ReportFooter As DataDynamics.ActiveReports.ReportFooter
    Private sub_Header As DataDynamics.ActiveReports.SubReport
    Private lblReportName As DataDynamics.ActiveReports.Label
    Private tb_GroupName As DataDynamics.ActiveReports.TextBox
    Private tb_OfficerName As DataDynamics.ActiveReports.TextBox
    Private lblCaseNumber As DataDynamics.ActiveReports.Label
    Private Label As DataDynamics.ActiveReports.Label
    Private Label2 As DataDynamics.ActiveReports.Label
    Private Label3 As DataDynamics.ActiveReports.Label
    Private Label1 As DataDynamics.ActiveReports.Label
    Private Label5 As DataDynamics.ActiveReports.Label
    Private TextBox2 As DataDynamics.ActiveReports.TextBox
    Private ChartControl As DataDynamics.ActiveReports.ChartControl
    Private tbDetailCaseNumber As DataDynamics.ActiveReports.TextBox
    Private tbDetailDate As DataDynamics.ActiveReports.TextBox
    Private tbIncidentType As DataDynamics.ActiveReports.TextBox
    Private tbDetailLocation As DataDynamics.ActiveReports.TextBox
    Private TextBox As DataDynamics.ActiveReports.TextBox
    Private tbOfficerName As DataDynamics.ActiveReports.TextBox
    Private tbIncidentTotal As DataDynamics.ActiveReports.TextBox
    Private tbTCIncidents As DataDynamics.ActiveReports.TextBox
    Private TextBox1 As DataDynamics.ActiveReports.TextBox
    Private ActivityType1 As DataDynamics.ActiveReports.TextBox
    Private ActivityType2 As DataDynamics.ActiveReports.TextBox
    Private ActivityType4 As DataDynamics.ActiveReports.TextBox
    Private ActivityType3 As DataDynamics.ActiveReports.TextBox
    Private tb_Footer As DataDynamics.ActiveReports.TextBox
    Private txtPageCount As DataDynamics.ActiveReports.TextBox
    Private Label4 As DataDynamics.ActiveReports.Label
    Private txtPageNumber As DataDynamics.ActiveReports.TextBox
    Private lblPage As DataDynamics.ActiveReports.Label
    Private tb_FooterCopyright As DataDynamics.ActiveReports.TextBox
    Private ActivityType5 As DataDynamics.ActiveReports.TextBox
    Private TotalEventsIncident As DataDynamics.ActiveReports.TextBox
#End Region
#Region "CustomProperties"
    ''' <summary>
    ''' When True, DataInitialize hides the group and event sections and binds a view sorted without
    ''' the group name.
    ''' </summary>
    Private _nogroupgrouping As Boolean = False
    ''' <summary>
    ''' When True, DataInitialize hides the officer header and footer and binds a view sorted by
    ''' group and activity type first.
    ''' </summary>
    Private _nousergrouping As Boolean = False
    Public Property NoGroupGrouping() As Boolean
        Get
            Return _nogroupgrouping
        End Get
        Set(ByVal Value As Boolean)
            _nogroupgrouping = Value
        End Set
    End Property
    Public Property NoUserGrouping() As Boolean
        Get
            Return _nousergrouping
        End Get
        Set(ByVal Value As Boolean)
            _nousergrouping = Value
        End Set
    End Property
    Private _fkuser As Int32
    Public Property FK_USER() As Int32
        Get
            Return _fkuser
        End Get
        Set(ByVal Value As Int32)
            _fkuser = Value
        End Set
    End Property
    Private _usertoget As Int32
    Public Property USERTOGET() As Int32
        Get
            Return _usertoget
        End Get
        Set(ByVal Value As Int32)
            _usertoget = Value
        End Set
    End Property
    Private _fkgroup As Int32
    Public Property FK_Group() As Int32
        Get
            Return _fkgroup
        End Get
        Set(ByVal Value As Int32)
            _fkgroup = Value
        End Set
    End Property
    ''' <summary>
    ''' Opens every connection in DataInitialize and is handed to the header subreport, so it must
    ''' be set before the report runs.
    ''' </summary>
    Private _connectionstring As String
    Public Property CONNECTIONSTRING() As String
        Get
            Return _connectionstring
        End Get
        Set(ByVal Value As String)
            _connectionstring = Value
        End Set
    End Property
    Private _sessionid As String
    Public Property SESSIONID() As String
        Get
            Return _sessionid
        End Get
        Set(ByVal Value As String)
            _sessionid = Value
        End Set
    End Property
    Private _startdate As DateTime
    Public Property STARTDATE() As DateTime
        Get
            Return _startdate
        End Get
        Set(ByVal Value As DateTime)
            _startdate = Value
        End Set
    End Property
    Private _enddate As DateTime
    Public Property ENDDATE() As DateTime
        Get
            Return _enddate
        End Get
        Set(ByVal Value As DateTime)
            _enddate = Value
        End Set
    End Property
    ''' <summary>
    ''' Used only in the page footer text.
    ''' </summary>
    Private _username As String
    Public Property UserName() As String
        Get
            Return _username
        End Get
        Set(ByVal Value As String)
            _username = Value
        End Set
    End Property
    Private _IncludeDetails As Boolean
    Public Property IncludeDetails() As Boolean
        Get
            Return _IncludeDetails
        End Get
        Set(ByVal Value As Boolean)
            _IncludeDetails = Value
        End Set
    End Property
    ''' <summary>
    ''' Chooses the chart type in gh_Event_Format. A value other than bar, pie or line leaves the
    ''' series at its default type.
    ''' </summary>
    Private _ChartType As ReportChartType
    Public Property ChartType() As ReportChartType
        Get
            Return _ChartType
        End Get
        Set(ByVal Value As ReportChartType)
            _ChartType = Value
        End Set
    End Property
    ''' <summary>
    ''' Combined with ReportDescription to form the report title inside the summary read loop.
    ''' </summary>
    Private _reportname As String
    Public Property ReportName() As String
        Get
            Return _reportname
        End Get
        Set(ByVal Value As String)
            _reportname = Value
        End Set
    End Property

    Private _reportdescription As String
    Public Property ReportDescription() As String
        Get
            Return _reportdescription
        End Get
        Set(ByVal Value As String)
            _reportdescription = Value
        End Set
    End Property
    Private _Activities As String
    Public Property Activities() As String
        Get
            Return _Activities
        End Get
        Set(ByVal Value As String)
            _Activities = Value
        End Set
    End Property
    Private _Locations As String
    Public Property Locations() As String
        Get
            Return _Locations
        End Get
        Set(ByVal Value As String)
            _Locations = Value
        End Set
    End Property
    ''' <summary>
    ''' Set to 1 each time the summary procedure returns a row. gh_Event_Format draws its chart only
    ''' when this value is at least 1, so it stays unset when the summary returns no rows.
    ''' </summary>
    Private _ReturnData As String
    Public Property ReturnData() As String
        Get
            Return _ReturnData
        End Get
        Set(ByVal Value As String)
            _ReturnData = Value
        End Set
    End Property
    ''' <summary>
    ''' Hour counts copied from the current summary row. Each new row overwrites them, so after the
    ''' loop they hold the last row's counts.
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
    Private _SortBy As String
    Private _totalActivities As Int32
    ''' <summary>
    ''' DataInitialize recognises "Date", "CaseNumber" and "Officer". With any other value the views
    ''' keep no sort, and rows appear in the order they were appended to dt.
    ''' </summary>
    Public Property SortBy() As String
        Get
            Return _SortBy
        End Get
        Set(ByVal Value As String)
            _SortBy = Value
        End Set
    End Property
#End Region
    Private _totalLocations As Int32
    ''' <summary>
    ''' Reset to 0 every time the event group header prints.
    ''' </summary>
    Private _currentRecord As Int32 = 0
    Private _Record As Int32 = 0
    ''' <summary>
    ''' Toggles the detail row striping. It is kept across all detail rows, so the stripes carry on
    ''' across group and page breaks instead of restarting.
    ''' </summary>
    Dim flag As Boolean = True

    Dim xPoints As New DataDynamics.ActiveReports.Chart.DataPoint
    ''' <summary>
    ''' Holds the detail events from every summary row and serves as the report's data source,
    ''' either directly or through a DataView.
    ''' </summary>
    Dim dt As New DataTable
    ''' <summary>
    ''' Holds one row per summary row. Columns 0 to 23 are the hour counts in hour order, and
    ''' gh_Event_Format reads them by that index.
    ''' </summary>
    Dim dtChart As New DataTable
    ''' <summary>
    ''' Holds the summary row added most recently; its two key columns become the parameters of the
    ''' detail call.
    ''' </summary>
    Dim datar As DataRow

    ''' <summary>
    ''' Runs once before records are fetched. It fills both tables and picks the data source and
    ''' section visibility. That choice is made inside the summary loop, so the settings applied for
    ''' the last summary row are the ones in force.
    ''' </summary>
    Private Sub FieldIncidentCountsByTimeofDay_DataInitialize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.DataInitialize
        ' Runs first and reads CONNECTIONSTRING and the dates, so those must already be set.
        populateHeader()
        ' Column order matters: the detail reader fills columns 0 to 8 by position.
        dt.Columns.Add(New DataColumn("ActivityType", GetType(String)))
        dt.Columns.Add(New DataColumn("GroupName", GetType(String)))
        dt.Columns.Add(New DataColumn("OfficerName", GetType(String)))
        dt.Columns.Add(New DataColumn("CaseNumber", GetType(String)))
        dt.Columns.Add(New DataColumn("Location", GetType(String)))
        dt.Columns.Add(New DataColumn("EventDate", GetType(DateTime)))
        dt.Columns.Add(New DataColumn("EventTime", GetType(String)))
        dt.Columns.Add(New DataColumn("DayName", GetType(String)))
        dt.Columns.Add(New DataColumn("DayNumber", GetType(String)))
        ' Declared outside the Try so that the Finally block can close it.
        Dim thisDataReader As SqlClient.SqlDataReader = Nothing
        Dim thisConnection As New SqlClient.SqlConnection(CONNECTIONSTRING)
        Dim thisCommand As New SqlClient.SqlCommand
        thisCommand.CommandType = CommandType.StoredProcedure
        thisCommand.CommandText = "r_FieldIncidentCountsByTimeofDay"
        thisCommand.Connection = thisConnection
        ' Parameters are added in this order and then set by index 0 to 7 below, so the Add order
        ' and the Item indices must stay aligned.
        thisCommand.Parameters.Add(New SqlClient.SqlParameter("@fk_UserToGet", SqlDbType.Int, 4))
        thisCommand.Parameters.Add(New SqlClient.SqlParameter("@StartDate", SqlDbType.DateTime, 8))
        thisCommand.Parameters.Add(New SqlClient.SqlParameter("@EndDate", SqlDbType.DateTime, 8))
        thisCommand.Parameters.Add(New SqlClient.SqlParameter("@fk_User", SqlDbType.Int, 4))
        thisCommand.Parameters.Add(New SqlClient.SqlParameter("@fk_Group", SqlDbType.Int, 4))
        thisCommand.Parameters.Add(New SqlClient.SqlParameter("@showDetails", SqlDbType.Bit, 1))
        thisCommand.Parameters.Add(New SqlClient.SqlParameter("@Activities", SqlDbType.VarChar, 8000))
        thisCommand.Parameters.Add(New SqlClient.SqlParameter("@Locations", SqlDbType.VarChar, 255))
        With thisCommand.Parameters
            .Item(0).Value = USERTOGET
            .Item(1).Value = STARTDATE
            .Item(2).Value = ENDDATE
            .Item(3).Value = FK_USER
            .Item(4).Value = FK_Group
            .Item(5).Value = _IncludeDetails
            .Item(6).Value = Activities
            .Item(7).Value = Locations
        End With
        'Chart Datatable
        dtChart.Columns.Add("0000", GetType(Int32))
        dtChart.Columns.Add("0100", GetType(Int32))
        dtChart.Columns.Add("0200", GetType(Int32))
        dtChart.Columns.Add("0300", GetType(Int32))
        dtChart.Columns.Add("0400", GetType(Int32))
        dtChart.Columns.Add("0500", GetType(Int32))
        dtChart.Columns.Add("0600", GetType(Int32))
        dtChart.Columns.Add("0700", GetType(Int32))
        dtChart.Columns.Add("0800", GetType(Int32))
        dtChart.Columns.Add("0900", GetType(Int32))
        dtChart.Columns.Add("1000", GetType(Int32))
        dtChart.Columns.Add("1100", GetType(Int32))
        dtChart.Columns.Add("1200", GetType(Int32))
        dtChart.Columns.Add("1300", GetType(Int32))
        dtChart.Columns.Add("1400", GetType(Int32))
        dtChart.Columns.Add("1500", GetType(Int32))
        dtChart.Columns.Add("1600", GetType(Int32))
        dtChart.Columns.Add("1700", GetType(Int32))
        dtChart.Columns.Add("1800", GetType(Int32))
        dtChart.Columns.Add("1900", GetType(Int32))
        dtChart.Columns.Add("2000", GetType(Int32))
        dtChart.Columns.Add("2100", GetType(Int32))
        dtChart.Columns.Add("2200", GetType(Int32))
        dtChart.Columns.Add("2300", GetType(Int32))
        ' The four key columns come after the 24 hour columns, so the hour columns keep indices 0
        ' to 23, the same positions the summary reader returns them in.
        dtChart.Columns.Add("ActivityType", GetType(String))
        dtChart.Columns.Add("pk_ActivityType", GetType(Int32))
        dtChart.Columns.Add("GroupName", GetType(String))
        dtChart.Columns.Add("pk_group", GetType(Int32))
        Try
            thisConnection.Open()
            ' With CloseConnection, closing the reader also closes thisConnection. The Finally
            ' block covers the path where an exception is thrown.
            thisDataReader = thisCommand.ExecuteReader(CommandBehavior.CloseConnection)
            While thisDataReader.Read
                ' Marks that at least one summary row came back; gh_Event_Format checks this
                ' marker.
                _ReturnData = 1
                ' Summary reader layout: positions 0 to 23 hold hourly counts, 24 the activity
                ' type, 25 its key, 26 the group name and 27 the group key.
                datar = dtChart.NewRow
                datar("0000") = thisDataReader(0)
                datar("0100") = thisDataReader(1)
                datar("0200") = thisDataReader(2)
                datar("0300") = thisDataReader(3)
                datar("0400") = thisDataReader(4)
                datar("0500") = thisDataReader(5)
                datar("0600") = thisDataReader(6)
                datar("0700") = thisDataReader(7)
                datar("0800") = thisDataReader(8)
                datar("0900") = thisDataReader(9)
                datar("1000") = thisDataReader(10)
                datar("1100") = thisDataReader(11)
                datar("1200") = thisDataReader(12)
                datar("1300") = thisDataReader(13)
                datar("1400") = thisDataReader(14)
                datar("1500") = thisDataReader(15)
                datar("1600") = thisDataReader(16)
                datar("1700") = thisDataReader(17)
                datar("1800") = thisDataReader(18)
                datar("1900") = thisDataReader(19)
                datar("2000") = thisDataReader(20)
                datar("2100") = thisDataReader(21)
                datar("2200") = thisDataReader(22)
                datar("2300") = thisDataReader(23)
                datar("ActivityType") = thisDataReader(24)
                datar("pk_ActivityType") = thisDataReader(25)
                datar("GroupName") = thisDataReader(26)
                datar("pk_group") = thisDataReader(27)
                dtChart.Rows.Add(datar)

                ' DirectCast requires each count to arrive as a boxed Int32; DBNull or another
                ' numeric type throws InvalidCastException.
                _total0000 = DirectCast(thisDataReader(0), Int32)
                _total0100 = DirectCast(thisDataReader(1), Int32)
                _total0200 = DirectCast(thisDataReader(2), Int32)
                _total0300 = DirectCast(thisDataReader(3), Int32)
                _total0400 = DirectCast(thisDataReader(4), Int32)
                _total0500 = DirectCast(thisDataReader(5), Int32)
                _total0600 = DirectCast(thisDataReader(6), Int32)
                _total0700 = DirectCast(thisDataReader(7), Int32)
                _total0800 = DirectCast(thisDataReader(8), Int32)
                _total0900 = DirectCast(thisDataReader(9), Int32)
                _total1000 = DirectCast(thisDataReader(10), Int32)
                _total1100 = DirectCast(thisDataReader(11), Int32)
                _total1200 = DirectCast(thisDataReader(12), Int32)
                _total1300 = DirectCast(thisDataReader(13), Int32)
                _total1400 = DirectCast(thisDataReader(14), Int32)
                _total1500 = DirectCast(thisDataReader(15), Int32)
                _total1600 = DirectCast(thisDataReader(16), Int32)
                _total1700 = DirectCast(thisDataReader(17), Int32)
                _total1800 = DirectCast(thisDataReader(18), Int32)
                _total1900 = DirectCast(thisDataReader(19), Int32)
                _total2000 = DirectCast(thisDataReader(20), Int32)
                _total2100 = DirectCast(thisDataReader(21), Int32)
                _total2200 = DirectCast(thisDataReader(22), Int32)
                _total2300 = DirectCast(thisDataReader(23), Int32)
                ' For example, ReportName "Counts" with ReportDescription "Night" gives "Counts -
                ' Night". VB treats a Nothing string as equal to "", so an unset description gives
                ' just the name.
                If ReportDescription <> "" Then
                    lblReportName.Text = ReportName & " - " & ReportDescription
                Else
                    lblReportName.Text = ReportName
                End If
                Dim counter As Integer = 0
                ' Uses a second connection because thisConnection is still serving the open
                ' summary reader.
                Dim thisConnection2 As New SqlClient.SqlConnection(CONNECTIONSTRING)
                Dim thisCommand2 As New SqlClient.SqlCommand
                thisCommand2.CommandType = CommandType.StoredProcedure
                thisCommand2.CommandText = "r_FieldIncidentCountsByTimeofDayDetails"
                thisCommand2.Connection = thisConnection2
                thisCommand2.Parameters.Add(New SqlClient.SqlParameter("@fk_UserToGet", SqlDbType.Int, 4))
                thisCommand2.Parameters.Add(New SqlClient.SqlParameter("@StartDate", SqlDbType.DateTime, 8))
                thisCommand2.Parameters.Add(New SqlClient.SqlParameter("@EndDate", SqlDbType.DateTime, 8))
                thisCommand2.Parameters.Add(New SqlClient.SqlParameter("@fk_User", SqlDbType.Int, 4))
                thisCommand2.Parameters.Add(New SqlClient.SqlParameter("@fk_Group", SqlDbType.Int, 4))
                thisCommand2.Parameters.Add(New SqlClient.SqlParameter("@showDetails", SqlDbType.Bit, 1))
                thisCommand2.Parameters.Add(New SqlClient.SqlParameter("@Activities", SqlDbType.VarChar, 8000))
                thisCommand2.Parameters.Add(New SqlClient.SqlParameter("@Locations", SqlDbType.VarChar, 255))
                ' Both keys are declared VarChar, and their values come from the Int32 key columns
                ' of the current summary row.
                thisCommand2.Parameters.Add(New SqlClient.SqlParameter("@pk_ActivityType", SqlDbType.VarChar, 255))
                thisCommand2.Parameters.Add(New SqlClient.SqlParameter("@pk_group", SqlDbType.VarChar, 255))
                With thisCommand2.Parameters
                    .Item(0).Value = USERTOGET
                    .Item(1).Value = STARTDATE
                    .Item(2).Value = ENDDATE
                    .Item(3).Value = FK_USER
                    .Item(4).Value = FK_Group
                    .Item(5).Value = _IncludeDetails
                    .Item(6).Value = Activities
                    .Item(7).Value = Locations
                    ' Limits the detail call to the activity type and group of the summary row
                    ' just added to dtChart.
                    .Item(8).Value = datar("pk_ActivityType")
                    .Item(9).Value = datar("pk_group")
                End With
                Dim thisDataReader2 As SqlClient.SqlDataReader = Nothing
                Dim drow As DataRow
                Try
                    thisConnection2.Open()
                    thisDataReader2 = thisCommand2.ExecuteReader(CommandBehavior.CloseConnection)
                    ' Each detail event is appended to dt, so dt gathers the events of every
                    ' summary row in reader order.
                    While thisDataReader2.Read
                        drow = dt.NewRow
                        ' Positions 0 to 5 map in order to activity type, group name, officer
                        ' name, case number, location and event date.
                        drow(0) = thisDataReader2(0)
                        drow(1) = thisDataReader2(1)
                        drow(2) = thisDataReader2(2)
                        drow(3) = thisDataReader2(3)
                        drow(4) = thisDataReader2(4)
                        drow(5) = thisDataReader2(5)
                        ' When the value is a date/time, {0:t} formats it with the current
                        ' culture's short time pattern, so 14:05 becomes "2:05 PM" under en-US.
                        ' Values of other types are written out unchanged.
                        drow(6) = String.Format("{0:t}", thisDataReader2(6))
                        ' Day numbers 1 to 7 map to Sunday through Saturday. Any other value
                        ' leaves DayName null, while DayNumber below still stores the raw value.
                        Select Case thisDataReader2(7)
                            Case "1"
                                drow(7) = "Sunday"
                            Case "2"
                                drow(7) = "Monday"
                            Case "3"
                                drow(7) = "Tuesday"
                            Case "4"
                                drow(7) = "Wednesday"
                            Case "5"
                                drow(7) = "Thursday"
                            Case "6"
                                drow(7) = "Friday"
                            Case "7"
                                drow(7) = "Saturday"
                        End Select

                        ' Keeps the raw day number in its own string column next to the day name.
                        drow(8) = thisDataReader2(7)
                        dt.Rows.Add(drow)
                    End While
                    ' Closing the reader here also closes thisConnection2 before the next summary
                    ' row opens a new one.
                    thisDataReader2.Close()
                Finally
                    ' On the exception path, Finally closes the second reader and its connection.
                    If thisDataReader2 IsNot Nothing AndAlso Not thisDataReader2.IsClosed Then
                        thisDataReader2.Close()
                    End If

                    If thisConnection2.State = ConnectionState.Open Then
                        thisConnection2.Close()
                    End If

                End Try
                ' Picks the layout from the grouping flags. With neither flag set, dt is bound
                ' directly and the event group is hidden. Every pass builds a new DataView over
                ' the same dt, and a view reflects rows added later, so the final binding covers
                ' all events.
                If _nogroupgrouping = True OrElse _nousergrouping = True Then
                    'OPTION 1 display no group grouping
                    If _nogroupgrouping = True Then
                        'Create new view of dt
                        Dim view As New DataView(dt)

                        ' Option 1 hides the group and event sections. Clearing DataField stops
                        ' the group header from breaking on a field.
                        gh_Group.Visible = False
                        gh_Group.DataField = String.Empty
                        gf_Group.Visible = False
                        gf_Event.Visible = False
                        gh_Event.Visible = False
                        ' Example: with SortBy "Date", events sort by date first, then officer,
                        ' then activity type, with no group name.
                        If SortBy = "Date" Then
                            view.Sort = "EventDate, OfficerName, ActivityType ASC"
                        ElseIf SortBy = "CaseNumber" Then
                            view.Sort = "CaseNumber, EventDate, OfficerName, ActivityType ASC"
                        ElseIf SortBy = "Officer" Then
                            view.Sort = "OfficerName, EventDate, ActivityType ASC"
                        End If
                        Me.DataSource = view
                    End If
                    'OPTION 2 display no user grouping
                    If _nousergrouping = True Then
                        ' Option 2 hides the officer sections and shows the event footer again,
                        ' even if option 1 just hid it.
                        gh_Officer.Visible = False
                        gh_Officer.DataField = String.Empty
                        gf_Officer.Visible = False
                        gf_Event.Visible = True
                        Dim view As New DataView(dt)
                        If SortBy = "Date" Then
                            view.Sort = "GroupName, ActivityType ASC, EventDate asc, Location ASC"
                        ElseIf SortBy = "CaseNumber" Then
                            view.Sort = "GroupName, ActivityType ASC, CaseNumber asc, Location ASC"
                        ElseIf SortBy = "Officer" Then
                            view.Sort = "GroupName, ActivityType ASC, OfficerName, Location ASC"
                        End If
                        Me.DataSource = view
                    End If
                    ' Option 3 is reached only when a grouping flag is set. It runs after options
                    ' 1 and 2 and overrides their visibility and data source. For example,
                    ' NoGroupGrouping with a non-empty Activities ends with option 3's group-first
                    ' sort and the event sections shown again, while the group header stays
                    ' hidden.
                    If Activities <> "" Or Locations <> "" Then 'when locations or activities have been filtered
                        'OPTION 3 implement all with filters
                        gh_Event.Visible = True
                        tbDetailLocation.Visible = True
                        gf_Event.Visible = True
                        Dim view As New DataView(dt)
                        If SortBy = "Date" Then
                            view.Sort = "GroupName, ActivityType ASC, EventDate, Location ASC, Officername asc"
                        ElseIf SortBy = "CaseNumber" Then
                            view.Sort = "GroupName, ActivityType ASC, CaseNumber, Location ASC, Officername asc"
                        ElseIf SortBy = "Officer" Then
                            view.Sort = "GroupName, ActivityType ASC, OfficerName ASC, Location ASC"
                        End If
                        Me.DataSource = view
                    End If
                Else
                    ' With no grouping flags, the event sections and the incident type box are
                    ' hidden and dt is bound in insertion order, with DataMember set to its table
                    ' name.
                    gh_Event.Visible = False
                    gf_Event.Visible = False
                    tbIncidentType.Visible = False
                    Me.DataSource = dt
                    Me.DataMember = dt.TableName
                End If
            End While
            ' Closing the summary reader also closes thisConnection through CloseConnection.
            thisDataReader.Close()
        Finally
            ' On the exception path, this closes the summary reader and connection if they are
            ' still open.
            If thisDataReader IsNot Nothing AndAlso Not thisDataReader.IsClosed Then
                thisDataReader.Close()
            End If

            If thisConnection.State = ConnectionState.Open Then
                thisConnection.Close()
            End If

        End Try
        ' Sets all four margins to 0.5 once the data is loaded, before the footer text is filled
        ' in.
        Me.PageSettings.Margins.Left = 0.5
        Me.PageSettings.Margins.Right = 0.5
        Me.PageSettings.Margins.Top = 0.5
        Me.PageSettings.Margins.Bottom = 0.5
        populatefooter()
    End Sub

    ''' <summary>
    ''' Records come from the DataSource bound in DataInitialize, so this handler supplies no field
    ''' values.
    ''' </summary>
    Private Sub FieldIncidentCountsByTimeofDay_FetchData(ByVal sender As System.Object, ByVal eArgs As DataDynamics.ActiveReports.ActiveReport.FetchEventArgs) Handles MyBase.FetchData

    End Sub

    Private Sub FieldIncidentCountsByTimeofDay_ReportStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.ReportStart

        ' Sets landscape orientation when the report starts, which matches the HeaderLandscape
        ' header subreport.
        Me.PageSettings.Orientation = DataDynamics.ActiveReports.Document.PageOrientation.Landscape
    End Sub

    ''' <summary>
    ''' Runs each time an event group header is formatted and rebuilds one series from the summary
    ''' row that matches the current ActivityType and GroupName.
    ''' </summary>
    Private Sub gh_Event_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles gh_Event.Format
        If _ReturnData >= 1 Then
            ' Clearing the series stops points from an earlier group from piling up; the code
            ' below assumes there is only Series(0).
            ChartControl.Series.Clear()
            Dim nrows As New DataView(dtChart)
            Dim ser As DataDynamics.ActiveReports.Chart.Series
            ' Single quotes are doubled for the RowFilter literal, so "Driver's check" becomes
            ' 'Driver''s check'. DirectCast requires both field values to be String.
            nrows.RowFilter = "ActivityType = '" + DirectCast(Fields("ActivityType").Value, String).Replace("'", "''") + "'   And GroupName = '" + DirectCast(Fields("GroupName").Value, String).Replace("'", "''") + "'"
            ser = New DataDynamics.ActiveReports.Chart.Series
            Dim loopCounter As Integer
            ' Adds 24 points. Each X label is an hour column name such as "1300", and each Y value
            ' is the count at the same index in the first matching summary row.
            For loopCounter = 0 To 23
                ser.Points.AddXY(dtChart.Columns(loopCounter).ColumnName, New Double() {nrows(0)(loopCounter)})
            Next
            ChartControl.Series.Add(ser)

            Select Case _ChartType
                Case ReportChartType.bar
                    ChartControl.Series(0).Type = DataDynamics.ActiveReports.Chart.ChartType.Column
                    ChartControl.Series(0).Legend.Visible = True
                    ' For bar charts, the activity type is set as legend text on the first point
                    ' only.
                    ChartControl.Series(0).Points(0).LegendText = Fields("ActivityType").Value
                Case ReportChartType.pie
                    ChartControl.Series(0).Type = DataDynamics.ActiveReports.Chart.ChartType.Pie
                    ChartControl.Series(0).ChartArea.Projection.ProjectionDY = 1
                    ' For pie charts, only hours with a count above zero get a legend entry,
                    ' labelled with the hour name.
                    For Each ChartData As DataDynamics.ActiveReports.Chart.DataPoint In ChartControl.Series(0).Points
                        If ChartData.YValues(0) > 0 Then
                            ChartData.DisplayInLegend = True
                            ChartData.LegendText = ChartData.XValue
                        End If
                    Next
                Case ReportChartType.line
                    ChartControl.Series(0).Type = DataDynamics.ActiveReports.Chart.ChartType.Line
                    ChartControl.Series(0).Legend.Visible = True
                    ChartControl.Series(0).Points(0).LegendText = Fields("ActivityType").Value
            End Select
            ' Gives each hour index 0 to 23 a fixed colour. This relies on the loop above having
            ' added exactly 24 points.
            ChartControl.Series(0).Points(0).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(System.Drawing.Color.FromArgb(255, 128, 128))
            ChartControl.Series(0).Points(1).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(System.Drawing.Color.FromArgb(128, 64, 4))
            ChartControl.Series(0).Points(2).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(System.Drawing.Color.FromArgb(255, 0, 0))
            ChartControl.Series(0).Points(3).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(System.Drawing.Color.FromArgb(128, 0, 0))
            ChartControl.Series(0).Points(4).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(System.Drawing.Color.FromArgb(255, 255, 128))
            ChartControl.Series(0).Points(5).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(System.Drawing.Color.FromArgb(255, 255, 0))
            ChartControl.Series(0).Points(6).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(System.Drawing.Color.FromArgb(255, 128, 64))
            ChartControl.Series(0).Points(7).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(System.Drawing.Color.FromArgb(255, 128, 0))
            ChartControl.Series(0).Points(8).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(System.Drawing.Color.FromArgb(128, 64, 0))
            ChartControl.Series(0).Points(9).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(System.Drawing.Color.FromArgb(128, 128, 0))
            ChartControl.Series(0).Points(10).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(System.Drawing.Color.FromArgb(0, 255, 128))
            ChartControl.Series(0).Points(11).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(System.Drawing.Color.FromArgb(0, 255, 64))
            ChartControl.Series(0).Points(12).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(System.Drawing.Color.FromArgb(0, 128, 128))
            ChartControl.Series(0).Points(13).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(System.Drawing.Color.FromArgb(0, 128, 64))
            ChartControl.Series(0).Points(14).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(System.Drawing.Color.FromArgb(0, 64, 64))
            ChartControl.Series(0).Points(15).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(System.Drawing.Color.FromArgb(128, 128, 128))
            ChartControl.Series(0).Points(16).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(System.Drawing.Color.FromArgb(192, 192, 192))
            ChartControl.Series(0).Points(17).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(System.Drawing.Color.FromArgb(0, 128, 255))
            ChartControl.Series(0).Points(18).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(System.Drawing.Color.FromArgb(0, 128, 192))
            ChartControl.Series(0).Points(19).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(System.Drawing.Color.FromArgb(128, 128, 255))
            ChartControl.Series(0).Points(20).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(System.Drawing.Color.FromArgb(0, 0, 160))
            ChartControl.Series(0).Points(21).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(System.Drawing.Color.FromArgb(255, 128, 192))
            ChartControl.Series(0).Points(22).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(System.Drawing.Color.FromArgb(128, 128, 192))
            ChartControl.Series(0).Points(23).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(System.Drawing.Color.FromArgb(128, 0, 64))
        End If
    End Sub

    Private Sub gh_Event_BeforePrint(ByVal sender As Object, ByVal e As System.EventArgs) Handles gh_Event.BeforePrint
        ' Each time an event group header prints, the record counter starts again from 0.
        _currentRecord = 0
    End Sub

    Private Sub Detail_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail.Format
        ' Alternates white and WhiteSmoke on each detail row that is formatted.
        If flag = True Then
            Detail.BackColor = Color.White
            flag = False
        Else
            Detail.BackColor = Color.WhiteSmoke
            flag = True
        End If
    End Sub

    Private Sub populatefooter()
        ' Fills the footer text from UserName.
        tb_Footer.Text = "Report generated by " & UserName
        ' The year comes from the system clock when the report is generated.
        tb_FooterCopyright.Text = "©" & Now.Year & " Bluefield Analytics LLC"
    End Sub

    Private Sub populateHeader()
        ' Builds the header subreport from the connection string, the date range, a fixed caption
        ' and an image file name, with ReportType set to Nothing.
        Dim sReport As HeaderLandscape
        sReport = New HeaderLandscape
        sReport.ReportType = Nothing
        sReport.ConnectionString = CONNECTIONSTRING
        sReport.Suffix = "Daily Event Counts By Time of Day"
        sReport.STARTDATE = STARTDATE
        sReport.ENDDATE = ENDDATE
        sReport.Image = "incidentsGFX.jpg"
        ' Attaches the header to the subreport control that InitializeReport bound, so it appears
        ' in the report header section.
        sub_Header.Report = sReport
    End Sub

End Class
