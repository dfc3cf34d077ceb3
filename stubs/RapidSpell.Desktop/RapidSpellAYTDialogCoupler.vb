' Stand-in for Keyoti.RapidSpell.RapidSpellAYTDialogCoupler: the code declares one and sets
' nothing on it, so it is a bare component.
Public Class RapidSpellAYTDialogCoupler
    Inherits Component

    Public Sub New()
    End Sub

    Public Sub New(ByVal container As IContainer)
        container.Add(Me)
    End Sub

End Class
