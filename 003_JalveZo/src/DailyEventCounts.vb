' Builds a landscape ActiveReports report of event counts from the stored procedure
' r_DailyEventCounts. When data is initialized, the first result set feeds a chart of counts per
' activity type or per location. The second result set fills a DataTable of single events, which
' becomes the report's data source, often through a DataView sorted by GroupBy, SortBy and the two
' no-grouping flags. ReportStart sets orientation, may reorder group sections and picks the chart
' style. While rendering, FetchData and the group header and footer handlers share a record
' counter to print each group's share of the total, and Detail_Format shades alternate rows.
Imports System.Drawing.Printing
Imports System.Drawing
Imports DataDynamics.ActiveReports
Imports DataDynamics.ActiveReports.Document
Imports DataDynamics.ActiveReports.Chart
Imports DataDynamics.ActiveReports.Chart.Graphics
Imports DataDynamics.ActiveReports.Export.Text
Imports DataDynamics.ActiveReports.Export.Pdf
Imports DataDynamics.ActiveReports.Export.Xls
Imports System.Data.SqlClient
Imports System.IO.Path

''' <summary>
''' The event handlers read the properties below directly and nothing in the class sets them, so
''' callers must assign the connection string, dates, ids, GroupBy, SortBy and ChartType before
''' running the report.
''' </summary>
Public Class DailyEventCounts
	Inherits ActiveReport

	Private _startdate As Date
	Private _enddate As Date
	Private _fkuser As Integer
	Private _fkgroup As Integer
	Private _usertoget As Integer
	Private _sessionid As String
	Private _connectionstring As String
	Private _IncludeDetails As Boolean
	Private _ChartType As ReportChartType
	Private _reportname As String
	Private _reportdescription As String
	Private _Activities As String
	Private _Locations As String
	Private _ReturnData As String
	Private _GroupBy As String
	Private _SortBy As String
	Private _username As String

	''' <summary>
	''' When True, the group-name header and footer and the event group are hidden, and the DataView
	''' sorts have no GroupName key in front.
	''' </summary>
	Private _nogroupgrouping As Boolean = False
	Private _nousergrouping As Boolean = False
	''' <summary>
	''' Sum of ActivityCount over the first result set, used as the divisor for the event-group
	''' percentage. It is only ever added to, starting from zero for each instance.
	''' </summary>
	Private _totalActivities As Integer
	''' <summary>
	''' Accumulates the same ActivityCount sum as _totalActivities and is the divisor for the
	''' location-group percentage.
	''' </summary>
	Private _totalLocations As Integer
	''' <summary>
	''' Rows fetched since the last event or location group header. FetchData increments it, the
	''' group header handlers reset it and the group footers divide it by the totals.
	''' </summary>
	Private _currentRecord As Integer = 0

	''' <summary>
	''' Loads the layout and binds the section and control fields during construction, so every
	''' event handler can rely on them.
	''' </summary>
	Public Sub New()
		MyBase.New()
		Me.InitializeReport()
	End Sub
#Region "ActiveReports Designer generated code"
	''' <summary>
	''' The sections are declared WithEvents so the Handles clauses further down attach to them once
	''' InitializeReport assigns them.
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
	Private sub_Header As DataDynamics.ActiveReports.SubReport = Nothing
	Private lblReportName As DataDynamics.ActiveReports.Label = Nothing
	Private ChartControl As DataDynamics.ActiveReports.ChartControl = Nothing
	Private tb_GroupName As DataDynamics.ActiveReports.TextBox = Nothing
	Private tb_OfficerName As DataDynamics.ActiveReports.TextBox = Nothing
	Private Shape1 As DataDynamics.ActiveReports.Shape = Nothing
	Private tb_Event As DataDynamics.ActiveReports.TextBox = Nothing
	Private Label2 As DataDynamics.ActiveReports.Label = Nothing
	Private Label As DataDynamics.ActiveReports.Label = Nothing
	Private Label3 As DataDynamics.ActiveReports.Label = Nothing
	Private Label9 As DataDynamics.ActiveReports.Label = Nothing
	Private Shape As DataDynamics.ActiveReports.Shape = Nothing
	Private tb_Location As DataDynamics.ActiveReports.TextBox = Nothing
	Private Label8 As DataDynamics.ActiveReports.Label = Nothing
	Private Label6 As DataDynamics.ActiveReports.Label = Nothing
	Private Label7 As DataDynamics.ActiveReports.Label = Nothing
	Private Label10 As DataDynamics.ActiveReports.Label = Nothing
	Private tbDetailLocation As DataDynamics.ActiveReports.TextBox = Nothing
	Private tbDetailOfficer As DataDynamics.ActiveReports.TextBox = Nothing
	Private tbDetailActivity As DataDynamics.ActiveReports.TextBox = Nothing
	Private tb_EventStart As DataDynamics.ActiveReports.TextBox = Nothing
	Private tb_EventEnd As DataDynamics.ActiveReports.TextBox = Nothing
	Private tbLocationPercent As DataDynamics.ActiveReports.TextBox = Nothing
	Private Label5 As DataDynamics.ActiveReports.Label = Nothing
	Private tbLocationTotal As DataDynamics.ActiveReports.TextBox = Nothing
	Private Line As DataDynamics.ActiveReports.Line = Nothing
	Private tbActivityPercent As DataDynamics.ActiveReports.TextBox = Nothing
	Private Label1 As DataDynamics.ActiveReports.Label = Nothing
	Private tbIncidentTotal As DataDynamics.ActiveReports.TextBox = Nothing
	Private Line1 As DataDynamics.ActiveReports.Line = Nothing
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
	''' <summary>
	''' Loads the embedded layout resource, then binds each section field by its section name and
	''' each control field by its position within that section. The positions must match the control
	''' order in the .rpx file; otherwise a cast fails or the wrong control is bound.
	''' </summary>
	Public Sub InitializeReport()
		Me.LoadLayout(Me.GetType(), "JalveZo.DailyEventCounts.rpx")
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
		Me.sub_Header = CType(Me.ReportHeader.Controls(0), DataDynamics.ActiveReports.SubReport)
		Me.lblReportName = CType(Me.ReportHeader.Controls(1), DataDynamics.ActiveReports.Label)
		Me.ChartControl = CType(Me.ReportHeader.Controls(2), DataDynamics.ActiveReports.ChartControl)
		Me.tb_GroupName = CType(Me.gh_Group.Controls(0), DataDynamics.ActiveReports.TextBox)
		Me.tb_OfficerName = CType(Me.gh_Officer.Controls(0), DataDynamics.ActiveReports.TextBox)
		Me.Shape1 = CType(Me.gh_Event.Controls(0), DataDynamics.ActiveReports.Shape)
		Me.tb_Event = CType(Me.gh_Event.Controls(1), DataDynamics.ActiveReports.TextBox)
		Me.Label2 = CType(Me.gh_Event.Controls(2), DataDynamics.ActiveReports.Label)
		Me.Label = CType(Me.gh_Event.Controls(3), DataDynamics.ActiveReports.Label)
		Me.Label3 = CType(Me.gh_Event.Controls(4), DataDynamics.ActiveReports.Label)
		Me.Label9 = CType(Me.gh_Event.Controls(5), DataDynamics.ActiveReports.Label)
		Me.Shape = CType(Me.gh_Location.Controls(0), DataDynamics.ActiveReports.Shape)
		Me.tb_Location = CType(Me.gh_Location.Controls(1), DataDynamics.ActiveReports.TextBox)
		Me.Label8 = CType(Me.gh_Location.Controls(2), DataDynamics.ActiveReports.Label)
		Me.Label6 = CType(Me.gh_Location.Controls(3), DataDynamics.ActiveReports.Label)
		Me.Label7 = CType(Me.gh_Location.Controls(4), DataDynamics.ActiveReports.Label)
		Me.Label10 = CType(Me.gh_Location.Controls(5), DataDynamics.ActiveReports.Label)
		Me.tbDetailLocation = CType(Me.Detail.Controls(0), DataDynamics.ActiveReports.TextBox)
		Me.tbDetailOfficer = CType(Me.Detail.Controls(1), DataDynamics.ActiveReports.TextBox)
		Me.tbDetailActivity = CType(Me.Detail.Controls(2), DataDynamics.ActiveReports.TextBox)
		Me.tb_EventStart = CType(Me.Detail.Controls(3), DataDynamics.ActiveReports.TextBox)
		Me.tb_EventEnd = CType(Me.Detail.Controls(4), DataDynamics.ActiveReports.TextBox)
		Me.tbLocationPercent = CType(Me.gf_Location.Controls(0), DataDynamics.ActiveReports.TextBox)
		Me.Label5 = CType(Me.gf_Location.Controls(1), DataDynamics.ActiveReports.Label)
		Me.tbLocationTotal = CType(Me.gf_Location.Controls(2), DataDynamics.ActiveReports.TextBox)
		Me.Line = CType(Me.gf_Location.Controls(3), DataDynamics.ActiveReports.Line)
		Me.tbActivityPercent = CType(Me.gf_Event.Controls(0), DataDynamics.ActiveReports.TextBox)
		Me.Label1 = CType(Me.gf_Event.Controls(1), DataDynamics.ActiveReports.Label)
		Me.tbIncidentTotal = CType(Me.gf_Event.Controls(2), DataDynamics.ActiveReports.TextBox)
		Me.Line1 = CType(Me.gf_Event.Controls(3), DataDynamics.ActiveReports.Line)
		' ActivityType1 to ActivityType6 sit in the officer, group and report footers; this class
		' only binds them and never sets their text.
		Me.ActivityType1 = CType(Me.gf_Officer.Controls(0), DataDynamics.ActiveReports.TextBox)
		Me.ActivityType2 = CType(Me.gf_Officer.Controls(1), DataDynamics.ActiveReports.TextBox)
		Me.ActivityType3 = CType(Me.gf_Group.Controls(0), DataDynamics.ActiveReports.TextBox)
		Me.ActivityType4 = CType(Me.gf_Group.Controls(1), DataDynamics.ActiveReports.TextBox)
		Me.lblPage = CType(Me.PageFooter.Controls(0), DataDynamics.ActiveReports.Label)
		Me.txtPageNumber = CType(Me.PageFooter.Controls(1), DataDynamics.ActiveReports.TextBox)
		Me.Label4 = CType(Me.PageFooter.Controls(2), DataDynamics.ActiveReports.Label)
		Me.txtPageCount = CType(Me.PageFooter.Controls(3), DataDynamics.ActiveReports.TextBox)
		Me.tb_Footer = CType(Me.PageFooter.Controls(4), DataDynamics.ActiveReports.TextBox)
		Me.tb_FooterCopyright = CType(Me.PageFooter.Controls(5), DataDynamics.ActiveReports.TextBox)
		Me.ActivityType5 = CType(Me.ReportFooter.Controls(0), DataDynamics.ActiveReports.TextBox)
		Me.ActivityType6 = CType(Me.ReportFooter.Controls(1), DataDynamics.ActiveReports.TextBox)
	End Sub

#End Region
#Region "Properties"
	''' <summary>
	''' Suppresses grouping by group name; Report_DataInitialize reads it to choose which sections
	''' to hide and how to sort.
	''' </summary>
	Public Property NoGroupGrouping() As Boolean
		Get
			Return _nogroupgrouping
		End Get
		Set(ByVal Value As Boolean)
			_nogroupgrouping = Value
		End Set
	End Property
	''' <summary>
	''' Suppresses grouping by officer; when both flags are set, both hiding blocks in
	''' Report_DataInitialize run in turn.
	''' </summary>
	Public Property NoUserGrouping() As Boolean
		Get
			Return _nousergrouping
		End Get
		Set(ByVal Value As Boolean)
			_nousergrouping = Value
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
	Public Property USERTOGET() As Integer
		Get
			Return _usertoget
		End Get
		Set(ByVal Value As Integer)
			_usertoget = Value
		End Set
	End Property
	Public Property FK_Group() As Integer
		Get
			Return _fkgroup
		End Get
		Set(ByVal Value As Integer)
			_fkgroup = Value
		End Set
	End Property
	Public Property CONNECTIONSTRING() As String
		Get
			Return _connectionstring
		End Get
		Set(ByVal Value As String)
			_connectionstring = Value
		End Set
	End Property
	''' <summary>
	''' Sent as a VarChar parameter declared with size 36.
	''' </summary>
	Public Property SESSIONID() As String
		Get
			Return _sessionid
		End Get
		Set(ByVal Value As String)
			_sessionid = Value
		End Set
	End Property
	Public Property STARTDATE() As Date
		Get
			Return _startdate
		End Get
		Set(ByVal Value As Date)
			_startdate = Value
		End Set
	End Property
	Public Property ENDDATE() As Date
		Get
			Return _enddate
		End Get
		Set(ByVal Value As Date)
			_enddate = Value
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
	''' <summary>
	''' Only controls which sections, columns and labels are shown, because the stored procedure is
	''' always asked for details.
	''' </summary>
	Public Property IncludeDetails() As Boolean
		Get
			Return _IncludeDetails
		End Get
		Set(ByVal Value As Boolean)
			_IncludeDetails = Value
		End Set
	End Property
	''' <summary>
	''' Read in ReportStart to pick the chart style. The value none hides the chart entirely.
	''' </summary>
	Public Property ChartType() As ReportChartType
		Get
			Return _ChartType
		End Get
		Set(ByVal Value As ReportChartType)
			_ChartType = Value
		End Set
	End Property
	Public Property ReportName() As String
		Get
			Return _reportname
		End Get
		Set(ByVal Value As String)
			_reportname = Value
		End Set
	End Property
	Public Property ReportDescription() As String
		Get
			Return _reportdescription
		End Get
		Set(ByVal Value As String)
			_reportdescription = Value
		End Set
	End Property
	Public Property Activities() As String
		Get
			Return _Activities
		End Get
		Set(ByVal Value As String)
			_Activities = Value
		End Set
	End Property
	Public Property Locations() As String
		Get
			Return _Locations
		End Get
		Set(ByVal Value As String)
			_Locations = Value
		End Set
	End Property
	''' <summary>
	''' Report_DataInitialize sets it to 1 once the summed count reaches 1; otherwise it keeps
	''' whatever value the caller gave.
	''' </summary>
	Public Property ReturnData() As String
		Get
			Return _ReturnData
		End Get
		Set(ByVal Value As String)
			_ReturnData = Value
		End Set
	End Property
	''' <summary>
	''' Compared with "Activities" and "Locations". Any other value gets neither the Activities
	''' layout nor the section reordering in ReportStart, and leaves both label columns of the chart
	''' table empty.
	''' </summary>
	Public Property GroupBy() As String
		Get
			Return _GroupBy
		End Get
		Set(ByVal Value As String)
			_GroupBy = Value
		End Set
	End Property
	''' <summary>
	''' Compared with "Date", "CaseNumber", "Officer" and "Location". Any other value leaves the
	''' DataView unsorted in the no-grouping layouts.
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
#Region "Events"
	''' <summary>
	''' Runs the stored procedure, builds the chart from its first result set and the event table
	''' from its second, then chooses the visible sections and the data source. The order matters:
	''' totals summed while reading feed the footer percentages, and the visibility settings at the
	''' end override those made in the grouping branches.
	''' </summary>
	Private Sub Report_DataInitialize(ByVal sender As Object, ByVal e As EventArgs) Handles Me.DataInitialize
		populateHeader()
		Dim r As SqlDataReader

		Dim dr As DataRow
		' Holds the event rows from the second result set. Column order matters, because rows are
		' copied into it by position below.
		Dim dt As New DataTable()
		dt.Columns.Add(New DataColumn("ActivityType", GetType(String)))
		dt.Columns.Add(New DataColumn("GroupName", GetType(String)))
		dt.Columns.Add(New DataColumn("OfficerName", GetType(String)))
		dt.Columns.Add(New DataColumn("Location", GetType(String)))
		dt.Columns.Add(New DataColumn("EventStart", GetType(DateTime)))
		dt.Columns.Add(New DataColumn("EventEnd", GetType(DateTime)))
		dt.Columns.Add(New DataColumn("CaseNumber", GetType(String)))
		Dim details As Boolean
		' The reader is opened with CloseConnection, so closing it also closes this connection.
		' The Finally block covers paths where that does not happen.
		Dim conn As New SqlConnection(CONNECTIONSTRING)
		Dim cmd As New SqlCommand
		cmd.CommandType = CommandType.StoredProcedure
		cmd.CommandText = "r_DailyEventCounts"
		cmd.Connection = conn
		' Values are assigned by position in the With block below, so this order must match the
		' Item indexes used there.
		cmd.Parameters.Add(New SqlParameter("@fk_UserToGet", SqlDbType.Int, 4))
		cmd.Parameters.Add(New SqlParameter("@StartDate", SqlDbType.DateTime, 8))
		cmd.Parameters.Add(New SqlParameter("@EndDate", SqlDbType.DateTime, 8))
		cmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
		cmd.Parameters.Add(New SqlParameter("@SessionID", SqlDbType.VarChar, 36))
		cmd.Parameters.Add(New SqlParameter("@fk_Group", SqlDbType.Int, 4))
		cmd.Parameters.Add(New SqlParameter("@showDetails", SqlDbType.Bit, 1))
		cmd.Parameters.Add(New SqlParameter("@Activities", SqlDbType.VarChar, 8000))
		cmd.Parameters.Add(New SqlParameter("@Locations", SqlDbType.VarChar, 255))
		cmd.Parameters.Add(New SqlParameter("@GroupBy", SqlDbType.VarChar, 255))
		details = _IncludeDetails
		With cmd.Parameters
			.Item(0).Value = USERTOGET
			.Item(1).Value = STARTDATE
			.Item(2).Value = ENDDATE
			.Item(3).Value = FK_USER
			.Item(4).Value = SESSIONID
			.Item(5).Value = FK_Group
			' @showDetails is always sent as True, so the event result set is requested whether or
			' not IncludeDetails is set.
			.Item(6).Value = True
			.Item(7).Value = Activities
			.Item(8).Value = Locations
			.Item(9).Value = GroupBy
		End With

		Try
			conn.Open()

			r = cmd.ExecuteReader(CommandBehavior.CloseConnection)
			' Chart source with one row per row of the first result set. The label goes into
			' ActivityType or Location depending on GroupBy, and the other column stays null.
			Dim dt2 As New DataTable
			dt2.Columns.Add("ActivityType", GetType(String))
			dt2.Columns.Add("ActivityCount", GetType(Integer))
			dt2.Columns.Add("Location", GetType(String))

			While r.Read()
				dr = dt2.NewRow
				If _GroupBy = "Activities" Then
					dr("ActivityType") = r("ActivityType")
				ElseIf _GroupBy = "Locations" Then
					dr("Location") = r("Location")
				End If
				dr("ActivityCount") = r("ActivityCount")

				dt2.Rows.Add(dr)

				' Both totals add the same ActivityCount. For example, rows with counts 4, 6 and
				' 10 give 20 for each total.
				_totalActivities += CInt(r("ActivityCount")) 'total number of activities
				_totalLocations += CInt(r("ActivityCount")) 'total number of locations

				' ReturnData is a String, so it receives "1" through implicit conversion once a
				' positive running total exists.
				If _totalActivities >= 1 Then ReturnData = 1
			End While
			' The series takes its X labels from the column matching GroupBy and its Y values from
			' ActivityCount. Series(0) must exist in the chart defined by the layout.
			ChartControl.DataSource = dt2
			If _GroupBy = "Activities" Then
				ChartControl.Series(0).ValueMemberX = "ActivityType"
				ChartControl.Series(0).AxisX.Title = "Activity Type"
				ChartControl.Series(0).AxisX.Visible = True
				ChartControl.Series(0).AxisX.LabelsVisible = True
			Else
				ChartControl.Series(0).ValueMemberX = "Location"
				ChartControl.Series(0).AxisX.Title = "Location"
			End If

			ChartControl.Series(0).ValueMembersY = "ActivityCount"
			ChartControl.Series(0).ColorPalette = CType(1, DataDynamics.ActiveReports.Chart.ColorPalette)
			' Without a description the title is just the report name. For example, name "Counts"
			' with description "March" gives "Counts - March".
			If ReportDescription = "" Then
				Me.lblReportName.Text = ReportName
			Else
				Me.lblReportName.Text = ReportName & " - " & ReportDescription
			End If

			' Trace: point 1 is drawn in the starting colour (255,128,128), branch 1 then picks
			' (255,0,0) for point 2, and branch 30 picks the colour of point 31. Point 31's pass
			' takes the Else, restores the starting colour and brings colorcount back to 1. Point
			' 32 therefore repeats point 1, and the cycle is 31 points long.
			Dim colorcount As Integer = 1
			Dim red As Integer = 255
			Dim green As Integer = 128
			Dim blue As Integer = 128

			' The colour chosen at the end of each pass is used by the next point. colorcount
			' starts at 1, so the branch for colorcount n colours point n. After the colorcount 30
			' colour, the Else returns to the starting colour, so the palette repeats.
			For Each p As DataDynamics.ActiveReports.Chart.DataPoint In ChartControl.Series(0).Points
				' Each point appears in the legend under its X label.
				p.DisplayInLegend = True
				p.LegendText = p.XValue.ToString & String.Empty
				Dim bd As New Backdrop(Color.FromArgb(red, green, blue))
				p.Backdrop = bd
				If colorcount = 1 Then
					red = 255
					green = 0
					blue = 0
				ElseIf colorcount = 2 Then
					red = 128
					green = 64
					blue = 4
				ElseIf colorcount = 3 Then
					red = 128
					green = 0
					blue = 0
				ElseIf colorcount = 4 Then
					red = 255
					green = 255
					blue = 128
				ElseIf colorcount = 5 Then
					red = 255
					green = 255
					blue = 0
				ElseIf colorcount = 6 Then
					red = 255
					green = 128
					blue = 64
				ElseIf colorcount = 7 Then
					red = 255
					green = 128
					blue = 0
				ElseIf colorcount = 8 Then
					red = 128
					green = 64
					blue = 0
				ElseIf colorcount = 9 Then
					red = 128
					green = 128
					blue = 0
				ElseIf colorcount = 10 Then
					red = 0
					green = 255
					blue = 128
				ElseIf colorcount = 11 Then
					red = 0
					green = 255
					blue = 64
				ElseIf colorcount = 12 Then
					red = 0
					green = 128
					blue = 128
				ElseIf colorcount = 13 Then
					red = 0
					green = 128
					blue = 64
				ElseIf colorcount = 14 Then
					red = 0
					green = 64
					blue = 64
				ElseIf colorcount = 15 Then
					red = 128
					green = 128
					blue = 128
				ElseIf colorcount = 16 Then
					red = 192
					green = 192
					blue = 192
				ElseIf colorcount = 17 Then
					red = 0
					green = 128
					blue = 255
				ElseIf colorcount = 18 Then
					red = 0
					green = 128
					blue = 192
				ElseIf colorcount = 19 Then
					red = 128
					green = 128
					blue = 255
				ElseIf colorcount = 20 Then
					red = 0
					green = 0
					blue = 160
				ElseIf colorcount = 21 Then
					red = 255
					green = 128
					blue = 192
				ElseIf colorcount = 22 Then
					red = 128
					green = 128
					blue = 192
				ElseIf colorcount = 23 Then
					red = 128
					green = 0
					blue = 64
				ElseIf colorcount = 24 Then
					red = 128
					green = 0
					blue = 128
				ElseIf colorcount = 25 Then
					red = 255
					green = 0
					blue = 128
				ElseIf colorcount = 26 Then
					red = 128
					green = 0
					blue = 255
				ElseIf colorcount = 27 Then
					red = 64
					green = 0
					blue = 128
				ElseIf colorcount = 28 Then
					red = 255
					green = 255
					blue = 255
				ElseIf colorcount = 29 Then
					red = 255
					green = 0
					blue = 25
				ElseIf colorcount = 30 Then
					red = 128
					green = 255
					blue = 0
				Else
					red = 255
					green = 128
					blue = 128
					' Setting 0 here lets the increment below bring colorcount back to 1.
					colorcount = 0
				End If
				colorcount = colorcount + 1
			Next

			' The second result set holds the single events. Reader ordinals 0 to 5 map to the
			' first six DataTable columns, ordinal 6 is not copied, and ordinal 7 becomes
			' CaseNumber. Any change to the procedure's column order must be mirrored here.
			If r.NextResult() Then
				While r.Read()
					dr = dt.NewRow
					dr(0) = r(0)
					dr(1) = r(1)
					dr(2) = r(2)
					dr(3) = r(3)
					dr(4) = r(4)
					dr(5) = r(5)
					dr(6) = r(7)

					dt.Rows.Add(dr)
				End While
			End If
			r.Close()
		Catch ex As SqlException
			Throw

		Finally
			If Not r Is Nothing AndAlso Not (r.IsClosed) Then
				r.Close()
			End If
			If conn.State = ConnectionState.Open Then
				conn.Close()
			End If
		End Try
		' Marks all rows unchanged before the table is bound to the report.
		dt.AcceptChanges()
		' In the Activities branch, the three no-grouping blocks below run in turn and each
		' assigns DataSource, so the last one that runs decides the sort. For example, with
		' NoUserGrouping set and a non-empty Activities filter, the filter block's sort is the one
		' used.
		If _GroupBy = "Activities" Then
			If _nogroupgrouping = True OrElse _nousergrouping = True Then
				If _nogroupgrouping = True Then
					Me.gh_Group.Visible = False
					' Clearing DataField stops the hidden header from still starting a new group
					' each time GroupName changes.
					gh_Group.DataField = String.Empty
					Me.gf_Group.Visible = False
					Me.gf_Event.Visible = False
					Me.gh_Event.Visible = False
					' Without a group level, rows are ordered by the chosen key alone. For
					' example, SortBy "Officer" gives OfficerName, then EventStart, then
					' ActivityType.
					Dim d As New DataView(dt)
					If _SortBy = "Date" Then
						d.Sort = "EventStart, OfficerName, ActivityType ASC"
					ElseIf _SortBy = "CaseNumber" Then
						d.Sort = "CaseNumber, EventStart, OfficerName, ActivityType ASC"
					ElseIf _SortBy = "Officer" Then
						d.Sort = "OfficerName, EventStart, ActivityType ASC"
					ElseIf _SortBy = "Location" Then
						d.Sort = "Location ASC, EventStart"
					End If
					Me.DataSource = d
				End If
				If _nousergrouping = True Then
					Me.gh_Officer.Visible = False
					gh_Officer.DataField = String.Empty
					Me.gf_Officer.Visible = False
					Me.gh_Location.Visible = False
					Me.gf_Location.Visible = False
					Me.tbDetailActivity.Visible = False
					Dim d As New DataView(dt)
					If _SortBy = "Date" Then
						d.Sort = "GroupName, ActivityType ASC, EventStart asc, Location ASC"
					ElseIf _SortBy = "CaseNumber" Then
						d.Sort = "GroupName, ActivityType ASC, CaseNumber asc,  Location ASC"
					ElseIf _SortBy = "Officer" Then
						d.Sort = "GroupName, ActivityType ASC, OfficerName, Location ASC"
					ElseIf _SortBy = "Location" Then
						d.Sort = "GroupName, Location ASC, EventStart"
					End If
					Me.DataSource = d
				End If
				' Or evaluates both sides. If either filter is non-empty, the event group and the
				' location column are shown again and the view is re-sorted with GroupName and
				' ActivityType leading, replacing any view set above.
				If Not Activities = "" Or Not Locations = "" Then
					Me.gh_Event.Visible = True
					Me.gf_Event.Visible = True
					Me.tbDetailLocation.Visible = True
					Me.tbDetailActivity.Visible = False
					Me.gh_Location.Visible = False
					Me.gf_Location.Visible = False
					Dim d As New DataView(dt)
					If _SortBy = "Date" Then
						d.Sort = "GroupName, ActivityType ASC, EventStart, Location ASC, Officername asc"
					ElseIf _SortBy = "CaseNumber" Then
						d.Sort = "GroupName, ActivityType ASC, CaseNumber, Location ASC, Officername asc"
					ElseIf _SortBy = "Officer" Then
						d.Sort = "GroupName, ActivityType ASC, OfficerName ASC, Location ASC"
					ElseIf _SortBy = "Location" Then
						d.Sort = "GroupName, Location ASC, EventStart"
					End If
					Me.DataSource = d
				End If
				Me.tbDetailLocation.Visible = True
			Else
				Me.gh_Location.Visible = False
				Me.gf_Location.Visible = False
				Me.tbDetailActivity.Visible = False
				Me.DataSource = dt
				Me.DataMember = dt.TableName
			End If

		Else
			' The non-Activities branch mirrors the one above: the location group is shown, the
			' event group is hidden, and detail rows show the activity instead of the location.
			If _nogroupgrouping = True OrElse _nousergrouping = True Then
				If _nogroupgrouping = True Then
					Me.gh_Group.Visible = False
					gh_Group.DataField = String.Empty
					Me.gf_Group.Visible = False
					Me.gf_Event.Visible = False
					Me.gh_Event.Visible = False
					Me.tbDetailLocation.Visible = False
					Me.gh_Location.Visible = False
					Me.gf_Location.Visible = False
					Me.tbDetailActivity.Visible = True
					Dim d As New DataView(dt)
					If _SortBy = "Date" Then
						d.Sort = "EventStart, OfficerName, ActivityType ASC"
					ElseIf _SortBy = "CaseNumber" Then
						d.Sort = "CaseNumber, EventStart, OfficerName, ActivityType ASC"
					ElseIf _SortBy = "Officer" Then
						d.Sort = "OfficerName, EventStart, ActivityType ASC"
					ElseIf _SortBy = "Location" Then
						d.Sort = "Location ASC, EventStart"
					End If
					Me.DataSource = d
				End If
				If _nousergrouping = True Then
					Me.gh_Officer.Visible = False
					gh_Officer.DataField = String.Empty
					Me.gf_Officer.Visible = False
					Me.gh_Location.Visible = True
					Me.gf_Location.Visible = True
					Me.tbDetailActivity.Visible = True
					Me.gh_Event.Visible = False
					Me.gf_Event.Visible = False
					Me.tbDetailLocation.Visible = False

					' These sorts keep GroupName and then Location first. For example, SortBy
					' "CaseNumber" orders by GroupName, Location, CaseNumber, ActivityType.
					Dim d As New DataView(dt)
					If _SortBy = "Date" Then
						d.Sort = "GroupName, Location ASC, EventStart, ActivityType ASC"

					ElseIf _SortBy = "CaseNumber" Then
						d.Sort = "GroupName, Location ASC, CaseNumber, ActivityType ASC"
					ElseIf _SortBy = "Officer" Then
						d.Sort = "GroupName, Location ASC, OfficerName, ActivityType ASC"
					ElseIf _SortBy = "Location" Then
						d.Sort = "GroupName, Location ASC, EventStart"
					End If
					Me.DataSource = d
				End If
				If Not Activities = "" Or Not Locations = "" Then
					Me.gh_Location.Visible = True
					Me.gf_Location.Visible = True
					Me.tbDetailActivity.Visible = True
					Me.gh_Event.Visible = False
					Me.gf_Event.Visible = False
					Me.tbDetailLocation.Visible = False
					Dim d As New DataView(dt)
					If _SortBy = "Date" Then
						d.Sort = "GroupName, Location ASC, EventStart, ActivityType ASC, Officername asc"
					ElseIf _SortBy = "CaseNumber" Then
						d.Sort = "GroupName, Location ASC, CaseNumber, ActivityType ASC, Officername asc"
					ElseIf _SortBy = "Officer" Then
						d.Sort = "GroupName, Location ASC, OfficerName ASC, ActivityType ASC"
					ElseIf _SortBy = "Location" Then
						d.Sort = "GroupName, Location ASC, EventStart"
					End If
					Me.DataSource = d
				End If
			Else
				Me.gh_Location.Visible = True
				Me.gf_Location.Visible = True
				Me.tbDetailActivity.Visible = True
				Me.gh_Event.Visible = False
				Me.gf_Event.Visible = False
				Me.tbDetailLocation.Visible = False
				Me.DataSource = dt
				Me.DataMember = dt.TableName
			End If
		End If

		' Sets margins of 0.5 on every side, whatever the layout file holds.
		Me.PageSettings.Margins.Left = 0.5
		Me.PageSettings.Margins.Right = 0.5
		Me.PageSettings.Margins.Top = 0.5
		Me.PageSettings.Margins.Bottom = 0.5
		populatefooter()
		' A USERTOGET of -1 shows the per-officer footer and any other value hides it. The
		' IncludeDetails block below can still hide it.
		If USERTOGET = -1 Then
			Me.gf_Officer.Visible = True
		Else
			Me.gf_Officer.Visible = False
		End If
		' This choice is overwritten below, where both IncludeDetails branches make gf_Group
		' visible.
		If FK_Group = -1 Then
			Me.gf_Group.Visible = True
		Else
			Me.gf_Group.Visible = False
		End If

		' In summary mode the officer header and footer, the detail columns, the date columns and
		' the column labels are hidden, leaving the group counts. The Detail section itself stays
		' visible. For Activities, the event group is forced on and the location group off,
		' overriding the earlier branches.
		If _IncludeDetails = False Then
			gh_Officer.Visible = False
			gf_Officer.Visible = False
			Detail.Visible = True
			tb_EventStart.Visible = False
			tb_EventEnd.Visible = False
			tbDetailActivity.Visible = False
			tbDetailLocation.Visible = False
			tbDetailOfficer.Visible = False
			Label.Visible = False
			Label3.Visible = False
			Label9.Visible = False
			Label2.Visible = False
			Label6.Visible = False
			Label7.Visible = False
			Label8.Visible = False
			Label10.Visible = False
			If _GroupBy = "Activities" Then
				gh_Event.Visible = True
				gf_Event.Visible = True
				gh_Location.Visible = False
				gf_Location.Visible = False
			End If
			gf_Group.Visible = True
			ReportFooter.Visible = True
			' The location header shape is 0.19 high in summary mode and 0.375 with details,
			' because its labels are hidden in summary mode.
			Shape.Height = 0.19F
		Else
			gf_Group.Visible = True
			ReportFooter.Visible = True
			If _GroupBy = "Activities" Then
				gh_Event.Visible = True
				gf_Event.Visible = True
				gh_Location.Visible = False
				gf_Location.Visible = False
			End If
			Shape.Height = 0.375F
		End If
	End Sub

	''' <summary>
	''' Fills the page footer with the generating user's name and a notice stamped with the current
	''' year.
	''' </summary>
	Private Sub populatefooter()
		tb_Footer.Text = "Report generated by " & UserName
		tb_FooterCopyright.Text = "©" & Now.Year & " " & "Contoso Ltd."
	End Sub

	''' <summary>
	''' Creates a HeaderLandscape, passes it the connection string and the report's date range, and
	''' hosts it in the header subreport control. STARTDATE and ENDDATE must be set before the
	''' report runs.
	''' </summary>
	Private Sub populateHeader()
		Dim header As New HeaderLandscape
		header.ReportType = Nothing
		header.ConnectionString = CONNECTIONSTRING
		header.Suffix = "Activity Count"
		header.STARTDATE = STARTDATE
		header.ENDDATE = ENDDATE
		header.Image = "dailyLogGFX.jpg"
		sub_Header.Report = header
	End Sub

	''' <summary>
	''' Sets landscape orientation, reorders the group sections when grouping by Locations, and
	''' applies the chart style. GroupBy and ChartType must already be set when the report starts.
	''' </summary>
	Private Sub DailyEventCounts_ReportStart(ByVal sender As Object, ByVal e As EventArgs) Handles Me.ReportStart
		Me.PageSettings.Orientation = DataDynamics.ActiveReports.Document.PageOrientation.Landscape
		If _GroupBy = "Locations" Then
			Dim fe As DataDynamics.ActiveReports.Section
			Dim fl As DataDynamics.ActiveReports.Section = Nothing

			fe = Nothing

			' These are fixed indexes into the layout's section collection, not names. Adding or
			' moving sections in the layout changes which sections are picked here and where they
			' are inserted.
			fl = Me.Sections(5)
			fe = Me.Sections(7)

			Me.Sections.Insert(4, fl)
			Me.Sections.Insert(8, fe)
		End If

		' The numbers cast here are values of the library's ChartType enumeration. A ChartType
		' matching no case keeps the chart type from the layout. The none case hides the chart and
		' shrinks the report header to 1.25.
		Select Case _ChartType
			Case Is = ReportChartType.bar
				ChartControl.Series(0).Type = CType(3, DataDynamics.ActiveReports.Chart.ChartType)
				ChartControl.Series(0).Legend.Visible = True
			Case Is = ReportChartType.pie
				ChartControl.Series(0).Type = CType(10, DataDynamics.ActiveReports.Chart.ChartType)
				ChartControl.Series(0).ChartArea.Projection.ProjectionDY = 1
				ChartControl.Series(0).Legend.Visible = True
			Case Is = ReportChartType.line
				ChartControl.Series(0).Type = CType(16, DataDynamics.ActiveReports.Chart.ChartType)
				ChartControl.Series(0).Legend.Visible = True
			Case Is = ReportChartType.none
				ChartControl.Visible = False
				ReportHeader.Height = 1.25
		End Select
	End Sub

	''' <summary>
	''' Counts fetched rows. The group header BeforePrint handlers reset the count, and the group
	''' footers read it.
	''' </summary>
	Private Sub DailyEventCounts_FetchData(ByVal sender As Object, ByVal eArgs As DataDynamics.ActiveReports.ActiveReport.FetchEventArgs) Handles Me.FetchData
		_currentRecord += 1
	End Sub

	''' <summary>
	''' Prints the group's rows as a share of the summed count. For example, 5 rows against a total
	''' of 20 give 0.25, which the named format "percent" prints as 25.00%. The numerator counts
	''' rows, not ActivityCount values. If either value is zero, the text box is left as it was.
	''' </summary>
	Private Sub gf_Event_Format(ByVal sender As Object, ByVal e As EventArgs) Handles gf_Event.Format
		If _currentRecord > 0 And _totalActivities > 0 Then
			tbActivityPercent.Text = Format(_currentRecord / _totalActivities, "percent")
		End If
	End Sub

	''' <summary>
	''' Reset at the start of each event group, so the footer counts only that group's rows.
	''' </summary>
	Private Sub gh_Event_BeforePrint(ByVal sender As Object, ByVal e As EventArgs) Handles gh_Event.BeforePrint
		_currentRecord = 0
	End Sub

	''' <summary>
	''' Same calculation against _totalLocations, guarded by _totalActivities. Both hold the same
	''' sum, so the guard and the divisor agree.
	''' </summary>
	Private Sub gf_Location_Format(ByVal sender As Object, ByVal e As EventArgs) Handles gf_Location.Format
		If _currentRecord > 0 And _totalActivities > 0 Then
			tbLocationPercent.Text = Format(_currentRecord / _totalLocations, "percent")
		End If
	End Sub

	''' <summary>
	''' Reset at the start of each location group, so its footer counts only that group's rows.
	''' </summary>
	Private Sub gh_Location_BeforePrint(ByVal sender As Object, ByVal e As EventArgs) Handles gh_Location.BeforePrint
		_currentRecord = 0
	End Sub

	''' <summary>
	''' Toggle for alternating row shading. It starts as True, so the first detail row is white.
	''' </summary>
	Private flag As Boolean = True
	''' <summary>
	''' Shades rows alternately White and WhiteSmoke. It then formats the event start and end
	''' through ZENMERELTimeFormat, but only when the field exists and is not null; otherwise the
	''' text boxes are left unchanged.
	''' </summary>
	Private Sub Detail_Format(ByVal sender As Object, ByVal e As EventArgs) Handles Detail.Format
		If flag Then
			Me.Detail.BackColor = Color.White
			flag = False
		Else
			Me.Detail.BackColor = Color.WhiteSmoke
			flag = True
		End If
		If Me.Fields.Contains("eventstart") AndAlso Not Me.Fields.Item("eventstart").Value Is System.DBNull.Value Then
			tb_EventStart.Text = ZENMERELTimeFormat.formatZENMERELDateTime(Me.Fields.Item("eventstart").Value, False)
		End If
		If Me.Fields.Contains("eventend") AndAlso Not Me.Fields.Item("eventend").Value Is System.DBNull.Value Then
			tb_EventEnd.Text = ZENMERELTimeFormat.formatZENMERELDateTime(Me.Fields.Item("eventend").Value, False)
		End If
	End Sub

	Private Sub ReportHeader_Format(ByVal sender As Object, ByVal e As EventArgs) Handles ReportHeader.Format

	End Sub
#End Region
End Class
