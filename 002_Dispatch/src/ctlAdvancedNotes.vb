''' <summary>
''' The timestamped notes of the active call, one ctlNote each, newest first.
''' </summary>
Public Class ctlAdvancedNotes
    Inherits System.Windows.Forms.UserControl

    ' A note reaches this control four parents up (ctlNote's Edit and Delete): note, pnlNotes,
    ' the split's upper panel, the split.
    Friend WithEvents scNotes As System.Windows.Forms.SplitContainer
    Friend WithEvents pnlNotes As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents tbNote As System.Windows.Forms.TextBox
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Private _Editing As ctlNote
    Private _Call_Id As Integer

    Public Sub New()
        scNotes = New System.Windows.Forms.SplitContainer With {.Dock = DockStyle.Fill, .Orientation = Orientation.Horizontal}
        tbNote = New System.Windows.Forms.TextBox
        tbNote.Multiline = True
        tbNote.Dock = DockStyle.Fill
        btnAdd = New System.Windows.Forms.Button With {.Text = "Add Note", .Dock = DockStyle.Right}
        pnlNotes = New System.Windows.Forms.FlowLayoutPanel
        pnlNotes.Dock = DockStyle.Fill
        pnlNotes.FlowDirection = FlowDirection.TopDown
        pnlNotes.AutoScroll = True
        pnlNotes.WrapContents = False
        scNotes.Panel1.Controls.Add(pnlNotes)
        scNotes.Panel2.Controls.Add(tbNote)
        scNotes.Panel2.Controls.Add(btnAdd)
        Me.Controls.Add(scNotes)
    End Sub

    ''' <summary>
    ''' Shows the call's notes (a call not saved yet has none and takes none).
    ''' </summary>
    Public Sub Load_Data(ByVal callId As Integer)
        _Call_Id = callId
        _Editing = Nothing
        pnlNotes.Controls.Clear()
        For Each note As ctlNote In New ctlNote().Get_Notes_All(callId)
            note.Width = Math.Max(200, pnlNotes.ClientSize.Width - 25)
            pnlNotes.Controls.Add(note)
        Next
        btnAdd.Enabled = callId <> 0 AndAlso Not GlobalSettings.Read_Only
    End Sub

    ''' <summary>
    ''' Adds the text as a new note of the user, or saves it into the note being edited.
    ''' </summary>
    Private Sub btnAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAdd.Click
        If tbNote.Text.Trim = "" Then Exit Sub
        If _Editing IsNot Nothing Then
            _Editing.Note = tbNote.Text
            _Editing.Update_Note()
        Else
            Dim note As New ctlNote With {.Call_Id = _Call_Id, .Note = tbNote.Text, .Time_Stamp = Now,
                .Owner_Id = GlobalSettings.Authentication.ActiveUser.Id, .Owner = GlobalSettings.UserName}
            note.Add_Note()
        End If
        tbNote.Clear()
        Load_Data(_Call_Id)
    End Sub

    ''' <summary>
    ''' Takes the note off the list.
    ''' </summary>
    Public Sub Remove_Note(ByVal note As ctlNote)
        pnlNotes.Controls.Remove(note)
        If _Editing Is note Then _Editing = Nothing
    End Sub

    ''' <summary>
    ''' Puts the note into the edit box.
    ''' </summary>
    Public Sub Editing_Note(ByVal note As ctlNote)
        _Editing = note
        tbNote.Text = note.Note
        tbNote.Focus()
    End Sub

End Class
