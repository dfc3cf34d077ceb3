''' <summary>
''' Adds or edits an external agency contact record in a dialog. The caller sets Edit_Current_Agent
''' and, when editing, calls Load_Agency with a record ID. Load_Agency fetches that record into the
''' shared Agent object and fills the text boxes, checkboxes and date/time pickers from it. The Load
''' handler applies theme colors, the group's time format and the culture's short-date pattern, then
''' sets the contacted box from Agent, so it reflects the record only if Load_Agency ran first. Each
''' of the three checkboxes enables its own date and time picker pair. OK requires an agency
''' selected in the tree, copies every field back into Agent, and then calls either the edit or add
''' method before closing with DialogResult.OK.
''' </summary>
Public Class frmAddEditAgencyContact
    ''' <summary>
    ''' Backs Edit_Current_Agent and decides both how Load sets the contacted box and whether OK
    ''' edits or adds the record.
    ''' </summary>
    Private _Edit As Boolean
    ''' <summary>
    ''' The one record object shared by Load_Agency, the Load handler and OK; a fresh instance
    ''' serves as the empty record on the add path.
    ''' </summary>
    Private Agent As New clsExternalAgencyContact

    ''' <summary>
    ''' Pressing Enter in the agency tree moves the user straight on to the badge field.
    ''' </summary>
    Private Sub CtlTreeExternalAgency_EnterKeyDownChangeFocus() Handles CtlTreeExternalAgency.EnterKeyDownChangeFocus
        Me.tbAgentBadge.Focus()
    End Sub

    Private Sub frmAddEditAgencyContact_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ''Set the appearance of the dialog to match user settings.
        Call Refresh_Theme()

        ''Set the time fields to match the groups time format.
        Select Case GroupSettings.Time_Format
            ' In 12-hour mode the pickers show times like 02:30 PM, and in 24-hour mode 14:30; any
            ' other Time_Format value leaves the designer formats untouched.
            Case Global_TimeFormat.Twelve_Hour
                Me.dtpArrived_Time.CustomFormat = "hh:mm tt"
                ' CustomFormat takes effect only once Format is Custom, so each picker gets both
                ' assignments.
                Me.dtpArrived_Time.Format = System.Windows.Forms.DateTimePickerFormat.Custom
                Me.dtpCleared_Time.CustomFormat = "hh:mm tt"
                Me.dtpCleared_Time.Format = System.Windows.Forms.DateTimePickerFormat.Custom
                Me.dtpContacted_Time.CustomFormat = "hh:mm tt"
                Me.dtpContacted_Time.Format = System.Windows.Forms.DateTimePickerFormat.Custom
            Case Global_TimeFormat.TwentyFour_Hour
                Me.dtpArrived_Time.CustomFormat = "HH:mm"
                Me.dtpArrived_Time.Format = System.Windows.Forms.DateTimePickerFormat.Custom
                Me.dtpCleared_Time.CustomFormat = "HH:mm"
                Me.dtpCleared_Time.Format = System.Windows.Forms.DateTimePickerFormat.Custom
                Me.dtpContacted_Time.CustomFormat = "HH:mm"
                Me.dtpContacted_Time.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        End Select

        'Determine the format of the short date per the windows default.
        ''We want to add the labels formatted to the appropriate format.
        Dim Short_Date_Pattern = Nothing
        ' The pattern comes from the current culture, so the dates display the way the user's
        ' Windows short date does.
        Short_Date_Pattern = Global.System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern
        Me.dtpArrived_Date.CustomFormat = short_date_pattern
        Me.dtpCleared_Date.CustomFormat = short_date_pattern
        Me.dtpContacted_Date.CustomFormat = short_date_pattern

        'Set each control to use a custom format and allow for changes.
        Me.dtpArrived_Date.Format = DateTimePickerFormat.Custom
        Me.dtpCleared_Date.Format = DateTimePickerFormat.Custom
        Me.dtpContacted_Date.Format = DateTimePickerFormat.Custom

        ''If we are editing a current call agency record then check off the contacted box only when the record has a contact time
        If _Edit = True Then
            ' The box is checked whenever Contact_Time holds anything other than DBNull.Value.
            Me.chkContacted.Checked = Me.Agent.Contact_Time IsNot System.DBNull.Value
        Else
            Me.chkContacted.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Must be set before OK is pressed; True sends the save through Edit_External_Agency and False
    ''' through Add_External_Agency.
    ''' </summary>
    Public Property Edit_Current_Agent() As Boolean
        Get
            Return _Edit
        End Get
        Set(ByVal value As Boolean)
            _Edit = value
        End Set
    End Property

    ''' <summary>
    ''' Applies the user's spelling options to the notes box, loads record ID into Agent, and then
    ''' shows each field. Each of the three times follows one rule: DBNull leaves the box unchecked
    ''' and the pickers disabled, and anything else checks the box and puts the stored value into
    ''' both pickers.
    ''' </summary>
    Public Sub Load_Agency(ByVal ID As Integer)
        ''Populates the dialog with the current agency data.
        ''Check the user settings and apply them to the dialogs spell checking control.
        Me.RapidSpellAsYouType_Notes.CheckAsYouType = UserSettings.SpellingAutoCheck
        Me.RapidSpellAsYouType_Notes.IgnoreCapitalizedWords = UserSettings.SpellingIgnoreCap
        Me.RapidSpellAsYouType_Notes.IgnoreURLsAndEmailAddresses = UserSettings.SpellingIgnoreURL
        Me.RapidSpellAsYouType_Notes.IgnoreWordsWithDigits = UserSettings.SpellingDigits
        ' A custom user dictionary is used for suggestions only when the user has turned that
        ' option on; otherwise suggestions come without it.
        If UserSettings.SpellingUseCustom Then
            Me.RapidSpellAsYouType_Notes.IncludeUserDictionaryInSuggestions = True
            Me.RapidSpellAsYouType_Notes.UserDictionaryFile = UserSettings.SpellingDictionary
        Else
            Me.RapidSpellAsYouType_Notes.IncludeUserDictionaryInSuggestions = False
        End If

        ''Get the agent record.
        Me.Agent.Get_External_Contact(ID)

        ''Populate the dialog
        Me.CtlTreeExternalAgency.Load_Agency_Location(Me.Agent.Agency_ID)
        Me.tbSpecificInformation.Text = Me.Agent.Specific_Info
        Me.tbExternalReport.Text = Agent.Case_Number
        Me.tbNotes.Text = Agent.Note
        Me.tbAgentBadge.Text = Agent.Contact_Badge
        Me.tbAgentName.Text = Agent.Contact_Name
        ' Both pickers get the full stored value; the date picker shows only its date part and the
        ' time picker only its time part.
        If Me.Agent.Contact_Time IsNot System.DBNull.Value Then
            Me.chkContacted.CheckState = CheckState.Checked
            Me.dtpContacted_Date.Enabled = True
            Me.dtpContacted_Time.Enabled = True
            Me.dtpContacted_Date.Value = CType(Me.Agent.Contact_Time, Date)
            Me.dtpContacted_Time.Value = CType(Me.Agent.Contact_Time, Date)
        Else
            Me.chkContacted.CheckState = CheckState.Unchecked
            Me.dtpContacted_Date.Enabled = False
            Me.dtpContacted_Time.Enabled = False
            ' Disabled pickers are preset to the current time, so checking the box later starts
            ' from now rather than a stale value.
            Me.dtpContacted_Date.Value = Now
            Me.dtpContacted_Time.Value = Now
        End If
        If Me.Agent.Arrival_Time IsNot System.DBNull.Value Then
            Me.chkArrived.CheckState = CheckState.Checked
            Me.dtpArrived_Date.Enabled = True
            Me.dtpArrived_Time.Enabled = True
            Me.dtpArrived_Date.Value = CType(Me.Agent.Arrival_Time, Date)
            Me.dtpArrived_Time.Value = CType(Me.Agent.Arrival_Time, Date)
        Else
            Me.chkArrived.CheckState = CheckState.Unchecked
            Me.dtpArrived_Date.Enabled = False
            Me.dtpArrived_Time.Enabled = False
            Me.dtpArrived_Date.Value = Now
            Me.dtpArrived_Time.Value = Now
        End If
        If Me.Agent.Cleared_Time IsNot System.DBNull.Value Then
            Me.chkCleared.CheckState = CheckState.Checked
            Me.dtpCleared_Date.Enabled = True
            Me.dtpCleared_Time.Enabled = True
            Me.dtpCleared_Date.Value = CType(Me.Agent.Cleared_Time, Date)
            Me.dtpCleared_Time.Value = CType(Me.Agent.Cleared_Time, Date)
        Else
            Me.chkCleared.CheckState = CheckState.Unchecked
            Me.dtpCleared_Date.Enabled = False
            Me.dtpCleared_Time.Enabled = False
            Me.dtpCleared_Date.Value = Now
            Me.dtpCleared_Time.Value = Now
        End If
    End Sub

    ''' <summary>
    ''' Setting CheckState in Load_Agency also raises these handlers, which keeps each picker pair's
    ''' enabled state tied to its checkbox.
    ''' </summary>
    Private Sub chkContacted_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkContacted.CheckedChanged
        If Me.chkContacted.CheckState = CheckState.Checked Then
            Me.dtpContacted_Date.Enabled = True
            Me.dtpContacted_Time.Enabled = True
        Else
            Me.dtpContacted_Date.Enabled = False
            Me.dtpContacted_Time.Enabled = False
        End If
    End Sub

    Private Sub chkArrived_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkArrived.CheckedChanged
        If Me.chkArrived.CheckState = CheckState.Checked Then
            Me.dtpArrived_Date.Enabled = True
            Me.dtpArrived_Time.Enabled = True
        Else
            Me.dtpArrived_Date.Enabled = False
            Me.dtpArrived_Time.Enabled = False
        End If
    End Sub

    Private Sub chkCleared_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCleared.CheckedChanged
        If Me.chkCleared.CheckState = CheckState.Checked Then
            Me.dtpCleared_Date.Enabled = True
            Me.dtpCleared_Time.Enabled = True
        Else
            Me.dtpCleared_Date.Enabled = False
            Me.dtpCleared_Time.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Labels and the form get the call background and font colors, while the input controls get
    ''' the control background and font colors.
    ''' </summary>
    Private Sub Refresh_Theme()
        ''Set the theme based on user settings.
        Me.BackColor = UserSettings.Call_Background_Color
        Me.Label1.BackColor = UserSettings.Call_Background_Color
        Me.Label1.ForeColor = UserSettings.Call_Font_Color
        Me.Label2.BackColor = UserSettings.Call_Background_Color
        Me.Label2.ForeColor = UserSettings.Call_Font_Color
        Me.Label3.BackColor = UserSettings.Call_Background_Color
        Me.Label3.ForeColor = UserSettings.Call_Font_Color
        Me.Label4.BackColor = UserSettings.Call_Background_Color
        Me.Label4.ForeColor = UserSettings.Call_Font_Color
        Me.Label5.BackColor = UserSettings.Call_Background_Color
        Me.Label5.ForeColor = UserSettings.Call_Font_Color
        Me.Label6.BackColor = UserSettings.Call_Background_Color
        Me.Label6.ForeColor = UserSettings.Call_Font_Color
        Me.Label7.BackColor = UserSettings.Call_Background_Color
        Me.Label7.ForeColor = UserSettings.Call_Font_Color
        Me.Label8.BackColor = UserSettings.Call_Background_Color
        Me.Label8.ForeColor = UserSettings.Call_Font_Color
        Me.Label11.BackColor = UserSettings.Call_Background_Color
        Me.Label11.ForeColor = UserSettings.Call_Font_Color
        Me.chkContacted.BackColor = UserSettings.Call_Control_Background_Color
        Me.chkContacted.ForeColor = UserSettings.Call_Font_Color
        Me.dtpContacted_Date.BackColor = UserSettings.Call_Control_Background_Color
        Me.dtpContacted_Date.ForeColor = UserSettings.Call_Control_Font_Color
        Me.dtpContacted_Time.BackColor = UserSettings.Call_Control_Background_Color
        Me.dtpContacted_Time.ForeColor = UserSettings.Call_Control_Font_Color
        Me.chkArrived.BackColor = UserSettings.Call_Control_Background_Color
        Me.chkArrived.ForeColor = UserSettings.Call_Control_Font_Color
        Me.dtpArrived_Date.BackColor = UserSettings.Call_Control_Background_Color
        Me.dtpArrived_Date.ForeColor = UserSettings.Call_Control_Font_Color
        Me.dtpArrived_Time.BackColor = UserSettings.Call_Control_Background_Color
        Me.dtpArrived_Time.ForeColor = UserSettings.Call_Control_Font_Color
        Me.chkCleared.BackColor = UserSettings.Call_Control_Background_Color
        Me.chkCleared.ForeColor = UserSettings.Call_Control_Font_Color
        Me.dtpCleared_Date.BackColor = UserSettings.Call_Control_Background_Color
        Me.dtpCleared_Date.ForeColor = UserSettings.Call_Control_Font_Color
        Me.dtpCleared_Time.BackColor = UserSettings.Call_Control_Background_Color
        Me.dtpCleared_Time.ForeColor = UserSettings.Call_Control_Font_Color
        Me.tbAgentBadge.BackColor = UserSettings.Call_Control_Background_Color
        Me.tbAgentBadge.ForeColor = UserSettings.Call_Control_Font_Color
        Me.tbAgentName.BackColor = UserSettings.Call_Control_Background_Color
        Me.tbAgentName.ForeColor = UserSettings.Call_Control_Font_Color
        Me.tbExternalReport.BackColor = UserSettings.Call_Control_Background_Color
        Me.tbExternalReport.ForeColor = UserSettings.Call_Control_Font_Color
        Me.tbSpecificInformation.BackColor = UserSettings.Call_Control_Background_Color
        Me.tbSpecificInformation.ForeColor = UserSettings.Call_Control_Font_Color
        Me.tbNotes.BackColor = UserSettings.Call_Control_Background_Color
        Me.tbNotes.ForeColor = UserSettings.Call_Control_Font_Color
    End Sub

    ''' <summary>
    ''' Nothing reaches the database unless an agency is selected; the remaining fields are copied
    ''' into Agent before the add or edit call.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ''Add the selected information to the current agent and update the database.

        ''Check for a valide selected location.
        If Me.CtlTreeExternalAgency.Selected_Agency_ID <> 0 Then
            ' An Agency_ID below 1 means the record has no agency yet, as on a new record, so it
            ' takes the tree's selection.
            If Me.Agent.Agency_ID < 1 Then
                Me.Agent.Agency_ID = Me.CtlTreeExternalAgency.Selected_Agency_ID
            End If
            ''Check to see if the location has changed, if it has set the agency ID of this record to that location.
            If Me.Agent.Agency_ID <> Me.CtlTreeExternalAgency.Selected_Agency_ID And Me.CtlTreeExternalAgency.Selected_Agency_ID > 0 Then
                Me.Agent.Agency_ID = Me.CtlTreeExternalAgency.Selected_Agency_ID
            End If
        Else
            ' Exits without setting DialogResult, so the modal dialog stays open for the user to
            ' pick an agency.
            MessageBox.Show("Please select an Agency.", "External Agency Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.CtlTreeExternalAgency.Focus()
            Exit Sub
        End If

        ''Now add all of the current information to the agent record
        If Not Me.tbSpecificInformation.Text = "" Then Me.Agent.Specific_Info = Me.tbSpecificInformation.Text Else Me.Agent.Specific_Info = ""
        ' Each text box is copied as is, so an empty box stores an empty string.
        If Not Me.tbExternalReport.Text = "" Then Me.Agent.Case_Number = Me.tbExternalReport.Text Else Me.Agent.Case_Number = ""
        If Not Me.tbNotes.Text = "" Then Me.Agent.Note = Me.tbNotes.Text Else Me.Agent.Note = ""
        If Not Me.tbAgentBadge.Text = "" Then Me.Agent.Contact_Badge = Me.tbAgentBadge.Text Else Me.Agent.Contact_Badge = ""
        If Not Me.tbAgentName.Text = "" Then Me.Agent.Contact_Name = Me.tbAgentName.Text Else Me.Agent.Contact_Name = ""
        ' Builds one value from the date picker's short date string and the time picker's short
        ' time string, parsed back by CDate under the current culture. Seconds are therefore
        ' dropped, for example 2:30:45 PM saves as 2:30 PM. An unchecked box stores Nothing.
        If Me.chkContacted.CheckState = CheckState.Checked Then Me.Agent.Contact_Time = CDate(Me.dtpContacted_Date.Value.ToShortDateString & " " & Me.dtpContacted_Time.Value.ToShortTimeString) Else Me.Agent.Contact_Time = Nothing
        If Me.chkArrived.CheckState = CheckState.Checked Then Me.Agent.Arrival_Time = CDate(Me.dtpArrived_Date.Value.ToShortDateString & " " & Me.dtpArrived_Time.Value.ToShortTimeString) Else Me.Agent.Arrival_Time = Nothing
        If Me.chkCleared.CheckState = CheckState.Checked Then Me.Agent.Cleared_Time = CDate(Me.dtpCleared_Date.Value.ToShortDateString & " " & Me.dtpCleared_Time.Value.ToShortTimeString) Else Me.Agent.Cleared_Time = Nothing

        ''Decide if we are adding or editing an agency and update the database.
        If Me.Edit_Current_Agent = True Then
            Me.Agent.Edit_External_Agency()
        Else
            Me.Agent.Add_External_Agency()
        End If

        ' Assigning DialogResult on a form shown modally closes it and returns OK to the caller.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    ''' <summary>
    ''' Cancel returns without saving, so anything typed stays only in the unsaved Agent object.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
