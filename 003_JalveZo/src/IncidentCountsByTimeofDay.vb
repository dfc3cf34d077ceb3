' Builds an ActiveReports landscape report of incident counts for each hour of the day. When the
' report initializes its data, one stored procedure returns a row per incident type and group,
' with 24 hourly counts. Each row goes into a chart table, and for each one a second procedure
' appends matching incident records to a shared detail table. Two grouping flags and a sort choice
' then decide which view of that detail table becomes the data source and which group sections
' show. Each time the event group header formats, the chart is rebuilt from the chart row matching
' the current incident type and group.
Imports System.Data
Imports System.Data.SqlClient
Imports DataDynamics.ActiveReports
Imports DataDynamics.ActiveReports.Document
Imports System.Drawing.Color

''' <summary>
''' Report class whose public properties act as its inputs. Callers must set them before the report
''' runs, because ReportStart and DataInitialize read them to build the stored procedure calls,
''' header, chart type and footer.
''' </summary>
Public Class IncidentCountsByTimeofDay
    Inherits ActiveReport
    Private _startdate As Date
    Private _enddate As Date
    Private _fkuser As Integer
    Private _fkgroup As Integer
    Private _usertoget As Integer
    Private _sessionid As String
    Private _connectionstring As String
    Private _IncludeDetails As Boolean
    ''' <summary>
    ''' Chart style, read once in ReportStart and again for every event group, because
    ''' gh_Event_Format clears and rebuilds the series each time.
    ''' </summary>
    Private _ChartType As ReportChartType
    Private _reportname As String
    Private _reportdescription As String
    Private _Incidents As String
    Private _Locations As String
    ''' <summary>
    ''' Flag held as a string. The main read loop sets it to "1" once at least one summary row
    ''' arrives, and gh_Event_Format builds a chart only when it converts to 1.
    ''' </summary>
    Private _ReturnData As String
    Private _username As String
    ''' <summary>
    ''' The 24 hourly totals take the counts of the most recently read summary row. Each new row
    ''' overwrites all of them, so after the loop they hold the last row's values.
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
    Private _GroupBy As String
    Private _SortBy As String
    ''' <summary>
    ''' When True, DataInitialize hides the group and event sections and uses a flat,
    ''' date/case/officer sorted view of the detail rows.
    ''' </summary>
    Private _nogroupgrouping As Boolean = False
    ''' <summary>
    ''' When True, DataInitialize hides the officer header and footer but keeps the event section,
    ''' sorting by group and incident type first.
    ''' </summary>
    Private _nousergrouping As Boolean = False

    Private _totalIncidents As Integer
    Private _totalLocations As Integer
    ''' <summary>
    ''' Cleared to zero at every event group header by gh_Event_BeforePrint.
    ''' </summary>
    Private _currentRecord As Integer = 0
    Private _Record As Integer = 0
    ''' <summary>
    ''' Toggled by Detail_Format to alternate row shading. It is never reset per group, so the
    ''' alternation carries on across group boundaries.
    ''' </summary>
    Private flag As Boolean = True


    Private xPoints As New DataDynamics.ActiveReports.Chart.DataPoint
    ''' <summary>
    ''' Detail table with nine columns, filled by position from the detail procedure. It gathers the
    ''' records for every summary row and is the source of every view handed to the report.
    ''' </summary>
    Dim dt As New DataTable
    ''' <summary>
    ''' Chart table with one row per summary row: 24 integer hour columns first, then the incident
    ''' type and group names with their keys. gh_Event_Format filters it by the current type and
    ''' group.
    ''' </summary>
    Dim dtChart As New DataTable
    ''' <summary>
    ''' Summary row currently being built. It stays referenced after Rows.Add so its keys can feed
    ''' the detail procedure call for the same row.
    ''' </summary>
    Dim datar As DataRow

    Sub New()
        MyBase.New()
        InitializeReport()
    End Sub

    Public Property NoGroupGrouping() As Boolean
        Get
            Return _nogroupgrouping
        End Get
        Set(ByVal Value As Boolean)
            _nogroupgrouping = Value
        End Set
    End Property


    ''' <summary>
    ''' Sets the flag that drops the officer grouping; see _nousergrouping.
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


    ''' <summary>
    ''' Used to open a connection for each procedure call and also handed to the header subreport.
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
        Set(ByVal Value As String)
            _username = Value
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


    ''' <summary>
    ''' Chooses bar, pie (drawn as a 3D doughnut), line or none. With none, ReportStart hides the
    ''' chart.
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

    ''' <summary>
    ''' When not empty, the title label reads "ReportName - ReportDescription"; otherwise it shows
    ''' ReportName alone.
    ''' </summary>
    Public Property ReportDescription() As String
        Get
            Return _reportdescription
        End Get
        Set(ByVal Value As String)
            _reportdescription = Value
        End Set
    End Property

    ''' <summary>
    ''' Sent as a varchar(255) filter to both procedures. If this or Locations is not empty,
    ''' DataInitialize re-shows the event section and location column and switches to a
    ''' location-aware sort.
    ''' </summary>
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
    ''' The read loop overwrites this, so a value set by the caller survives only when the summary
    ''' procedure returns no rows.
    ''' </summary>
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

    ''' <summary>
    ''' Recognised values are "Date", "CaseNumber" and "Officer". Any other value leaves the chosen
    ''' DataView unsorted, so rows keep the order in which the procedures returned them.
    ''' </summary>
    Public Property SortBy() As String
        Get
            Return _SortBy
        End Get
        Set(ByVal Value As String)
            _SortBy = Value
        End Set
    End Property


    ''' <summary>
    ''' Runs before any data is fetched. It builds the header subreport, fills the chart and detail
    ''' tables from the two stored procedures, picks the data source and section visibility, then
    ''' sets margins and the footer. Every data source choice happens inside the summary loop, so
    ''' the last summary row's pass decides the final binding.
    ''' </summary>
    Private Sub Report_DataInitialize(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.DataInitialize
        Dim objConn As SqlConnection
        Dim objRecSet As SqlDataReader
        Dim objComm As SqlCommand

        ' The header must be built here, before data binding, and it reads STARTDATE, ENDDATE and
        ' CONNECTIONSTRING, so those must already be set.
        populateHeader()

        ' Column order matters: the detail loop fills dr(0) to dr(8) by position, so these nine
        ' columns must match the detail procedure's field order, with DayName and DayNumber both
        ' taken from field 7.
        dt.Columns.Add(New DataColumn("IncidentType", GetType(String)))
        dt.Columns.Add(New DataColumn("GroupName", GetType(String)))
        dt.Columns.Add(New DataColumn("OfficerName", GetType(String)))
        dt.Columns.Add(New DataColumn("CaseNumber", GetType(String)))
        dt.Columns.Add(New DataColumn("Location", GetType(String)))
        dt.Columns.Add(New DataColumn("IncidentDate", GetType(Date)))
        dt.Columns.Add(New DataColumn("IncidentTime", GetType(String)))
        dt.Columns.Add(New DataColumn("DayName", GetType(String)))
        dt.Columns.Add(New DataColumn("DayNumber", GetType(String)))


        objConn = New SqlConnection(CONNECTIONSTRING)
        objComm = New SqlCommand()
        objComm.CommandType = CommandType.StoredProcedure
        objComm.CommandText = "r_IncidentCountsByTimeofDay" 'stored procedure
        objComm.Connection = objConn

        ' Parameters are added in this order and then given values by index in the With block.
        ' Reordering one list without the other would send values to the wrong parameter.
        objComm.Parameters.Add(New SqlParameter("@fk_UserToGet", SqlDbType.Int, 4))
        objComm.Parameters.Add(New SqlParameter("@StartDate", SqlDbType.DateTime, 8))
        objComm.Parameters.Add(New SqlParameter("@EndDate", SqlDbType.DateTime, 8))
        objComm.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        objComm.Parameters.Add(New SqlParameter("@fk_Group", SqlDbType.Int, 4))
        objComm.Parameters.Add(New SqlParameter("@showDetails", SqlDbType.Bit, 1))
        objComm.Parameters.Add(New SqlParameter("@Incidents", SqlDbType.VarChar, 255))
        objComm.Parameters.Add(New SqlParameter("@Locations", SqlDbType.VarChar, 255))

        With objComm.Parameters
            .Item(0).Value = USERTOGET
            .Item(1).Value = STARTDATE
            .Item(2).Value = ENDDATE
            .Item(3).Value = FK_USER
            .Item(4).Value = FK_Group
            .Item(5).Value = _IncludeDetails
            .Item(6).Value = Incidents
            .Item(7).Value = Locations
        End With


        ' The 24 hour columns must stay first and in this order. The read loop copies reader
        ' fields 0 to 23 into them, and gh_Event_Format reads columns 0 to 23 by index, using each
        ' name, such as "1300", as the X label.
        dtChart.Columns.Add("0000", GetType(Integer))
        dtChart.Columns.Add("0100", GetType(Integer))
        dtChart.Columns.Add("0200", GetType(Integer))
        dtChart.Columns.Add("0300", GetType(Integer))
        dtChart.Columns.Add("0400", GetType(Integer))
        dtChart.Columns.Add("0500", GetType(Integer))
        dtChart.Columns.Add("0600", GetType(Integer))
        dtChart.Columns.Add("0700", GetType(Integer))
        dtChart.Columns.Add("0800", GetType(Integer))
        dtChart.Columns.Add("0900", GetType(Integer))
        dtChart.Columns.Add("1000", GetType(Integer))
        dtChart.Columns.Add("1100", GetType(Integer))
        dtChart.Columns.Add("1200", GetType(Integer))
        dtChart.Columns.Add("1300", GetType(Integer))
        dtChart.Columns.Add("1400", GetType(Integer))
        dtChart.Columns.Add("1500", GetType(Integer))
        dtChart.Columns.Add("1600", GetType(Integer))
        dtChart.Columns.Add("1700", GetType(Integer))
        dtChart.Columns.Add("1800", GetType(Integer))
        dtChart.Columns.Add("1900", GetType(Integer))
        dtChart.Columns.Add("2000", GetType(Integer))
        dtChart.Columns.Add("2100", GetType(Integer))
        dtChart.Columns.Add("2200", GetType(Integer))
        dtChart.Columns.Add("2300", GetType(Integer))
        dtChart.Columns.Add("IncidentType", GetType(String))
        dtChart.Columns.Add("pk_IncidentType", GetType(Integer))
        dtChart.Columns.Add("GroupName", GetType(String))
        dtChart.Columns.Add("pk_group", GetType(Integer))
        Try
            objConn.Open()
            ' With CloseConnection, closing this reader also closes objConn. The Finally block
            ' still checks the connection state in case the reader never opened.
            objRecSet = objComm.ExecuteReader(CommandBehavior.CloseConnection)
            While objRecSet.Read

                ' Assigning 1 to a String field stores "1", which gh_Event_Format later converts
                ' back with CDbl.
                _ReturnData = 1

                datar = dtChart.NewRow

                datar("0000") = objRecSet(0)
                datar("0100") = objRecSet(1)
                datar("0200") = objRecSet(2)
                datar("0300") = objRecSet(3)
                datar("0400") = objRecSet(4)
                datar("0500") = objRecSet(5)
                datar("0600") = objRecSet(6)
                datar("0700") = objRecSet(7)
                datar("0800") = objRecSet(8)
                datar("0900") = objRecSet(9)
                datar("1000") = objRecSet(10)
                datar("1100") = objRecSet(11)
                datar("1200") = objRecSet(12)
                datar("1300") = objRecSet(13)
                datar("1400") = objRecSet(14)
                datar("1500") = objRecSet(15)
                datar("1600") = objRecSet(16)
                datar("1700") = objRecSet(17)
                datar("1800") = objRecSet(18)
                datar("1900") = objRecSet(19)
                datar("2000") = objRecSet(20)
                datar("2100") = objRecSet(21)
                datar("2200") = objRecSet(22)
                datar("2300") = objRecSet(23)
                datar("IncidentType") = objRecSet(24)
                datar("pk_IncidentType") = objRecSet(25)
                datar("GroupName") = objRecSet(26)
                datar("pk_group") = objRecSet(27)

                dtChart.Rows.Add(datar)


                ' DirectCast to Integer requires each hourly field to come back boxed as an Int32.
                ' A null or other numeric type would throw here rather than convert.
                _total0000 = DirectCast(objRecSet(0), Integer)
                _total0100 = DirectCast(objRecSet(1), Integer)
                _total0200 = DirectCast(objRecSet(2), Integer)
                _total0300 = DirectCast(objRecSet(3), Integer)
                _total0400 = DirectCast(objRecSet(4), Integer)
                _total0500 = DirectCast(objRecSet(5), Integer)
                _total0600 = DirectCast(objRecSet(6), Integer)
                _total0700 = DirectCast(objRecSet(7), Integer)
                _total0800 = DirectCast(objRecSet(8), Integer)
                _total0900 = DirectCast(objRecSet(9), Integer)
                _total1000 = DirectCast(objRecSet(10), Integer)
                _total1100 = DirectCast(objRecSet(11), Integer)
                _total1200 = DirectCast(objRecSet(12), Integer)
                _total1300 = DirectCast(objRecSet(13), Integer)
                _total1400 = DirectCast(objRecSet(14), Integer)
                _total1500 = DirectCast(objRecSet(15), Integer)
                _total1600 = DirectCast(objRecSet(16), Integer)
                _total1700 = DirectCast(objRecSet(17), Integer)
                _total1800 = DirectCast(objRecSet(18), Integer)
                _total1900 = DirectCast(objRecSet(19), Integer)
                _total2000 = DirectCast(objRecSet(20), Integer)
                _total2100 = DirectCast(objRecSet(21), Integer)
                _total2200 = DirectCast(objRecSet(22), Integer)
                _total2300 = DirectCast(objRecSet(23), Integer)

                ' Recomputed on every summary row with the same inputs, so the title is the same
                ' however many rows are read.
                If ReportDescription <> "" Then
                    Me.lblReportName.Text = ReportName & " - " & ReportDescription
                Else
                    Me.lblReportName.Text = ReportName
                End If

                Dim i As Integer = 0
                Dim objConnDetail As SqlConnection
                Dim objCommDetail As SqlCommand
                Dim objRecSetDetail As SqlDataReader

                ' A second connection is used because the summary reader still holds the first one
                ' open. A plain SqlConnection allows only one open data reader at a time.
                objConnDetail = New SqlConnection(CONNECTIONSTRING)
                objCommDetail = New SqlCommand()
                objCommDetail.CommandType = CommandType.StoredProcedure
                objCommDetail.CommandText = "r_IncidentCountsByTimeofDayDetails" 'stored procedure
                objCommDetail.Connection = objConnDetail


                objCommDetail.Parameters.Add(New SqlParameter("@fk_UserToGet", SqlDbType.Int, 4))
                objCommDetail.Parameters.Add(New SqlParameter("@StartDate", SqlDbType.DateTime, 8))
                objCommDetail.Parameters.Add(New SqlParameter("@EndDate", SqlDbType.DateTime, 8))
                objCommDetail.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
                objCommDetail.Parameters.Add(New SqlParameter("@fk_Group", SqlDbType.Int, 4))
                objCommDetail.Parameters.Add(New SqlParameter("@showDetails", SqlDbType.Bit, 1))
                objCommDetail.Parameters.Add(New SqlParameter("@Incidents", SqlDbType.VarChar, 255))
                objCommDetail.Parameters.Add(New SqlParameter("@Locations", SqlDbType.VarChar, 255))
                ' The two extra parameters take the incident type and group keys of the summary
                ' row just added, so each detail call returns only that row's records. They are
                ' sent as varchar even though the chart table holds them as integers.
                objCommDetail.Parameters.Add(New SqlParameter("@pk_IncidentType", SqlDbType.VarChar, 255))
                objCommDetail.Parameters.Add(New SqlParameter("@pk_group", SqlDbType.VarChar, 255))

                With objCommDetail.Parameters
                    .Item(0).Value = USERTOGET
                    .Item(1).Value = STARTDATE
                    .Item(2).Value = ENDDATE
                    .Item(3).Value = FK_USER
                    .Item(4).Value = FK_Group
                    .Item(5).Value = _IncludeDetails
                    .Item(6).Value = Incidents
                    .Item(7).Value = Locations
                    ' datar still points at the row added above, so these values come from the
                    ' current summary row.
                    .Item(8).Value = datar("pk_IncidentType")
                    .Item(9).Value = datar("pk_group")
                End With

                Dim dr As DataRow
                Try
                    objConnDetail.Open()
                    objRecSetDetail = objCommDetail.ExecuteReader(CommandBehavior.CloseConnection)
                    Do While objRecSetDetail.Read
                        dr = dt.NewRow()
                        dr(0) = objRecSetDetail(0)
                        dr(1) = objRecSetDetail(1)
                        dr(2) = objRecSetDetail(2)
                        dr(3) = objRecSetDetail(3)
                        dr(4) = objRecSetDetail(4)
                        dr(5) = objRecSetDetail(5)
                        ' "{0:t}" applies the current culture's short time pattern. For example,
                        ' 14:30 becomes "2:30 PM" under en-US, and Detail_Format formats this text
                        ' again.
                        dr(6) = String.Format("{0:t}", objRecSetDetail(6))
                        ' Day numbers 1 to 7 map to Sunday through Saturday. Any other value
                        ' leaves DayName as DBNull while DayNumber still gets the raw value.
                        Select Case objRecSetDetail(7)
                            Case "1"
                                dr(7) = "Sunday"
                            Case "2"
                                dr(7) = "Monday"
                            Case "3"
                                dr(7) = "Tuesday"
                            Case "4"
                                dr(7) = "Wednesday"
                            Case "5"
                                dr(7) = "Thursday"
                            Case "6"
                                dr(7) = "Friday"
                            Case "7"
                                dr(7) = "Saturday"
                        End Select
                        dr(8) = objRecSetDetail(7)
                        dt.Rows.Add(dr)
                    Loop
                    objRecSetDetail.Close()
                Finally
                    If Not objRecSetDetail Is Nothing Then
                        If Not objRecSetDetail.IsClosed Then
                            objRecSetDetail.Close()
                        End If
                    End If
                    If objConnDetail.State = ConnectionState.Open Then
                        objConnDetail.Close()
                    End If
                End Try


                ' This block runs once for every summary row, reassigning DataSource each time.
                ' Because a DataView reflects later rows added to dt, the final view covers all
                ' detail rows. The three checks run in order and the later ones win: with both
                ' flags True and Incidents set, dv3 is the source.
                If _nogroupgrouping = True OrElse _nousergrouping = True Then
                    'If NO GROUP GROUPING/LISTING
                    If _nogroupgrouping = True Then


                        Dim dv As DataView = New DataView(dt)
                        Me.gh_Group.Visible = False
                        ' Clearing the DataField stops the group header from breaking on any field
                        ' while it is hidden.
                        Me.gh_Group.DataField = String.Empty
                        Me.gf_Group.Visible = False
                        ' Both event sections are hidden here. They are turned back on below if
                        ' officer grouping is also off or an incident or location filter is set.
                        Me.gf_Event.Visible = False 'only removes first group
                        Me.gh_Event.Visible = False 'only removes first group


                        If SortBy = "Date" Then
                            dv.Sort = "IncidentDate, OfficerName, IncidentType ASC"
                        ElseIf SortBy = "CaseNumber" Then
                            dv.Sort = "CaseNumber, IncidentDate, OfficerName, IncidentType ASC"
                        ElseIf SortBy = "Officer" Then
                            dv.Sort = "OfficerName, IncidentDate, IncidentType ASC"
                        End If

                        ' This view is flat, sorted by date, case number or officer only, because
                        ' group sections are suppressed in this mode.
                        Me.DataSource = dv

                    End If

                    'IF you only want to do NO User grouping DO THIS
                    If _nousergrouping = True Then

                        'Do not show user group header of footer, but displayi nterior
                        Me.gh_Officer.Visible = False
                        ' Same technique as for the group header: the officer section is hidden
                        ' and stops breaking on a field, while the event section is forced
                        ' visible.
                        Me.gh_Officer.DataField = String.Empty
                        Me.gf_Officer.Visible = False
                        Me.gf_Event.Visible = True

                        Dim dv2 As DataView = New DataView(dt)
                        'Sorting for CaseNumbers, Date order
                        If SortBy = "Date" Then
                            ' The leading keys are GroupName and IncidentType, so rows of one
                            ' event group stay together under the still-visible event header.
                            dv2.Sort = "GroupName, IncidentType ASC, IncidentDate asc, Location ASC"
                        ElseIf SortBy = "CaseNumber" Then
                            dv2.Sort = "GroupName, IncidentType ASC, CaseNumber asc,  Location ASC"
                        ElseIf SortBy = "Officer" Then
                            dv2.Sort = "GroupName, IncidentType ASC, OfficerName, Location ASC"
                        End If
                        Me.DataSource = dv2

                    End If

                    'If we are breaking down specific locations
                    If Incidents <> "" Or Locations <> "" Then

                        ' Filtering by incidents or locations forces the event section and
                        ' location column back on, even if the no-group branch hid them.
                        Me.gh_Event.Visible = True
                        Me.tbDetailLocation.Visible = True
                        Me.gf_Event.Visible = True

                        Dim dv3 As DataView = New DataView(dt)
                        If SortBy = "Date" Then
                            ' Location is added as a sort key so that records for each filtered
                            ' location sit together within their type and group.
                            dv3.Sort = "GroupName, IncidentType ASC, IncidentDate, Location ASC, Officername asc"
                        ElseIf SortBy = "CaseNumber" Then
                            dv3.Sort = "GroupName, IncidentType ASC, CaseNumber, Location ASC, Officername asc"
                        ElseIf SortBy = "Officer" Then
                            dv3.Sort = "GroupName, IncidentType ASC, OfficerName ASC, Location ASC"
                        End If
                        Me.DataSource = dv3
                    End If


                Else
                    ' Default with both flags off: event sections and the incident type box are
                    ' hidden, and the unsorted detail table is bound directly.
                    Me.gh_Event.Visible = False
                    Me.gf_Event.Visible = False
                    Me.tbIncidentType.Visible = False

                    Me.DataSource = dt
                    Me.DataMember = dt.TableName
                End If

            End While
            ' If the loop never ran, DataSource is left as set elsewhere and _ReturnData is
            ' untouched, so no chart is built.
            objRecSet.Close()
        Finally
            If Not objRecSet Is Nothing Then
                If Not objRecSet.IsClosed Then
                    objRecSet.Close()
                End If
            End If
            If objConn.State = ConnectionState.Open Then
                objConn.Close()
            End If
        End Try

        ' Sets a 0.5 margin on every side, after data binding and before the footer is filled.
        Me.PageSettings.Margins.Left = 0.5
        Me.PageSettings.Margins.Right = 0.5
        Me.PageSettings.Margins.Top = 0.5
        Me.PageSettings.Margins.Bottom = 0.5

        populatefooter()

    End Sub

    Private Sub populatefooter()
        tb_Footer.Text = "Report generated by " + UserName
        tb_FooterCopyright.Text = "©" & Now.Year & " Example Corp."
    End Sub

    ''' <summary>
    ''' Builds the landscape header subreport, passing it the connection, date range, title suffix
    ''' and image file name, and attaches it to the sub_Header control.
    ''' </summary>
    Private Sub populateHeader()

        Dim rpt As New HeaderLandscape
        rpt.ReportType = Nothing
        rpt.ConnectionString = CONNECTIONSTRING
        rpt.Suffix = "Incident Counts By Time of Day"
        rpt.STARTDATE = STARTDATE
        rpt.ENDDATE = ENDDATE
        rpt.Image = "incidentsGFX.jpg"
        sub_Header.Report = rpt

    End Sub

    ''' <summary>
    ''' Runs before data initialization. It switches the page to landscape and sets the initial
    ''' series style. For none, it hides the chart and shrinks the report header to 1.25 so the
    ''' space is not left blank.
    ''' </summary>
    Private Sub IncidentCountsByTimeofDay_ReportStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.ReportStart
        Me.PageSettings.Orientation = DataDynamics.ActiveReports.Document.PageOrientation.Landscape
        Select Case _ChartType
            Case ReportChartType.bar
                Me.ChartControl.Series(0).Type = Chart.ChartType.Bar3D
                Me.ChartControl.Series(0).Legend.Visible = False
            Case ReportChartType.pie
                Me.ChartControl.Series(0).Type = Chart.ChartType.Doughnut3D
                Me.ChartControl.Series(0).ChartArea.Projection.ProjectionDY = 1
            Case ReportChartType.line
                Me.ChartControl.Series(0).Type = Chart.ChartType.Line3D
                Me.ChartControl.Series(0).Legend.Visible = False
            Case ReportChartType.none
                Me.ChartControl.Visible = False
                Me.ReportHeader.Height = 1.25
        End Select
    End Sub

    Private Sub IncidentCountsByTimeofDay_FetchData(ByVal sender As Object, ByVal eArgs As DataDynamics.ActiveReports.ActiveReport.FetchEventArgs) Handles MyBase.FetchData
    End Sub

    ''' <summary>
    ''' Rebuilds the chart for each event group. It filters the chart table to the row whose
    ''' IncidentType and GroupName match the current fields, turns that row's 24 hour counts into
    ''' points, applies the chart style, then colours each point by hour.
    ''' </summary>
    Private Sub gh_Event_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles gh_Event.Format
        If CDbl(_ReturnData) = 1 Then


            Me.ChartControl.Series.Clear()

            'Find Totals
            Dim totals As New DataView(dtChart)
            With totals
                ' Single quotes are doubled so a name like O'Neil becomes O''Neil and stays inside
                ' the filter literal. The filter expects one match. totals(0) below would throw if
                ' none exists.
                .RowFilter = "IncidentType = '" + DirectCast(Me.Fields("IncidentType").Value, String).Replace("'", "''") + "'  And GroupName = '" + DirectCast(Me.Fields("GroupName").Value, String).Replace("'", "''") + "'"
            End With


            Dim newSeries As New Chart.Series
            Dim i As Integer
            For i = 0 To 23
                ' Each point's X value is the hour column name and its Y value is the count from
                ' the first filtered row. For example, i = 13 adds X "1300" with that row's 13:00
                ' count.
                newSeries.Points.AddXY(dtChart.Columns(i).ColumnName, New Double() {totals(0)(i)})
            Next i
            Me.ChartControl.Series.Add(newSeries)


            Select Case _ChartType
                Case ReportChartType.bar
                    Me.ChartControl.Series(0).Type = Chart.ChartType.Bar3D
                    Me.ChartControl.Series(0).Legend.Visible = True
                    ' The bar and line styles show a single legend entry, labelled with the
                    ' current incident type on the first point.
                    Me.ChartControl.Series(0).Points(0).LegendText = Me.Fields("IncidentType").Value
                Case ReportChartType.pie
                    Me.ChartControl.Series(0).Type = Chart.ChartType.Doughnut3D
                    Me.ChartControl.Series(0).ChartArea.Projection.ProjectionDY = 1
                    For Each dp As DataDynamics.ActiveReports.Chart.DataPoint In Me.ChartControl.Series(0).Points
                        ' For pie charts, only hours with a count above zero get a legend entry,
                        ' labelled with the hour name, so empty hours do not clutter the legend.
                        If dp.YValues(0) > 0 Then
                            dp.DisplayInLegend = True
                            dp.LegendText = dp.XValue
                        End If
                    Next
                Case ReportChartType.line
                    Me.ChartControl.Series(0).Type = Chart.ChartType.Line3D
                    Me.ChartControl.Series(0).Legend.Visible = True
                    Me.ChartControl.Series(0).Points(0).LegendText = Me.Fields("IncidentType").Value
            End Select

            ' Each of the 24 hourly points gets its own fixed backdrop colour by index, so an hour
            ' keeps the same colour in every group's chart. This relies on exactly 24 points
            ' having been added above.
            Me.ChartControl.Series(0).Points(0).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(FromArgb(255, 128, 128))
            Me.ChartControl.Series(0).Points(1).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(FromArgb(128, 64, 4))
            Me.ChartControl.Series(0).Points(2).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(FromArgb(255, 0, 0))
            Me.ChartControl.Series(0).Points(3).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(FromArgb(128, 0, 0))
            Me.ChartControl.Series(0).Points(4).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(FromArgb(255, 255, 128))
            Me.ChartControl.Series(0).Points(5).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(FromArgb(255, 255, 0))
            Me.ChartControl.Series(0).Points(6).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(FromArgb(255, 128, 64))
            Me.ChartControl.Series(0).Points(7).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(FromArgb(255, 128, 0))
            Me.ChartControl.Series(0).Points(8).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(FromArgb(128, 64, 0))
            Me.ChartControl.Series(0).Points(9).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(FromArgb(128, 128, 0))
            Me.ChartControl.Series(0).Points(10).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(FromArgb(0, 255, 128))
            Me.ChartControl.Series(0).Points(11).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(FromArgb(0, 255, 64))
            Me.ChartControl.Series(0).Points(12).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(FromArgb(0, 128, 128))
            Me.ChartControl.Series(0).Points(13).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(FromArgb(0, 128, 64))
            Me.ChartControl.Series(0).Points(14).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(FromArgb(0, 64, 64))
            Me.ChartControl.Series(0).Points(15).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(FromArgb(128, 128, 128))
            Me.ChartControl.Series(0).Points(16).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(FromArgb(192, 192, 192))
            Me.ChartControl.Series(0).Points(17).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(FromArgb(0, 128, 255))
            Me.ChartControl.Series(0).Points(18).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(FromArgb(0, 128, 192))
            Me.ChartControl.Series(0).Points(19).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(FromArgb(128, 128, 255))
            Me.ChartControl.Series(0).Points(20).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(FromArgb(0, 0, 160))
            Me.ChartControl.Series(0).Points(21).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(FromArgb(255, 128, 192))
            Me.ChartControl.Series(0).Points(22).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(FromArgb(128, 128, 192))
            Me.ChartControl.Series(0).Points(23).Backdrop = New DataDynamics.ActiveReports.Chart.Graphics.Backdrop(FromArgb(128, 0, 64))


        End If

    End Sub

    ''' <summary>
    ''' Clears the record counter each time an event group header is about to print.
    ''' </summary>
    Private Sub gh_Event_BeforePrint(ByVal sender As Object, ByVal e As System.EventArgs) Handles gh_Event.BeforePrint
        _currentRecord = 0
    End Sub


    ''' <summary>
    ''' Runs for each detail row. It alternates White and WhiteSmoke shading, starting with White,
    ''' and reformats the date and time fields through ZENMERELTimeFormat.
    ''' </summary>
    Private Sub Detail_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail.Format




        If flag Then
            Me.Detail.BackColor = White
            flag = False
        Else
            Me.Detail.BackColor = WhiteSmoke
            flag = True
        End If

        ' Formatting runs only for non-null values, so a DBNull date or time does not reach the
        ' formatting call.
        If Me.Fields("incidentdate").Value IsNot DBNull.Value Then
            Me.tbDetailDate.Text = ZENMERELTimeFormat.formatZENMERELDate(Me.Fields("incidentdate").Value, False)
        End If
        If Me.Fields("incidenttime").Value IsNot DBNull.Value Then
            ' The input here is the short time text built in DataInitialize, not the raw value
            ' from the database.
            Me.TextBox.Text = ZENMERELTimeFormat.formatZENMERELTime(Me.Fields("incidenttime").Value, False)
        End If

    End Sub

End Class
