' Gives user controls a read-only ThemeName read from the session's THEMENAME entry, or an empty
' string when that entry is missing.
Imports Microsoft.VisualBasic

Public Class BaseUserControl
    Inherits System.Web.UI.UserControl

    Public ReadOnly Property ThemeName() As String
        Get
            If Session("THEMENAME") <> Nothing Then
                Return Session("THEMENAME").ToString
            Else
                Return String.Empty
            End If
        End Get

    End Property
End Class
