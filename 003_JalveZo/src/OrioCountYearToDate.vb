Imports System.ComponentModel
Imports System.Drawing.Printing

''' <summary>
''' Year-to-date count report. Each fetched row is one entry, and the per-row 0/1 flags give week,
''' month and year counts per report type, officer and group.
''' </summary>
Public Class OrioCountYearToDate
    Inherits DataDynamics.ActiveReports.ActiveReport
    Private _fkuser As Integer
    Private _fkgroup As Integer
    Private _usertoget As Integer
    Private _sessionid As String
    Private _connectionstring As String
    Private _username As String
    ''' <summary>
    ''' Both grouping switches default to off, so officer and group headers show unless a caller
    ''' sets them before the report runs.
    ''' </summary>
    Private _nogroupgrouping As Boolean = False
    Private _nousergrouping As Boolean = False

#Region "ActiveReports Designer generated code"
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
    Private sub_Header As DataDynamics.ActiveReports.SubReport = Nothing
    Private Label2 As DataDynamics.ActiveReports.Label = Nothing
    Private Label3 As DataDynamics.ActiveReports.Label = Nothing
    Private Label4 As DataDynamics.ActiveReports.Label = Nothing
    Private tb_GroupName As DataDynamics.ActiveReports.TextBox = Nothing
    Private tb_OfficerName As DataDynamics.ActiveReports.TextBox = Nothing
    Private ReportType1 As DataDynamics.ActiveReports.TextBox = Nothing
    Private tb_Week As DataDynamics.ActiveReports.TextBox = Nothing
    Private tb_Month As DataDynamics.ActiveReports.TextBox = Nothing
    Private tb_Year As DataDynamics.ActiveReports.TextBox = Nothing
    Private tb_ReportType As DataDynamics.ActiveReports.TextBox = Nothing
    Private Label5 As DataDynamics.ActiveReports.Label = Nothing
    Private Label6 As DataDynamics.ActiveReports.Label = Nothing
    Private Label7 As DataDynamics.ActiveReports.Label = Nothing
    Private ActivityType1 As DataDynamics.ActiveReports.TextBox = Nothing
    Private tb_OfficerWeekSum As DataDynamics.ActiveReports.TextBox = Nothing
    Private tb_OfficerMonthSum As DataDynamics.ActiveReports.TextBox = Nothing
    Private tb_OfficerYearSum As DataDynamics.ActiveReports.TextBox = Nothing
    Private ActivityType4 As DataDynamics.ActiveReports.TextBox = Nothing
    Private tb_GroupWeekSum As DataDynamics.ActiveReports.TextBox = Nothing
    Private tb_GroupMonthSum As DataDynamics.ActiveReports.TextBox = Nothing
    Private tb_GroupYearSum As DataDynamics.ActiveReports.TextBox = Nothing
    Private tb_Footer As DataDynamics.ActiveReports.TextBox = Nothing
    Private txtPageCount As DataDynamics.ActiveReports.TextBox = Nothing
    Private Label8 As DataDynamics.ActiveReports.Label = Nothing
    Private txtPageNumber As DataDynamics.ActiveReports.TextBox = Nothing
    Private lblPage As DataDynamics.ActiveReports.Label = Nothing
    Private ActivityType5 As DataDynamics.ActiveReports.TextBox = Nothing
    Private tb_TotalWeekSum As DataDynamics.ActiveReports.TextBox = Nothing
    Private tb_TotalMonthSum As DataDynamics.ActiveReports.TextBox = Nothing
    Private tb_TotalYearSum As DataDynamics.ActiveReports.TextBox = Nothing

    Public Sub New()
        MyBase.New()
        InitializeReport()
    End Sub

    Public Sub InitializeReport()
        ' Loads the layout from the embedded resource with this exact name. Every Controls(n) cast
        ' below depends on control order within each section of that layout, so adding or
        ' reordering controls in the designer breaks these indices.
        Me.LoadLayout(Me.GetType(), "JalveZo.OrioCountYearToDate.rpx")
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
        Me.sub_Header = CType(Me.ReportHeader.Controls(0), DataDynamics.ActiveReports.SubReport)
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
        Me.ActivityType5 = CType(Me.ReportFooter.Controls(0), DataDynamics.ActiveReports.TextBox)
        Me.tb_TotalWeekSum = CType(Me.ReportFooter.Controls(1), DataDynamics.ActiveReports.TextBox)
        Me.tb_TotalMonthSum = CType(Me.ReportFooter.Controls(2), DataDynamics.ActiveReports.TextBox)
        Me.tb_TotalYearSum = CType(Me.ReportFooter.Controls(3), DataDynamics.ActiveReports.TextBox)
    End Sub
#End Region

    ''' <summary>
    ''' Must be set before the report runs. DataInitialize reads it once to hide the group sections
    ''' and re-sort by officer.
    ''' </summary>
    Public Property NoGroupGrouping() As Boolean
        Get
            Return _nogroupgrouping
        End Get
        Set(ByVal value As Boolean)
            _nogroupgrouping = value
        End Set
    End Property

    ''' <summary>
    ''' Must be set before the report runs. DataInitialize reads it once to hide the officer
    ''' sections and re-sort by group.
    ''' </summary>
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
        Set(ByVal value As Integer)
            _fkuser = value
        End Set
    End Property

    ''' <summary>
    ''' A value of -1 makes the officer footer visible unless NoUserGrouping is set.
    ''' </summary>
    Public Property USERTOGET() As Integer
        Get
            Return _usertoget
        End Get
        Set(ByVal value As Integer)
            _usertoget = value
        End Set
    End Property

    ''' <summary>
    ''' A value of -1 makes the group footer visible unless NoGroupGrouping is set.
    ''' </summary>
    Public Property FK_Group() As Integer
        Get
            Return _fkgroup
        End Get
        Set(ByVal value As Integer)
            _fkgroup = value
        End Set
    End Property

    Public Property CONNECTIONSTRING() As String
        Get
            Return _connectionstring
        End Get
        Set(ByVal value As String)
            _connectionstring = value
        End Set
    End Property

    Public Property SESSIONID() As String
        Get
            Return _sessionid
        End Get
        Set(ByVal value As String)
            _sessionid = value
        End Set
    End Property

    ''' <summary>
    '''  Gets or Sets the Currently Logged On User's Name
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property UserName() As String
        Get
            Return _username
        End Get
        Set(ByVal Value As String)
            _username = Value
        End Set
    End Property
    ''' <summary>
    ''' Runs once, before any FetchData. It loads every row into memory, picks the grouping and
    ''' sort, and sets which footers are visible.
    ''' </summary>
    Private Sub OrioCountYearToDate_DataInitialize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.DataInitialize
        'Calls the Populate Header Function so the report header will be filled
        'with the appropriate information
        'Creates a new dataset that will be filled with the orio counts
        'Fills the newly created data table
        Dim rowCount As DataRow
        Dim reader As SqlClient.SqlDataReader = Nothing
        ' The header subreport is built first and reads only the connection string and today's
        ' date, not the fetched rows.
        populateHeader()
        Dim ds As DataTable = New DataTable
        ds.Columns.Add(New DataColumn("ReportType", GetType(String)))
        ds.Columns.Add(New DataColumn("GroupName", GetType(String)))
        ds.Columns.Add(New DataColumn("OfficerName", GetType(String)))
        ds.Columns.Add(New DataColumn("date", GetType(Date)))

        Dim conn As New SqlClient.SqlConnection(Me.CONNECTIONSTRING)
        Dim command As New SqlClient.SqlCommand
        command.CommandType = CommandType.StoredProcedure
        command.CommandText = "r_ORIOYTDCounts"
        command.Connection = conn

        ' Parameters are added in this order because the With block below sets them by index 0 to
        ' 3. Reordering either list sends values to the wrong parameter.
        command.Parameters.Add(New SqlClient.SqlParameter("@fk_UserToGet", SqlDbType.Int, 4))
        command.Parameters.Add(New SqlClient.SqlParameter("@fk_User", SqlDbType.Int, 4))
        ' Session ID is declared as VarChar(36).
        command.Parameters.Add(New SqlClient.SqlParameter("@SessionID", SqlDbType.VarChar, 36))
        command.Parameters.Add(New SqlClient.SqlParameter("@fk_Group", SqlDbType.Int, 4))
        With command.Parameters
            .Item(0).Value = Me.USERTOGET
            .Item(1).Value = Me.FK_USER
            .Item(2).Value = Me.SESSIONID
            .Item(3).Value = Me.FK_Group
        End With
        Try
            conn.Open()
            ' CloseConnection ties the connection to the reader, so closing the reader also closes
            ' conn. The Finally block still closes either one if an exception left it open.
            reader = command.ExecuteReader(CommandBehavior.CloseConnection)
            While reader.Read
                rowCount = ds.NewRow
                ' Reader columns are copied by position. The procedure must return ReportType,
                ' GroupName, OfficerName and date in that order, or values land in the wrong
                ' columns or fail the Date conversion.
                rowCount(0) = reader(0)
                rowCount(1) = reader(1)
                rowCount(2) = reader(2)
                rowCount(3) = reader.Item(3)
                ds.Rows.Add(rowCount)
            End While
            reader.Close()
        Finally
            If reader IsNot Nothing Then
                If reader.IsClosed = False Then
                    reader.Close()
                End If
            End If
            If conn.State = ConnectionState.Open Then
                conn.Close()
            End If
        End Try

        ds.AcceptChanges()


        ' If both flags are set, the second block runs last and its DataSource replaces the first,
        ' so rows end up sorted by GroupName then ReportType.
        If Me._nogroupgrouping OrElse Me._nousergrouping Then
            If Me._nogroupgrouping Then
                Me.gh_Group.Visible = False
                Me.gh_Group.DataField = String.Empty
                Me.gf_Group.Visible = False
                Dim dv As New DataView(ds)
                dv.Sort = "OfficerName ASC, ReportType"
                Me.DataSource = dv
            End If
            If Me._nousergrouping Then
                Me.gh_Officer.Visible = False
                Me.gh_Officer.DataField = String.Empty
                Me.gf_Officer.Visible = False
                Dim dv As New DataView(ds)
                dv.Sort = "GroupName ASC, ReportType ASC"
                Me.DataSource = dv
            End If
        Else
            'Sets the current DataSource and DataMember of the Report
            Me.DataSource = ds
            Me.DataMember = ds.TableName
        End If

        'Sets the page margins
        Me.PageSettings.Margins.Left = 0.5
        Me.PageSettings.Margins.Right = 0.5
        Me.PageSettings.Margins.Top = 0.5
        Me.PageSettings.Margins.Bottom = 0.5
        'Adds the fields to be used
        Me.Fields.Add("Week")
        Me.Fields.Add("Month")
        Me.Fields.Add("Year")
        'Call the populateFooter function so the footer has a text value
        populatefooter()
        'The officer group footer will only show if all officers are chosen
        If Me.USERTOGET = -1 AndAlso Not Me._nousergrouping Then
            gf_Officer.Visible = True
        Else
            gf_Officer.Visible = False
        End If
        'The group Footer will only show if all groups are chosen
        If Me.FK_Group = -1 AndAlso Not Me._nogroupgrouping Then
            gf_Group.Visible = True
        Else
            gf_Group.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Runs once per data row. It turns the row's date into three 0/1 flags, so a sum of Week,
    ''' Month or Year over any set of rows is that set's count of entries.
    ''' </summary>
    Private Sub OrioCountYearToDate_FetchData(ByVal sender As System.Object, ByVal eArgs As DataDynamics.ActiveReports.ActiveReport.FetchEventArgs) Handles MyBase.FetchData

        'Initialize the fields to 0 before calculating them
        Fields("Week").Value = 0
        Fields("Month").Value = 0
        Fields("Year").Value = 0
        'Set the datetime culture info to en-US.  This is important to
        'compare the date properly
        Dim ci As New System.Globalization.CultureInfo("en-US")
        ci = System.Globalization.CultureInfo.CreateSpecificCulture("en-US")
        'Declare variables to hold the week and month of the date field
        Dim status_week, current_week, status_month, current_month As Integer
        'Convert the date field in the report to a date and store it
        Dim date_currentdate As Date = CType(Fields("Date").Value, Date)
        'Get the week of the year
        current_week = ci.Calendar.GetWeekOfYear(date_currentdate, Globalization.CalendarWeekRule.FirstDay, DayOfWeek.Sunday)
        'Get the month of the year
        current_month = date_currentdate.Month
        'Get the week of the year relative to the current date
        status_week = ci.Calendar.GetWeekOfYear(DateTime.Now, Globalization.CalendarWeekRule.FirstDay, DayOfWeek.Sunday)
        'Get the month of the year relative to the current date
        status_month = DateTime.Now.Month

        'If the current week is the same as the week of the date field, set the week field to a value of 1
        If current_week = status_week Then
            Fields("Week").Value = 1
        End If
        'If the current month is the same as the month of the date field, set the month field to a value of 1
        If current_month = status_month Then
            Fields("Month").Value = 1
        End If
        'Set the year field to 1.  This will not depend on the date of the date field or current date
        'So users would only be able to view data for year to date
        Fields("Year").Value = 1

    End Sub
    'This function populates the footer text box so it gets a meaningful value
    Private Sub populatefooter()
        ' If UserName was never set, the footer shows the label alone, because & treats Nothing as
        ' an empty string.
        Me.tb_Footer.Text = "Report generated by " & Me.UserName
    End Sub
    'This function populates the main header information
    Private Sub populateHeader()
        Dim myHeader As Header = New Header

        myHeader.ReportType = Nothing
        myHeader.ConnectionString = Me.CONNECTIONSTRING
        myHeader.Suffix = "Orio Count YTD"
        ' The start date is built as the text "1/1/" followed by the current four-digit year, in
        ' month/day order. The end date is the current date and time.
        myHeader.STARTDATE = "1/1/" & Date.Now.Year
        myHeader.ENDDATE = Date.Now
        myHeader.Image = "calendarGFX.jpg"

        Me.sub_Header.Report = myHeader

    End Sub
End Class
