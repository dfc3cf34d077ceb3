''' <summary>
''' The timestamped notes of the active call, one ctlNote each, newest first.
''' </summary>
Public Class ctlAdvancedNotes
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents pnlNotes As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents tbNote As System.Windows.Forms.TextBox
    Private _Editing As ctlNote

    Public Sub New()
        tbNote = New System.Windows.Forms.TextBox
        tbNote.Multiline = True
        tbNote.Dock = DockStyle.Bottom
        tbNote.Height = 60
        pnlNotes = New System.Windows.Forms.FlowLayoutPanel
        pnlNotes.Dock = DockStyle.Fill
        pnlNotes.FlowDirection = FlowDirection.TopDown
        pnlNotes.AutoScroll = True
        pnlNotes.WrapContents = False
        Me.Controls.Add(pnlNotes)
        Me.Controls.Add(tbNote)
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
        tbNote.Text = note.Text
        tbNote.Focus()
    End Sub

End Class
