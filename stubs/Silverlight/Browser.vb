' Stand-in for Silverlight's browser bridge (System.Windows.Browser): objects register under their script key,
' and with no hosting page a call into the page's script fails.

Namespace System.Windows.Browser

    <AttributeUsage(AttributeTargets.Class)> _
    Public NotInheritable Class ScriptableTypeAttribute
        Inherits Attribute
    End Class

    <AttributeUsage(AttributeTargets.Method Or AttributeTargets.Property Or AttributeTargets.Event)> _
    Public NotInheritable Class ScriptableMemberAttribute
        Inherits Attribute

        Public Property ScriptAlias() As String
    End Class

    Public Class HtmlWindow
        Public Function Invoke(ByVal name As String, ByVal ParamArray args() As Object) As Object
            ' Every call throws in this stub, where Silverlight's HtmlWindow.Invoke runs the named
            ' script function with the arguments.
            Throw New InvalidOperationException("No HTML page hosts this control; cannot call " & name & ".")
        End Function
    End Class

    Public NotInheritable Class HtmlPage
        Private Shared _scriptableObjects As New Dictionary(Of String, Object)
        Private Shared _window As New HtmlWindow

        Private Sub New()
        End Sub

        Public Shared Sub RegisterScriptableObject(ByVal scriptKey As String, ByVal instance As Object)
            _scriptableObjects(scriptKey) = instance
        End Sub

        Public Shared ReadOnly Property Window() As HtmlWindow
            Get
                Return _window
            End Get
        End Property
    End Class

End Namespace
