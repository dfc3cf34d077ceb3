''' <summary>
''' Looks up vehicles matching a plate number passed in the request and lists them in a grid inside
''' a dialog that hands the chosen vehicle's key back to the opening window. On first load Page_Load
''' stores the plate in ViewState. LoadRepeater then calls the MasterVehicleQuickSearch stored
''' procedure with the session user and that plate, and copies each result row into an in-memory
''' table bound to grdIntMatches. If the plate is empty or no grid has items, a startup script
''' closes the dialog with an empty value. Clicking a grid row emits a script that passes that row's
''' key to ClosePopupWindow.
''' </summary>
Public Class VehicleSearch
    Inherits BasePage

#Region " Web Form Designer Generated Code "

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.SqlConnection1 = New System.Data.SqlClient.SqlConnection

    End Sub
    Protected WithEvents Label1 As System.Web.UI.WebControls.Label
    Protected WithEvents SqlConnection1 As System.Data.SqlClient.SqlConnection

    'NOTE: The following placeholder declaration is required by the Web Form Designer.
    'Do not delete or move it.
    Private designerPlaceholderDeclaration As System.Object

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()
        ' The connection string is read from application state, so that entry must be set before
        ' any search runs.
        Me.SqlConnection1.ConnectionString = CStr(Application("SQLConnectionString"))
    End Sub

#End Region
#Region " Page Events "
    Protected Overrides Sub Page_PreInit( _
        ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.PreInit

    End Sub
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load, Me.Load
        If Not IsPostBack Then
            Dim platenumber As String
            platenumber = Request.Params("platenumber")
            ' The plate is kept in ViewState so LoadRepeater reads the same value on this request
            ' and on later postbacks without going back to the query string.
            ViewState.Add("platenumber", platenumber)
            CType(Me.Master, MasterPageBlank).WindowTitle = "Vehicle Search"
            ' In VB a missing parameter (Nothing) also compares equal to String.Empty, so both
            ' cases close the dialog.
            If platenumber = String.Empty Then

                signalnoresultsandclose()
                Exit Sub
            Else

                LoadRepeater()

                lblExtTitle.Visible = False
                ' The dialog closes only when neither grid has items, so a single match still
                ' shows the grid.
                If grdIntMatches.Items.Count = 0 AndAlso grdExternalMatch.Items.Count = 0 Then
                    signalnoresultsandclose()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The six columns are added in the order that the positional assignments below rely on: 0 key,
    ''' 1 plate, 2 type, 3 make, 4 model, 5 state. Reordering the Columns.Add calls would put values
    ''' in the wrong columns.
    ''' </summary>
    Private Sub LoadRepeater()
        Dim rdrResults As SqlClient.SqlDataReader

        Dim dtbTempTable As New DataTable
        Dim drrRow As DataRow

        dtbTempTable.Columns.Add("pk_Vehicle", Type.GetType("System.Int32"))
        dtbTempTable.Columns.Add("PlateNumber", Type.GetType("System.String"))
        dtbTempTable.Columns.Add("Type", Type.GetType("System.String"))
        dtbTempTable.Columns.Add("Make", Type.GetType("System.String"))
        dtbTempTable.Columns.Add("Model", Type.GetType("System.String"))
        dtbTempTable.Columns.Add("state", Type.GetType("System.String"))

        Dim cmd As New SqlClient.SqlCommand
        cmd.CommandText = "dbo.[MasterVehicleQuickSearch]"
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Connection = SqlConnection1

        cmd.Parameters.Add("@fk_User", SqlDbType.Int, 4)
        cmd.Parameters.Add("@SearchString", SqlDbType.VarChar, 20)

        'fill in the in parameters
        With cmd.Parameters
            Dim searchedPlateNumber As String
            ' Item(0) and Item(1) follow the order in which the parameters were added: @fk_User,
            ' then @SearchString.
            .Item(0).Value = Session("userguid")
            searchedPlateNumber = CStr(ViewState("platenumber"))

            'only assign the plate if it is NOT!!!! an empty string
            If searchedPlateNumber = String.Empty Then
            Else
                .Item(1).Value = searchedPlateNumber
            End If
        End With

        Try

            SqlConnection1.Open()

            ' With CloseConnection, closing the reader also closes SqlConnection1.
            rdrResults = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            If rdrResults.HasRows Then
                While rdrResults.Read

                    drrRow = dtbTempTable.NewRow()


                    ' Column 0 is read by position, so the procedure's first result column must be
                    ' the vehicle key.
                    drrRow(0) = rdrResults.Item(0)
                    drrRow(1) = rdrResults.Item("Plate")


                    ' Null text columns become empty strings. For example, a row with no Model
                    ' stores "" in column 4.
                    If rdrResults.Item("PlateType") IsNot System.DBNull.Value Then
                        drrRow(2) = rdrResults.Item("PlateType")
                    Else
                        drrRow(2) = ""
                    End If
                    If rdrResults.Item("VehicleMake") IsNot System.DBNull.Value Then
                        drrRow(3) = rdrResults.Item("VehicleMake")
                    Else
                        drrRow(3) = ""
                    End If
                    If rdrResults.Item("Model") IsNot System.DBNull.Value Then
                        drrRow(4) = rdrResults.Item("Model")
                    Else
                        drrRow(4) = ""
                    End If
                    If rdrResults.Item("Platestate") IsNot System.DBNull.Value Then
                        drrRow(5) = rdrResults.Item("Platestate")
                    Else
                        drrRow(5) = ""
                    End If


                    dtbTempTable.Rows.Add(drrRow)

                End While
                rdrResults.Close()
                ' The grid is bound only when rows exist. With no rows it stays empty, and
                ' Page_Load's item-count check closes the dialog.
                grdIntMatches.DataSource = dtbTempTable
                grdIntMatches.DataBind()
            Else
                'there are NO results, so clean up(close), and return NOTHING.
                rdrResults.Close()
            End If
        Finally
            ' The Finally block closes the reader and the connection even when the query throws.
            ' If ExecuteReader itself fails, rdrResults is Nothing and is skipped.
            If Not (rdrResults Is Nothing) AndAlso Not rdrResults.IsClosed Then
                rdrResults.Close()
            End If

            'make sure the connection is closed
            If SqlConnection1.State = ConnectionState.Open Then
                SqlConnection1.Close()
            End If
        End Try
    End Sub

    Private Sub signalnoresultsandclose()
        ' RegisterStartupScript ignores a second registration with the same type and key, so this
        ' close script is emitted at most once per response.
        ClientScript.RegisterStartupScript(GetType(String), "refresh", "<script language=javascript>" & _
                 "CloseDialog('')" & _
                 "; </script>")

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ClientScript.RegisterStartupScript(GetType(String), "refresh", "<script language=javascript>" & _
               "CloseDialog('')" & _
               "; </script>")

    End Sub

    Private Sub grdIntMatches_ItemCommand(ByVal source As System.Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles grdIntMatches.ItemCommand
        Dim strScript As String
        Dim pkid As Integer
        ' The clicked row's ItemIndex selects its key from DataKeys. For a key of 42, the script
        ' becomes ClosePopupWindow('42').
        pkid = CInt(grdIntMatches.DataKeys(e.Item.ItemIndex))

        strScript = String.Empty
        strScript = "<script language='javascript'>ClosePopupWindow('" & pkid & "');</script>"
        ClientScript.RegisterStartupScript(GetType(String), "CloseWindow", strScript)
    End Sub

    Private Sub grdIntMatches_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdIntMatches.SelectedIndexChanged

    End Sub

    Private Sub grdIntMatches_ItemDataBound(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.DataGridItemEventArgs) Handles grdIntMatches.ItemDataBound
        ' Header, footer and separator items carry no data row, so only Item and AlternatingItem
        ' are cast to DataRowView.
        If e.Item.ItemType = ListItemType.AlternatingItem Or e.Item.ItemType = ListItemType.Item Then
            'hey, were items being bound ? check for items/altitems
            Dim thecurrentrow As DataRowView
            thecurrentrow = CType(e.Item.DataItem, DataRowView)
        End If
    End Sub

#End Region


End Class
