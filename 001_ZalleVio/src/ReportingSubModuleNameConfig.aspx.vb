' Shows each sub-report type's custom label beside its original name in a DataList and lets the
' user rename them. The table is read from the database once on first load. After that, the edit,
' cancel and update commands rebuild it from the values held in the list's own controls, so
' pending renames live only in the page until btnUpdate sends every row back through a stored
' procedure. The bind handler writes values into fixed control positions in each item, and
' RecreateDataSource reads them back from the same positions, so both must change together. Reset
' drops the in-page state and reloads from the database.
Imports System.Web.UI.WebControls

Public Class ReportingSubModuleNameConfig
    Inherits System.Web.UI.Page

#Region "Web Form Designer Generated Code"

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Protected WithEvents btnUpdate As System.Web.UI.WebControls.Button
    Protected WithEvents btnReset As System.Web.UI.WebControls.Button
    Protected WithEvents dlSubModules As System.Web.UI.WebControls.DataList
    Protected WithEvents PagePanel As System.Web.UI.WebControls.Panel
    Protected WithEvents SqlConnection1 As System.Data.SqlClient.SqlConnection
    Protected WithEvents Title As System.Web.UI.WebControls.Label

    'NOTE: The following placeholder declaration is required by the Web Form Designer.
    'Do not delete or move it.
    Private designerPlaceholderDeclaration As System.Object

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()

        ' A fresh connection is built for every request from the string held in application state;
        ' GetSubModulesList and UpdateChanges each open and close it.
        SqlConnection1 = New SqlClient.SqlConnection(Application("SQLConnectionString"))
    End Sub

#End Region


#Region "Page Load"
    Private Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Binding happens only on the first request; on postback the list's items come back from
        ' view state, and RecreateDataSource reads them from there.
        If Not IsPostBack Then
            dlSubModules.DataSource = GetSubModulesList()
            dlSubModules.DataBind()
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Loads all sub-report types into a three-column table (pk_index, customlabel, originalname)
    ''' in the column order the DataList handlers expect.
    ''' </summary>
    Private Function GetSubModulesList() As DataTable

        Dim workrow As DataRow
        Dim datareader As SqlClient.SqlDataReader
        Dim subtypetable As New DataTable

        subtypetable.Columns.Add(New DataColumn("pk_index", GetType(Integer)))
        subtypetable.Columns.Add(New DataColumn("customlabel", GetType(String)))
        subtypetable.Columns.Add(New DataColumn("originalname", GetType(String)))

        Dim getsubtypes As New SqlClient.SqlCommand
        With getsubtypes
            .CommandText = "dbo.[SubReportTypeListAll]"
            .CommandType = CommandType.StoredProcedure
            .Connection = SqlConnection1
        End With

        SqlConnection1.Open()
        Try
            datareader = getsubtypes.ExecuteReader(CommandBehavior.CloseConnection)

            Do While datareader.Read
                workrow = subtypetable.NewRow
                workrow(0) = datareader(0)
                ' The reader's third column fills customlabel and its second fills originalname,
                ' so the procedure's column order differs from the table's.
                workrow(1) = datareader(2)
                workrow(2) = datareader(1)
                subtypetable.Rows.Add(workrow)
            Loop

            datareader.Close()
        Finally
            ' The reader was opened with CloseConnection, so closing it already closes the
            ' connection; this Close also covers a failure before the reader exists.
            SqlConnection1.Close()
        End Try
        subtypetable.AcceptChanges()

        Return subtypetable
    End Function

    ''' <summary>
    ''' Read-only items show the label and original name and carry pk_index on the edit button. The
    ''' edit item has no original-name label, so the name rides on the cancel button's
    ''' CommandArgument and pk_index on the update button, where RecreateDataSource finds them.
    ''' </summary>
    Private Sub dlReports_ItemDataBound(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.DataListItemEventArgs) Handles dlSubModules.ItemDataBound
        Dim sourcerow As DataRowView, tmplabel As Label, tmpbutton As Button
        sourcerow = CType(e.Item.DataItem, DataRowView)
        ' Header and footer items match neither branch, so their missing DataItem is never used.
        If e.Item.ItemType = ListItemType.AlternatingItem Or e.Item.ItemType = ListItemType.Item Then
            tmplabel = CType(e.Item.Controls(1), Label)
            tmplabel.Text = DirectCast(sourcerow(1), String).Trim

            tmpbutton = CType(e.Item.Controls(3), Button)
            tmpbutton.CommandArgument = CType(sourcerow(0), String)
            tmpbutton.CommandName = "edit"

            tmplabel = CType(e.Item.Controls(5), Label)
            tmplabel.Text = CType(sourcerow(2), String)
        ElseIf e.Item.ItemType = ListItemType.EditItem Then
            tmplabel = CType(e.Item.Controls(1), Label)
            tmplabel.Text = CType(sourcerow(1), String)
            tmpbutton = CType(e.Item.Controls(3), Button)
            tmpbutton.CommandArgument = CType(sourcerow(2), String)
            tmpbutton.CommandName = "canceledit"
            tmpbutton = CType(e.Item.Controls(5), Button)
            tmpbutton.CommandArgument = CType(sourcerow(0), String)
            tmpbutton.CommandName = "update"
            tmpbutton.Text = "Update"
        End If          'End if processing label data
    End Sub

    ''' <summary>
    ''' All three commands rebind from the controls, not the database. Edit and update pass True so
    ''' text typed into the item currently in edit mode is kept; cancel passes False and keeps the
    ''' old label.
    ''' </summary>
    Private Sub dlReports_ItemCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataListCommandEventArgs) Handles dlSubModules.ItemCommand
        Select Case e.CommandName
            Case "edit"
                dlSubModules.EditItemIndex = e.Item.ItemIndex
                dlSubModules.DataSource = RecreateDataSource(True)
                dlSubModules.DataBind()
            Case "canceledit"
                dlSubModules.EditItemIndex = -1
                dlSubModules.DataSource = RecreateDataSource(False)
                dlSubModules.DataBind()
            Case "update"
                dlSubModules.EditItemIndex = -1
                dlSubModules.DataSource = RecreateDataSource(True)
                dlSubModules.DataBind()
        End Select
    End Sub

    ''' <summary>
    ''' Rebuilds the table from the list's current items by reading back the control positions
    ''' filled in dlReports_ItemDataBound.
    ''' </summary>
    Private Function RecreateDataSource(ByVal updatelabel As Boolean) As DataTable
        Dim tmprow As DataRow
        Dim datasource As New DataTable

        datasource.Columns.Add(New DataColumn("pk_index", GetType(Integer)))
        datasource.Columns.Add(New DataColumn("customlabel", GetType(String)))
        datasource.Columns.Add(New DataColumn("originalname", GetType(String)))

        For i As Integer = 0 To dlSubModules.Items.Count - 1
            tmprow = datasource.NewRow
            If dlSubModules.Items(i).ItemType = ListItemType.EditItem Then
                tmprow(0) = CType(dlSubModules.Items(i).Controls(5), Button).CommandArgument
                tmprow(2) = CType(dlSubModules.Items(i).Controls(3), Button).CommandArgument
                If updatelabel Then
                    ' An empty text box keeps the existing label: a label of Sales with an empty
                    ' box stays Sales, while with Q1 typed in it becomes Q1.
                    If CType(dlSubModules.Items(i).Controls(7), JalteNor.ZENMERELTextBox).Text = String.Empty Then
                        tmprow(1) = CType(dlSubModules.Items(i).Controls(1), Label).Text
                    Else
                        tmprow(1) = CType(dlSubModules.Items(i).Controls(7), JalteNor.ZENMERELTextBox).Text
                    End If
                Else
                    tmprow(1) = CType(dlSubModules.Items(i).Controls(1), Label).Text
                End If
            Else
                tmprow(0) = CType(dlSubModules.Items(i).Controls(3), Button).CommandArgument
                tmprow(1) = CType(dlSubModules.Items(i).Controls(1), Label).Text
                tmprow(2) = CType(dlSubModules.Items(i).Controls(5), Label).Text
            End If
            datasource.Rows.Add(tmprow)
        Next

        datasource.AcceptChanges()
        Return datasource
    End Function


    Private Sub btnReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReset.Click
        ' Leaving edit mode and reloading from the database discards every rename not yet saved.
        dlSubModules.EditItemIndex = -1
        dlSubModules.DataSource = GetSubModulesList()
        dlSubModules.DataBind()
    End Sub

    ''' <summary>
    ''' Saves every row, changed or not, calling the procedure once per row with the user from
    ''' session state and the row's pk_index and label.
    ''' </summary>
    Private Sub UpdateChanges()
        Dim values As DataTable

        Dim updatecommand As New SqlClient.SqlCommand
        With updatecommand
            .CommandText = "dbo.[SubReportTypeUpdate]"
            .CommandType = CommandType.StoredProcedure
            .Connection = SqlConnection1

            .Parameters.Add(New SqlClient.SqlParameter("@fk_User", SqlDbType.Int, 4))
            .Parameters.Add(New SqlClient.SqlParameter("@fk_SubReportType", SqlDbType.Int, 4))
            .Parameters.Add(New SqlClient.SqlParameter("@CustomLabel", SqlDbType.VarChar, 50))

            With .Parameters
                .Item(0).Value = Session("userguid")
            End With

        End With 'End of updatecommand

        ' False means an item still in edit mode contributes its shown label, not its text box, so
        ' typed text is saved only after that item's update command has been used.
        values = RecreateDataSource(False)

        SqlConnection1.Open()
        Try
            ' Rows are sent one call at a time without a transaction, so a failure part way leaves
            ' the earlier rows already written.
            For i As Integer = 0 To values.Rows.Count - 1
                With updatecommand
                    .Parameters(1).Value = values.Rows(i).Item(0)
                    .Parameters(2).Value = values.Rows(i).Item(1)
                    .ExecuteNonQuery()
                End With
            Next
        Finally
            SqlConnection1.Close()
        End Try
    End Sub


    Private Sub btnUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdate.Click
        ' The list is not rebound here, so it keeps showing the in-page values after saving.
        UpdateChanges()
    End Sub
End Class
