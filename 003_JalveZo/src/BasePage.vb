Imports Microsoft.VisualBasic

''' <summary>
''' Base of the site's pages: applies the user's theme (Session THEMENAME, set at logon and by
''' Themes.aspx) before the page builds its controls. Pages that must not be themed (print and
''' pop-up pages) override Page_PreInit with an empty body.
''' </summary>
Public Class BasePage
    Inherits System.Web.UI.Page

    Public ReadOnly Property ThemeName() As String
        Get
            ' Callers get an empty string rather than Nothing when no theme is stored in the
            ' session.
            If Session("THEMENAME") <> Nothing Then
                Return Session("THEMENAME").ToString
            Else
                Return String.Empty
            End If
        End Get

    End Property

    Protected Overridable Sub Page_PreInit(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.PreInit
        ' A theme can only be set in PreInit; with no theme in the session the page is left
        ' unthemed.
        If ThemeName <> String.Empty Then
            Me.Theme = ThemeName
        End If
    End Sub
End Class
