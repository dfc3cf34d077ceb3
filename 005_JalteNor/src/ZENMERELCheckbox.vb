Imports System.ComponentModel
Imports System.Web.UI
Imports System.Web.UI.WebControls

''' <summary>
''' Check box that can be shown read-only. HiddenTag carries an id the page puts on each box of a
''' list and reads back for the checked ones. Checked and HiddenTag are kept across postbacks.
''' </summary>
Public Class ZENMERELCheckbox
    Inherits CheckBox

    <DefaultValue(False)> _
    Public Property IsReadOnly() As Boolean
        Get
            If Not (Me.ViewState("isreadonly") Is Nothing) Then
                Return CBool(Me.ViewState("isreadonly"))
            End If
            Return False
        End Get
        Set(ByVal Value As Boolean)
            Me.ViewState("isreadonly") = Value
        End Set
    End Property

    Public Property HiddenTag() As String
        Get
            Return CStr(Me.ViewState("hiddentag"))
        End Get
        Set(ByVal Value As String)
            Me.ViewState("hiddentag") = Value
        End Set
    End Property

    ''' <summary>
    ''' A read-only box renders disabled; as a disabled box posts nothing, its value comes from
    ''' view state on the next postback.
    ''' </summary>
    Protected Overrides Sub Render(ByVal writer As HtmlTextWriter)
        If IsReadOnly Then
            Me.InputAttributes("disabled") = "disabled"
        End If
        MyBase.Render(writer)
    End Sub

End Class
