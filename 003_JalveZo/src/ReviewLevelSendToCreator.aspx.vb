' Dialog page for choosing a reason. On first load it fills ddReason from the DictionaryList
' stored procedure and wires btnOK to hand the chosen reason's text to client script. btnCancel
' instead registers a startup script calling CloseDialog('close').
Imports System.Web.UI
Imports System.Web.UI.WebControls

Public Class ReviewLevelSendToCreator
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The list and the click handler are set up only on the first request, not on postbacks.
        If Not Page.IsPostBack Then
            ' Passes the visible text of the selected option, not its Id value.
            btnOK.Attributes.Add("onclick", "CloseDialogRefreshParent(this.form.ddReason.options[this.form.ddReason.selectedIndex].text)")
            LoadReasonDropDown()
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ClientScript.RegisterStartupScript(GetType(String), "closerefresh", "<script language=javascript>CloseDialog('close'); </script>")
    End Sub

    Private Sub LoadReasonDropDown()
        Using connection As SqlClient.SqlConnection = New System.Data.SqlClient.SqlConnection(Page.Application.Item("SQLConnectionString"))
        Dim cmd As New SqlClient.SqlCommand
        cmd.Connection = connection
        cmd.CommandType = CommandType.StoredProcedure
        cmd.CommandText = "DictionaryList"
        cmd.Parameters.Add(New SqlClient.SqlParameter("@tableName", SqlDbType.VarChar, 50))
        cmd.Parameters("@tableName").Value = "Reason"
        connection.Open()
        Dim myTable As New DataTable
        myTable.Columns.Add("Id", GetType(System.Int32))
        myTable.Columns.Add("Name", GetType(System.String))

        Dim dr As DataRow

        ' A prompt row with Id 0 goes first, so index 0 is never a real reason.
        dr = myTable.NewRow()
        dr(0) = 0
        dr(1) = "Select Reason "
        myTable.Rows.Add(dr)
        Dim sdr As SqlClient.SqlDataReader = cmd.ExecuteReader()
        While sdr.Read
            dr = myTable.NewRow()
            ' The procedure's first column becomes Id and its second becomes Name, by position.
            dr("Id") = sdr(0)
            dr("name") = sdr(1).ToString
            myTable.Rows.Add(dr)
        End While

        ddReason.DataValueField = "Id"
        ddReason.DataTextField = "Name"
        ddReason.DataSource = myTable
        ddReason.DataBind()
        End Using
    End Sub
End Class
