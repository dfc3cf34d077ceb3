''' <summary>
''' Reads three on/off settings from the database into checkboxes on first load and writes them back
''' when Save is clicked. LoadSettings asks GetData for each key through the DataGet stored
''' procedure, and UpdateData writes each checkbox through DataUpdate. Each call opens and closes
''' its own connection, using the connection string held in Application state. Values are stored as
''' Boolean.ToString text, which LoadSettings compares case-insensitively with "TRUE".
''' </summary>
Public Class ModuleAuthentication

    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Settings load only on the first request, so on a postback the user's checkbox changes
        ' survive until btnSave_Click reads them.
        If Me.Page.IsPostBack Then
            Exit Sub
        Else
            LoadSettings()
        End If
    End Sub

    Private Sub LoadSettings()
        If GetData("OLRModuleAutentication").ToUpper = "TRUE" Then chkOLR.Checked = True Else chkOLR.Checked = False
        If GetData("VTModuleAutentication").ToUpper = "TRUE" Then chkVT.Checked = True Else chkVT.Checked = False
        If GetData("OPRModuleAutentication").ToUpper = "TRUE" Then chkOPR.Checked = True Else chkOPR.Checked = False
    End Sub

    Private Function GetData(ByVal Key As String) As String
        Dim sqlConn As New SqlClient.SqlConnection(Application("SQLConnectionString"))
        Dim sqlCmd As New SqlClient.SqlCommand()
        With sqlCmd
            .CommandText = "[dbo].[DataGet]"
            .CommandType = CommandType.StoredProcedure
            .Connection = sqlConn
            .Parameters.Add(New SqlClient.SqlParameter("@dataType", SqlDbType.VarChar, 50))
            .Parameters(0).Value = Key
        End With
        Dim result As Object
        Try
            sqlConn.Open()
            result = sqlCmd.ExecuteScalar
        Finally
            If sqlConn.State <> ConnectionState.Closed Then
                sqlConn.Close()
            End If
        End Try
        ' A missing row (Nothing) or a NULL column (DBNull) becomes "False", so LoadSettings can
        ' call ToUpper without a null reference and shows the box unchecked.
        If result Is DBNull.Value Or result Is Nothing Then result = "False"
        Return result
    End Function


    Private Sub UpdateData(ByVal Key As String, ByVal value As Boolean)
        Dim sqlConn As New SqlClient.SqlConnection(Application("SQLConnectionString"))
        Dim sqlCmd As New SqlClient.SqlCommand()
        With sqlCmd
            .CommandText = "[dbo].[DataUpdate]"
            .CommandType = CommandType.StoredProcedure
            .Connection = sqlConn
            .Parameters.Add(New SqlClient.SqlParameter("@dataType", SqlDbType.VarChar, 50))
            .Parameters(0).Value = Key
            .Parameters.Add(New SqlClient.SqlParameter("@data", SqlDbType.VarChar, 7000))
            ' A checked box is stored as "True" and an unchecked one as "False".
            .Parameters(1).Value = value.ToString
        End With
        Dim iRows As String
        Try
            sqlConn.Open()
            iRows = sqlCmd.ExecuteNonQuery
        Finally
            If sqlConn.State <> ConnectionState.Closed Then
                sqlConn.Close()
            End If
        End Try
    End Sub

    Protected Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click
        ' The three updates run one after another with no shared transaction, so if a later call
        ' throws, the earlier keys stay saved.
        UpdateData("OLRModuleAutentication", chkOLR.Checked)
        UpdateData("VTModuleAutentication", chkVT.Checked)
        UpdateData("OPRModuleAutentication", chkOPR.Checked)
    End Sub

End Class
