' On each tick of the refresh timer, the page adds one to a counter label and reruns a stored
' procedure filtered by the text box, binding its rows into a data list. Control flows from tick
' to RunQuery to DataBind, which raises ItemDataBound once per row. That handler copies the row's
' second column into the item's label.
Imports System.Web.UI.WebControls
Imports Telerik.WebControls

Public Class WebForm1
    Inherits System.Web.UI.Page

#Region " Web Form Designer Generated Code "


    Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'Put user code to initialize the page here

    End Sub

#End Region

    Private Sub Radajaxpanel3_AjaxRequest(ByVal source As Object, ByVal e As Telerik.WebControls.AjaxRequestEventArgs) Handles Radajaxpanel3.AjaxRequest

    End Sub

    Private Sub ajtmRefresh_Tick(ByVal sender As Object, ByVal e As Telerik.WebControls.TickEventArgs) Handles ajtmRefresh.Tick
        ' CInt needs the label to hold a whole number, so "5" becomes "6".
        Label1.Text = CStr(CInt(Label1.Text) + 1)
        RunQuery()
    End Sub

    Private Sub RunQuery()

        Dim ReportCommand As New SqlClient.SqlCommand
        Dim ReportConnection As New SqlClient.SqlConnection(CType(Application("SQLConnectionString"), String))
        Dim ReportReader As SqlClient.SqlDataReader

        ReportCommand.CommandText = "dbo.[Test]"
        ReportCommand.CommandType = CommandType.StoredProcedure
        ReportCommand.Connection = ReportConnection

        ReportCommand.Parameters.Add(New SqlClient.SqlParameter("@SearchText", SqlDbType.VarChar, 20))
        ' Index 0 refers to the parameter added on the previous line, because it is the command's
        ' only parameter.
        ReportCommand.Parameters.Item(0).Value = TextBox1.Text

        ReportConnection.Open()
        Try
            ReportReader = ReportCommand.ExecuteReader(CommandBehavior.CloseConnection)
            DataList1.DataSource = ReportReader
            ' The reader only moves forward, so binding has to finish before the Finally block
            ' closes it.
            DataList1.DataBind()
        Finally
            If Not ReportReader Is Nothing Then ReportReader.Close()
            ReportConnection.Close()
        End Try

    End Sub
    Private Sub DataList1_ItemDataBound(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.DataListItemEventArgs) Handles DataList1.ItemDataBound

        Dim dr As System.Data.Common.DbDataRecord
        Dim lblItem As System.Web.UI.WebControls.Label

        ' Header, footer and separator items carry no data record, so they are skipped.
        If e.Item.ItemType = ListItemType.AlternatingItem Or e.Item.ItemType = ListItemType.Item Then

            dr = CType(e.Item.DataItem, System.Data.Common.DbDataRecord)
            ' This relies on the item template placing the label second among its child controls.
            lblItem = CType(e.Item.Controls(1), System.Web.UI.WebControls.Label)

            lblItem.Text = CType(dr(1), String)

        End If

    End Sub

End Class
