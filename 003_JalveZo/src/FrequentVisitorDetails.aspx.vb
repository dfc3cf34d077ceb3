''' <summary>
''' Shows one person's visiting details. Page_Load reads the person id from the PID query value into
''' a field. On the first request only, it calls BindDataGrid, which passes that id to a stored
''' procedure. The first returned row fills the name, address and destination labels, and every
''' returned row is bound to the grid. The connection and command fields are created again on each
''' bind and closed in the Finally block.
''' </summary>
Public Class FrequentVisitorDetails
    Inherits BasePage

    Private command As SqlClient.SqlCommand
    Private connection As SqlClient.SqlConnection
    Dim PersonID As Integer

    Protected WithEvents lblVisitingDetails As System.Web.UI.WebControls.Label
    Protected WithEvents lblPersonName As System.Web.UI.WebControls.Label
    Protected WithEvents lblAddress As System.Web.UI.WebControls.Label
    Protected WithEvents lblLocation As System.Web.UI.WebControls.Label
    Protected WithEvents PagePanel As System.Web.UI.WebControls.Panel
    Protected WithEvents grdVisitingDetails As System.Web.UI.WebControls.DataGrid

#Region " Web Form Designer Generated Code "

    Protected Overrides Sub Page_PreInit(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.PreInit

    End Sub

#End Region

    Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' to get Person ID from the query string
        If Not (Request.QueryString("PID") Is Nothing) And (Request.QueryString("PID") <> String.Empty) Then
            ' Convert.ToInt32 throws on text that is not numeric, so such a PID ends the request
            ' with an error. A missing or empty PID leaves PersonID at 0.
            PersonID = Convert.ToInt32(Request.QueryString("PID"))
        End If
        CType(Me.Master, MasterPageBlank).WindowTitle = "Visiting Details"
        ' Binding happens only on the first request, not on postbacks.
        If Not IsPostBack Then
            BindDataGrid()
        End If
    End Sub

    ' procedure is to bind the datagrid.
    Private Sub BindDataGrid()
        Dim dataAdapter As SqlClient.SqlDataAdapter
        Dim dataTable As DataTable
        Dim fullAddress As String = String.Empty
        connection = New SqlClient.SqlConnection(CType(Application("SqlConnectionString"), String))
        command = New SqlClient.SqlCommand
        With command
            .Connection = connection
            .CommandType = CommandType.StoredProcedure
            .CommandText = "OLRVisitingDetailsGetByPersonId"
            .Parameters.Add(New SqlClient.SqlParameter("@PersonId", SqlDbType.Int, 4))
            ' When no usable PID was given, the procedure is called with 0.
            .Parameters(0).Value = PersonID
        End With
        Try
            connection.Open()
            dataAdapter = New SqlClient.SqlDataAdapter(command)
            dataTable = New DataTable
            dataAdapter.Fill(dataTable)
            If dataTable.Rows.Count > 0 Then
                ' bind the person details
                If dataTable.Rows(0)("PersonName").ToString <> String.Empty Then
                    ' Values are HTML-encoded because the label text is rendered as markup after a
                    ' bold caption.
                    lblPersonName.Text = "<b>Name : </b>" & Server.HtmlEncode(dataTable.Rows(0)("PersonName").ToString)
                End If
                ' bind the address
                If dataTable.Rows(0)("Address").ToString <> String.Empty Then
                    fullAddress = dataTable.Rows(0)("Address").ToString
                End If
                ' Each non-empty part is appended after a comma. Empty parts are skipped, and a
                ' State of "-1" counts as empty.
                If dataTable.Rows(0)("City").ToString <> String.Empty Then
                    fullAddress = fullAddress & "," & dataTable.Rows(0)("City").ToString
                End If
                If dataTable.Rows(0)("State").ToString <> String.Empty And dataTable.Rows(0)("State").ToString <> "-1" Then
                    fullAddress = fullAddress & "," & dataTable.Rows(0)("State").ToString
                End If
                If dataTable.Rows(0)("ZipCode").ToString <> String.Empty Then
                    fullAddress = fullAddress & "," & dataTable.Rows(0)("ZipCode").ToString
                End If
                ' For example, an empty Address with City "Springfield" and ZipCode "12345" builds
                ' ",Springfield,12345". Removing the first character leaves "Springfield,12345".
                If (fullAddress.IndexOf(",") = 0) Then
                    fullAddress = fullAddress.Remove(0, 1)
                End If
                If fullAddress <> String.Empty Then
                    lblAddress.Text = "<b>Address : </b>" & Server.HtmlEncode(fullAddress)
                End If
                If dataTable.Rows(0)("Location").ToString <> String.Empty Then
                    lblLocation.Text = "<b>Destination Location : </b>" & Server.HtmlEncode(dataTable.Rows(0)("Location").ToString)
                End If
            End If
            ''Get Frequent Visitor Details in Data grid
            grdVisitingDetails.DataSource = dataTable
            ' The grid is bound even when no rows came back, so it shows an empty result.
            grdVisitingDetails.DataBind()
        Finally
            ' This runs whether Fill succeeds or throws, and any exception still propagates to the
            ' caller.
            If connection.State = ConnectionState.Open Then
                connection.Close()
            End If
        End Try
    End Sub

End Class
