' Stand-in for Keyoti.RapidSpell.AYTRichTextBox: a RichTextBox in which the RapidSpellAsYouType
' it is coupled to underlines the unknown words (in the underline colour).
Public Class AYTRichTextBox
    Inherits RichTextBox

    Friend Marking As Boolean
    Friend ReadOnly UnknownWords As New List(Of WordChecker.UnknownWord)

    Public Property ContextMenuDefault() As ContextMenu
    Public Property ContextMenuStripDefault() As ContextMenuStrip
    Public Property ShowCutCopyPasteContextMenu() As Boolean
    Public Property UnderlineYOffset() As Integer
    Public Property UseUndoCompatibleTextAccess() As Boolean

    ' Puts the text back in the box's own font and colour, then underlines the given words.
    Friend Sub MarkWords(ByVal words As List(Of WordChecker.UnknownWord), ByVal color As Color)
        If words.Count = 0 AndAlso UnknownWords.Count = 0 Then Return
        Marking = True
        Try
            Dim selStart As Integer = SelectionStart
            Dim selLength As Integer = SelectionLength
            SelectAll()
            SelectionFont = Font
            SelectionColor = ForeColor
            For Each w As WordChecker.UnknownWord In words
                [Select](w.Index, w.Word.Length)
                SelectionFont = New Font(Font, Font.Style Or FontStyle.Underline)
                SelectionColor = color
            Next
            [Select](selStart, selLength)
            If selLength = 0 Then
                ' What is typed next is in the plain font.
                SelectionFont = Font
                SelectionColor = ForeColor
            End If
            UnknownWords.Clear()
            UnknownWords.AddRange(words)
        Finally
            Marking = False
        End Try
    End Sub

    ' The unknown word at a character position, if any.
    Friend Function UnknownWordAt(ByVal index As Integer, ByRef word As WordChecker.UnknownWord) As Boolean
        For Each w As WordChecker.UnknownWord In UnknownWords
            If index >= w.Index AndAlso index <= w.Index + w.Word.Length Then
                word = w
                Return True
            End If
        Next
        Return False
    End Function

End Class
