' Popup search page that finds property records matching a description and shows them in
' grdIntMatches, closing itself when there is nothing to show. Page_Load sets the skin stylesheet
' and gives SqlConnection1 its connection string, which LoadRepeater needs before it opens the
' connection. On the first request, LoadRepeater runs a stored procedure and copies its rows into
' a DataTable that is bound to the grid. Picking a row sends that row's key to the opener window's
' ChangeProperty function and closes the popup.
Imports System.Data.SqlClient
Imports System.Web.UI.HtmlControls
Imports Microsoft.VisualBasic

Public Class PropertyPSearch
    Inherits BasePage
    Dim SqlConnection1 As New SqlClient.SqlConnection()
    ''' <summary>
    ''' The override has an empty body, so none of BasePage's pre-init work runs for this page.
    ''' </summary>
    Protected Overrides Sub Page_PreInit(ByVal sender As Object, ByVal e As EventArgs)
    End Sub

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Put user code to initialize the page here

        Dim l As HtmlLink = FindControl("Style1")
        ' The stylesheet path is built from the application path, the theme name and the skin name
        ' held in session.
        l.Href = Request.ApplicationPath + "/App_Themes/" + ThemeName + "/Skins/" & System.Web.HttpContext.Current.Session("skinname") & "/AppStyle.css"

        SqlConnection1.ConnectionString = Application("SQLConnectionString")

        ' The search runs only on the first request. A missing description compares equal to
        ' String.Empty in VB, so a missing or empty description both close the window.
        If Not IsPostBack Then
            If Request.Params("description") = String.Empty Then
                Me.signalnoresultsandclose()
            Else
                LoadRepeater()
            End If
        End If
    End Sub

    Private Sub LoadRepeater()
        Dim CurRow As DataRow
        Dim reader As SqlDataReader
        Dim dt As New DataTable

        dt.Columns.Add("pk_Property", GetType(Integer))
        dt.Columns.Add("ReferenceNumber", GetType(String))
        dt.Columns.Add("Description", GetType(String))
        dt.Columns.Add("fk_PropertyCategory", GetType(String))
        dt.Columns.Add("fk_PropertyType", GetType(String))
        dt.Columns.Add("Brand", GetType(String))
        dt.Columns.Add("Model", GetType(String))
        dt.Columns.Add("UPC", GetType(String))
        dt.Columns.Add("SerialNumber", GetType(String))

        Dim incustody As Integer
        Dim reportTypeValue As Integer = 0
        Dim requestedreporttype As Integer

        ' The requested report type is swapped for its opposite. For example,
        ' reporttype=FoundProperty searches LostProperty, and Found_Lost searches LostProperty
        ' with the in-custody flag set. Any other number leaves requestedreporttype at 0, so 0 is
        ' sent. A non-numeric value makes Integer.Parse throw.
        If Not Request.Params("reporttype") Is Nothing Then
            reportTypeValue = Integer.Parse(Request.Params("reporttype"))
            Select Case reportTypeValue
                Case ReportType.FoundProperty
                    requestedreporttype = ReportType.LostProperty
                    lblTitle.Text = "Found Property Matches In System"
                Case ReportType.LostProperty
                    requestedreporttype = ReportType.FoundProperty
                    lblTitle.Text = "Lost Property Matches In System"
                Case ReportType.Found_Lost
                    requestedreporttype = ReportType.LostProperty
                    lblTitle.Text = "Found Property In Custody Matches In System"
                    incustody = 1
            End Select
            reportTypeValue = requestedreporttype
        End If

        Dim msc As New SqlClient.SqlCommand
        msc.CommandText = "dbo.[PropertyQuickSearchReportExec]"
        msc.CommandType = CommandType.StoredProcedure
        msc.Connection = Me.SqlConnection1


        msc.Parameters.Add("@Description", SqlDbType.VarChar, 200)
        msc.Parameters.Add("@ReportType", SqlDbType.Int, 4)
        msc.Parameters.Add("@InCustody", SqlDbType.Bit, 1)
        msc.Parameters("@Description").Value = Request.Params("description")
        msc.Parameters("@ReportType").Value = reportTypeValue

        ' @InCustody gets a value only in the Found_Lost case.
        If incustody = 1 Then
            msc.Parameters("@InCustody").Value = incustody
        End If

        Try
            SqlConnection1.Open()
            ' With CloseConnection, closing the reader also closes SqlConnection1.
            reader = msc.ExecuteReader(CommandBehavior.CloseConnection)

            If reader.HasRows Then
                While reader.Read

                    CurRow = dt.NewRow

                    ' The values are copied by position, so their order must match the column
                    ' order added to dt above.
                    CurRow(0) = reader("pk_Property")
                    CurRow(1) = reader("ReferenceNumber")
                    CurRow(2) = reader("Description")
                    CurRow(3) = reader("fk_PropertyCategory")
                    CurRow(4) = reader("fk_PropertyType")
                    CurRow(5) = reader("Brand")
                    CurRow(6) = reader("Model")
                    CurRow(7) = reader("UPC")
                    CurRow(8) = reader("SerialNumber")

                    dt.Rows.Add(CurRow)
                End While
                reader.Close()
                grdIntMatches.DataSource = dt
                grdIntMatches.DataBind()

                ' When rows exist the grid stays visible; an empty table closes the popup.
                If dt.Rows.Count > 0 Then
                Else
                    signalnoresultsandclose()
                End If
            Else
                reader.Close()
                signalnoresultsandclose()
            End If

        Finally
            ' This runs even when an exception is thrown, so a reader or connection left open is
            ' still closed.
            If Not reader Is Nothing AndAlso Not reader.IsClosed Then
                reader.Close()
            End If
            If SqlConnection1.State = ConnectionState.Open Then SqlConnection1.Close()
        End Try
    End Sub

    Private Sub signalnoresultsandclose()
        ' The startup script closes the window after a 15 ms delay.
        Me.ClientScript.RegisterStartupScript(GetType(String), "refresh", "<script language=javascript>window.setTimeout('self.close()',15); </script>")
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' This uses the same script key, "refresh", as the no-results close.
        Me.ClientScript.RegisterStartupScript(GetType(String), "refresh", "<script language=javascript>window.close(); </script>")
    End Sub

    Private Sub grdIntMatches_ItemCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles grdIntMatches.ItemCommand
        ' The clicked row's index selects its data key, which is converted to Integer and passed
        ' to the opener with 0 as the second argument.
        Dim pk As Integer = grdIntMatches.DataKeys(e.Item.ItemIndex)
        Me.ClientScript.RegisterStartupScript(GetType(String), "navigateentity", "<script language=javascript>window.opener.ChangeProperty(" + pk.ToString + ",0);" + "window.close();</script>")
    End Sub

    Private Sub grdIntMatches_ItemDataBound(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.DataGridItemEventArgs) Handles grdIntMatches.ItemDataBound
    End Sub

End Class
