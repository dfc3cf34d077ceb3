' Builds a landscape year-to-date event-count report from one stored procedure call that returns
' two result sets. The first result set, activity types with their counts, feeds the header chart
' and its per-point colours. The second supplies the detail rows of report type, group, officer
' and date. Group and officer sections are shown or hidden from the user, group and "no grouping"
' properties, and FetchData flags each row as falling in the current week, month and year. Callers
' must set the properties before running, since DataInitialize and ReportStart read them.
Imports System.Data.SqlClient
Imports DataDynamics.ActiveReports
Imports DataDynamics.ActiveReports.Document
Imports DataDynamics.ActiveReports.Chart
Imports System.Drawing
''' <summary>
''' Summary description for DailyEventCountYearToDate.
''' </summary>
Public Class DailyEventCountYearToDate : Inherits DataDynamics.ActiveReports.ActiveReport


#Region "DLP Declarations"
    ''' <summary>
    ''' Backing fields for the public properties. DataInitialize copies the ids, session, activity
    ''' and location filters into stored procedure parameters, so they must be set before the report
    ''' runs.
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
    ''' Both flags default to False, so an ordinary run binds the unsorted detail table and keeps
    ''' the group and officer headers bound to their fields.
    ''' </summary>
    Private _nogroupgrouping As Boolean = False
    Private _nousergrouping As Boolean = False
    ''' <summary>
    ''' Running totals of ActivityCount over the first result set. They start at zero only when the
    ''' instance is created, so a second data pass on the same instance adds to the earlier sums.
    ''' </summary>
    Private _totalActivities As Integer
    Private _totalLocations As Integer
    Private _currentRecord As Integer = 0
#End Region

#Region "Constructors etc"

    ''' <summary>
    ''' Loads the layout before any report event can fire, so every section and control field used
    ''' by the handlers below is already bound.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        InitializeReport()

    End Sub


#End Region

#Region "Field definitions & Code to draw report"

#Region "Report Section Definitions"
    ''' <summary>
    ''' WithEvents section fields; InitializeReport fills them by looking up each section name in
    ''' the loaded layout.
    ''' </summary>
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
#End Region

#Region "Report Control Definitions"

    ''' <summary>
    ''' Control fields filled by position within their section in InitializeReport. Reordering
    ''' controls in the layout file changes which control each field refers to, or makes the CType
    ''' cast throw.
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
    ''' <summary>
    ''' Reads the embedded layout resource named after this type, then binds each field. The section
    ''' names and control indexes must match that layout exactly, or the lookup or cast fails at
    ''' construction.
    ''' </summary>
    Public Sub InitializeReport()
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
        ' Index 0 of the report header must be the subreport and index 1 the chart, because
        ' populateHeader and the chart code use these fields directly.
        sub_Header = CType(Me.ReportHeader.Controls(0), DataDynamics.ActiveReports.SubReport)
        ChartControl = CType(Me.ReportHeader.Controls(1), DataDynamics.ActiveReports.ChartControl)
        lblReportName = CType(Me.ReportHeader.Controls(2), DataDynamics.ActiveReports.Label)
        Label2 = CType(Me.PageHeader.Controls(0), DataDynamics.ActiveReports.Label)
        Label3 = CType(Me.PageHeader.Controls(1), DataDynamics.ActiveReports.Label)
        Label4 = CType(Me.PageHeader.Controls(2), DataDynamics.ActiveReports.Label)
        tb_GroupName = CType(Me.gh_Group.Controls(0), DataDynamics.ActiveReports.TextBox)
        tb_OfficerName = CType(Me.gh_Officer.Controls(0), DataDynamics.ActiveReports.TextBox)
        ReportType1 = CType(Me.gh_ReportType.Controls(0), DataDynamics.ActiveReports.TextBox)
        tb_Week = CType(Me.gh_ReportType.Controls(1), DataDynamics.ActiveReports.TextBox)
        tb_Month = CType(Me.gh_ReportType.Controls(2), DataDynamics.ActiveReports.TextBox)
        tb_Year = CType(Me.gh_ReportType.Controls(3), DataDynamics.ActiveReports.TextBox)
        tb_ReportType = CType(Me.Detail.Controls(0), DataDynamics.ActiveReports.TextBox)
        Label5 = CType(Me.Detail.Controls(1), DataDynamics.ActiveReports.Label)
        Label6 = CType(Me.Detail.Controls(2), DataDynamics.ActiveReports.Label)
        Label7 = CType(Me.Detail.Controls(3), DataDynamics.ActiveReports.Label)
        ActivityType1 = CType(Me.gf_Officer.Controls(0), DataDynamics.ActiveReports.TextBox)
        tb_OfficerWeekSum = CType(Me.gf_Officer.Controls(1), DataDynamics.ActiveReports.TextBox)
        tb_OfficerMonthSum = CType(Me.gf_Officer.Controls(2), DataDynamics.ActiveReports.TextBox)
        tb_OfficerYearSum = CType(Me.gf_Officer.Controls(3), DataDynamics.ActiveReports.TextBox)
        ActivityType4 = CType(Me.gf_Group.Controls(0), DataDynamics.ActiveReports.TextBox)
        tb_GroupWeekSum = CType(Me.gf_Group.Controls(1), DataDynamics.ActiveReports.TextBox)
        tb_GroupMonthSum = CType(Me.gf_Group.Controls(2), DataDynamics.ActiveReports.TextBox)
        tb_GroupYearSum = CType(Me.gf_Group.Controls(3), DataDynamics.ActiveReports.TextBox)
        tb_Footer = CType(Me.PageFooter.Controls(0), DataDynamics.ActiveReports.TextBox)
        txtPageCount = CType(Me.PageFooter.Controls(1), DataDynamics.ActiveReports.TextBox)
        Label8 = CType(Me.PageFooter.Controls(2), DataDynamics.ActiveReports.Label)
        txtPageNumber = CType(Me.PageFooter.Controls(3), DataDynamics.ActiveReports.TextBox)
        lblPage = CType(Me.PageFooter.Controls(4), DataDynamics.ActiveReports.Label)
        tb_FooterCopyright = CType(Me.PageFooter.Controls(5), DataDynamics.ActiveReports.TextBox)
        ActivityType5 = CType(Me.ReportFooter.Controls(0), DataDynamics.ActiveReports.TextBox)
        tb_TotalWeekSum = CType(Me.ReportFooter.Controls(1), DataDynamics.ActiveReports.TextBox)
        tb_TotalMonthSum = CType(Me.ReportFooter.Controls(2), DataDynamics.ActiveReports.TextBox)
        tb_TotalYearSum = CType(Me.ReportFooter.Controls(3), DataDynamics.ActiveReports.TextBox)
    End Sub

#End Region

#End Region

#Region "Property interfaces to the class"

    ''' <summary>
    ''' When True, DataInitialize hides the group header and footer, clears the header's DataField
    ''' and binds a view sorted by officer.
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
    ''' When True, the officer header and footer are hidden and a view sorted by group and report
    ''' type is bound.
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

    ''' <summary>
    ''' A value of -1 makes the officer footer visible unless NoUserGrouping hides it again; any
    ''' other value hides it.
    ''' </summary>
    Public Property USERTOGET() As Integer
        Get
            Return _usertoget
        End Get
        Set(ByVal Value As Integer)
            _usertoget = Value
        End Set
    End Property

    ''' <summary>
    ''' A value of -1 makes the group footer visible unless NoGroupGrouping hides it again.
    ''' </summary>
    Public Property FK_Group() As Integer
        Get
            Return _fkgroup
        End Get
        Set(ByVal Value As Integer)
            _fkgroup = Value
        End Set
    End Property

    ''' <summary>
    ''' Used both for the data connection here and for the header subreport in populateHeader.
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


    ''' <summary>
    ''' Read only in ReportStart, so it must be set before the report starts running.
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

    ''' <summary>
    ''' Passed as a VarChar(255) parameter; ADO.NET sends at most 255 characters of a longer string.
    ''' </summary>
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

#Region "Data Pull into the report. This includes pulling the data into the report and defining the report levels for the group headers"

    ''' <summary>
    ''' Runs once before data is fetched. It builds the header subreport, reads the stored
    ''' procedure's two result sets into a chart table and a detail table, picks which grouping
    ''' sections show, binds the data source, and fills the footer.
    ''' </summary>
    Private Sub DailyEventCountYearToDate_DataInitialize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.DataInitialize

        ' The header subreport is set up before the data call, so it is attached even if the query
        ' later throws.
        populateHeader()

        Dim sqldrDailyActivity As SqlDataReader
        Dim newRow As DataRow
        Dim dtDailyActivity As New DataTable


        ' Column order matters: the detail loop below copies reader columns 0 to 3 into these by
        ' position.
        dtDailyActivity.Columns.Add(New DataColumn("ReportType", GetType(System.String)))
        dtDailyActivity.Columns.Add(New DataColumn("GroupName", GetType(System.String)))
        dtDailyActivity.Columns.Add(New DataColumn("OfficerName", GetType(System.String)))
        dtDailyActivity.Columns.Add(New DataColumn("date", GetType(System.DateTime)))

        ' The connection opens only inside the Try, so a bad connection string fails there and the
        ' Finally still runs.
        Dim sqlconDailyActivity As New SqlClient.SqlConnection(CONNECTIONSTRING)
        Dim sqlcmdDailyActivity As New SqlCommand

        sqlcmdDailyActivity.CommandType = CommandType.StoredProcedure
        sqlcmdDailyActivity.CommandText = "r_DailyEventYTDCounts"
        sqlcmdDailyActivity.Connection = sqlconDailyActivity

        ' Sizes match the declared SQL types: 4 bytes for int, 36 characters for the session id.
        Dim paramFK_USERTOGET As New SqlParameter("@fk_UserToGet", SqlDbType.Int, 4)
        Dim paramFK_USER As New SqlParameter("@fk_User", SqlDbType.Int, 4)
        Dim paramSession As New SqlParameter("@SessionID", SqlDbType.VarChar, 36)
        Dim paramFK_GROUP As New SqlParameter("@fk_Group", SqlDbType.Int, 4)
        Dim paramActivities As New SqlParameter("@Activities", SqlDbType.VarChar, 255)
        Dim paramLocations As New SqlParameter("@Locations", SqlDbType.VarChar, 255)
        sqlcmdDailyActivity.Parameters.Add(paramFK_USERTOGET)
        sqlcmdDailyActivity.Parameters.Add(paramFK_USER)
        sqlcmdDailyActivity.Parameters.Add(paramSession)
        sqlcmdDailyActivity.Parameters.Add(paramFK_GROUP)
        sqlcmdDailyActivity.Parameters.Add(paramActivities)
        sqlcmdDailyActivity.Parameters.Add(paramLocations)

        With sqlcmdDailyActivity.Parameters
            paramFK_USERTOGET.Value = USERTOGET
            paramFK_USER.Value = FK_USER
            paramSession.Value = SESSIONID
            paramFK_GROUP.Value = FK_Group
            paramActivities.Value = Activities
            paramLocations.Value = Locations
        End With

        ' Starts as Nothing so the Finally block can tell whether ExecuteReader ever returned a
        ' reader, for example when Open throws.
        sqldrDailyActivity = Nothing
        Try
            sqlconDailyActivity.Open()
            ' CloseConnection ties the connection's lifetime to the reader, so closing the reader
            ' also closes the connection.
            sqldrDailyActivity = sqlcmdDailyActivity.ExecuteReader(CommandBehavior.CloseConnection)

            ' Two-column table bound to the chart: one row per activity type from the first result
            ' set.
            Dim datFor As New DataTable
            Dim drNewAdditional As DataRow

            'Add 2 columns to data table 
            datFor.Columns.Add("ActivityType", GetType(String))
            datFor.Columns.Add("ActivityCount", GetType(Int32))

            Do While sqldrDailyActivity.Read()
                'Create new row of datFor and populate with current row information
                drNewAdditional = datFor.NewRow()

                drNewAdditional("ActivityType") = sqldrDailyActivity("ActivityType")
                drNewAdditional("ActivityCount") = sqldrDailyActivity("ActivityCount")

                datFor.Rows.Add(drNewAdditional)

                ' DirectCast requires ActivityCount to arrive as a boxed Int32; a NULL or a
                ' different numeric type throws InvalidCastException here.
                _totalActivities = _totalActivities + DirectCast(sqldrDailyActivity("ActivityCount"), Integer)
                _totalLocations = _totalLocations + DirectCast(sqldrDailyActivity("ActivityCount"), Integer)
            Loop

            ' The chart's X values are the activity type names and Y values the counts, so each
            ' first-result row becomes one point, in reader order.
            Me.ChartControl.DataSource = datFor
            Me.ChartControl.Series(0).ValueMemberX = "ActivityType"
            Me.ChartControl.Series(0).ValueMembersY = "ActivityCount"
            Me.ChartControl.Series(0).ColorPalette = DataDynamics.ActiveReports.Chart.ColorPalette.Monochromatic


            ' In VB, a Nothing ReportDescription also equals "", so the label then shows only the
            ' report name.
            If ReportDescription <> "" Then
                Me.lblReportName.Text = Me.ReportName & " - " & Me.ReportDescription
            Else
                Me.lblReportName.Text = Me.ReportName
            End If
            ' Colour state lives outside the loop; count picks the palette entry for each point in
            ' series order.
            Dim count, red, green, blue As Integer
            count = 0
            red = 255
            green = 128
            blue = 128
            Dim myDataPoint As DataPoint
            For Each myDataPoint In Me.ChartControl.Series(0).Points

                myDataPoint.DisplayInLegend = True
                ' The legend shows each point's activity type, taken from its X value.
                myDataPoint.LegendText = CType(myDataPoint.XValue, String)
                ' The backdrop is built after the If below, so each branch picks the colour of
                ' the current point. Point 0 gets (255,128,128), point 1 gets (255,0,0) and point
                ' 30 gets (128,255,0). Point 31 gets the starting colour again, so the palette repeats.
                If count = 0 Then
                    red = 255
                    green = 128
                    blue = 128
                ElseIf count = 1 Then
                    red = 255
                    green = 0
                    blue = 0
                ElseIf count = 2 Then
                    red = 128
                    green = 64
                    blue = 4
                ElseIf count = 3 Then
                    red = 128
                    green = 0
                    blue = 0
                ElseIf count = 4 Then
                    red = 255
                    green = 255
                    blue = 128
                ElseIf count = 5 Then
                    red = 255
                    green = 255
                    blue = 0
                ElseIf count = 6 Then
                    red = 255
                    green = 128
                    blue = 64
                ElseIf count = 7 Then
                    red = 255
                    green = 128
                    blue = 0
                ElseIf count = 8 Then
                    red = 128
                    green = 64
                    blue = 0
                ElseIf count = 9 Then
                    red = 128
                    green = 128
                    blue = 0
                ElseIf count = 10 Then
                    red = 0
                    green = 255
                    blue = 128
                ElseIf count = 11 Then
                    red = 0
                    green = 255
                    blue = 64
                ElseIf count = 12 Then
                    red = 0
                    green = 128
                    blue = 128
                ElseIf count = 13 Then
                    red = 0
                    green = 128
                    blue = 64
                ElseIf count = 14 Then
                    red = 0
                    green = 64
                    blue = 64
                ElseIf count = 15 Then
                    red = 128
                    green = 128
                    blue = 128
                ElseIf count = 16 Then
                    red = 192
                    green = 192
                    blue = 192
                ElseIf count = 17 Then
                    red = 0
                    green = 128
                    blue = 255
                ElseIf count = 18 Then
                    red = 0
                    green = 128
                    blue = 192
                ElseIf count = 19 Then
                    red = 128
                    green = 128
                    blue = 255
                ElseIf count = 20 Then
                    red = 0
                    green = 0
                    blue = 160
                ElseIf count = 21 Then
                    red = 255
                    green = 128
                    blue = 192
                ElseIf count = 22 Then
                    red = 128
                    green = 128
                    blue = 192
                ElseIf count = 23 Then
                    red = 128
                    green = 0
                    blue = 64
                ElseIf count = 24 Then
                    red = 128
                    green = 0
                    blue = 128
                ElseIf count = 25 Then
                    red = 255
                    green = 0
                    blue = 128
                ElseIf count = 26 Then
                    red = 128
                    green = 0
                    blue = 255
                ElseIf count = 27 Then
                    red = 64
                    green = 0
                    blue = 128
                ElseIf count = 28 Then
                    red = 255
                    green = 255
                    blue = 255
                ElseIf count = 29 Then
                    red = 255
                    green = 0
                    blue = 25
                ElseIf count = 30 Then
                    red = 128
                    green = 255
                    blue = 0
                Else
                    red = 255
                    green = 128
                    blue = 128
                    count = 0
                End If
                ' A new backdrop is made for each point, so points do not share one backdrop
                ' object.
                Dim backdrop2 As New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(System.Drawing.Color.FromArgb(red, green, blue))

                myDataPoint.Backdrop = backdrop2
                count = count + 1
            Next

            ' Detail rows exist only if the procedure returns a second result set; without one the
            ' table stays empty and the report has no detail rows.
            If sqldrDailyActivity.NextResult Then

                'Place data into dataset automatically 
                Do While sqldrDailyActivity.Read()
                    newRow = dtDailyActivity.NewRow()

                    ' Copies by ordinal: reader columns 0 to 3 must come back as report type,
                    ' group name, officer name and date, in that order.
                    newRow(0) = sqldrDailyActivity(0)
                    newRow(1) = sqldrDailyActivity(1)
                    newRow(2) = sqldrDailyActivity(2)
                    newRow(3) = sqldrDailyActivity(3)

                    dtDailyActivity.Rows.Add(newRow)
                Loop
            End If
            ' The reader must be closed before
            ' parameter values can be retrieved. If 
            ' CommandBehavior.CloseConnection is specified when executing 
            ' the reader, closing the reader closes the connection as well.
            sqldrDailyActivity.Close()
        Finally
            ' Ensure the reader is closed.
            If Not sqldrDailyActivity Is Nothing Then
                ' Closes the reader only if it was opened and not closed on the normal path;
                ' because of CloseConnection this also closes the connection.
                If Not sqldrDailyActivity.IsClosed Then
                    sqldrDailyActivity.Close()
                End If
            End If

            ' Close connection
            If sqlconDailyActivity.State = ConnectionState.Open Then
                ' Covers the case where Open succeeded but ExecuteReader threw, leaving an open
                ' connection with no reader to close it.
                sqlconDailyActivity.Close()
            End If
        End Try

        ' Marks the added rows as unchanged before the table or a view over it becomes the
        ' report's data source.
        dtDailyActivity.AcceptChanges()
        ' The officer footer is shown only when every user is requested (-1).
        If USERTOGET = -1 Then
            Me.gf_Officer.Visible = True
        Else
            Me.gf_Officer.Visible = False
        End If
        'Add section to handle No Group Grouping and No User Grouping Cases
        If FK_Group = -1 Then
            ' The group footer is shown only when every group is requested (-1).
            Me.gf_Group.Visible = True
        Else
            Me.gf_Group.Visible = _
                False
        End If
        ' Either flag replaces the plain table binding with a sorted DataView, so rows arrive
        ' already ordered for the remaining group breaks.
        If Me._nogroupgrouping OrElse Me._nousergrouping Then
            If Me._nogroupgrouping Then
                'Hide Group Checks
                Me.gh_Group.Visible = False
                ' Clearing DataField stops the hidden header from breaking groups on GroupName.
                Me.gh_Group.DataField = String.Empty
                Me.gf_Group.Visible = False
                ' Sorting by officer then report type keeps each officer's rows together once the
                ' group level is removed.
                Dim dv As New DataView(dtDailyActivity)
                dv.Sort = "OfficerName ASC, ReportType"
                DataSource = dv
            End If
            If Me._nousergrouping Then
                'Hide User Checks
                Me.gh_Officer.Visible = False
                Me.gh_Officer.DataField = String.Empty
                Me.gf_Officer.Visible = False
                ' If both flags are True, this view replaces the one set above, so rows come
                ' sorted by group name and report type.
                Dim dv As New DataView(dtDailyActivity)
                dv.Sort = "GroupName ASC, ReportType ASC"
                DataSource = dv
            End If
        Else
            ' The default path binds the table directly, with DataMember set to its name.
            DataSource = dtDailyActivity
            DataMember = dtDailyActivity.TableName
        End If

        Me.PageSettings.Margins.Left = 0.5F
        Me.PageSettings.Margins.Right = 0.5F
        Me.PageSettings.Margins.Top = 0.5F
        Me.PageSettings.Margins.Bottom = 0.5F
        ' Calculated fields that FetchData fills for every row; each holds 0 or 1, so each row
        ' adds at most one to any sum over them.
        Me.Fields.Add("Week")
        Me.Fields.Add("Month")
        Me.Fields.Add("Year")

        populatefooter()
    End Sub

    ''' <summary>
    ''' Runs for each detail row. It sets Week, Month and Year to 1 when the row's date falls in the
    ''' current week number, the current month number, and, always, the year.
    ''' </summary>
    Private Sub DailyEventCountYearToDate_FetchData(ByVal sender As Object, ByVal eArgs As DataDynamics.ActiveReports.ActiveReport.FetchEventArgs) Handles MyBase.FetchData
        Me.Fields("Week").Value = 0
        Me.Fields("Month").Value = 0
        Me.Fields("Year").Value = 0
        ' Week numbers use the en-US calendar, so the result does not depend on the server's
        ' culture.
        Dim currCulture As New System.Globalization.CultureInfo("en-US")
        currCulture = System.Globalization.CultureInfo.CreateSpecificCulture("en-US")
        Dim myDate As Date
        Dim myWeek As Integer
        Dim myMonth As Integer
        Dim dataWeek As Integer
        Dim dataMonth As Integer
        ' Reads the row's date from the bound "Date" field; CDate throws if the value is NULL or
        ' not a date.
        myDate = CDate(Me.Fields("Date").Value)
        ' FirstDay with Sunday means week 1 is the one holding January 1 and each new week starts
        ' on Sunday. If January 1 is a Saturday, then January 2 is already week 2.
        myWeek = currCulture.Calendar.GetWeekOfYear(myDate, System.Globalization.CalendarWeekRule.FirstDay, DayOfWeek.Sunday)
        myMonth = myDate.Month
        dataWeek = currCulture.Calendar.GetWeekOfYear(Date.Now, System.Globalization.CalendarWeekRule.FirstDay, DayOfWeek.Sunday)
        dataMonth = Date.Now.Month
        ' Only week and month numbers are compared, not the year, so a row counts as "this week"
        ' whenever its week number equals today's.
        If myWeek = dataWeek Then
            Me.Fields("Week").Value = 1
        End If
        If myMonth = dataMonth Then
            Me.Fields("Month").Value = 1
        End If
        ' Every fetched row counts toward the year total, since the data is already year to date.
        Me.Fields("Year").Value = 1
    End Sub
    ''' <summary>
    ''' Fills the page footer text from UserName and the current year; called at the end of
    ''' DataInitialize.
    ''' </summary>
    Private Sub populatefooter()
        Me.tb_Footer.Text = "Report generated by " & Me.UserName
        Me.tb_FooterCopyright.Text = "©" & CStr(Now.Year) & " Sample Vendor Corp."
    End Sub
    ''' <summary>
    ''' Creates the landscape header subreport, passes it the connection string and a date range,
    ''' and attaches it to the header's subreport control.
    ''' </summary>
    Private Sub populateHeader()
        Dim rptHeader As New HeaderLandscape
        rptHeader.ReportType = "dailyevent"
        rptHeader.ConnectionString = Me.CONNECTIONSTRING
        rptHeader.Suffix = "Count YTD"

        ' Builds January 1 of the current year from text. Day and month are both 1, so the result
        ' is the same whichever day-month order the current culture uses.
        rptHeader.STARTDATE = CDate("1/1/" & CStr(Date.Now().Year))
        rptHeader.ENDDATE = Date.Now()
        rptHeader.Image = "calendarGFX.jpg"
        Me.sub_Header.Report = rptHeader
    End Sub
    ''' <summary>
    ''' Sets orientation and chart type before any data is processed, using the ChartType property
    ''' that callers set beforehand.
    ''' </summary>
    Private Sub DailyEventCountYearToDate_ReportStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.ReportStart
        'Set report to landscape
        Me.PageSettings.Orientation = DataDynamics.ActiveReports.Document.PageOrientation.Landscape

        ' Only bar and pie are handled; any other value leaves the series type as defined in the
        ' layout.
        Select Case Me._ChartType
            Case ReportChartType.bar
                Me.ChartControl.Series(0).Type = DataDynamics.ActiveReports.Chart.ChartType.Bar
                ' The bar chart hides the series legend, so the per-point legend texts set in
                ' DataInitialize appear only in the pie view.
                ChartControl.Series(0).Legend.Visible = False
            Case ReportChartType.pie
                Me.ChartControl.Series(0).Type = DataDynamics.ActiveReports.Chart.ChartType.Pie
                'This line keeps the pie flat so it is a flat circle, not 3D. Use 1 for flat, 0 for 3d
                ChartControl.Series(0).ChartArea.Projection.ProjectionDY = 1.0F
        End Select

    End Sub
#End Region

End Class
