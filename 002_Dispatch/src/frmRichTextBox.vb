''' <summary>
''' Edits a note in a dialog that hands text in and out through Note. The caller sets Note before
''' showing the form, because Load copies the spell-check options from UserSettings into
''' RapidSpellAsYouType_Notes and then fills rtbNotes from the stored note; setting Note later does
''' not change the box. A user dictionary is attached only when SpellingUseCustom is on. OK copies
''' the box text back into Note and returns DialogResult.OK, while Cancel closes the form and leaves
''' Note unchanged.
''' </summary>
Public Class frmRichTextBox

    ' Return the text from the TextBox.
    Public Property Note() As String
        Get
            Return Me._Note
        End Get
        Set(ByVal value As String)
            Me._Note = value
        End Set
    End Property
    Private _Note As String

    Private Sub frmRichTextBox_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        ' setup the spell checker, if not set
        Me.RapidSpellAsYouType_Notes.CheckAsYouType = UserSettings.SpellingAutoCheck
        Me.RapidSpellAsYouType_Notes.IgnoreCapitalizedWords = UserSettings.SpellingIgnoreCap
        Me.RapidSpellAsYouType_Notes.IgnoreURLsAndEmailAddresses = UserSettings.SpellingIgnoreURL
        Me.RapidSpellAsYouType_Notes.IgnoreWordsWithDigits = UserSettings.SpellingDigits


        If UserSettings.SpellingUseCustom Then
            Me.RapidSpellAsYouType_Notes.IncludeUserDictionaryInSuggestions = True
            Me.RapidSpellAsYouType_Notes.UserDictionaryFile = UserSettings.SpellingDictionary
        Else

            Me.RapidSpellAsYouType_Notes.IncludeUserDictionaryInSuggestions = False
        End If

        ' initialize text
        Me.rtbNotes.Text = Me._Note

    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        ' save off the note when the user clicks OK
        Me._Note = Me.rtbNotes.Text

        Me.DialogResult = System.Windows.Forms.DialogResult.OK

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub

End Class
