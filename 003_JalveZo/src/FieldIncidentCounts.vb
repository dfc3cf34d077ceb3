' Builds a landscape field-incident report from the stored procedure r_FieldIncidentCounts: a
' chart of counts plus a grouped detail listing. The caller sets the properties before the report
' runs, because ReportStart and DataInitialize both read them. ReportStart sets the chart type
' and, for location grouping, reorders the location group sections. DataInitialize runs the
' procedure and turns the first result set into chart rows and a running total. It copies the
' second result set into a detail table, then picks section visibility and a sorted view from
' GroupBy, the two no-grouping flags and SortBy. During rendering, FetchData and the group header
' and footer handlers share _currentRecord to print per-group percentages against that total.
Imports System.Drawing
Imports System.Drawing.Color
Imports System.Data
''' <summary>
''' Every public property is a plain field wrapper with no validation, so values reach the stored
''' procedure and the layout rules exactly as the caller sets them.
''' </summary>
Public Class FieldIncidentCounts
    Inherits DataDynamics.ActiveReports.ActiveReport

    Private _startdate As DateTime
    Private _enddate As DateTime
    Private _fkuser As Integer
    Private _fkgroup As Integer
    Private _usertoget As Integer
    Private _sessionid As String
    Private _connectionstring As String
    Private _IncludeDetails As Boolean
    ''' <summary>
    ''' Read in ReportStart to pick the chart series type; ReportChartType.none hides the chart
    ''' entirely.
    ''' </summary>
    Private _ChartType As ReportChartType
    Private _reportname As String
    Private _reportdescription As String
    Private _Activities As String
    Private _Locations As String
    ''' <summary>
    ''' Becomes "1" once any positive ActivityCount has been read; otherwise it keeps whatever value
    ''' the caller gave it.
    ''' </summary>
    Private _ReturnData As String
    ''' <summary>
    ''' Exactly "Activities" or "Locations" chooses the chart X member and the group layout. Any
    ''' other value fills neither label column in the chart rows but still takes the location-style
    ''' chart and layout branches, and ReportStart reorders sections only for "Locations".
    ''' </summary>
    Private _GroupBy As String
    ''' <summary>
    ''' Recognised values are "Date", "CaseNumber", "Officer" and "Location"; any other value leaves
    ''' the DataView in detail-table order.
    ''' </summary>
    Private _SortBy As String
    Private _username As String
    ''' <summary>
    ''' When True, the GroupName grouping sections are hidden and the detail rows are sorted without
    ''' GroupName as the leading key.
    ''' </summary>
    Private _nogroupgrouping As Boolean = False
    ''' <summary>
    ''' When True, the officer grouping sections are hidden and GroupName leads the sort.
    ''' </summary>
    Private _nousergrouping As Boolean = False
    ''' <summary>
    ''' Sum of ActivityCount over the first result set, used as the divisor for the activity group
    ''' percentage.
    ''' </summary>
    Private _totalActivities As Integer
    ''' <summary>
    ''' Accumulated from the same ActivityCount values as _totalActivities, so the two always hold
    ''' the same number.
    ''' </summary>
    Private _totalLocations As Integer
    ''' <summary>
    ''' Count of records fetched since the last event or location group header; each of those
    ''' headers resets it to 0.
    ''' </summary>
    Private _currentRecord As Integer = 0
    ''' <summary>
    ''' Alternates on every detail format so rows are banded, with the first detail row drawn white.
    ''' </summary>
    Private flag As Boolean = True

    ''' <summary>
    ''' InitializeReport creates the designer-defined sections and controls used by the event
    ''' handlers, so it must run before any of them.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me.InitializeReport()
    End Sub

    Public Property NoGroupGrouping() As Boolean
        Get
            Return _nogroupgrouping
        End Get
        Set(ByVal value As Boolean)
            _nogroupgrouping = value
        End Set
    End Property

    Public Property NoUserGrouping() As Boolean
        Get
            Return _nousergrouping
        End Get
        Set(ByVal value As Boolean)
            _nousergrouping = value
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
    ''' Used both for the procedure call and for the header subreport's own connection.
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
        Set(ByVal value As String)
            _username = value
        End Set
    End Property
    Public Property IncludeDetails() As Boolean
        Get
            Return _IncludeDetails
        End Get
        Set(ByVal Value As Boolean)
            _IncludeDetails = Value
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
        Set(ByVal value As String)
            _reportdescription = value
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
    Public Property ReturnData() As String
        Get
            Return _ReturnData
        End Get
        Set(ByVal Value As String)
            _ReturnData = Value
        End Set
    End Property

    Public Property GroupBy() As String
        Get
            Return _GroupBy
        End Get
        Set(ByVal Value As String)
            _GroupBy = Value
        End Set
    End Property

    Public Property SortBy() As String
        Get
            Return _SortBy
        End Get
        Set(ByVal Value As String)
            _SortBy = Value
        End Set
    End Property



    ''' <summary>
    ''' Runs once before rendering. It fills the header subreport, reads both result sets, sets up
    ''' the chart and its point colours, and picks the detail data source and visible sections. It
    ''' ends with margins, footer text and the IncludeDetails overrides. Visibility set later in
    ''' this method wins over earlier settings, so the order of the blocks below matters.
    ''' </summary>
    Private Sub Report_DataInitialize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.DataInitialize
        ' The header subreport is attached before any query runs, so it is in place even if the
        ' procedure call throws.
        populateHeader()
        Dim dr As SqlClient.SqlDataReader
        ' Holds the second result set and becomes the report's data source, either directly or
        ' through a sorted DataView.
        Dim detailTable As New DataTable
        detailTable.Columns.Add(New DataColumn("ActivityType", GetType(String)))
        detailTable.Columns.Add(New DataColumn("GroupName", GetType(String)))
        detailTable.Columns.Add(New DataColumn("OfficerName", GetType(String)))
        detailTable.Columns.Add(New DataColumn("Location", GetType(String)))
        detailTable.Columns.Add(New DataColumn("EventStart", GetType(DateTime)))
        detailTable.Columns.Add(New DataColumn("EventEnd", GetType(DateTime)))
        detailTable.Columns.Add(New DataColumn("CaseNumber", GetType(String)))

        Dim showdetails As Boolean
        Dim connection As New SqlClient.SqlConnection(CONNECTIONSTRING)
        Dim command As New SqlClient.SqlCommand
        command.CommandType = CommandType.StoredProcedure
        command.CommandText = "r_FieldIncidentCounts"
        command.Connection = connection
        ' The parameters are filled by position in the With block below, so this Add order must
        ' match the .Item indices used there.
        command.Parameters.Add(New SqlClient.SqlParameter("@fk_UserToGet", SqlDbType.Int, 4))
        command.Parameters.Add(New SqlClient.SqlParameter("@StartDate", SqlDbType.DateTime, 8))
        command.Parameters.Add(New SqlClient.SqlParameter("@EndDate", SqlDbType.DateTime, 8))
        command.Parameters.Add(New SqlClient.SqlParameter("@fk_User", SqlDbType.Int, 4))
        command.Parameters.Add(New SqlClient.SqlParameter("@fk_Group", SqlDbType.Int, 4))
        command.Parameters.Add(New SqlClient.SqlParameter("@showDetails", SqlDbType.Bit, 1))
        command.Parameters.Add(New SqlClient.SqlParameter("@Activities", SqlDbType.VarChar, 8000))
        command.Parameters.Add(New SqlClient.SqlParameter("@Locations", SqlDbType.VarChar, 255))
        command.Parameters.Add(New SqlClient.SqlParameter("@GroupBy", SqlDbType.VarChar, 255))
        showdetails = _IncludeDetails
 
        With command.Parameters
            .Item(0).Value = USERTOGET
            .Item(1).Value = STARTDATE
            .Item(2).Value = ENDDATE
            .Item(3).Value = FK_USER
            .Item(4).Value = FK_Group
            ' @showDetails is always sent as True; IncludeDetails is applied only through section
            ' visibility at the end of this method.
            .Item(5).Value = True
            .Item(6).Value = Activities
            .Item(7).Value = Locations
            .Item(8).Value = GroupBy
        End With
        Try
            connection.Open()
            ' With CloseConnection, closing the reader also closes the connection, so the explicit
            ' dr.Close after the second result set releases both.
            dr = command.ExecuteReader(CommandBehavior.CloseConnection)

            'Get Chart Data'
            'TotalData stores all the data for the chart, 
            Dim TotalData As New DataTable
            ' Each chart row fills only one of ActivityType or Location, depending on GroupBy,
            ' plus its count.
            TotalData.Columns.Add("ActivityType", GetType(String))
            TotalData.Columns.Add("ActivityCount", GetType(Integer))
            TotalData.Columns.Add("Location", GetType(String))
            Do While dr.Read()
                'Create a new row for the dataset
                Dim RowAdd As DataRow
                RowAdd = TotalData.NewRow
                'If we have activity as our GroupBy paramater, add the activitytype to totaldata
                If _GroupBy = "Activities" Then
                    RowAdd("ActivityType") = dr("ActivityType")
                Else
                    'otherwise we add the location instead
                    If _GroupBy = "Locations" Then
                        RowAdd("Location") = dr("Location")
                    End If
                End If
                'Add the Activitycount to the row
                RowAdd("ActivityCount") = dr("ActivityCount")
                'Add the row to totaldata
                TotalData.Rows.Add(RowAdd)
                'This code validates how many incidents we currently have (to be used later by the report footers as a percentage
                _totalActivities = _totalActivities + CInt(dr("ActivityCount"))
                _totalLocations = _totalLocations + CInt(dr("ActivityCount"))
                'This code simply determines if any data was pulled. if it was, Return 1. if 0 records are return, we know its 0
                If _totalActivities >= 1 Then
                    ReturnData = 1
                End If
            Loop
            'Set the chart's datasource to totaldata
            ChartControl.DataSource = TotalData
            'Set the series information
            If _GroupBy = "Activities" Then
                ' Only the activity branch sets the X axis and its labels visible explicitly; the
                ' location branch keeps the designer's axis settings.
                ChartControl.Series(0).ValueMemberX = "ActivityType"
                ChartControl.Series(0).AxisX.Title = "Activity Type"
                ChartControl.Series(0).AxisX.Visible = True
                ChartControl.Series(0).AxisX.LabelsVisible = True
            Else
                ChartControl.Series(0).ValueMemberX = "Location"
                ChartControl.Series(0).AxisX.Title = "Location"
            End If

            ChartControl.Series(0).ValueMembersY = "ActivityCount"
            'sets the color palette to something other than the default.
            ChartControl.Series(0).ColorPalette = DataDynamics.ActiveReports.Chart.ColorPalette.Confetti

            'Sets the report name, with the custom description if the user provided one'
            If ReportDescription <> "" Then
                lblReportName.Text = ReportName + " - " + ReportDescription
            Else
                lblReportName.Text = ReportName
            End If

            'Create the user defined colors'
            Dim counter As Integer = 1
            Dim red As Integer = 255
            Dim green As Integer = 128
            Dim blue As Integer = 128
            ' Each point takes the colour chosen on the previous pass. The first point gets the
            ' starting 255,128,128 and the second gets the counter 1 colour. After the counter 30
            ' colour, the Else branch returns to the starting colour, so the palette repeats.
            For Each points As DataDynamics.ActiveReports.Chart.DataPoint In ChartControl.Series(0).Points
                points.DisplayInLegend = True
                ' The legend shows each point's X value, which is the activity type or location
                ' bound above.
                points.LegendText = points.XValue
                Dim pointBackdrop As DataDynamics.ActiveReports.Chart.Graphics.Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(System.Drawing.Color.FromArgb(red, green, blue))
                points.Backdrop = pointBackdrop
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
                    ' Resetting to 0 makes the increment below yield 1. Tracing the passes, points
                    ' 2 to 31 get the counter 1 to 30 colours and point 32 gets the starting
                    ' colour again, so the cycle is 31 colours long.
                    counter = 0
                End If

                counter = counter + 1

            Next
            ' The second result set is copied by ordinal. The procedure's columns must therefore
            ' come in detailTable's order: ActivityType, GroupName, OfficerName, Location,
            ' EventStart, EventEnd, CaseNumber.
            If dr.NextResult Then
                Do While dr.Read()
                    Dim NewRow As DataRow

                    NewRow = detailTable.NewRow
                    NewRow(0) = dr(0)
                    NewRow(1) = dr(1)
                    NewRow(2) = dr(2)
                    NewRow(3) = dr(3)
                    NewRow(4) = dr(4)
                    NewRow(5) = dr(5)
                    NewRow(6) = dr(6)
                    detailTable.Rows.Add(NewRow)
                Loop
            End If
            ' Closing here also closes the connection through CloseConnection; the Finally block's
            ' checks then find both already closed.
            dr.Close()

        Catch ex As SqlClient.SqlException
            ' Rethrowing with a bare Throw keeps the original stack trace, and the Finally block
            ' still closes the reader and connection first.
            Throw

        Finally
            ' dr is still Nothing if Open or ExecuteReader threw, so it is checked before use.
            If dr IsNot Nothing Then
                If Not dr.IsClosed Then
                    dr.Close()
                End If
            End If
            If connection.State = ConnectionState.Open Then
                connection.Close()
            End If
        End Try
        ' Marks the copied rows as unchanged before they are bound or wrapped in a DataView.
        detailTable.AcceptChanges()
        'Groups that are not pertinent to the report must not render. 
        'There are more group sections than normal used in this report, 
        'due to the complexity of these types of reports

        'Hide Officer group if it falls into one of the following criteria
        ' 1. 'Do not group by' is set (all data grouped by user only)
        ' 2. Group by user is set instead
        If _GroupBy = "Activities" Then
            If _nogroupgrouping = True OrElse _nousergrouping = True Then
                If _nogroupgrouping = True Then
                    gh_Group.Visible = False
                    ' Clearing DataField stops the hidden group header from breaking on its field,
                    ' so records are no longer split into groups there.
                    gh_Group.DataField = String.Empty
                    gf_Group.Visible = False
                    gf_Event.Visible = False
                    gh_Event.Visible = False
                    Dim ds As New Data.DataView(detailTable)
                    ' DataView.Sort treats a column without ASC or DESC as ascending, so every key
                    ' in these strings sorts ascending.
                    If SortBy = "Date" Then
                        ds.Sort = "EventStart, OfficerName, ActivityType ASC"
                    ElseIf SortBy = "CaseNumber" Then
                        ds.Sort = "CaseNumber, EventStart, OfficerName, ActivityType ASC"
                    ElseIf SortBy = "Officer" Then
                        ds.Sort = "OfficerName, EventStart, ActivityType ASC"
                    ElseIf SortBy = "Location" Then
                        ds.Sort = "Location ASC, EventStart"
                    End If
                    Me.DataSource = ds
                End If
                ' When both flags are True, this block runs after the previous one, and its
                ' GroupName-led view replaces the view set there.
                If _nousergrouping = True Then
                    'If no grouping is set to false, we disable the user grouping sections of the report
                    gh_Officer.Visible = False
                    gh_Officer.DataField = String.Empty
                    gf_Officer.Visible = False
                    gh_Location.Visible = False
                    gf_Location.Visible = False

                    tbDetailActivity.Visible = False

                    Dim ds As New Data.DataView(detailTable)
                    If SortBy = "Date" Then
                        ds.Sort = "GroupName, ActivityType ASC, EventStart asc, Location ASC"
                    ElseIf SortBy = "CaseNumber" Then
                        ds.Sort = "GroupName, ActivityType ASC, CaseNumber asc,  Location ASC"
                    ElseIf SortBy = "Officer" Then
                        ds.Sort = "GroupName, ActivityType ASC, OfficerName, Location ASC"
                    ElseIf SortBy = "Location" Then
                        ds.Sort = "GroupName, Location ASC, EventStart"
                    End If
                    Me.DataSource = ds
                End If
                'Here we hide the other grouping sections for the
                'user grouping OR no grouping
                'Depending on which grouping the user picked
                If Activities <> "" Or Locations <> "" Then
                    gh_Event.Visible = True
                    gf_Event.Visible = True
                    tbDetailLocation.Visible = True
                    tbDetailActivity.Visible = False
                    gh_Location.Visible = False
                    gf_Location.Visible = False
                    Dim ds As New Data.DataView(detailTable)
                    If SortBy = "Date" Then
                        ds.Sort = "GroupName, ActivityType ASC, EventStart, Location ASC, Officername asc"
                    ElseIf SortBy = "CaseNumber" Then
                        ds.Sort = "GroupName, ActivityType ASC, CaseNumber, Location ASC, Officername asc"
                    ElseIf SortBy = "Officer" Then
                        ds.Sort = "GroupName, ActivityType ASC, OfficerName ASC, Location ASC"
                    ElseIf SortBy = "Location" Then
                        ds.Sort = "GroupName, Location ASC, EventStart"
                    End If
                    Me.DataSource = ds
                End If
            Else
                ' With neither flag set, the full grouping is kept and the unsorted table is bound
                ' directly, relying on the procedure's row order.
                gh_Location.Visible = False
                gf_Location.Visible = False
                tbDetailActivity.Visible = False
                Me.DataSource = detailTable
                Me.DataMember = detailTable.TableName
            End If
        Else
            If _nogroupgrouping = True OrElse _nousergrouping = True Then
                If _nogroupgrouping = True Then
                    gh_Group.Visible = False
                    gh_Group.DataField = String.Empty
                    gf_Group.Visible = False
                    gf_Event.Visible = False
                    gh_Event.Visible = False
                    tbDetailLocation.Visible = False
                    gh_Location.Visible = False
                    gf_Location.Visible = False
                    tbDetailActivity.Visible = True
                    Dim ds As New Data.DataView(detailTable)
                    If SortBy = "Date" Then
                        ds.Sort = "EventStart, OfficerName, ActivityType ASC"
                    ElseIf SortBy = "CaseNumber" Then
                        ds.Sort = "CaseNumber, EventStart, OfficerName, ActivityType ASC"
                    ElseIf SortBy = "Officer" Then
                        ds.Sort = "OfficerName, EventStart, ActivityType ASC"
                    ElseIf SortBy = "Location" Then
                        ds.Sort = "Location ASC, EventStart"
                    End If
                    Me.DataSource = ds
                End If
                'Group by user is enabled
                'Disable the activity grouping
                If _nousergrouping = True Then
                    'If no grouping is set to false, we disable the user grouping sections of the report
                    gh_Officer.Visible = False
                    gh_Officer.DataField = String.Empty
                    gf_Officer.Visible = False
                    ' Unlike the activity branch, this block turns the location sections back on,
                    ' because under this GroupBy the location group is the one that stays in the
                    ' layout.
                    gh_Location.Visible = True
                    gf_Location.Visible = True
                    tbDetailActivity.Visible = True
                    gh_Event.Visible = False
                    gf_Event.Visible = False
                    tbDetailLocation.Visible = False
                    Dim ds As New Data.DataView(detailTable)
                    If SortBy = "Date" Then
                        ds.Sort = "GroupName, Location ASC, EventStart, ActivityType ASC"
                    ElseIf SortBy = "CaseNumber" Then
                        ds.Sort = "GroupName, Location ASC, CaseNumber, ActivityType ASC"
                    ElseIf SortBy = "Officer" Then
                        ds.Sort = "GroupName, Location ASC, OfficerName, ActivityType ASC"
                    ElseIf SortBy = "Location" Then
                        ds.Sort = "GroupName, Location ASC, EventStart"
                    End If
                    Me.DataSource = ds
                End If
                'Here we hide the other grouping sections for the
                'user grouping OR no grouping
                'Depending on which grouping the user picked
                If Activities <> "" Or Locations <> "" Then
                    gh_Location.Visible = True
                    gf_Location.Visible = True
                    tbDetailActivity.Visible = True
                    gh_Event.Visible = False
                    gf_Event.Visible = False
                    tbDetailLocation.Visible = False
                    Dim ds As New Data.DataView(detailTable)
                    If SortBy = "Date" Then
                        ds.Sort = "GroupName, Location ASC, EventStart, ActivityType ASC, Officername asc"
                    ElseIf SortBy = "CaseNumber" Then
                        ds.Sort = "GroupName, Location ASC, CaseNumber, ActivityType ASC, Officername asc"
                    ElseIf SortBy = "Officer" Then
                        ds.Sort = "GroupName, Location ASC, OfficerName ASC, ActivityType ASC"
                    ElseIf SortBy = "Location" Then
                        ds.Sort = "GroupName, Location ASC, EventStart"
                    End If
                    Me.DataSource = ds
                End If
            Else
                gh_Location.Visible = True
                gf_Location.Visible = True
                tbDetailActivity.Visible = True
                gh_Event.Visible = False
                gf_Event.Visible = False
                tbDetailLocation.Visible = False
                Me.DataSource = detailTable
                Me.DataMember = detailTable.TableName
            End If
        End If
        ' All four margins are set to 0.5 in the report's page units after the layout is chosen.
        Me.PageSettings.Margins.Left = 0.5
        Me.PageSettings.Margins.Right = 0.5
        Me.PageSettings.Margins.Top = 0.5
        Me.PageSettings.Margins.Bottom = 0.5

        populatefooter()
        ' Grouping footers are shown only when the matching key is -1, overriding the visibility
        ' set by the grouping blocks above.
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


        ' When details are off, this block runs last, so it overrides every earlier setting for
        ' the officer sections and detail fields. Detail stays visible with its fields hidden.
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
        End If
    End Sub
    ''' <summary>
    ''' LocalDateTime is read from the HeaderLandscape type itself, not from the instance built in
    ''' populateHeader.
    ''' </summary>
    Private Sub populatefooter()

        'generate footer
        tb_Footer.Text = "Report generated by " + UserName + " " + HeaderLandscape.LocalDateTime
        tb_FooterCopyright.Text = "©" + Now.Year.ToString + " Example Vendor Ltd."
    End Sub
    ''' <summary>
    ''' Creates a new header report on each call and installs it as the subreport, passing the same
    ''' connection and date window this report uses.
    ''' </summary>
    Private Sub populateHeader()
        'Now for the header'
        Dim rpt As HeaderLandscape = New HeaderLandscape()
        ' ReportType is explicitly cleared before the other header settings are applied.
        rpt.ReportType = Nothing
        rpt.ConnectionString = CONNECTIONSTRING
        rpt.Suffix = "Activity Count"
        rpt.STARTDATE = STARTDATE
        rpt.ENDDATE = ENDDATE
        rpt.Image = "dailyLogGFX.jpg"
        sub_Header.Report = rpt
    End Sub
    ''' <summary>
    ''' Sets landscape orientation, reorders the location sections for GroupBy "Locations", and
    ''' configures the chart series for the chosen ChartType.
    ''' </summary>
    Private Sub FieldIncidentCounts_ReportStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ReportStart
        Me.PageSettings.Orientation = DataDynamics.ActiveReports.Document.PageOrientation.Landscape
        'If the user is wanting to group the report by locations, these sections have to switch
        'and the location becomes to parent with the activities below (changed next to locations)
        If _GroupBy = "Locations" Then
            Dim startseg As DataDynamics.ActiveReports.Section = Nothing
            Dim endseg As DataDynamics.ActiveReports.Section = Nothing
            ' The indices assume the designer's order, with gh_Location at 5 and gf_Location at 7;
            ' adding or removing designer sections shifts them and breaks this reorder.
            startseg = Me.Sections(5)  'gh_Location'
            endseg = Me.Sections(7) 'gf_Location'
            Me.Sections.Insert(4, startseg)
            Me.Sections.Insert(8, endseg)
        End If

        ' ChartType values not listed here leave the series type from the designer unchanged.
        Select Case _ChartType
            Case ReportChartType.bar
                ChartControl.Series(0).Type = DataDynamics.ActiveReports.Chart.ChartType.Bar
                ChartControl.Series(0).Legend.Visible = True
            Case ReportChartType.pie
                ChartControl.Series(0).Type = DataDynamics.ActiveReports.Chart.ChartType.Pie
                ' Sets the pie's vertical projection offset to 1 in the chart area.
                ChartControl.Series(0).ChartArea.Projection.ProjectionDY = 1
                ChartControl.Series(0).Legend.Visible = True
            Case ReportChartType.line
                ChartControl.Series(0).Type = DataDynamics.ActiveReports.Chart.ChartType.AreaLine
                ChartControl.Series(0).Legend.Visible = True
            Case ReportChartType.none
                ChartControl.Visible = False
                ' With no chart, the report header is shrunk to 1.25 so the empty chart area does
                ' not take up page space.
                Me.ReportHeader.Height = 1.25
        End Select
    End Sub

    ''' <summary>
    ''' Counts each record the report fetches, giving the per-group record count used by the
    ''' footers.
    ''' </summary>
    Private Sub FieldIncidentCounts_FetchData(ByVal sender As Object, ByVal eArgs As DataDynamics.ActiveReports.ActiveReport.FetchEventArgs) Handles Me.FetchData
        _currentRecord = _currentRecord + 1
    End Sub

    Private Sub gf_Event_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles gf_Event.Format
        ' The "percent" named format multiplies by 100 and shows two decimals, so 4 records
        ' fetched against a total of 10 prints 40.00%. The count is of fetched records, not of
        ' summed ActivityCount.
        If _currentRecord > 0 And _totalActivities > 0 Then
            tbActivityPercent.Text = Format(_currentRecord / _totalActivities, "percent")
        End If
    End Sub

    ''' <summary>
    ''' Resets the per-group count at the start of each event group.
    ''' </summary>
    Private Sub gh_Event_BeforePrint(ByVal sender As Object, ByVal e As System.EventArgs) Handles gh_Event.BeforePrint
        _currentRecord = 0
    End Sub

    Private Sub gf_Location_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles gf_Location.Format
        If _currentRecord > 0 And _totalActivities > 0 Then
            ' The guard checks _totalActivities, but the two totals always hold the same value, so
            ' the divisor here is also non-zero.
            tbLocationPercent.Text = Format(_currentRecord / _totalLocations, "percent")
        End If
    End Sub

    ''' <summary>
    ''' Resets the per-group count at the start of each location group.
    ''' </summary>
    Private Sub gh_Location_BeforePrint(ByVal sender As Object, ByVal e As System.EventArgs) Handles gh_Location.BeforePrint
        _currentRecord = 0
    End Sub

    ''' <summary>
    ''' The flag flips on every format call, so detail rows alternate between White and WhiteSmoke.
    ''' </summary>
    Private Sub Detail_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail.Format
        If flag Then
            Detail.BackColor = Color.White
            flag = False
        Else
            Detail.BackColor = Color.WhiteSmoke
            flag = True
        End If
    End Sub

   
    Private Sub ReportHeader_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles ReportHeader.Format

    End Sub


End Class
