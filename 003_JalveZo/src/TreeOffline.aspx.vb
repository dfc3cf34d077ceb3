' Reads the tablename and title request parameters and passes them to the treeOffline control on
' every load, postbacks included; the cache policy is set only on the first request.
Imports System.Data.SqlClient

Public Class TreeOffline
    Inherits System.Web.UI.Page
    Dim SqlConnection1 As New SqlConnection

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        SqlConnection1.ConnectionString = CStr(Application("SQLConnectionString"))

        Dim mySource As String = String.Empty
        Dim myTitle As String = String.Empty

        ' A parameter that is absent leaves its value as an empty string rather than Nothing.
        If (Request.Params("tablename") IsNot Nothing) Then
            mySource = Request.Params("tablename").ToString
        End If
        If (Request.Params("title") IsNot Nothing) Then
            myTitle = Request.Params("title").ToString
        End If

        treeOffline.TableName = mySource
        treeOffline.TitleText = myTitle

        If Not (IsPostBack) Then
            ' ServerAndPrivate lets the server and the browser cache the response, but not shared
            ' proxies.
            Response.Cache.SetCacheability(System.Web.HttpCacheability.ServerAndPrivate)
        End If

    End Sub

    Private Sub Page_PreRender(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.PreRender
    End Sub

End Class
