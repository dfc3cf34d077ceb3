' Builds a landscape year-to-date incident report from one stored procedure call that returns two
' result sets: the first is charted as a count per incident type, and the second is bound as
' detail rows of report type, group, officer and date. The caller sets the connection, user,
' group, session and filter properties before the run. DataInitialize then fills the header
' subreport, chart, data source and footer text. FetchData flags each detail row as falling in the
' current week, month and year, and ReportStart picks the orientation and chart type. Group and
' officer sections are shown, hidden or left out of the sort according to the -1 selectors and the
' two grouping flags.
Imports DataDynamics.ActiveReports
Imports DataDynamics.ActiveReports.Document
Imports System.Data.SqlClient
Imports System.Drawing
Imports DataDynamics.ActiveReports.Chart
Imports DataDynamics.ActiveReports.Chart.Graphics
Imports System.Globalization

''' <summary>
''' Layout comes from the embedded rpx resource, and every control field below is bound by its
''' position in that layout. DataInitialize reads all the public properties, so they must be set
''' before the report runs.
''' </summary>
Public Class IncidentCountYearToDate
    Inherits DataDynamics.ActiveReports.ActiveReport
    Private WithEvents ReportHeader As DataDynamics.ActiveReports.ReportHeader
    Private WithEvents PageHeader As DataDynamics.ActiveReports.PageHeader
    Private WithEvents gh_Group As DataDynamics.ActiveReports.GroupHeader
    Private WithEvents gh_Officer As DataDynamics.ActiveReports.GroupHeader
    Private WithEvents gh_ReportType As DataDynamics.ActiveReports.GroupHeader
    Private WithEvents Detail As DataDynamics.ActiveReports.Detail
    Private WithEvents gf_Activity As DataDynamics.ActiveReports.GroupFooter
    Private WithEvents gf_Officer As DataDynamics.ActiveReports.GroupFooter
    Private WithEvents gf_Group As DataDynamics.ActiveReports.GroupFooter
    Private WithEvents PageFooter As DataDynamics.ActiveReports.PageFooter
    Private WithEvents ReportFooter As DataDynamics.ActiveReports.ReportFooter
    ''' <summary>
    ''' Header subreport slot; populateHeader places a HeaderLandscape instance in it.
    ''' </summary>
    Private sub_Header As DataDynamics.ActiveReports.SubReport
    ''' <summary>
    ''' Chart in the report header, fed from the first result set and coloured point by point in
    ''' DataInitialize; ReportStart sets its series type.
    ''' </summary>
    Private ChartControl As DataDynamics.ActiveReports.ChartControl
    Private lblReportName As DataDynamics.ActiveReports.Label
    Private Label2 As DataDynamics.ActiveReports.Label
    Private Label3 As DataDynamics.ActiveReports.Label
    Private Label4 As DataDynamics.ActiveReports.Label
    Private tb_GroupName As DataDynamics.ActiveReports.TextBox
    Private tb_OfficerName As DataDynamics.ActiveReports.TextBox
    Private ReportType1 As DataDynamics.ActiveReports.TextBox
    Private tb_Week As DataDynamics.ActiveReports.TextBox
    Private tb_Month As DataDynamics.ActiveReports.TextBox
    Private tb_Year As DataDynamics.ActiveReports.TextBox
    Private tb_ReportType As DataDynamics.ActiveReports.TextBox
    Private Label5 As DataDynamics.ActiveReports.Label
    Private Label6 As DataDynamics.ActiveReports.Label
    Private Label7 As DataDynamics.ActiveReports.Label
    Private ActivityType1 As DataDynamics.ActiveReports.TextBox
    Private tb_OfficerWeekSum As DataDynamics.ActiveReports.TextBox
    Private tb_OfficerMonthSum As DataDynamics.ActiveReports.TextBox
    Private tb_OfficerYearSum As DataDynamics.ActiveReports.TextBox
    Private ActivityType4 As DataDynamics.ActiveReports.TextBox
    Private tb_GroupWeekSum As DataDynamics.ActiveReports.TextBox
    Private tb_GroupMonthSum As DataDynamics.ActiveReports.TextBox
    Private tb_GroupYearSum As DataDynamics.ActiveReports.TextBox
    Private tb_Footer As DataDynamics.ActiveReports.TextBox
    Private txtPageCount As DataDynamics.ActiveReports.TextBox
    Private Label8 As DataDynamics.ActiveReports.Label
    Private txtPageNumber As DataDynamics.ActiveReports.TextBox
    Private lblPage As DataDynamics.ActiveReports.Label
    Private tb_FooterCopyright As DataDynamics.ActiveReports.TextBox
    Private ActivityType5 As DataDynamics.ActiveReports.TextBox
    Private tb_TotalWeekSum As DataDynamics.ActiveReports.TextBox
    Private tb_TotalMonthSum As DataDynamics.ActiveReports.TextBox
    Private tb_TotalYearSum As DataDynamics.ActiveReports.TextBox

    Private _fkuser As Int32
    Private _fkgroup As Int32
    Private _usertoget As Int32
    Private _sessionid As String
    Private _connectionstring As String
    ''' <summary>
    ''' Read in ReportStart. Bar and pie each change the series; any other value leaves the type the
    ''' layout defines.
    ''' </summary>
    Private _ChartType As ReportChartType
    Private _reportname As String
    Private _reportdescription As String
    Private _Incidents As String
    Private _Locations As String
    Private _username As String
    ''' <summary>
    ''' Both running totals add each chart row's IncidentCount while the first result set is read.
    ''' </summary>
    Private _totalIncidents As Int32
    Private _totalLocations As Int32

    '7.20.2015
    'Knowing if grouping is user driven or established by report
    Private _nogroupgrouping As Boolean = False
    ''' <summary>
    ''' When set, officer headers and footers are hidden and detail rows are sorted by group, then
    ''' report type. If both flags are set, this sort is the one left bound.
    ''' </summary>
    Private _nousergrouping As Boolean = False

    Private _currentRecord As Integer = 0

    Public Sub New()
        MyBase.New()
        Me.InitializeReport()
    End Sub

    Public Sub InitializeReport()
        ' The resource name must match the embedded rpx. Sections are looked up by name but
        ' controls by index, so reordering controls in the designer shifts these casts and can
        ' throw InvalidCastException or bind the wrong control.
        Me.LoadLayout(Me.GetType(), "JalveZo.IncidentCountYearToDate.rpx")
        Me.ReportHeader = CType(Me.Sections("ReportHeader"), DataDynamics.ActiveReports.ReportHeader)
        Me.PageHeader = CType(Me.Sections("PageHeader"), DataDynamics.ActiveReports.PageHeader)
        Me.gh_Group = CType(Me.Sections("gh_Group"), DataDynamics.ActiveReports.GroupHeader)
        Me.gh_Officer = CType(Me.Sections("gh_Officer"), DataDynamics.ActiveReports.GroupHeader)
        Me.gh_ReportType = CType(Me.Sections("gh_ReportType"), DataDynamics.ActiveReports.GroupHeader)
        Me.Detail = CType(Me.Sections("Detail"), DataDynamics.ActiveReports.Detail)
        Me.gf_Activity = CType(Me.Sections("gf_Activity"), DataDynamics.ActiveReports.GroupFooter)
        Me.gf_Officer = CType(Me.Sections("gf_Officer"), DataDynamics.ActiveReports.GroupFooter)
        Me.gf_Group = CType(Me.Sections("gf_Group"), DataDynamics.ActiveReports.GroupFooter)
        Me.PageFooter = CType(Me.Sections("PageFooter"), DataDynamics.ActiveReports.PageFooter)
        Me.ReportFooter = CType(Me.Sections("ReportFooter"), DataDynamics.ActiveReports.ReportFooter)
        ' Report header controls: index 0 is the header subreport, 1 the chart and 2 the title
        ' label filled in DataInitialize.
        Me.sub_Header = CType(Me.ReportHeader.Controls(0), DataDynamics.ActiveReports.SubReport)
        Me.ChartControl = CType(Me.ReportHeader.Controls(1), DataDynamics.ActiveReports.ChartControl)
        Me.lblReportName = CType(Me.ReportHeader.Controls(2), DataDynamics.ActiveReports.Label)
        Me.Label2 = CType(Me.PageHeader.Controls(0), DataDynamics.ActiveReports.Label)
        Me.Label3 = CType(Me.PageHeader.Controls(1), DataDynamics.ActiveReports.Label)
        Me.Label4 = CType(Me.PageHeader.Controls(2), DataDynamics.ActiveReports.Label)
        Me.tb_GroupName = CType(Me.gh_Group.Controls(0), DataDynamics.ActiveReports.TextBox)
        Me.tb_OfficerName = CType(Me.gh_Officer.Controls(0), DataDynamics.ActiveReports.TextBox)
        Me.ReportType1 = CType(Me.gh_ReportType.Controls(0), DataDynamics.ActiveReports.TextBox)
        Me.tb_Week = CType(Me.gh_ReportType.Controls(1), DataDynamics.ActiveReports.TextBox)
        Me.tb_Month = CType(Me.gh_ReportType.Controls(2), DataDynamics.ActiveReports.TextBox)
        Me.tb_Year = CType(Me.gh_ReportType.Controls(3), DataDynamics.ActiveReports.TextBox)
        Me.tb_ReportType = CType(Me.Detail.Controls(0), DataDynamics.ActiveReports.TextBox)
        Me.Label5 = CType(Me.Detail.Controls(1), DataDynamics.ActiveReports.Label)
        Me.Label6 = CType(Me.Detail.Controls(2), DataDynamics.ActiveReports.Label)
        Me.Label7 = CType(Me.Detail.Controls(3), DataDynamics.ActiveReports.Label)
        Me.ActivityType1 = CType(Me.gf_Officer.Controls(0), DataDynamics.ActiveReports.TextBox)
        Me.tb_OfficerWeekSum = CType(Me.gf_Officer.Controls(1), DataDynamics.ActiveReports.TextBox)
        Me.tb_OfficerMonthSum = CType(Me.gf_Officer.Controls(2), DataDynamics.ActiveReports.TextBox)
        Me.tb_OfficerYearSum = CType(Me.gf_Officer.Controls(3), DataDynamics.ActiveReports.TextBox)
        Me.ActivityType4 = CType(Me.gf_Group.Controls(0), DataDynamics.ActiveReports.TextBox)
        Me.tb_GroupWeekSum = CType(Me.gf_Group.Controls(1), DataDynamics.ActiveReports.TextBox)
        Me.tb_GroupMonthSum = CType(Me.gf_Group.Controls(2), DataDynamics.ActiveReports.TextBox)
        Me.tb_GroupYearSum = CType(Me.gf_Group.Controls(3), DataDynamics.ActiveReports.TextBox)
        Me.tb_Footer = CType(Me.PageFooter.Controls(0), DataDynamics.ActiveReports.TextBox)
        Me.txtPageCount = CType(Me.PageFooter.Controls(1), DataDynamics.ActiveReports.TextBox)
        Me.Label8 = CType(Me.PageFooter.Controls(2), DataDynamics.ActiveReports.Label)
        Me.txtPageNumber = CType(Me.PageFooter.Controls(3), DataDynamics.ActiveReports.TextBox)
        Me.lblPage = CType(Me.PageFooter.Controls(4), DataDynamics.ActiveReports.Label)
        Me.tb_FooterCopyright = CType(Me.PageFooter.Controls(5), DataDynamics.ActiveReports.TextBox)
        Me.ActivityType5 = CType(Me.ReportFooter.Controls(0), DataDynamics.ActiveReports.TextBox)
        Me.tb_TotalWeekSum = CType(Me.ReportFooter.Controls(1), DataDynamics.ActiveReports.TextBox)
        Me.tb_TotalMonthSum = CType(Me.ReportFooter.Controls(2), DataDynamics.ActiveReports.TextBox)
        Me.tb_TotalYearSum = CType(Me.ReportFooter.Controls(3), DataDynamics.ActiveReports.TextBox)
    End Sub

    ''' <summary>
    ''' When True, the group header and footer are hidden and GroupName is removed from this
    ''' header's break field.
    ''' </summary>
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

    Public Property FK_USER() As Int32
        Get
            Return _fkuser
        End Get
        Set(ByVal Value As Int32)
            _fkuser = Value
        End Set
    End Property

    Public Property USERTOGET() As Int32
        Get
            Return _usertoget
        End Get
        Set(ByVal Value As Int32)
            _usertoget = Value
        End Set
    End Property

    Public Property FK_Group() As Int32
        Get
            Return _fkgroup
        End Get
        Set(ByVal Value As Int32)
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

    Public Property Incidents() As String
        Get
            Return _Incidents
        End Get
        Set(ByVal Value As String)
            _Incidents = Value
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
    ''' Runs before any FetchData. It builds the header, runs r_IncidentYTDCounts, charts the first
    ''' result set and loads the second into dtTable. It then decides which group sections show,
    ''' binds the data source and registers the Week, Month and Year fields that FetchData fills.
    ''' </summary>
    Private Sub IncidentCountYearToDate_DataInitialize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.DataInitialize

        ' The header needs only CONNECTIONSTRING and the current date, so it does not depend on
        ' the query below.
        Call populateHeader()

        Dim dr As DataRow
        Dim sdr As SqlDataReader
        ' Detail rows for the report body; the column order matches the ordinal reads from the
        ' second result set.
        Dim dtTable As New DataTable
        dtTable.Columns.Add(New DataColumn("ReportType", GetType(System.String)))
        dtTable.Columns.Add(New DataColumn("GroupName", GetType(System.String)))
        dtTable.Columns.Add(New DataColumn("OfficerName", GetType(System.String)))
        dtTable.Columns.Add(New DataColumn("date", GetType(System.DateTime)))

        Dim cmd As SqlCommand
        Dim conn As New SqlConnection(CONNECTIONSTRING)

        cmd = New SqlCommand
        cmd.CommandType = CommandType.StoredProcedure
        cmd.CommandText = "r_IncidentYTDCounts"
        cmd.Connection = conn
        ' Parameters are added in this order and then filled by index below, so the two lists must
        ' stay aligned.
        cmd.Parameters.Add(New SqlParameter("@fk_UserToGet", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@SessionID", SqlDbType.VarChar, 36))
        cmd.Parameters.Add(New SqlParameter("@fk_Group", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@Incidents", SqlDbType.VarChar, 255))
        cmd.Parameters.Add(New SqlParameter("@Locations", SqlDbType.VarChar, 255))

        With cmd.Parameters
            .Item(0).Value = USERTOGET
            .Item(1).Value = FK_USER
            .Item(2).Value = SESSIONID
            .Item(3).Value = FK_Group
            .Item(4).Value = Incidents
            .Item(5).Value = Locations
        End With

        ' Cleared before Try so the Finally check still works when Open or ExecuteReader throws
        ' before a reader exists.
        sdr = Nothing
        Try
            conn.Open()
            ' CloseConnection ties the connection to the reader, so closing sdr also closes conn.
            sdr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            ' First result set: one row per incident type with its count, used only for the chart.
            Dim dt As New DataTable
            dt.Columns.Add("IncidentType", GetType(System.String))
            dt.Columns.Add("IncidentCount", GetType(System.Int32))

            While sdr.Read
                dr = dt.NewRow
                dr.Item("IncidentType") = sdr.Item("IncidentType")
                dr.Item("IncidentCount") = sdr.Item("IncidentCount")
                dt.Rows.Add(dr)

                _totalIncidents += CInt(sdr.Item("IncidentCount"))
                _totalLocations += CInt(sdr.Item("IncidentCount"))
            End While

            ' Binding X to IncidentType and Y to IncidentCount makes one chart point per row of
            ' dt, in result-set order; the colouring loop below walks these points.
            Me.ChartControl.DataSource = dt
            Me.ChartControl.Series(0).ValueMemberX = "IncidentType"
            Me.ChartControl.Series(0).ValueMembersY = "IncidentCount"
            Me.ChartControl.Series(0).ColorPalette = 1
            ' In VB a Nothing string equals "", so an unset description also produces the plain
            ' name.
            If Me.ReportDescription <> "" Then
                Me.lblReportName.Text = Me.ReportName & " - " & Me.ReportDescription
            Else
                Me.lblReportName.Text = Me.ReportName
            End If

            'CHANGE COLOR IN CHART
            Dim X As Integer = 1

            ' R, G and B hold the colour for the point about to be styled; X selects which branch
            ' supplies the colour for the following point.
            Dim R As Integer = 255
            Dim G As Integer = 128
            Dim B As Integer = 128


            ' The color picked in the body is applied to the next point, not the current one:
            ' point 0 gets the starting 255,128,128, and the branch for X = n colors point n.
            ' After the X = 30 colour, the Else returns to the starting colour, so the palette repeats.
            For Each dp As DataPoint In Me.ChartControl.Series(0).Points

                ' Legend entries show each point's X value, which is the incident type text.
                dp.DisplayInLegend = True
                dp.LegendText = CStr(dp.XValue)

                ' Worked trace: point 0 gets 255,128,128 and sets 255,0,0; point 1 gets 255,0,0
                ' and sets 128,64,4. Point 30 runs with X = 31 and takes the Else branch, so point
                ' 31 gets 255,128,128 and point 32 gets 255,0,0.
                Dim drop1 As New Backdrop(Color.FromArgb(R, G, B))
                dp.Backdrop = drop1

                If X = 1 Then
                    R = 255
                    G = 0
                    B = 0
                ElseIf X = 2 Then
                    R = 128
                    G = 64
                    B = 4
                ElseIf X = 3 Then
                    R = 128
                    G = 0
                    B = 0
                ElseIf X = 4 Then
                    R = 255
                    G = 255
                    B = 128
                ElseIf X = 5 Then
                    R = 255
                    G = 255
                    B = 0
                ElseIf X = 6 Then
                    R = 255
                    G = 128
                    B = 64
                ElseIf X = 7 Then
                    R = 255
                    G = 128
                    B = 0
                ElseIf X = 8 Then
                    R = 128
                    G = 64
                    B = 0
                ElseIf X = 9 Then
                    R = 128
                    G = 128
                    B = 0
                ElseIf X = 10 Then
                    R = 0
                    G = 255
                    B = 128
                ElseIf X = 11 Then
                    R = 0
                    G = 255
                    B = 64
                ElseIf X = 12 Then
                    R = 0
                    G = 128
                    B = 128
                ElseIf X = 13 Then
                    R = 0
                    G = 128
                    B = 64
                ElseIf X = 14 Then
                    R = 0
                    G = 64
                    B = 64
                ElseIf X = 15 Then
                    R = 128
                    G = 128
                    B = 128
                ElseIf X = 16 Then
                    R = 192
                    G = 192
                    B = 192
                ElseIf X = 17 Then
                    R = 0
                    G = 128
                    B = 255
                ElseIf X = 18 Then
                    R = 0
                    G = 128
                    B = 192
                ElseIf X = 19 Then
                    R = 128
                    G = 128
                    B = 255
                ElseIf X = 20 Then
                    R = 0
                    G = 0
                    B = 160
                ElseIf X = 21 Then
                    R = 255
                    G = 128
                    B = 192
                ElseIf X = 22 Then
                    R = 128
                    G = 128
                    B = 192
                ElseIf X = 23 Then
                    R = 128
                    G = 0
                    B = 64
                ElseIf X = 24 Then
                    R = 128
                    G = 0
                    B = 128
                ElseIf X = 25 Then
                    R = 255
                    G = 0
                    B = 128
                ElseIf X = 26 Then
                    R = 128
                    G = 0
                    B = 255
                ElseIf X = 27 Then
                    R = 64
                    G = 0
                    B = 128
                ElseIf X = 28 Then
                    R = 255
                    G = 255
                    B = 255
                ElseIf X = 29 Then
                    R = 255
                    G = 0
                    B = 25
                ElseIf X = 30 Then
                    R = 128
                    G = 255
                    B = 0
                Else
                    R = 255
                    G = 128
                    B = 128
                    ' Set to 0 so the increment below brings X back to 1, restarting at the first
                    ' branch.
                    X = 0
                End If

                X += 1
            Next


            ' The second result set, if present, becomes the detail rows. Its columns are copied
            ' by ordinal, so the procedure must return report type, group name, officer name and
            ' date in that order. Without a second set the report has no detail rows.
            If sdr.NextResult Then
                While sdr.Read
                    dr = dtTable.NewRow
                    dr(0) = sdr(0)
                    dr(1) = sdr(1)
                    dr(2) = sdr(2)
                    dr(3) = sdr(3)
                    dtTable.Rows.Add(dr)
                End While
            End If

            sdr.Close()

        Finally
            ' Runs on success and on exception. There is no Catch, so a SQL error still leaves
            ' DataInitialize after this cleanup.
            If Not sdr Is Nothing AndAlso sdr.IsClosed = False Then sdr.Close()
            If conn.State = ConnectionState.Open Then conn.Close()
        End Try

        ' Marks the loaded rows as Unchanged before binding.
        dtTable.AcceptChanges()

        ' Footer visibility is set from the selectors first; the grouping flags below can still
        ' hide these footers.
        If USERTOGET = -1 Then
            gf_Officer.Visible = True
        Else
            gf_Officer.Visible = False
        End If
        If FK_Group = -1 Then
            gf_Group.Visible = True
        Else
            gf_Group.Visible = False
        End If

        ' Neither flag binds dtTable in query order. One flag binds a sorted DataView without that
        ' grouping level. Both flags hide both levels, and the second assignment leaves the
        ' GroupName, ReportType sort bound.
        If _nogroupgrouping Or _nousergrouping Then
            If _nogroupgrouping Then
                '7.20.2015
                Me.gh_Group.Visible = False
                ' Clearing DataField removes GroupName as this header's break field, so rows from
                ' different groups are not split by it.
                Me.gh_Group.DataField = String.Empty
                ' Overrides the FK_Group-based footer visibility set above.
                Me.gf_Group.Visible = False
                Dim dvOfficer As New DataView(dtTable)
                dvOfficer.Sort = "OfficerName ASC, ReportType"
                Me.DataSource = dvOfficer
            End If

            If _nousergrouping Then
                '7.20.2015
                Me.gh_Officer.Visible = False
                Me.gh_Officer.DataField = String.Empty
                Me.gf_Officer.Visible = False
                Dim dvGroup As New DataView(dtTable)
                dvGroup.Sort = "GroupName ASC, ReportType ASC"
                Me.DataSource = dvGroup
            End If
        Else
            ' Unsorted: rows keep the order the procedure returned, and group breaks follow
            ' changes between consecutive rows.
            Me.DataSource = dtTable
            Me.DataMember = dtTable.TableName
        End If

        ' Half-inch margins on every side.
        Me.PageSettings.Margins.Left = 0.5 'Inch
        Me.PageSettings.Margins.Right = 0.5 'Inch
        Me.PageSettings.Margins.Top = 0.5 'Inch
        Me.PageSettings.Margins.Bottom = 0.5 'Inch
        ' These fields are registered here, before FetchData assigns them for each record.
        Fields.Add("Week")
        Fields.Add("Month")
        Fields.Add("Year")
        Call populatefooter()
    End Sub

    ''' <summary>
    ''' Runs for each detail record and sets Week, Month and Year to 1 or 0, so that summing them
    ''' counts records in the current week, month and year.
    ''' </summary>
    Private Sub IncidentCountYearToDate_FetchData(ByVal sender As Object, ByVal eArgs As DataDynamics.ActiveReports.ActiveReport.FetchEventArgs) Handles Me.FetchData

        ' Reset for each record so a flag from the previous row never carries over.
        Fields("Week").Value = 0
        Fields("Month").Value = 0
        Fields("Year").Value = 0

        Dim dt As System.DateTime
        ' en-US uses the Gregorian calendar; only its Calendar is used here, for week numbering.
        Dim d As System.Globalization.CultureInfo = New System.Globalization.CultureInfo("en-US")
        d = System.Globalization.CultureInfo.CreateSpecificCulture("en-US")

        Dim weekOfYear As Integer
        Dim monthOfYear As Integer

        Dim currentWeekOfYear As Integer
        Dim currentMonthOfYear As Integer

        ' CDate cannot convert a DBNull date, so every detail row needs a date.
        dt = CDate(Fields("Date").Value)
        'set current records values
        Dim w As Integer = d.Calendar.GetWeekOfYear(dt, System.Globalization.CalendarWeekRule.FirstDay, System.DayOfWeek.Sunday)
        ' With FirstDay and Sunday, week 1 is the week holding 1 January and each later week
        ' starts on a Sunday. If 1 January is a Thursday, 1 to 3 January are week 1 and Sunday 4
        ' January opens week 2.
        weekOfYear = w
        Dim m As Integer = dt.Month
        monthOfYear = m
        'set current date values
        Dim cw As Integer = d.Calendar.GetWeekOfYear(System.DateTime.Now, System.Globalization.CalendarWeekRule.FirstDay, System.DayOfWeek.Sunday)
        currentWeekOfYear = cw
        Dim cm As Integer = System.DateTime.Now.Month
        currentMonthOfYear = cm

        ' Only the week and month numbers are compared, not the year: a row in week 10 matches
        ' whenever the current week is 10.
        If weekOfYear = currentWeekOfYear Then
            Fields("Week").Value = 1
        End If
        If monthOfYear = currentMonthOfYear Then
            Fields("Month").Value = 1
        End If
        ' Every fetched row counts toward Year.
        Fields("Year").Value = 1

    End Sub

    Private Sub populatefooter()
        ' If UserName is unset, the text ends after "Report generated by ".
        Me.tb_Footer.Text = "Report generated by " & UserName
        Me.tb_FooterCopyright.Text = ("©" & Now.Year.ToString & " Northwind Reporting Group")

    End Sub

    Private Sub populateHeader()
        'Code for Header of Report
        Dim rhc As New HeaderLandscape
        ' Suffix, image and date range configure the shared header subreport for this report.
        rhc.ReportType = Nothing
        rhc.ConnectionString = CONNECTIONSTRING
        rhc.Suffix = "Incident Count YTD"
        ' "1/1/" reads as 1 January whether the current culture puts the month or the day first,
        ' so the range runs from 1 January of this year to now.
        rhc.STARTDATE = CDate("1/1/" & DateTime.Now.Year)
        rhc.ENDDATE = DateTime.Now
        rhc.Image = "calendarGFX.jpg"
        Me.sub_Header.Report = rhc
    End Sub

    ''' <summary>
    ''' Forces landscape and sets the series type from ChartType. Values other than bar or pie leave
    ''' the series unchanged.
    ''' </summary>
    Private Sub IncidentCounts_ReportStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ReportStart
        Me.PageSettings.Orientation = DataDynamics.ActiveReports.Document.PageOrientation.Landscape
        Select Case Me._ChartType
            Case ReportChartType.bar
                Me.ChartControl.Series(0).Type = DataDynamics.ActiveReports.Chart.ChartType.Bar
                ' Only the bar branch hides the series legend; the pie branch does not touch it.
                Me.ChartControl.Series(0).Legend.Visible = False
            Case ReportChartType.pie
                Me.ChartControl.Series(0).Type = DataDynamics.ActiveReports.Chart.ChartType.Pie
                Me.ChartControl.Series(0).ChartArea.Projection.ProjectionDY = 1
        End Select
    End Sub

End Class
