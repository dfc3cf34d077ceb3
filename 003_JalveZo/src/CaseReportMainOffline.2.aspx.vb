Imports System.Data.SqlClient
Imports ZENMEREL.Location

Partial Public Class CaseReportMainOffline
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' A new DataSet is created on every request, because ASP.NET builds a fresh page instance for
    ''' each one. Anything put in it is lost on postback unless it is stored elsewhere.
    ''' </summary>
    Dim _ds As New DataSet
    ''' <summary>
    ''' This connection is created without a connection string. ConnectionString must be assigned
    ''' before Open is called, or Open throws.
    ''' </summary>
    Dim Sqlconnection1 As New SqlConnection

    ''' <summary>
    ''' ASP.NET creates the page through a parameterless constructor, so keep one public. Field
    ''' initializers run as part of construction.
    ''' </summary>
    Public Sub New()
    End Sub

End Class
