' Mirrors the spell-check options held in UserSettings onto checkboxes and a dictionary path box,
' and writes changes back. On load each stored value is copied into its control, theme colors are
' applied, and saving is disabled. The option checkboxes write to UserSettings as soon as they
' change, while the save handler rewrites every option and ties the stored dictionary path to the
' custom-dictionary checkbox. The Focused tests in the change handlers decide whether a change
' enables saving, so the Checked assignments made during load do not do so.
Option Strict On
Imports System.Windows.Forms

Public Class ctlSpellCheck

    ''' <summary>
    ''' Setting Checked here raises the CheckedChanged handlers, which write the same values back to
    ''' UserSettings. Disabling btnSave last leaves the panel with nothing pending after load.
    ''' </summary>
    Private Sub ctlSpellCheck_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Refresh_Theme()

        ' Read-only, so the path is filled only by the open-file dialog.
        tbLocation.ReadOnly = True

        cbAutoCheck.Checked = UserSettings.SpellingAutoCheck
        cbIgnoreCap.Checked = UserSettings.SpellingIgnoreCap
        cbIgnoreURL.Checked = UserSettings.SpellingIgnoreURL
        cbDigits.Checked = UserSettings.SpellingDigits
        cbDictionary.Checked = UserSettings.SpellingUseCustom

        ' The path box and browse button are usable only while the custom dictionary is on.
        ' Otherwise the box is blanked even if a path is stored.
        If cbDictionary.CheckState = CheckState.Checked Then
            tbLocation.Text = UserSettings.SpellingDictionary
            btnOpen.Enabled = True
            tbLocation.Enabled = True
        Else
            tbLocation.Text = ""
            btnOpen.Enabled = False
            tbLocation.Enabled = False
        End If
        btnSave.Enabled = False

    End Sub

    ''' <summary>
    ''' The checkboxes and text box use the control font color, while Label1 uses the general font
    ''' color.
    ''' </summary>
    Private Sub Refresh_Theme()

        Me.BackColor = UserSettings.Call_Background_Color

        cbAutoCheck.BackColor = UserSettings.Call_Background_Color
        cbAutoCheck.ForeColor = UserSettings.Call_Control_Font_Color

        cbIgnoreCap.BackColor = UserSettings.Call_Background_Color
        cbIgnoreCap.ForeColor = UserSettings.Call_Control_Font_Color

        cbIgnoreURL.BackColor = UserSettings.Call_Background_Color
        cbIgnoreURL.ForeColor = UserSettings.Call_Control_Font_Color

        cbDigits.BackColor = UserSettings.Call_Background_Color
        cbDigits.ForeColor = UserSettings.Call_Control_Font_Color

        cbDictionary.BackColor = UserSettings.Call_Background_Color
        cbDictionary.ForeColor = UserSettings.Call_Control_Font_Color

        Label1.BackColor = UserSettings.Call_Background_Color
        Label1.ForeColor = UserSettings.Call_Font_Color

        tbLocation.BackColor = UserSettings.Call_Control_Background_Color
        tbLocation.ForeColor = UserSettings.Call_Control_Font_Color

    End Sub

    Private Sub btnOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpen.Click
        ' Save is enabled before the dialog is shown, so it stays enabled even if the dialog is
        ' cancelled.
        btnSave.Enabled = True
        OpenFile.DefaultExt = "dic"
        OpenFile.Filter = "Text files (*.dic)|*.dic"
        OpenFile.InitialDirectory = "c:\"
        ' On cancel the path text is left unchanged.
        If OpenFile.ShowDialog = DialogResult.OK Then
            tbLocation.Text = OpenFile.FileName.ToString
        End If
    End Sub

    ''' <summary>
    ''' With the custom dictionary off, the stored path is cleared to an empty string whatever the
    ''' text box holds.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click

        UserSettings.SpellingAutoCheck = cbAutoCheck.Checked
        UserSettings.SpellingIgnoreCap = cbIgnoreCap.Checked
        UserSettings.SpellingIgnoreURL = cbIgnoreURL.Checked
        UserSettings.SpellingDigits = cbDigits.Checked

        If cbDictionary.Checked = True Then

            UserSettings.SpellingUseCustom = True
            UserSettings.SpellingDictionary = tbLocation.Text

        Else

            UserSettings.SpellingUseCustom = False
            UserSettings.SpellingDictionary = ""

        End If

        btnSave.Enabled = False

    End Sub

    Private Sub cbAutoCheck_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbAutoCheck.CheckedChanged

        ' Focused is true only when the user changed the box, not during load.
        If cbAutoCheck.Focused = True Then btnSave.Enabled = True

        ' The setting is stored at once, before Save is pressed.
        If cbAutoCheck.Checked = True Then UserSettings.SpellingAutoCheck = True Else UserSettings.SpellingAutoCheck = False

    End Sub

    Private Sub cbIgnoreCap_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbIgnoreCap.CheckedChanged

        If cbIgnoreCap.Focused = True Then btnSave.Enabled = True

        If cbIgnoreCap.Checked = True Then UserSettings.SpellingIgnoreCap = True Else UserSettings.SpellingIgnoreCap = False

    End Sub

    Private Sub cbIgnoreURL_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbIgnoreURL.CheckedChanged

        If cbIgnoreURL.Focused = True Then btnSave.Enabled = True

        If cbIgnoreURL.Checked = True Then UserSettings.SpellingIgnoreURL = True Else UserSettings.SpellingIgnoreURL = False

    End Sub

    Private Sub cbDigits_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbDigits.CheckedChanged

        If cbDigits.Focused = True Then btnSave.Enabled = True

        If cbDigits.Checked = True Then UserSettings.SpellingDigits = True Else UserSettings.SpellingDigits = False

    End Sub

    ''' <summary>
    ''' Unlike the other handlers, this one does not write SpellingUseCustom. That happens only in
    ''' btnSave_Click, and the load handler sets the initial enabled state.
    ''' </summary>
    Private Sub cbDictionary_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbDictionary.CheckedChanged

        If cbDictionary.Focused = True Then
            btnSave.Enabled = True

            If cbDictionary.CheckState = CheckState.Checked Then
                btnOpen.Enabled = True
                tbLocation.Enabled = True
            Else
                btnOpen.Enabled = False
                tbLocation.Enabled = False
            End If

        End If


    End Sub

End Class
