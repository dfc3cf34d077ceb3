' Stand-in for Keyoti.RapidSpell.RapidSpellAsYouType: while CheckAsYouType is on, it checks the
' words of its TextComponent on every change against the word list (see WordChecker), the
' DictFilePath file and the UserDictionaryFile, and underlines the unknown ones in
' UnderlineColor. Right-clicking an unknown word offers "Ignore All" and, with a user
' dictionary file, "Add" (which appends the word to that file). Settings the code sets but
' that change nothing here are only kept.
Imports System.IO

Public Class RapidSpellAsYouType
    Inherits Component

    Private ReadOnly _checker As New WordChecker()
    Private ReadOnly _ignored As New List(Of String)
    Private WithEvents _textComponent As AYTRichTextBox
    Private _checkAsYouType As Boolean = True
    Private _dictFilePath As String
    Private _userDictionaryFile As String
    Private _underlineColor As Color = Color.Red

    Public Sub New()
    End Sub

    Public Sub New(ByVal container As IContainer)
        container.Add(Me)
    End Sub

#Region "Settings that are only kept"
    Public Property AddMenuText() As String = "Add"
    Public Property AllowAnyCase() As Boolean
    Public Property AllowMixedCase() As Boolean
    Public Property CheckCompoundWords() As Boolean
    Public Property ConsiderationRange() As Integer = 500
    Public Property ContextMenuStripEnabled() As Boolean = True
    Public Property FindCapitalizedSuggestions() As Boolean
    Public Property GUILanguage() As LanguageType
    Public Property IgnoreAllMenuText() As String = "Ignore All"
    Public Property IgnoreXML() As Boolean
    Public Property IncludeUserDictionaryInSuggestions() As Boolean
    Public Property LanguageParser() As LanguageType
    Public Property LookIntoHyphenatedText() As Boolean = True
    Public Property SeparateHyphenWords() As Boolean
    Public Property ShowAddMenuOption() As Boolean = True
    Public Property ShowSuggestionsContextMenu() As Boolean = True
    Public Property ShowSuggestionsWhenTextIsSelected() As Boolean
    Public Property SuggestionsMethod() As SuggestionsMethodType
    Public Property SuggestSplitWords() As Boolean = True
    ''' <summary>
    ''' This setting is only kept: AYTRichTextBox.MarkWords always gives unknown words a straight
    ''' font underline, even when this is Squiggle, while RapidSpell draws a wavy line for Squiggle.
    ''' </summary>
    Public Property UnderlineStyle() As Keyoti.RapidSpell.UnderlineStyle
    Public Property UpdateAllTextBoxes() As Boolean = True
    Public Property V2Parser() As Boolean = True
#End Region

#Region "Settings that change the check"
    Public Property TextComponent() As AYTRichTextBox
        Get
            Return _textComponent
        End Get
        Set(ByVal value As AYTRichTextBox)
            _textComponent = value
            Recheck()
        End Set
    End Property

    Public Property CheckAsYouType() As Boolean
        Get
            Return _checkAsYouType
        End Get
        Set(ByVal value As Boolean)
            _checkAsYouType = value
            Recheck()
        End Set
    End Property

    Public Property IgnoreCapitalizedWords() As Boolean
        Get
            Return _checker.IgnoreCapitalizedWords
        End Get
        Set(ByVal value As Boolean)
            _checker.IgnoreCapitalizedWords = value
            Recheck()
        End Set
    End Property

    Public Property IgnoreURLsAndEmailAddresses() As Boolean
        Get
            Return _checker.IgnoreURLsAndEmailAddresses
        End Get
        Set(ByVal value As Boolean)
            _checker.IgnoreURLsAndEmailAddresses = value
            Recheck()
        End Set
    End Property

    Public Property IgnoreWordsWithDigits() As Boolean
        Get
            Return _checker.IgnoreWordsWithDigits
        End Get
        Set(ByVal value As Boolean)
            _checker.IgnoreWordsWithDigits = value
            Recheck()
        End Set
    End Property

    ' An extra word list file (one word a line).
    Public Property DictFilePath() As String
        Get
            Return _dictFilePath
        End Get
        Set(ByVal value As String)
            _dictFilePath = value
            ReloadWords()
        End Set
    End Property

    ' The user's own word list file (one word a line); "Add" appends to it.
    Public Property UserDictionaryFile() As String
        Get
            Return _userDictionaryFile
        End Get
        Set(ByVal value As String)
            _userDictionaryFile = value
            ReloadWords()
        End Set
    End Property

    Public Property UnderlineColor() As Color
        Get
            Return _underlineColor
        End Get
        Set(ByVal value As Color)
            _underlineColor = value
            Recheck()
        End Set
    End Property
#End Region

    Private Sub ReloadWords()
        _checker.ClearExtraWords()
        _checker.AddFile(_dictFilePath)
        _checker.AddFile(_userDictionaryFile)
        For Each word As String In _ignored
            _checker.AddWord(word)
        Next
        Recheck()
    End Sub

    Private Sub Recheck()
        If _textComponent Is Nothing OrElse _textComponent.Marking Then Return
        If _checkAsYouType Then
            _textComponent.MarkWords(_checker.FindUnknown(_textComponent.Text), _underlineColor)
        Else
            _textComponent.MarkWords(New List(Of WordChecker.UnknownWord), _underlineColor)
        End If
    End Sub

    Private Sub TextComponent_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles _textComponent.TextChanged
        Recheck()
    End Sub

    Private Sub TextComponent_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles _textComponent.MouseUp
        If e.Button <> MouseButtons.Right OrElse Not ShowSuggestionsContextMenu OrElse Not ContextMenuStripEnabled Then Return
        Dim word As WordChecker.UnknownWord
        If Not _textComponent.UnknownWordAt(_textComponent.GetCharIndexFromPosition(e.Location), word) Then Return
        ' The menu offers only Ignore All and, when a user dictionary file is set, Add, with no
        ' suggested spellings even when ShowSuggestionsContextMenu is on; in RapidSpell that
        ' setting puts suggestions for the word into the menu.
        Dim menu As New ContextMenuStrip()
        menu.Items.Add(IgnoreAllMenuText, Nothing, Sub()
                                                       _ignored.Add(word.Word)
                                                       ReloadWords()
                                                   End Sub)
        Dim userFile As String = _userDictionaryFile
        If ShowAddMenuOption AndAlso Not String.IsNullOrEmpty(userFile) Then
            menu.Items.Add(AddMenuText, Nothing, Sub()
                                                     File.AppendAllText(If(WordChecker.FindFile(userFile), userFile), word.Word & Environment.NewLine)
                                                     ReloadWords()
                                                 End Sub)
        End If
        menu.Show(_textComponent, e.Location)
    End Sub

End Class
