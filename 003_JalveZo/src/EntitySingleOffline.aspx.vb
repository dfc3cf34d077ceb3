Imports System.Data.SqlClient

Partial Public Class EntitySingleOffline
  Inherits System.Web.UI.Page

  ''' <summary>
  ''' This is public and held as text, so any code holding the page can read or replace it.
  ''' Compare it as a string, not as a number.
  ''' </summary>
  Public ItemType As String = "106"
  ''' <summary>
  ''' The connection is created with no connection string, so opening it throws until
  ''' ConnectionString is set. A new one is created for each request, because each request gets
  ''' its own page instance.
  ''' </summary>
  Public SqlConnection1 As New SqlConnection

  ''' <summary>
  ''' ASP.NET needs a public parameterless constructor to create the page. The field initializers
  ''' above still run before this empty body, so ItemType and SqlConnection1 are always set on a
  ''' new instance.
  ''' </summary>
  Public Sub New()
  End Sub
End Class
