Imports System.Web.UI.Page
Imports Telerik.WebControls
Imports PeterBlum.PetersDatePackage
Imports System.Data.SqlClient
Imports System.Web.UI.WebControls
Imports JalteNor
''' <summary>
''' Lets a user pick report options (single officer, several officers, or a third option disabled
''' for officers), a date range or month, and who to report on. It runs the daily event log and
''' stores it in the session, then opens it through a client-side OpenReport call.
''' </summary>
Public Class ShowReportsOptions
    Inherits BasePage

    ''' <summary>
    ''' Each member's value equals its calendar month number, so the string values "1" to "12" in
    ''' ddMonths can be matched against these members.
    ''' </summary>
    Public Enum MonthType
        January = 1
        February = 2
        March = 3
        April = 4
        May = 5
        June = 6
        July = 7
        August = 8
        September = 9
        October = 10
        November = 11
        December = 12
    End Enum

    ''' <summary>
    ''' Kept in ViewState so the group survives postbacks even when the query string no longer
    ''' carries it; reads -1 when nothing was ever stored.
    ''' </summary>
    Public Property GroupID() As Integer
        Get
            If ViewState("groupid") Is Nothing Then
                Return -1
            End If
            Return (CType(ViewState("groupid"), Integer))
        End Get
        Set(ByVal value As Integer)
            ViewState("groupid") = value
        End Set
    End Property

    ''' <summary>
    ''' Also kept in ViewState across postbacks; reads False until a value has been stored.
    ''' </summary>
    Public Property IsOfficer() As Boolean
        Get
            If ViewState("isofficer") Is Nothing Then
                Return False
            End If
            Return (CType(ViewState("isofficer"), Boolean))
        End Get
        Set(ByVal value As Boolean)
            ViewState("isofficer") = value
        End Set
    End Property

    ''' <summary>
    ''' Builds the first day of the selected month in the selected year; for example, year "2012"
    ''' and month "3" match MonthType.March and give 1 March 2012.
    ''' </summary>
    Public ReadOnly Property MonthDate() As Date
        Get
            Dim year As Integer = CType(ddYears.SelectedValue, Integer)
            Dim month As String = ddMonths.SelectedValue
            ' The string month value is compared against enum members through VB's implicit
            ' conversion, so a non-numeric value would throw rather than fall through.
            Select Case month
                Case MonthType.January
                    Return (New Date(year, MonthType.January, 1))
                Case MonthType.February
                    Return (New Date(year, MonthType.February, 1))
                Case MonthType.March
                    Return (New Date(year, MonthType.March, 1))
                Case MonthType.April
                    Return (New Date(year, MonthType.April, 1))
                Case MonthType.May
                    Return (New Date(year, MonthType.May, 1))
                Case MonthType.June
                    Return (New Date(year, MonthType.June, 1))
                Case MonthType.July
                    Return (New Date(year, MonthType.July, 1))
                Case MonthType.August
                    Return (New Date(year, MonthType.August, 1))
                Case MonthType.September
                    Return (New Date(year, MonthType.September, 1))
                Case MonthType.October
                    Return (New Date(year, MonthType.October, 1))
                Case MonthType.November
                    Return (New Date(year, MonthType.November, 1))
                Case MonthType.December
                    Return (New Date(year, MonthType.December, 1))
            End Select
            ' Reached only when the month value is outside 1 to 12; the result is the default
            ' Date, 1 January of year 1.
            Return (CType(Nothing, Date))
        End Get
    End Property

    ''' <summary>
    ''' This override does not call MyBase, so the base page's PreInit logic is skipped for this
    ''' page.
    ''' </summary>
    Protected Overrides Sub Page_PreInit(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.PreInit
    End Sub

    Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Globals.Page.Licensing = "YOUR-LICENSE-KEY"
        ' A new connection is built on every request from the application setting, and getDataSet
        ' depends on it being assigned here first.
        SqlConnection1 = New SqlClient.SqlConnection(CType(Application("SQLConnectionString"), String))

        ' The query string is read again on every request, including postbacks, and overwrites the
        ' ViewState values whenever the parameters are present.
        If Request("IsOfficer") IsNot Nothing Then
            IsOfficer = CBool(Request("IsOfficer").ToString)
        End If
        If Request("groupid") IsNot Nothing Then
            Me.GroupID = CType(Request("groupid").ToString, Integer)
        End If
        ' The third report option is disabled for officers, so they can only use options 1 and 2.
        If IsOfficer = True Then
            rdlReportOptions.Items(2).Enabled = False
        Else
            rdlReportOptions.Items(2).Enabled = True
        End If
        ' Defaults and bindings are applied only on the first load, so on postbacks the user's
        ' selections are kept.
        If Not Page.IsPostBack Then

            qdDateRange.SelectedQuickDate = ZENMERELQuickDateRange.QuickDateType.LastWeek
            qdDateRangeForMonthlyReport.SelectedQuickDate = ZENMERELQuickDateRange.QuickDateType.Custom
            ddMonths.SkinsPath = "~/Skins/" & Session("skinname")
            ddYears.SkinsPath = "~/Skins/" & Session("skinname")
            BindYears()
            BindOfficersList()
            ' Preselects the logged-in user; Session("userguid") must hold a numeric id, or the
            ' conversion throws.
            ddOfficer.SelectedValue = CType(Session("userguid").ToString, Integer)
            ' Runs after the bindings so that the initially selected option shows only the
            ' controls it needs.
            ShowHideControls()
        End If
    End Sub


    ''' <summary>
    ''' Offers the years 2000 through 2059. Today's month and year are selected only if they exist
    ''' in the lists, so outside that range the year combo keeps its default selection.
    ''' </summary>
    Private Sub BindYears()
        For uY As Integer = 2000 To 2059
            ddYears.Items.Add(New RadComboBoxItem(uY.ToString, uY.ToString))
        Next
        ' Default the month and year to today's date

        Dim currentMonth As RadComboBoxItem = ddMonths.FindItemByValue(DateTime.Today.Month.ToString)
        If currentMonth IsNot Nothing Then
            ddMonths.SelectedValue = DateTime.Today.Month.ToString
        End If
        Dim currentYear As RadComboBoxItem = ddYears.FindItemByValue(DateTime.Today.Year.ToString)
        If currentYear IsNot Nothing Then
            ddYears.SelectedValue = DateTime.Today.Year.ToString
        End If

    End Sub

    Protected Sub btnPrint_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPrint.Click
        ' Runs before validation so the layout still matches the selected option when the method
        ' exits early or validation fails.
        ShowHideControls()
        Dim fromDate As DateTime
        Dim toDate As DateTime
        Dim userGUID As String
        If Page.IsValid Then
            lblError.Visible = False
            ' "-1" is sent when no specific officer is chosen.
            userGUID = "-1"
            ' Officers always report on themselves, whatever option is selected.
            If IsOfficer Then
                userGUID = Session("userguid").ToString
            Else
                If rdlReportOptions.SelectedValue = "2" Then
                    Dim item As ListItem
                    Dim userguids As String
                    userguids = ""
                    ' The selected pk_User values are joined with commas; for example, picking
                    ' users 4 and 9 gives "4,9".
                    If lstboxOfficerList.SelectedIndex > -1 Then
                        For Each item In lstboxOfficerList.Items
                            If item.Selected Then
                                If userguids = "" Then
                                    userguids = item.Value
                                Else
                                    userguids = userguids & "," & item.Value
                                End If
                            End If
                        Next
                    Else
                        'Show error message if no officers are selected
                        lblError.Visible = True
                        lblError.Text = "Please select atleast one officer to open the report."
                        Exit Sub
                    End If
                    If Not userguids = "" Then
                        userGUID = userguids
                    End If
                Else
                    ' Only a positive selection replaces "-1"; the -1 preselected by
                    ' BindOfficersList leaves the value at "-1".
                    If ddOfficer.SelectedValue > 0 Then
                        userGUID = CType(ddOfficer.SelectedValue, String)
                    End If
                End If
            End If


            Dim selectedMonthDate As Date = MonthDate
            ' Option 2 takes its dates from the monthly range control. An unset StartDate or
            ' EndDate equals the default Date, so fromDate and toDate keep their default in that
            ' case.
            If rdlReportOptions.SelectedValue = "2" Then
                If Not qdDateRangeForMonthlyReport.StartDate.Equals(CDate(Nothing)) Then
                    fromDate = qdDateRangeForMonthlyReport.StartDate
                End If
                If Not qdDateRangeForMonthlyReport.EndDate.Equals(CDate(Nothing)) Then
                    toDate = qdDateRangeForMonthlyReport.EndDate
                End If
            Else
                If Not qdDateRange.StartDate.Equals(CDate(Nothing)) Then
                    fromDate = qdDateRange.StartDate
                End If
                If Not qdDateRange.EndDate.Equals(CDate(Nothing)) Then
                    toDate = qdDateRange.EndDate
                End If
            End If


            ' The run daily event log waits in the session for OpenReport's window (BlankReport).
            Dim rpt As New DailyEventLog2
            With rpt
                .USERTOGET = userGUID
                .STARTDATE = fromDate
                .ENDDATE = toDate
                ' The requesting user comes from the session regardless of which officers are
                ' being reported on.
                .FK_USER = CInt(Session("userguid"))
                .FK_Group = Me.GroupID
                .CONNECTIONSTRING = CStr(Application("SQLConnectionString"))
                .SESSIONID = Session.SessionID
                .UserName = CStr(Session("UserFirstName")) & " " & CStr(Session("UserLastName"))
            End With
            rpt.Run()
            Session("ShiftDailyEventLog") = rpt

            ' The dates are turned into strings by implicit conversion, so their format follows
            ' the current culture. The selected option value is passed as the last argument.
            Page.ClientScript.RegisterStartupScript(GetType(String), _
                                "OpenReportWindow", "<script language='javascript'>OpenReport('" & _
                                userGUID & "','" & selectedMonthDate & "','" & fromDate & "','" & toDate & "'," & Me.GroupID.ToString & "," & rdlReportOptions.SelectedValue & ");</script>")
        End If

    End Sub

    ''' <summary>
    ''' Toggles inline display styles based on the selected option: option 1 shows the
    ''' single-officer dropdown, option 2 shows the multi-select list, and anything else hides the
    ''' officer row. The officer row is also hidden for officers, and trDate is hidden in every
    ''' branch.
    ''' </summary>
    Public Sub ShowHideControls()
        If rdlReportOptions.SelectedValue = "1" Then
            ddOfficer.Attributes.Add("style", "display:block;")
            lstboxOfficerList.Attributes.Add("style", "display:none;")
            If IsOfficer Then
                trOfficer.Attributes.Add("style", "display:none;")
            Else
                trOfficer.Attributes.Add("style", "display:block;")
            End If
            trDateRange.Attributes.Add("style", "display:block;")
            trDate.Attributes.Add("style", "display:none;")
            qdDateRange.Attributes.Add("style", "display:block")
            qdDateRangeForMonthlyReport.Attributes.Add("style", "display:none;")
        ElseIf rdlReportOptions.SelectedValue = "2" Then
            ddOfficer.Attributes.Add("style", "display:none;")
            lstboxOfficerList.Attributes.Add("style", "display:block;")
            If IsOfficer Then
                trOfficer.Attributes.Add("style", "display:none;")
            Else
                trOfficer.Attributes.Add("style", "display:block;")
            End If
            trDateRange.Attributes.Add("style", "display:block;")
            trDate.Attributes.Add("style", "display:none;")
            qdDateRange.Attributes.Add("style", "display:none")
            qdDateRangeForMonthlyReport.Attributes.Add("style", "display:block;")
        Else
            trOfficer.Attributes.Add("style", "display:none;")
            trDateRange.Attributes.Add("style", "display:block;")
            trDate.Attributes.Add("style", "display:none;")
            ' Only the third option makes ddOfficer optional, because it has no officer selection.
            ddOfficer.IsRequired = False
            qdDateRange.Attributes.Add("style", "display:block")
            qdDateRangeForMonthlyReport.Attributes.Add("style", "display:none;")
        End If
    End Sub

    ''' <summary>
    ''' Both officer controls are filled from the same stored procedure using the raw ViewState
    ''' group id, so Page_Load must store groupid before this runs.
    ''' </summary>
    Public Sub BindOfficersList()
        ddOfficer.TableName = "SQL:Exec GetUsersByGroup " & ViewState("groupid") 'Set the Procedure Name
        ' Starts the dropdown at -1, the value btnPrint_Click treats as no officer chosen.
        ddOfficer.DropDown.SelectedValue = -1
        ddOfficer.DataBind()

        Dim sql As String = "Exec GetUsersByGroup " & ViewState("groupid")
        Dim ds As DataSet = getDataSet(sql)
        lstboxOfficerList.DataSource = ds
        lstboxOfficerList.DataTextField = "firstname"
        ' pk_User is the value that btnPrint_Click joins into the comma-separated user list.
        lstboxOfficerList.DataValueField = "pk_User"
        lstboxOfficerList.DataBind()
    End Sub

    ''' <summary>
    ''' Opens the shared SqlConnection1, fills a new DataSet from the text command, and closes the
    ''' connection in Finally. Any exception from Open or Fill reaches the caller, while the Open
    ''' check stops a failed Open from causing a second error on Close.
    ''' </summary>
    Public Function getDataSet(ByVal sql As String) As DataSet
        Dim SqlCommand1 As New SqlCommand
        SqlCommand1.CommandText = sql
        SqlCommand1.CommandType = CommandType.Text
        SqlCommand1.Connection = SqlConnection1

        Dim ds As New DataSet()

        Try
            Dim da As SqlDataAdapter
            SqlConnection1.Open()
            da = New SqlDataAdapter(SqlCommand1)
            da.Fill(ds)
        Finally
            If SqlConnection1.State = ConnectionState.Open Then
                SqlConnection1.Close()
            End If
        End Try
        Return ds
    End Function
End Class
