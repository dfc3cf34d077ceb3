Imports System.Web.UI

Public Class LicenseUsage
    Inherits System.Web.UI.Page

    'NOTE: The following placeholder declaration is required by the Web Form Designer.
    'Do not delete or move it.
    Private designerPlaceholderDeclaration As System.Object

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Put user code to initialize the page here
        PeterBlum.PetersDatePackage.Globals.Page.Licensing = "YOUR-LICENSE-NUMBER"
    End Sub

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()
    End Sub

    Private Sub btnCreateReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCreateReport.Click
        ' Clears any earlier error so a valid request shows no stale message.
        lblMessage.Text = ""

        ' Days are counted inclusively: the 1st to the 31st gives 30 + 1 = 31 and passes, and a
        ' single date counts as one day.
        If dtDateRange.EndDate.Subtract(dtDateRange.StartDate).TotalDays + 1 > 31 Then
            lblMessage.Text = "Date Range cannot be more than 31 days"
            Exit Sub
        End If

        ' The end bound is moved to the last millisecond of the end date, so midnight becomes
        ' 23:59:59.999 and that whole day's logins are included.
        Dim ds As DataSet = LicenseUsageShared.GetLoginActivity(dtDateRange.StartDate.Add(New System.TimeSpan(0, 0, 0)), dtDateRange.EndDate.AddDays(1).AddMilliseconds(-1), CType(Application("SQLConnectionString"), String))
        ds = LicenseUsageShared.CalcLicenseUsage(ds, dtDateRange.StartDate, dtDateRange.EndDate)

        tdGraphLicenseUsage.InnerHtml = LicenseUsageShared.GraphLicenseUsage(ds, CType(Application("SQLConnectionString"), String))
    End Sub

    Private Structure LoggedInUser
        Dim LogInDate As DateTime
        Dim Users As String

        Public Sub New(ByVal pdtLogInDate As DateTime, ByVal pstrUsers As String)
            LogInDate = pdtLogInDate
            Users = pstrUsers
        End Sub
    End Structure

End Class
