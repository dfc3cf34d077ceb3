' Lets the user pick colors for each board and list area, the notes font size and spell-check
' options, and writes every choice into the shared UserSettings store. On load the form copies
' each stored value into its controls. A swatch label per color shows that color as its BackColor,
' and a preview label per area shows the background and font pair together. Each color button
' opens the one shared ColorDialog, and only on OK it updates the swatch, the preview and the
' matching setting. Spell-check flags are written as their boxes change, while the custom
' dictionary choice and path are stored only by Save.
Partial Public Class frmUserSettings
    Inherits System.Windows.Forms.Form

#Region " Form Functions"

    ''' <summary>
    ''' Fills every control from UserSettings before the form is shown. Each color area follows the
    ''' same pattern: two swatches plus one preview label. A new area therefore needs its four
    ''' assignments here and a pair of button handlers below. Setting the checkboxes here raises
    ''' their CheckedChanged handlers, which write the same values back; the boxes are not focused
    ''' yet, so those handlers leave Save alone.
    ''' </summary>
    Private Sub frmUserSettings_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Active Security (Board)
        lblActiveTabBack.BackColor = UserSettings.Active_Security_Background_Color
        ' The Fore swatch holds the font color in its BackColor so the color fills the swatch. The
        ' preview label then draws text in that color on the stored background.
        lblActiveTabFore.BackColor = UserSettings.Active_Security_Font_Color
        lblActiveTab.BackColor = UserSettings.Active_Security_Background_Color
        lblActiveTab.ForeColor = UserSettings.Active_Security_Font_Color
        lblActiveListBack.BackColor = UserSettings.Active_Security_List_Background_Color
        lblActiveListFore.BackColor = UserSettings.Active_Security_List_Font_Color
        lblActiveList.BackColor = UserSettings.Active_Security_List_Background_Color
        lblActiveList.ForeColor = UserSettings.Active_Security_List_Font_Color
        ' The A-prefixed labels are the alternating-row pair for the same list, loaded the same
        ' way as the plain list rows above.
        lblAActiveListBack.BackColor = UserSettings.Active_Security_Alternating_List_Background_Color
        lblAActiveListFore.BackColor = UserSettings.Active_Security_Alternating_List_Font_Color
        lblAActiveList.BackColor = UserSettings.Active_Security_Alternating_List_Background_Color
        lblAActiveList.ForeColor = UserSettings.Active_Security_Alternating_List_Font_Color

        'pending security (board)
        lblPendingTabBack.BackColor = UserSettings.Pending_Security_Background_Color
        lblPendingTabFore.BackColor = UserSettings.Pending_Security_Font_Color
        lblPendingTab.BackColor = UserSettings.Pending_Security_Background_Color
        lblPendingTab.ForeColor = UserSettings.Pending_Security_Font_Color
        lblPendingListBack.BackColor = UserSettings.Pending_Security_List_Background_Color
        lblPendingListFore.BackColor = UserSettings.Pending_Security_List_Font_Color
        lblPendingList.BackColor = UserSettings.Pending_Security_List_Background_Color
        lblPendingList.ForeColor = UserSettings.Pending_Security_List_Font_Color
        lblAPendingListBack.BackColor = UserSettings.Pending_Security_Alternating_List_Background_Color
        lblAPendingListFore.BackColor = UserSettings.Pending_Security_Alternating_List_Font_Color
        lblAPendingList.BackColor = UserSettings.Pending_Security_Alternating_List_Background_Color
        lblAPendingList.ForeColor = UserSettings.Pending_Security_Alternating_List_Font_Color

        'historical security (Board)
        lblHistoricalTabBack.BackColor = UserSettings.Historical_Security_Background_Color
        lblHistoricalTabFore.BackColor = UserSettings.Historical_Security_Font_Color
        lblHistoricalTab.BackColor = UserSettings.Historical_Security_Background_Color
        lblHistoricalTab.ForeColor = UserSettings.Historical_Security_Font_Color
        lblHistoricalListBack.BackColor = UserSettings.Historical_Security_List_Background_Color
        lblHistoricalListFore.BackColor = UserSettings.Historical_Security_List_Font_Color
        lblHistoricalList.BackColor = UserSettings.Historical_Security_List_Background_Color
        lblHistoricalList.ForeColor = UserSettings.Historical_Security_List_Font_Color
        lblAHistoricalListBack.BackColor = UserSettings.Historical_Security_Alternating_List_Background_Color
        lblAHistoricalListFore.BackColor = UserSettings.Historical_Security_Alternating_List_Font_Color
        lblAHistoricalList.BackColor = UserSettings.Historical_Security_Alternating_List_Background_Color
        lblAHistoricalList.ForeColor = UserSettings.Historical_Security_Alternating_List_Font_Color

        'Call and Notes (Board)
        lblCallBack.BackColor = UserSettings.Call_Background_Color
        lblCallFore.BackColor = UserSettings.Call_Font_Color
        lblCall.BackColor = UserSettings.Call_Background_Color
        lblCall.ForeColor = UserSettings.Call_Font_Color
        lblNotesBack.BackColor = UserSettings.Notes_Background_Color
        lblNotesFore.BackColor = UserSettings.Notes_Font_Color
        lblNotes.BackColor = UserSettings.Notes_Background_Color
        lblNotes.ForeColor = UserSettings.Notes_Font_Color

        'Call Control Board
        lblCallControlBack.BackColor = UserSettings.Call_Control_Background_Color
        lblCallControlFore.BackColor = UserSettings.Call_Control_Font_Color
        lblCallControl.BackColor = UserSettings.Call_Control_Background_Color
        lblCallControl.ForeColor = UserSettings.Call_Control_Font_Color

        'Clock (Board)
        lblClockBack.BackColor = UserSettings.Clock_Back_Color
        lblClockFore.BackColor = UserSettings.Clock_Fore_Color
        lblClock.BackColor = UserSettings.Clock_Back_Color
        lblClock.ForeColor = UserSettings.Clock_Fore_Color

        'Toolbar (Board)
        lblToolbarBack.BackColor = UserSettings.Toolbar_Background_Color
        lblToolbarFore.BackColor = UserSettings.Toolbar_Font_Color
        lblToolbar.BackColor = UserSettings.Toolbar_Background_Color
        lblToolbar.ForeColor = UserSettings.Toolbar_Font_Color

        'officers (available on board)
        lblOfficersBack.BackColor = UserSettings.Available_Officers_Background_Color
        ' The officer swatches have no preview label of their own. The tree below acts as the
        ' preview, showing the background and three node font colors.
        lblOfficersDefault.BackColor = UserSettings.Available_Officers_Default_Font_Color
        lblOfficersAvailable.BackColor = UserSettings.Available_Officers_Available_Font_Color
        lblOfficersDispatched.BackColor = UserSettings.Available_Officers_Dispatched_Font_Color
        tvActiveOfficers.BackColor = UserSettings.Available_Officers_Background_Color
        ' These indexes need the tree to already hold a root at Nodes(0) with at least two
        ' children. The root takes the default color, child 0 the available color and child 1 the
        ' dispatched color. With fewer nodes the indexer throws ArgumentOutOfRangeException and
        ' the rest of this handler does not run.
        tvActiveOfficers.Nodes(0).ForeColor = UserSettings.Available_Officers_Default_Font_Color
        tvActiveOfficers.Nodes(0).Nodes(0).ForeColor = UserSettings.Available_Officers_Available_Font_Color
        tvActiveOfficers.Nodes(0).Nodes(1).ForeColor = UserSettings.Available_Officers_Dispatched_Font_Color
        ' Expands the sample tree so both child nodes, and their colors, are visible.
        tvActiveOfficers.ExpandAll()

        'font size notes
        cbFontSize.SelectedItem = UserSettings.Font_Size_Notes.ToString

        'lists (Board/callview)
        lblHeaderFore.BackColor = UserSettings.List_Header_Font_Color
        lblHeaderBack.BackColor = UserSettings.List_Header_Background_Color
        lblHeader.BackColor = UserSettings.List_Header_Background_Color
        lblHeader.ForeColor = UserSettings.List_Header_Font_Color
        lblListActiveFore.BackColor = UserSettings.List_Active_Call_Font_Color
        lblListActiveBack.BackColor = UserSettings.List_Active_Call_Background_Color
        lblListActive.BackColor = UserSettings.List_Active_Call_Background_Color
        lblListActive.ForeColor = UserSettings.List_Active_Call_Font_Color
        lblListSelectionFore.BackColor = UserSettings.List_Selection_Font_Color
        lblListSelectionBack.BackColor = UserSettings.List_Selection_Background_Color
        lblListSelection.BackColor = UserSettings.List_Selection_Background_Color
        lblListSelection.ForeColor = UserSettings.List_Selection_Font_Color

        'spell check
        tbLocation.ReadOnly = True
        ' Each assignment raises that box's CheckedChanged handler, which stores the same value
        ' back in UserSettings without enabling Save.
        cbAutoCheck.Checked = UserSettings.SpellingAutoCheck
        cbIgnoreCap.Checked = UserSettings.SpellingIgnoreCap
        cbIgnoreURL.Checked = UserSettings.SpellingIgnoreURL
        cbDigits.Checked = UserSettings.SpellingDigits
        cbDictionary.Checked = UserSettings.SpellingUseCustom
        ' cbDictionary_CheckedChanged only acts on focused changes, so Load sets the path box and
        ' browse button itself. With a custom dictionary both are enabled and show the stored
        ' path; otherwise both are disabled and the box is empty.
        If cbDictionary.CheckState = CheckState.Checked Then
            tbLocation.Text = UserSettings.SpellingDictionary
            btnOpen.Enabled = True
            tbLocation.Enabled = True
        Else
            tbLocation.Text = ""
            btnOpen.Enabled = False
            tbLocation.Enabled = False
        End If
        ' Save starts disabled, so it only becomes available after the user changes a spell-check
        ' box or opens the dictionary browser.
        btnSave.Enabled = False
    End Sub

    ''' <summary>
    ''' Stores the new notes font size at once, not on OK or Save. CInt converts the selected item,
    ''' so "12" becomes 12. A cleared selection (Nothing) would convert to 0.
    ''' </summary>
    Private Sub cbFontSize_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbFontSize.SelectedIndexChanged
        UserSettings.Font_Size_Notes = CInt(cbFontSize.SelectedItem)
    End Sub

#End Region

#Region " Color Changing Control"
    'The idea here is that whenever they click on a
    'button the color dialog will come up and they choose
    'the color THEY would like. Then it changes the appropriate
    'Color on the entire program.

    'Ex. Click font for Active Security on board.
    'Change the settings color (lblActiveTabFore)
    'To the new color

    'List View Color Changing
    Private Sub btnListSelectionFore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnListSelectionFore.Click
        ' Every color handler below has this shape. The single ColorDialog keeps its Color between
        ' calls, so it opens on the color last picked in it, not on this area's current setting.
        ' Cancel in the dialog changes nothing. OK writes the swatch, the preview and the setting
        ' at once, and no handler in this form restores the earlier color if the form is later
        ' cancelled.
        If ColorDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            lblListSelectionFore.BackColor = ColorDialog.Color
            lblListSelection.ForeColor = ColorDialog.Color
            UserSettings.List_Selection_Font_Color = ColorDialog.Color
        End If
    End Sub

    Private Sub btnListSelectionBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnListSelectionBack.Click
        ' Background choices go to the preview's BackColor and font choices to its ForeColor. The
        ' swatch always takes the color in its BackColor either way.
        If ColorDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            lblListSelectionBack.BackColor = ColorDialog.Color
            lblListSelection.BackColor = ColorDialog.Color
            UserSettings.List_Selection_Background_Color = ColorDialog.Color
        End If
    End Sub

    Private Sub btnListActiveFore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnListActiveFore.Click
        ' The active-call pair mirrors the selection pair. lblListActive is the only control here
        ' that shows this font color against its background.
        If ColorDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            lblListActiveFore.BackColor = ColorDialog.Color
            lblListActive.ForeColor = ColorDialog.Color
            UserSettings.List_Active_Call_Font_Color = ColorDialog.Color
        End If
    End Sub

    Private Sub btnListActiveBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnListActiveBack.Click
        If ColorDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            lblListActiveBack.BackColor = ColorDialog.Color
            lblListActive.BackColor = ColorDialog.Color
            UserSettings.List_Active_Call_Background_Color = ColorDialog.Color
        End If
    End Sub

    Private Sub btnHeaderFore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHeaderFore.Click
        ' Header colors, like the other list pairs, are also loaded in the lists block of
        ' frmUserSettings_Load, so a new list pair needs a line there as well as a handler here.
        If ColorDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            lblHeaderFore.BackColor = ColorDialog.Color
            lblHeader.ForeColor = ColorDialog.Color
            UserSettings.List_Header_Font_Color = ColorDialog.Color
        End If
    End Sub

    Private Sub btnHeaderBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHeaderBack.Click
        If ColorDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            lblHeaderBack.BackColor = ColorDialog.Color
            lblHeader.BackColor = ColorDialog.Color
            UserSettings.List_Header_Background_Color = ColorDialog.Color
        End If
    End Sub

    'Officers Control Changing

    Private Sub btnOfficersDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOfficersDefault.Click
        ' Recolors only the root node. The two child nodes were given their own ForeColor in Load,
        ' so they keep it.
        If ColorDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            lblOfficersDefault.BackColor = ColorDialog.Color
            tvActiveOfficers.Nodes(0).ForeColor = ColorDialog.Color
            UserSettings.Available_Officers_Default_Font_Color = ColorDialog.Color
        End If
    End Sub

    Private Sub btnOfficersAvailable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOfficersAvailable.Click
        ' Targets child 0 of the root, the same node Load colors with the available color.
        ' Reordering the tree's nodes would change which setting each button appears to preview.
        If ColorDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            lblOfficersAvailable.BackColor = ColorDialog.Color
            tvActiveOfficers.Nodes(0).Nodes(0).ForeColor = ColorDialog.Color
            UserSettings.Available_Officers_Available_Font_Color = ColorDialog.Color
        End If
    End Sub

    Private Sub btnOfficersDispatched_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOfficersDispatched.Click
        ' Targets child 1 of the root. Like the other node handlers, it throws if that node does
        ' not exist.
        If ColorDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            lblOfficersDispatched.BackColor = ColorDialog.Color
            tvActiveOfficers.Nodes(0).Nodes(1).ForeColor = ColorDialog.Color
            UserSettings.Available_Officers_Dispatched_Font_Color = ColorDialog.Color
        End If
    End Sub

    Private Sub btnOfficersBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOfficersBack.Click
        ' The background recolors the whole tree control rather than a single node, so it lies
        ' behind all three node colors.
        If ColorDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            lblOfficersBack.BackColor = ColorDialog.Color
            tvActiveOfficers.BackColor = ColorDialog.Color
            UserSettings.Available_Officers_Background_Color = ColorDialog.Color
        End If
    End Sub

    'Active Tab Color Changing
    Private Sub btnActiveTabBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnActiveTabBack.Click
        ' Tab background for the active board. The pending and historical tab pairs below repeat
        ' this pattern with their own labels and settings.
        If ColorDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            lblActiveTabBack.BackColor = ColorDialog.Color
            lblActiveTab.BackColor = ColorDialog.Color
            UserSettings.Active_Security_Background_Color = ColorDialog.Color
        End If
    End Sub

    Private Sub btnActiveTabFore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnActiveTabFore.Click
        If ColorDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            lblActiveTabFore.BackColor = ColorDialog.Color
            lblActiveTab.ForeColor = ColorDialog.Color
            UserSettings.Active_Security_Font_Color = ColorDialog.Color
        End If
    End Sub

    'Pending Tab Color Changing
    Private Sub btnPendingTabBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPendingTabBack.Click
        ' Same pattern as the active tab handlers, applied to the pending tab's swatch, preview
        ' and setting.
        If ColorDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            lblPendingTabBack.BackColor = ColorDialog.Color
            lblPendingTab.BackColor = ColorDialog.Color
            UserSettings.Pending_Security_Background_Color = ColorDialog.Color
        End If
    End Sub

    Private Sub btnPendingTabFore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPendingTabFore.Click
        If ColorDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            lblPendingTabFore.BackColor = ColorDialog.Color
            lblPendingTab.ForeColor = ColorDialog.Color
            UserSettings.Pending_Security_Font_Color = ColorDialog.Color
        End If
    End Sub

    'Historical Tab Color Changing
    Private Sub btnHistoricalTabBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHistoricalTabBack.Click
        ' Historical tab background. Only lblHistoricalTab previews it on this form.
        If ColorDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            lblHistoricalTabBack.BackColor = ColorDialog.Color
            lblHistoricalTab.BackColor = ColorDialog.Color
            UserSettings.Historical_Security_Background_Color = ColorDialog.Color
        End If
    End Sub

    Private Sub btnHistoricalTabFore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHistoricalTabFore.Click
        If ColorDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            lblHistoricalTabFore.BackColor = ColorDialog.Color
            lblHistoricalTab.ForeColor = ColorDialog.Color
            UserSettings.Historical_Security_Font_Color = ColorDialog.Color
        End If
    End Sub

    'Call Color Changing
    Private Sub btnCallFore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCallFore.Click
        ' Call and notes are separate pairs even though Load groups them. Each handler only
        ' touches its own area's labels and setting.
        If ColorDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            lblCallFore.BackColor = ColorDialog.Color
            lblCall.ForeColor = ColorDialog.Color
            UserSettings.Call_Font_Color = ColorDialog.Color
        End If
    End Sub

    Private Sub btnCallBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCallBack.Click
        If ColorDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            lblCallBack.BackColor = ColorDialog.Color
            lblCall.BackColor = ColorDialog.Color
            UserSettings.Call_Background_Color = ColorDialog.Color
        End If
    End Sub

    'Call Control Color Changing
    Private Sub btnCallControlFore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCallControlFore.Click
        ' Call control colors are independent of the call colors above. Each has its own swatches,
        ' preview label and settings.
        If ColorDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            lblCallControlFore.BackColor = ColorDialog.Color
            lblCallControl.ForeColor = ColorDialog.Color
            UserSettings.Call_Control_Font_Color = ColorDialog.Color
        End If
    End Sub

    Private Sub btnCallControlBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCallControlBack.Click
        If ColorDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            lblCallControlBack.BackColor = ColorDialog.Color
            lblCallControl.BackColor = ColorDialog.Color
            UserSettings.Call_Control_Background_Color = ColorDialog.Color
        End If
    End Sub
    'Clock Color Changing
    Private Sub btnClockFore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClockFore.Click
        ' The clock settings are named Fore and Back rather than Font and Background, but the
        ' handler follows the same pattern.
        If ColorDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            lblClockFore.BackColor = ColorDialog.Color
            lblClock.ForeColor = ColorDialog.Color
            UserSettings.Clock_Fore_Color = ColorDialog.Color
        End If
    End Sub

    Private Sub btnClockBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClockBack.Click
        If ColorDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            lblClockBack.BackColor = ColorDialog.Color
            lblClock.BackColor = ColorDialog.Color
            UserSettings.Clock_Back_Color = ColorDialog.Color
        End If
    End Sub
    'Toolbar Color Changing
    Private Sub btnToolbarFore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToolbarFore.Click
        ' Toolbar font color. Its background partner is btnToolbarBack_Click just below.
        If ColorDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            lblToolbarFore.BackColor = ColorDialog.Color
            lblToolbar.ForeColor = ColorDialog.Color
            UserSettings.Toolbar_Font_Color = ColorDialog.Color
        End If
    End Sub

    Private Sub btnToolbarBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToolbarBack.Click
        If ColorDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            lblToolbarBack.BackColor = ColorDialog.Color
            lblToolbar.BackColor = ColorDialog.Color
            UserSettings.Toolbar_Background_Color = ColorDialog.Color
        End If
    End Sub

    'Active Security Color Changing
    Private Sub btnActiveListFore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnActiveListFore.Click
        ' List rows for the active board, as distinct from its tab colors set by
        ' btnActiveTabFore_Click and btnActiveTabBack_Click.
        If ColorDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            lblActiveListFore.BackColor = ColorDialog.Color
            lblActiveList.ForeColor = ColorDialog.Color
            UserSettings.Active_Security_List_Font_Color = ColorDialog.Color
        End If
    End Sub

    Private Sub btnActiveListBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnActiveListBack.Click
        If ColorDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            lblActiveListBack.BackColor = ColorDialog.Color
            lblActiveList.BackColor = ColorDialog.Color
            UserSettings.Active_Security_List_Background_Color = ColorDialog.Color
        End If
    End Sub
    'Pending Security Color Changing
    Private Sub btnPendingListFore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPendingListFore.Click
        ' Pending list rows. The alternating pending rows have their own handlers further down.
        If ColorDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            lblPendingListFore.BackColor = ColorDialog.Color
            lblPendingList.ForeColor = ColorDialog.Color
            UserSettings.Pending_Security_List_Font_Color = ColorDialog.Color
        End If
    End Sub

    Private Sub btnPendingListBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPendingListBack.Click
        If ColorDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            lblPendingListBack.BackColor = ColorDialog.Color
            lblPendingList.BackColor = ColorDialog.Color
            UserSettings.Pending_Security_List_Background_Color = ColorDialog.Color
        End If
    End Sub

    'Historical Security Color Changing
    Private Sub btnHistoricalListFore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHistoricalListFore.Click
        ' Historical list rows, kept separate from the historical tab colors above.
        If ColorDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            lblHistoricalListFore.BackColor = ColorDialog.Color
            lblHistoricalList.ForeColor = ColorDialog.Color
            UserSettings.Historical_Security_List_Font_Color = ColorDialog.Color
        End If
    End Sub

    Private Sub btnHistoricalListBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHistoricalListBack.Click
        If ColorDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            lblHistoricalListBack.BackColor = ColorDialog.Color
            lblHistoricalList.BackColor = ColorDialog.Color
            UserSettings.Historical_Security_List_Background_Color = ColorDialog.Color
        End If
    End Sub

    'Notes Security Color Changing
    Private Sub btnNotesFore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNotesFore.Click
        ' Notes colors are independent of Font_Size_Notes, which only cbFontSize sets.
        If ColorDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            lblNotesFore.BackColor = ColorDialog.Color
            lblNotes.ForeColor = ColorDialog.Color
            UserSettings.Notes_Font_Color = ColorDialog.Color
        End If
    End Sub

    Private Sub btnNotesBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNotesBack.Click
        If ColorDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            lblNotesBack.BackColor = ColorDialog.Color
            lblNotes.BackColor = ColorDialog.Color
            UserSettings.Notes_Background_Color = ColorDialog.Color
        End If
    End Sub

    'Active Security Alternating Color Changing
    Private Sub btnAActiveListFore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAActiveListFore.Click
        ' Alternating-row colors go to the A-prefixed swatches and preview. The plain list
        ' handlers above cover the other rows.
        If ColorDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            lblAActiveListFore.BackColor = ColorDialog.Color
            lblAActiveList.ForeColor = ColorDialog.Color
            UserSettings.Active_Security_Alternating_List_Font_Color = ColorDialog.Color
        End If
    End Sub

    Private Sub btnAActiveListBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAActiveListBack.Click
        If ColorDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            lblAActiveListBack.BackColor = ColorDialog.Color
            lblAActiveList.BackColor = ColorDialog.Color
            UserSettings.Active_Security_Alternating_List_Background_Color = ColorDialog.Color
        End If
    End Sub
    'Pending Security Alternating  Color Changing
    Private Sub btnAPendingListFore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAPendingListFore.Click
        ' Same alternating-row pattern for the pending list.
        If ColorDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            lblAPendingListFore.BackColor = ColorDialog.Color
            lblAPendingList.ForeColor = ColorDialog.Color
            UserSettings.Pending_Security_Alternating_List_Font_Color = ColorDialog.Color
        End If
    End Sub

    Private Sub btnAPendingListBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAPendingListBack.Click
        If ColorDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            lblAPendingListBack.BackColor = ColorDialog.Color
            lblAPendingList.BackColor = ColorDialog.Color
            UserSettings.Pending_Security_Alternating_List_Background_Color = ColorDialog.Color
        End If
    End Sub

    'Historical Security Alternating Color Changing
    Private Sub btnAHistoricalListFore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAHistoricalListFore.Click
        ' Same alternating-row pattern for the historical list. Together with the handler below,
        ' this completes the set matching every color loaded in frmUserSettings_Load.
        If ColorDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            lblAHistoricalListFore.BackColor = ColorDialog.Color
            lblAHistoricalList.ForeColor = ColorDialog.Color
            UserSettings.Historical_Security_Alternating_List_Font_Color = ColorDialog.Color
        End If
    End Sub

    Private Sub btnAHistoricalListBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAHistoricalListBack.Click
        If ColorDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            lblAHistoricalListBack.BackColor = ColorDialog.Color
            lblAHistoricalList.BackColor = ColorDialog.Color
            UserSettings.Historical_Security_Alternating_List_Background_Color = ColorDialog.Color
        End If
    End Sub
#End Region

#Region " Buttons"

    ''' <summary>
    ''' On a form shown with ShowDialog, setting DialogResult hides it and returns the value to the
    ''' caller. Colors, font size and spell-check flags are already stored by then. A browsed
    ''' dictionary path is not stored by OK, only by Save.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Cancel likewise only sets the result. Values already written by the color, font size and
        ' checkbox handlers stay in UserSettings.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub btnOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpen.Click
        ' Save is enabled before the dialog opens, so it stays enabled even if the file dialog is
        ' cancelled.
        btnSave.Enabled = True
        ' DefaultExt appends .dic when the user types a name without an extension. The filter
        ' lists only *.dic files, and browsing starts at the C: drive root.
        OpenFile.DefaultExt = "dic"
        OpenFile.Filter = "Text files (*.dic)|*.dic"
        OpenFile.InitialDirectory = "c:\"
        If OpenFile.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' FileName holds the full path of the chosen file. On Cancel the box keeps its
            ' previous text.
            tbLocation.Text = OpenFile.FileName.ToString
        End If
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        ' These four flags were already stored by their CheckedChanged handlers, so this repeats
        ' the same values. The dictionary pair below is stored only here.
        UserSettings.SpellingAutoCheck = cbAutoCheck.Checked
        UserSettings.SpellingIgnoreCap = cbIgnoreCap.Checked
        UserSettings.SpellingIgnoreURL = cbIgnoreURL.Checked
        UserSettings.SpellingDigits = cbDigits.Checked

        ' The path is taken from tbLocation as shown. With the custom dictionary off, the stored
        ' path is cleared, so the path box loads empty next time.
        If cbDictionary.Checked Then
            UserSettings.SpellingUseCustom = True
            UserSettings.SpellingDictionary = tbLocation.Text
        Else
            UserSettings.SpellingUseCustom = False
            UserSettings.SpellingDictionary = ""
        End If
        ' Disabling Save marks the options as stored until the next focused change or browse.
        btnSave.Enabled = False
    End Sub

#End Region

#Region " Checkboxes"
    ''' <summary>
    ''' The Focused test separates user changes from the assignments in frmUserSettings_Load, so
    ''' only a change made while the box has focus, as after a click, enables Save. The flag itself
    ''' is stored either way, so it takes effect even if Save is never pressed.
    ''' </summary>
    Private Sub cbAutoCheck_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbAutoCheck.CheckedChanged
        If cbAutoCheck.Focused Then
            btnSave.Enabled = True
        End If
        If cbAutoCheck.Checked Then
            UserSettings.SpellingAutoCheck = True
        Else
            UserSettings.SpellingAutoCheck = False
        End If

    End Sub

    ''' <summary>
    ''' Same pattern as cbAutoCheck_CheckedChanged. The setting follows the box at once, and only a
    ''' focused change enables Save.
    ''' </summary>
    Private Sub cbIgnoreCap_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbIgnoreCap.CheckedChanged
        If cbIgnoreCap.Focused Then
            btnSave.Enabled = True
        End If

        If cbIgnoreCap.Checked Then
            UserSettings.SpellingIgnoreCap = True
        Else
            UserSettings.SpellingIgnoreCap = False
        End If

    End Sub

    ''' <summary>
    ''' Same pattern again. SpellingIgnoreURL is rewritten with the same value when Save is pressed.
    ''' </summary>
    Private Sub cbIgnoreURL_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbIgnoreURL.CheckedChanged
        If cbIgnoreURL.Focused Then
            btnSave.Enabled = True
        End If

        If cbIgnoreURL.Checked Then
            UserSettings.SpellingIgnoreURL = True
        Else
            UserSettings.SpellingIgnoreURL = False
        End If
    End Sub

    ''' <summary>
    ''' Same pattern for the digits option, with the same Focused test guarding Save.
    ''' </summary>
    Private Sub cbDigits_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbDigits.CheckedChanged
        If cbDigits.Focused Then
            btnSave.Enabled = True
        End If

        If cbDigits.Checked Then
            UserSettings.SpellingDigits = True
        Else
            UserSettings.SpellingDigits = False
        End If
    End Sub

    ''' <summary>
    ''' Unlike the other boxes, this handler writes nothing to UserSettings; SpellingUseCustom and
    ''' SpellingDictionary change only in btnSave_Click. Everything sits inside the Focused test, so
    ''' the assignment in Load leaves the enabled states that Load chose.
    ''' </summary>
    Private Sub cbDictionary_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbDictionary.CheckedChanged
        If cbDictionary.Focused Then
            btnSave.Enabled = True
            ' Unchecking disables the browse button and path box but keeps the path text.
            ' btnSave_Click still stores an empty path, because it reads the box's checked state.
            If cbDictionary.CheckState = CheckState.Checked Then
                btnOpen.Enabled = True
                tbLocation.Enabled = True
            Else
                btnOpen.Enabled = False
                tbLocation.Enabled = False
            End If
        End If
    End Sub
#End Region

End Class
