' Stand-in for Com.Keyoti.RapidSpell.UserDictionary: a word list file (one word a line) whose
' words count as spelled right. A missing file gives no words.
Public Class UserDictionary

    Private ReadOnly _fileName As String

    Public Sub New(ByVal fileName As String)
        _fileName = fileName
    End Sub

    Friend Sub AddTo(ByVal checker As WordChecker)
        checker.AddFile(_fileName)
    End Sub

End Class
