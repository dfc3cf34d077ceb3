' Builds a landscape year-to-date count report of field incidents. When data initializes, it
' attaches a header subreport and runs one stored procedure. That procedure's first result set
' feeds the chart's per-activity counts, and its second supplies one row per incident (report
' type, group, officer, date) as the report's data source. Group headers and footers are shown,
' hidden or re-sorted according to the user and group filters and the two grouping switches.
' FetchData then gives each row Week, Month and Year flags of 1 or 0, so summing a flag counts the
' rows in the current week, current month or year.
Imports System.Drawing

''' <summary>
''' Callers set the public properties before the report runs, because DataInitialize and ReportStart
''' read them to build the query, the header and the chart.
''' </summary>
Public Class FieldIncidentCountYearToDate
    Inherits DataDynamics.ActiveReports.ActiveReport
    Public Sub New()
        MyBase.New()
        ' InitializeReport must run before any section or control field is used, since until then
        ' every one of them is Nothing.
        Me.InitializeReport()
    End Sub
    ''' <summary>
    ''' Section fields are fetched from the loaded layout by name in InitializeReport; WithEvents
    ''' lets handlers attach to them.
    ''' </summary>
    Private WithEvents ReportHeader As DataDynamics.ActiveReports.ReportHeader = Nothing
    Private WithEvents PageHeader As DataDynamics.ActiveReports.PageHeader = Nothing
    Private WithEvents gh_Group As DataDynamics.ActiveReports.GroupHeader = Nothing
    Private WithEvents gh_Officer As DataDynamics.ActiveReports.GroupHeader = Nothing
    Private WithEvents gh_ReportType As DataDynamics.ActiveReports.GroupHeader = Nothing
    Private WithEvents Detail As DataDynamics.ActiveReports.Detail = Nothing
    Private WithEvents gf_Activity As DataDynamics.ActiveReports.GroupFooter = Nothing
    Private WithEvents gf_Officer As DataDynamics.ActiveReports.GroupFooter = Nothing
    Private WithEvents gf_Group As DataDynamics.ActiveReports.GroupFooter = Nothing
    Private WithEvents PageFooter As DataDynamics.ActiveReports.PageFooter = Nothing
    Private WithEvents ReportFooter As DataDynamics.ActiveReports.ReportFooter = Nothing
    ''' <summary>
    ''' Control fields are bound by their position inside each section, so they depend on the
    ''' control order in the layout.
    ''' </summary>
    Private sub_Header As DataDynamics.ActiveReports.SubReport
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

#Region "InitializeReport"

    Public Sub InitializeReport()
        ' The layout is read from an embedded resource of this type's assembly. Each section name
        ' below must exist in it, or the lookup and cast fail before any data is read.
        Me.LoadLayout(Me.GetType, "JalveZo.DailyEventCountYearToDate.rpx")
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
        ' Controls are taken by index. Reordering controls in a section of the layout shifts these
        ' indexes and breaks the casts or binds the wrong control.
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

#End Region

    ''' <summary>
    ''' When these switches are true, DataInitialize hides the matching group header and footer,
    ''' clears its break field and re-sorts the rows through a DataView.
    ''' </summary>
    Private _nogroupgrouping As Boolean = False
    Private _nousergrouping As Boolean = False
    ''' <summary>
    ''' A USERTOGET or FK_Group of -1 makes DataInitialize show the officer or group footer
    ''' respectively; any other value hides it.
    ''' </summary>
    Private _fkuser As Integer
    Private _fkgroup As Integer
    Private _usertoget As Integer
    Private _sessionid As String
    Private _connectionstring As String
    Private _ChartType As ReportChartType
    Private _reportname As String
    Private _reportdescription As String
    Private _Activities As String
    Private _Locations As String
    Private _username As String

    ''' <summary>
    ''' Both totals add up the ActivityCount of every first-result-set row and are never reset in
    ''' the shown code.
    ''' </summary>
    Private _totalActivities As Integer
    Private _totalLocations As Integer
    Private _currentRecord As Integer = 0

#Region "Properties"
    ''' <summary>
    ''' Read only in DataInitialize, so setting it after data initialization has no effect on this
    ''' run.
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

    ''' <summary>
    ''' Used both for the incident query and for the header subreport's own connection.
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

    ''' <summary>
    ''' Only appears in the page footer text written by populatefooter.
    ''' </summary>
    Public Property UserName() As String
        Get
            Return _username
        End Get
        Set(ByVal Value As String)
            _username = Value
        End Set
    End Property

    ''' <summary>
    ''' Read in ReportStart; only bar and pie change the chart series, and other values keep the
    ''' layout's chart type.
    ''' </summary>
    Public Property ChartType() As ReportChartType
        Get
            Return _ChartType
        End Get
        Set(ByVal Value As ReportChartType)
            _ChartType = Value
        End Set
    End Property

    ''' <summary>
    ''' Shown in the report header label, joined with ReportDescription when that is not empty.
    ''' </summary>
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

#End Region

    ''' <summary>
    ''' Runs before rows are fetched. It fills the header, loads the chart and the row table from
    ''' one reader, picks the grouping and sort, adds the flag fields and fills the footer. Every
    ''' step must finish here, because FetchData relies on the Week, Month and Year fields that
    ''' exist only after this handler.
    ''' </summary>
    Private Sub FieldIncidentCountYearToDate_DataInitialize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.DataInitialize

        Dim dr As DataRow

        ' Done first so the header subreport has its report attached whatever happens in the query
        ' below.
        Me.populateHeader()

        ' The main table
        Dim ReturnTable As New DataTable

        ' The second result set is copied into these columns by position, so the procedure must
        ' return them in this order: type, group, officer, date.
        ReturnTable.Columns.Add(New DataColumn("ReportType", GetType(String)))
        ReturnTable.Columns.Add(New DataColumn("GroupName", GetType(String)))
        ReturnTable.Columns.Add(New DataColumn("OfficerName", GetType(String)))
        ReturnTable.Columns.Add(New DataColumn("date", GetType(DateTime)))

        ' The connection is only created here; it is opened inside the Try block so that the
        ' Finally can close it.
        Dim cn As New SqlClient.SqlConnection(Me.CONNECTIONSTRING)
        Dim cmdToExecute As New SqlClient.SqlCommand
        Dim rdrResults As SqlClient.SqlDataReader = Nothing

        '  For the Activity counts
        cmdToExecute.CommandType = CommandType.StoredProcedure
        ' The procedure returns the per-activity counts first, then the incident rows as a second
        ' result set.
        cmdToExecute.CommandText = "r_FieldIncidentYTDCounts"
        cmdToExecute.Connection = cn

        ' Parameters are declared first and given values by name in the With block below.
        cmdToExecute.Parameters.Add(New SqlClient.SqlParameter("@fk_UserToGet", SqlDbType.Int, 4))
        cmdToExecute.Parameters.Add(New SqlClient.SqlParameter("@fk_User", SqlDbType.Int, 4))
        cmdToExecute.Parameters.Add(New SqlClient.SqlParameter("@SessionID", SqlDbType.VarChar, 36))
        cmdToExecute.Parameters.Add(New SqlClient.SqlParameter("@fk_Group", SqlDbType.Int, 4))
        cmdToExecute.Parameters.Add(New SqlClient.SqlParameter("@Activities", SqlDbType.VarChar, 255))
        cmdToExecute.Parameters.Add(New SqlClient.SqlParameter("@Locations", SqlDbType.VarChar, 255))

        With cmdToExecute.Parameters
            .Item("@fk_UserToGet").Value = Me.USERTOGET
            .Item("@fk_User").Value = Me.FK_USER
            .Item("@SessionID").Value = Me.SESSIONID
            .Item("@fk_Group").Value = Me.FK_Group
            .Item("@Activities").Value = Me.Activities
            .Item("@Locations").Value = Me.Locations
        End With

        Try
            cn.Open()

            ' CloseConnection ties the connection's lifetime to the reader, so closing the reader
            ' also closes cn.
            rdrResults = cmdToExecute.ExecuteReader(CommandBehavior.CloseConnection)

            Dim chartSource As DataTable

            chartSource = New DataTable

            ' These column names must match the ValueMemberX and ValueMembersY strings set on the
            ' series below.
            chartSource.Columns.Add("ActivityType", GetType(String))
            chartSource.Columns.Add("ActivityCount", GetType(Integer))

            While rdrResults.Read
                dr = chartSource.NewRow()
                ' Reader columns are read by name here, so the first result set must contain
                ' ActivityType and ActivityCount.
                dr("ActivityType") = rdrResults("ActivityType")
                dr("ActivityCount") = rdrResults("ActivityCount")
                chartSource.Rows.Add(dr)

                ' CType on a NULL ActivityCount throws InvalidCastException, which ends data
                ' initialization through the Finally block.
                _totalActivities = _totalActivities + CType(rdrResults("ActivityCount"), Integer)

                _totalLocations = _totalLocations + CType(rdrResults("ActivityCount"), Integer)
            End While

            '  assign the chart the data source
            ChartControl.DataSource = chartSource

            ' The X member gives each point its label and the Y member its height or slice size.
            ChartControl.Series(0).ValueMemberX = "ActivityType"

            ChartControl.Series(0).ValueMembersY = "ActivityCount"
            ChartControl.Series(0).ColorPalette = DataDynamics.ActiveReports.Chart.ColorPalette.Colors

            ' In VB a Nothing string compares equal to "", so a missing description also gives
            ' just the name. For example, a name of "Incidents" with a description of "North"
            ' gives "Incidents - North".
            If ReportDescription <> "" Then
                lblReportName.Text = ReportName + " - " + ReportDescription
            Else
                lblReportName.Text = ReportName
            End If

            ' counter counts the points. red, green and blue hold the colour of the next point.
            Dim counter As Integer = 1
            ' Point 1 gets this colour, and the Else branch restores it. The cycle is 31 colours
            ' long, so point 32 matches point 1.
            Dim red As Integer = 255
            Dim green As Integer = 128
            Dim blue As Integer = 128

            ' loop thru the series and color each differently
            For Each point As DataDynamics.ActiveReports.Chart.DataPoint In ChartControl.Series(0).Points
                point.DisplayInLegend = True
                ' The legend shows each point's X value, which is its activity type.
                point.LegendText = CType(point.XValue, String)
                ' A new Backdrop is made for each point so that each point keeps its own colour.
                Dim bd As New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(Color.FromArgb(red, green, blue))
                point.Backdrop = bd

                ' The counter starts at 1, so the branch for counter n colours point n + 1. After the
                ' counter 30 colour, the Else returns to the starting colour, so the palette repeats.
                If counter = 1 Then
                    red = 255
                    green = 0
                    blue = 0
                ElseIf counter = 2 Then
                    red = 128
                    green = 64
                    blue = 4
                ElseIf counter = 3 Then
                    red = 128
                    green = 0
                    blue = 0
                ElseIf counter = 4 Then
                    red = 255
                    green = 255
                    blue = 128
                ElseIf counter = 5 Then
                    red = 255
                    green = 255
                    blue = 0
                ElseIf counter = 6 Then
                    red = 255
                    green = 128
                    blue = 64
                ElseIf counter = 7 Then
                    red = 255
                    green = 128
                    blue = 0
                ElseIf counter = 8 Then
                    red = 128
                    green = 64
                    blue = 0
                ElseIf counter = 9 Then
                    red = 128
                    green = 128
                    blue = 0
                ElseIf counter = 10 Then
                    red = 0
                    green = 255
                    blue = 128
                ElseIf counter = 11 Then
                    red = 0
                    green = 255
                    blue = 64
                ElseIf counter = 12 Then
                    red = 0
                    green = 128
                    blue = 128
                ElseIf counter = 13 Then
                    red = 0
                    green = 128
                    blue = 64
                ElseIf counter = 14 Then
                    red = 0
                    green = 64
                    blue = 64
                ElseIf counter = 15 Then
                    red = 128
                    green = 128
                    blue = 128
                ElseIf counter = 16 Then
                    red = 192
                    green = 192
                    blue = 192
                ElseIf counter = 17 Then
                    red = 0
                    green = 128
                    blue = 255
                ElseIf counter = 18 Then
                    red = 0
                    green = 128
                    blue = 192
                ElseIf counter = 19 Then
                    red = 128
                    green = 128
                    blue = 255
                ElseIf counter = 20 Then
                    red = 0
                    green = 0
                    blue = 160
                ElseIf counter = 21 Then
                    red = 255
                    green = 128
                    blue = 192
                ElseIf counter = 22 Then
                    red = 128
                    green = 128
                    blue = 192
                ElseIf counter = 23 Then
                    red = 128
                    green = 0
                    blue = 64
                ElseIf counter = 24 Then
                    red = 128
                    green = 0
                    blue = 128
                ElseIf counter = 25 Then
                    red = 255
                    green = 0
                    blue = 128
                ElseIf counter = 26 Then
                    red = 128
                    green = 0
                    blue = 255
                ElseIf counter = 27 Then
                    red = 64
                    green = 0
                    blue = 128
                ElseIf counter = 28 Then
                    red = 255
                    green = 255
                    blue = 255
                ElseIf counter = 29 Then
                    red = 255
                    green = 0
                    blue = 25
                ElseIf counter = 30 Then
                    red = 128
                    green = 255
                    blue = 0
                Else
                    red = 255
                    green = 128
                    blue = 128
                    counter = 0
                End If

                counter = counter + 1
            Next

            ' get the office/officer breakdowns
            If rdrResults.NextResult Then

                While rdrResults.Read

                    dr = ReturnTable.NewRow
                    ' Values are copied by ordinal; NULLs come through as DBNull, which the table
                    ' columns accept.
                    dr(0) = rdrResults(0)
                    dr(1) = rdrResults(1)
                    dr(2) = rdrResults(2)
                    dr(3) = rdrResults(3)
                    ReturnTable.Rows.Add(dr)

                End While
            End If

            ' Closing the reader here also closes the connection because of CloseConnection; the
            ' Finally checks both again for the exception path.
            rdrResults.Close()

        Finally
            ' rdrResults is still Nothing when Open or ExecuteReader threw, which is why the
            ' Nothing test comes first.
            If (Not rdrResults Is Nothing) AndAlso Not rdrResults.IsClosed Then
                rdrResults.Close()
            End If
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        End Try

        ' Marks all rows unchanged; the row contents and their order stay the same.
        ReturnTable.AcceptChanges()

        ' Footer visibility is set from the filters here, but the grouping switches below can
        ' still hide these same footers.
        If USERTOGET = -1 Then
            Me.gf_Officer.Visible = True
        Else
            Me.gf_Officer.Visible = False
        End If

        If FK_Group = -1 Then
            Me.gf_Group.Visible = True
        Else
            Me.gf_Group.Visible = False
        End If

        ' If both switches are true, both blocks run and the second DataView replaces the first.
        ' The rows are then sorted by GroupName and ReportType, with both headers and both footers
        ' hidden.
        If Me._nogroupgrouping = True OrElse Me._nousergrouping = True Then
            If Me._nogroupgrouping = True Then
                Me.gh_Group.Visible = False
                ' Clearing DataField removes the group break, so rows are no longer split on the
                ' group name.
                Me.gh_Group.DataField = String.Empty
                ' Hides the footer even if FK_Group = -1 made it visible above, so this block must
                ' come after that check.
                Me.gf_Group.Visible = False

                'sort by UserName
                Dim newDataView As DataView = New DataView(ReturnTable)
                ' Sorting by officer keeps each officer's rows together for the officer header,
                ' which still breaks on changes in its field.
                newDataView.Sort = "OfficerName ASC, ReportType"
                Me.DataSource = newDataView

            End If
            If Me._nousergrouping = True Then
                Me.gh_Officer.Visible = False
                Me.gh_Officer.DataField = String.Empty
                Me.gf_Officer.Visible = False

                'sort by Organization name
                Dim newDataView As DataView = New DataView(ReturnTable)
                newDataView.Sort = "GroupName ASC, ReportType ASC"
                Me.DataSource = newDataView

            End If
        Else
            ' Without either switch, the rows stay in the order the procedure returned, and the
            ' group headers break wherever a group or officer value changes in that order.
            Me.DataSource = ReturnTable
            Me.DataMember = ReturnTable.TableName
        End If

        Me.PageSettings.Margins.Left = 0.5
        Me.PageSettings.Margins.Right = 0.5
        Me.PageSettings.Margins.Top = 0.5
        Me.PageSettings.Margins.Bottom = 0.5

        ' These are added as unbound fields with no column behind them; FetchData sets their
        ' values for every row.
        Me.Fields.Add("Week")
        Me.Fields.Add("Month")
        Me.Fields.Add("Year")

        Me.populatefooter()

    End Sub

    ''' <summary>
    ''' Runs once per row. It flags whether the row's date falls in the current week and in the
    ''' current month, and flags every row for the year.
    ''' </summary>
    Private Sub FieldIncidentCountYearToDate_FetchData(ByVal sender As Object, ByVal eArgs As DataDynamics.ActiveReports.ActiveReport.FetchEventArgs) Handles Me.FetchData

        Dim WeekOfYear As Integer
        Dim MonthOfYear As Integer
        Dim CurrentWeekOfYear As Integer
        Dim CurrentMonthOfYear As Integer

        ' Resetting to 0 on every row stops a flag from the previous row from carrying over.
        Me.Fields("Week").Value = 0
        Me.Fields("Month").Value = 0
        Me.Fields("Year").Value = 0

        Dim ci As System.Globalization.CultureInfo = New System.Globalization.CultureInfo("en-US")

        ' The en-US Gregorian calendar is used, so week numbers do not depend on the culture of
        ' the server.
        ci = System.Globalization.CultureInfo.CreateSpecificCulture("en-US")

        ' determine the week of the current record
        WeekOfYear = ci.Calendar.GetWeekOfYear(CType(Me.Fields("Date").Value, Date), Globalization.CalendarWeekRule.FirstDay, DayOfWeek.Sunday)

        ' Only the month number is taken, so any March date gives 3 whatever its year.
        MonthOfYear = CType(Me.Fields("Date").Value, Date).Month()

        ' determine what the current week is
        CurrentWeekOfYear = ci.Calendar.GetWeekOfYear(Date.Now, Globalization.CalendarWeekRule.FirstDay, DayOfWeek.Sunday)

        CurrentMonthOfYear = DateTime.Now.Month()

        ' if they are the same, flag to show in report
        If WeekOfYear = CurrentWeekOfYear Then
            Me.Fields("Week").Value = 1
        End If

        ' if they are the same, flag to show in report
        If MonthOfYear = CurrentMonthOfYear Then
            Me.Fields("Month").Value = 1
        End If

        ' show every record for YTD
        Me.Fields("Year").Value = 1

    End Sub

    ''' <summary>
    ''' Called at the end of DataInitialize. A Nothing UserName becomes empty with &amp;, giving
    ''' "Report generated by " alone, and the year shown comes from the current clock.
    ''' </summary>
    Private Sub populatefooter()
        tb_Footer.Text = "Report generated by " & Me.UserName
        tb_FooterCopyright.Text = "©" & DateAndTime.Now.Year & " Northwind Reporting Group, LLC"
    End Sub

    ''' <summary>
    ''' Configures a HeaderLandscape subreport for the range from January 1 of this year to now, and
    ''' attaches it to the header subreport control.
    ''' </summary>
    Private Sub populateHeader()

        Dim rpt As New HeaderLandscape

        rpt.ReportType = "FieldIncident"
        rpt.ConnectionString = Me.CONNECTIONSTRING
        rpt.Suffix = "Count YTD"
        ' The string "1/1/" plus the year means January 1 whether the culture puts the month or
        ' the day first, since both parts are 1.
        rpt.STARTDATE = CType("1/1/" & System.DateTime.Now.Year, Date)
        rpt.ENDDATE = System.DateTime.Now
        ' Only the file name is passed; HeaderLandscape decides how it is found and shown.
        rpt.Image = "calendarGFX.jpg"

        '  populate the subreport
        Me.sub_Header.Report = rpt

    End Sub

    ''' <summary>
    ''' Sets the landscape orientation and applies the chosen chart type to the first series.
    ''' </summary>
    Private Sub FieldIncidentCountYearToDate_ReportStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ReportStart

        'Sets the page to Landscape orientation
        Me.PageSettings.Orientation = DataDynamics.ActiveReports.Document.PageOrientation.Landscape

        ' Case Else leaves the series type set in the layout; bar also hides the legend, and pie
        ' sets the projection depth.
        Select Case _ChartType
            Case ReportChartType.bar
                ChartControl.Series(0).Type = DataDynamics.ActiveReports.Chart.ChartType.BarY
                ChartControl.Series(0).Legend.Visible = False
            Case ReportChartType.pie
                ChartControl.Series(0).Type = DataDynamics.ActiveReports.Chart.ChartType.Pie
                ChartControl.Series(0).ChartArea.Projection.ProjectionDY = 1
            Case Else
        End Select

    End Sub

End Class
