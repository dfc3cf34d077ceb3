' Stand-in helper shared by the RapidSpell stand-ins (this file is compiled into both the web
' and the desktop one): checks the words of a text against a word list and returns the unknown
' ones. The word list is the small words.txt built into the assembly, the system's word list
' (/usr/share/dict/words, Debian's wamerican) when installed, and any dictionary or user
' dictionary files the caller adds.
Imports System.IO
Imports System.Text.RegularExpressions

Friend Class WordChecker

    Private Shared _mainWords As HashSet(Of String)
    Private Shared ReadOnly _lock As New Object()
    Private Shared ReadOnly WordPattern As New Regex("[\p{L}\d][\p{L}\d']*")
    Private Shared ReadOnly Suffixes As String()() = {
        New String() {"ies", "y"}, New String() {"ied", "y"}, New String() {"es", ""}, New String() {"s", ""},
        New String() {"ed", ""}, New String() {"ed", "e"}, New String() {"ing", ""},
        New String() {"ing", "e"}, New String() {"ly", ""}, New String() {"er", ""}, New String() {"er", "e"},
        New String() {"est", ""}}

    Private ReadOnly _extraWords As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)

    Public IgnoreCapitalizedWords As Boolean
    Public IgnoreURLsAndEmailAddresses As Boolean = True
    Public IgnoreWordsWithDigits As Boolean = True

    ' An unknown word and where it starts in the text.
    Public Structure UnknownWord
        Public Index As Integer
        Public Word As String
    End Structure

    Private Shared ReadOnly Property MainWords() As HashSet(Of String)
        Get
            SyncLock _lock
                If _mainWords Is Nothing Then
                    Dim words As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
                    Dim stream As Stream = GetType(WordChecker).Assembly.GetManifestResourceStream("words.txt")
                    If Not stream Is Nothing Then
                        Using reader As New StreamReader(stream)
                            AddLines(words, reader)
                        End Using
                    End If
                    If File.Exists("/usr/share/dict/words") Then
                        Using reader As New StreamReader("/usr/share/dict/words")
                            AddLines(words, reader)
                        End Using
                    End If
                    _mainWords = words
                End If
                Return _mainWords
            End SyncLock
        End Get
    End Property

    Private Shared Sub AddLines(ByVal words As HashSet(Of String), ByVal reader As TextReader)
        Dim line As String = reader.ReadLine()
        While Not line Is Nothing
            line = line.Trim()
            If line <> "" Then words.Add(line)
            line = reader.ReadLine()
        End While
    End Sub

    ' A path as the caller gave it, or with its backslashes turned into this system's separator.
    Public Shared Function FindFile(ByVal path As String) As String
        If String.IsNullOrEmpty(path) Then Return Nothing
        If File.Exists(path) Then Return path
        Dim local As String = path.Replace("\"c, System.IO.Path.DirectorySeparatorChar)
        If File.Exists(local) Then Return local
        Return Nothing
    End Function

    ' Adds the words of a word list file (one a line); a missing file adds none.
    Public Sub AddFile(ByVal path As String)
        Dim found As String = FindFile(path)
        If found Is Nothing Then Return
        Using reader As New StreamReader(found)
            AddLines(_extraWords, reader)
        End Using
    End Sub

    Public Sub AddWord(ByVal word As String)
        _extraWords.Add(word)
    End Sub

    Public Sub ClearExtraWords()
        _extraWords.Clear()
    End Sub

    Public Function IsKnown(ByVal word As String) As Boolean
        Dim w As String = word.Trim("'"c).ToLowerInvariant()
        If w.EndsWith("'s") Then w = w.Substring(0, w.Length - 2)
        If InList(w) Then Return True
        For Each rule As String() In Suffixes
            If w.Length > rule(0).Length + 2 AndAlso w.EndsWith(rule(0)) Then
                Dim stem As String = w.Substring(0, w.Length - rule(0).Length)
                If InList(stem + rule(1)) Then Return True
                ' A doubled last letter, as in "stopped" or "running".
                If rule(1) = "" AndAlso stem.Length > 2 AndAlso stem(stem.Length - 1) = stem(stem.Length - 2) _
                    AndAlso InList(stem.Substring(0, stem.Length - 1)) Then Return True
            End If
        Next
        Return False
    End Function

    Private Function InList(ByVal word As String) As Boolean
        Return MainWords.Contains(word) OrElse _extraWords.Contains(word)
    End Function

    ' The words of the text that are in no list, in the order they stand.
    Public Function FindUnknown(ByVal text As String) As List(Of UnknownWord)
        Dim result As New List(Of UnknownWord)
        If String.IsNullOrEmpty(text) Then Return result
        For Each chunk As Match In Regex.Matches(text, "\S+")
            If IgnoreURLsAndEmailAddresses AndAlso (chunk.Value.Contains("@") OrElse chunk.Value.Contains("://") _
                OrElse chunk.Value.StartsWith("www.", StringComparison.OrdinalIgnoreCase)) Then
                Continue For
            End If
            For Each m As Match In WordPattern.Matches(chunk.Value)
                Dim word As String = m.Value.TrimEnd("'"c)
                If word = "" Then Continue For
                Dim hasDigit As Boolean = False
                Dim hasLetter As Boolean = False
                For Each c As Char In word
                    If Char.IsDigit(c) Then hasDigit = True
                    If Char.IsLetter(c) Then hasLetter = True
                Next
                If Not hasLetter OrElse (hasDigit AndAlso IgnoreWordsWithDigits) Then Continue For
                If IgnoreCapitalizedWords AndAlso word = word.ToUpperInvariant() Then Continue For
                If Not IsKnown(word) Then
                    result.Add(New UnknownWord With {.Index = chunk.Index + m.Index, .Word = word})
                End If
            Next
        Next
        Return result
    End Function

End Class
