''' <summary>
''' A user control that shows one advanced note on a dispatch call and also reads and writes notes
''' through Data_Fetcher's stored procedures. Get_Notes_All builds a Collection of new ctlNote
''' controls for a call, each with its label text already set. The Load handler rebuilds that text
''' and shows Edit and Delete according to the active user's group and ownership of the note.
''' Add_Note, Update_Note and Delete_Note work from the private fields, and Add_Note stores the new
''' key that the other two need. The button handlers reach a ctlAdvancedNotes four parents up, which
''' takes the note out of its list or edits it.
''' </summary>
Public Class ctlNote

    Private _Note_Id As Integer
    Private _Note As String
    Private _Owner As String
    Private _Owner_Id As Integer
    Private _Call_Id As Integer
    Private _Time_Stamp As DateTime

    ''' <summary>
    ''' The label text is built from Note when the control loads; an unset Note shows as empty text.
    ''' </summary>
    Private Sub ctlNote_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Refresh_Theme()
        lblNote.Text = UserSettings.Format_DateTime(_Time_Stamp.ToString) & " : " & _Owner & Environment.NewLine & Environment.NewLine & _Note & Environment.NewLine & " "
        ' In read-only mode both buttons are hidden. Otherwise Delete needs a supervisor group and
        ' Edit needs the note's owner or a supervisor, and each also needs
        ' Allow_Advanced_Edit_Delete.
        If GlobalSettings.Read_Only = False Then
            If GlobalSettings.ActiveGroup.IsSupervisor = True Then
                If GroupSettings.Allow_Advanced_Edit_Delete = True Then
                    btnDelete.Enabled = True
                    btnDelete.Visible = True
                Else
                    btnDelete.Enabled = False
                    btnDelete.Visible = False
                End If
            Else
                btnDelete.Enabled = False
                btnDelete.Visible = False
            End If
            ' Owner_Id comes from the row's fk_User, so a note loaded with a null fk_User keeps 0
            ' and only a supervisor can edit it, unless the active user's Id is also 0.
            If GlobalSettings.Authentication.ActiveUser.Id = _Owner_Id Or GlobalSettings.ActiveGroup.IsSupervisor = True Then
                If GroupSettings.Allow_Advanced_Edit_Delete = True Then
                    btnEdit.Enabled = True
                    btnEdit.Visible = True
                Else
                    btnEdit.Enabled = False
                    btnEdit.Visible = False
                End If
            Else
                btnEdit.Enabled = False
                btnEdit.Visible = False
            End If
        Else
            btnDelete.Enabled = False
            btnDelete.Visible = False
            btnEdit.Enabled = False
            btnEdit.Visible = False
        End If
    End Sub

    Public Property Note_Id() As Integer
        Get
            Return _Note_Id
        End Get
        Set(ByVal value As Integer)
            _Note_Id = value
        End Set
    End Property
    Public Property Note() As String
        Get
            Return _Note
        End Get
        Set(ByVal value As String)
            _Note = value
        End Set
    End Property
    Public Property Owner() As String
        Get
            Return _Owner
        End Get
        Set(ByVal value As String)
            _Owner = value
        End Set
    End Property
    Public Property Owner_Id() As Integer
        Get
            Return _Owner_Id
        End Get
        Set(ByVal value As Integer)
            _Owner_Id = value
        End Set
    End Property
    Public Property Call_Id() As Integer
        Get
            Return _Call_Id
        End Get
        Set(ByVal value As Integer)
            _Call_Id = value
        End Set
    End Property
    Public Property Time_Stamp() As DateTime
        Get
            Return _Time_Stamp
        End Get
        Set(ByVal value As DateTime)
            _Time_Stamp = value
        End Set
    End Property

    Public Sub Update_Theme()
        Refresh_Theme()
    End Sub

    ''' <summary>
    ''' Makes a new ctlNote for each row of the call's notes, in the order the rows come back, and
    ''' puts them in a 1-based VB Collection. A null column leaves that control's default, so a null
    ''' TimeStamp leaves DateTime.MinValue.
    ''' </summary>
    Public Function Get_Notes_All(ByVal Call_Id As Integer) As Collection

        ' Init the Database Connection Variables
        Dim Parameters As New ArrayList
        Parameters.Add(New Object() {"@fk_DispatchCall", SqlDbType.Int, 4, Call_Id})
        Dim Data_Table As New Data.DataTable
        Data_Table = Data_Fetcher.Get_Data("Dispatch_V2_AdvancedNote_Get_All", Parameters)
        Dim _Collection As New Collection
        Dim Note As ctlNote

        For Each Dr As DataRow In Data_Table.Rows
            Note = New ctlNote()
            ' Values are parsed from their string form, so each column must read back as a number
            ' or date in the current culture.
            If Dr("pk_Note") IsNot DBNull.Value Then Note.Note_Id = Integer.Parse(Dr("pk_Note"))
            If Dr("Note") IsNot DBNull.Value Then Note.Note = Dr("Note").ToString
            If Dr("User") IsNot DBNull.Value Then Note.Owner = Dr("User").ToString
            If Dr("fk_User") IsNot DBNull.Value Then Note.Owner_Id = Integer.Parse(Dr("fk_User"))
            If Dr("TimeStamp") IsNot DBNull.Value Then Note.Time_Stamp = DateTime.Parse(Dr("TimeStamp"))
            If Dr("fk_DispatchCall") IsNot DBNull.Value Then Note.Call_Id = Integer.Parse(Dr("fk_DispatchCall"))
            ' The label is filled here because the new control's Load has not run yet. Load later
            ' builds the same text again from the properties.
            Note.lblNote.Text = UserSettings.Format_DateTime(Note.Time_Stamp.ToString) & " : " & Note.Owner & Environment.NewLine & Environment.NewLine & Note.Note & Environment.NewLine & " "
            _Collection.Add(Note)
        Next
        Return _Collection

    End Function

    ''' <summary>
    ''' Call_Id, Owner_Id, Owner, Time_Stamp and Note must be set first. The result row carries the
    ''' new key in an Identity column, which becomes Note_Id so Update_Note and Delete_Note can find
    ''' the row. An empty result makes Rows(0) throw.
    ''' </summary>
    Public Sub Add_Note()

        ' Init the Database Connection Variables
        Dim Parameters As New ArrayList
        Parameters.Add(New Object() {"@fk_DispatchCall", SqlDbType.Int, 4, _Call_Id})
        Parameters.Add(New Object() {"@fk_User", SqlDbType.Int, 4, _Owner_Id})
        Parameters.Add(New Object() {"@Note", SqlDbType.Text, 8000, _Note})
        Parameters.Add(New Object() {"@TimeStamp", SqlDbType.DateTime, 4, _Time_Stamp})
        Parameters.Add(New Object() {"@User", SqlDbType.NVarChar, 50, _Owner})
        Dim Data_Table As New Data.DataTable
        Data_Table = Data_Fetcher.Get_Data("Dispatch_V2_AdvancedNote_Add", Parameters)
        _Note_Id = Integer.Parse(Data_Table.Rows(0).Item("Identity"))

    End Sub

    ''' <summary>
    ''' Sends only the key and the text, then reloads the row so the label and buttons show what the
    ''' database now holds.
    ''' </summary>
    Public Sub Update_Note()

        ' Init the Database Connection Variables
        Dim Parameters As New ArrayList
        Parameters.Add(New Object() {"@pk_Note", SqlDbType.Int, 4, _Note_Id})
        Parameters.Add(New Object() {"@Note", SqlDbType.Text, 8000, _Note})
        Data_Fetcher.Execute("Dispatch_V2_AdvancedNote_Update", Parameters)
        Load_Note(_Note_Id)

    End Sub

    ''' <summary>
    ''' Removes only the database row; btnDelete_Click takes the control out of its list first.
    ''' </summary>
    Public Sub Delete_Note()

        ' Init the Database Connection Variables
        Dim Parameters As New ArrayList
        Parameters.Add(New Object() {"@pk_Note", SqlDbType.Int, 4, _Note_Id})
        Data_Fetcher.Execute("Dispatch_V2_AdvancedNote_Delete", Parameters)

    End Sub

    ''' <summary>
    ''' Works from the given call key alone and ignores this control's fields.
    ''' </summary>
    Public Sub Delete_Note_All(ByVal Call_Id As Integer)

        ' Init the Database Connection Variables
        Dim Parameters As New ArrayList
        Parameters.Add(New Object() {"@fk_DispatchCall", SqlDbType.Int, 4, Call_Id})
        Data_Fetcher.Execute("Dispatch_V2_AdvancedNote_Delete_All", Parameters)

    End Sub

    ''' <summary>
    ''' Uses only the given call key and text, none of this instance's fields.
    ''' </summary>
    Public Sub Update_Advanced_To_Standard(ByVal Call_Id As Integer, ByVal Note As String)

        ' Init the Database Connection Variables
        Dim Parameters As New ArrayList
        Parameters.Add(New Object() {"@pk_DispatchCall", SqlDbType.Int, 4, Call_Id})
        Parameters.Add(New Object() {"@Note", SqlDbType.VarChar, 8000, Note})
        Data_Fetcher.Execute("Dispatch_V2_AdvancedNote_Update_Advanced_To_Standard", Parameters)

    End Sub

    ''' <summary>
    ''' The control and both buttons take the user's call colours; Update_Theme lets a caller apply
    ''' them again.
    ''' </summary>
    Private Sub Refresh_Theme()
        Me.BackColor = UserSettings.Call_Background_Color
        Me.ForeColor = UserSettings.Call_Font_Color
        btnDelete.BackColor = UserSettings.Call_Background_Color
        btnDelete.ForeColor = UserSettings.Call_Font_Color
        btnEdit.BackColor = UserSettings.Call_Background_Color
        btnEdit.ForeColor = UserSettings.Call_Font_Color
    End Sub

    ''' <summary>
    ''' Copies the note's row over the fields. With several rows the last one wins, and with none
    ''' the fields keep their values. The button rules match the Load handler's branch for when the
    ''' program is not read-only.
    ''' </summary>
    Private Sub Load_Note(ByVal Note_Id As Integer)

        ' Init the Database Connection Variables
        Dim Parameters As New ArrayList
        Parameters.Add(New Object() {"@pk_Note", SqlDbType.Int, 4, Note_Id})
        Dim Data_Table As New Data.DataTable
        Data_Table = Data_Fetcher.Get_Data("Dispatch_V2_AdvancedNote_Get", Parameters)

        For Each Dr As DataRow In Data_Table.Rows
            If Dr("pk_Note") IsNot DBNull.Value Then _Note_Id = Integer.Parse(Dr("pk_Note"))
            If Dr("Note") IsNot DBNull.Value Then _Note = Dr("Note").ToString
            If Dr("User") IsNot DBNull.Value Then _Owner = Dr("User").ToString
            If Dr("fk_User") IsNot DBNull.Value Then _Owner_Id = Integer.Parse(Dr("fk_User"))
            If Dr("TimeStamp") IsNot DBNull.Value Then _Time_Stamp = DateTime.Parse(Dr("TimeStamp"))
            If Dr("fk_DispatchCall") IsNot DBNull.Value Then _Call_Id = Integer.Parse(Dr("fk_DispatchCall"))
        Next

        lblNote.Text = UserSettings.Format_DateTime(_Time_Stamp.ToString) & " : " & _Owner & Environment.NewLine & Environment.NewLine & _Note & Environment.NewLine & " "

        If GlobalSettings.ActiveGroup.IsSupervisor = True Then
            If GroupSettings.Allow_Advanced_Edit_Delete = True Then
                btnDelete.Enabled = True
                btnDelete.Visible = True
            Else
                btnDelete.Enabled = False
                btnDelete.Visible = False
            End If
        Else
            btnDelete.Enabled = False
            btnDelete.Visible = False
        End If

        If GlobalSettings.Authentication.ActiveUser.Id = _Owner_Id Or GlobalSettings.ActiveGroup.IsSupervisor = True Then
            If GroupSettings.Allow_Advanced_Edit_Delete = True Then
                btnEdit.Enabled = True
                btnEdit.Visible = True
            Else
                btnEdit.Enabled = False
                btnEdit.Visible = False
            End If
        Else
            btnEdit.Enabled = False
            btnEdit.Visible = False
        End If

    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        ' Remove this note from the parent list
        Dim notesParent As ctlAdvancedNotes = Me.Parent.Parent.Parent.Parent
        notesParent.Remove_Note(Me)
        Delete_Note()
    End Sub

    Private Sub btnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEdit.Click
        ' Editing goes through the same ctlAdvancedNotes ancestor as delete, and Update_Note is
        ' not called here.
        Dim notesParent As ctlAdvancedNotes = Me.Parent.Parent.Parent.Parent
        notesParent.Editing_Note(Me)
    End Sub

    Private Sub ctlNote_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Grow the component to fit the notetext regardless of how many lines the text goes.
        Dim g As Graphics = Graphics.FromHwnd(lblNote.Handle)
        ' Measures the wrapped text at the label's current width with up to 4000 pixels of height.
        ' Because this runs only on resize, new label text keeps the old height until the next
        ' resize.
        Dim S As SizeF = g.MeasureString(lblNote.Text, lblNote.Font, New SizeF(lblNote.Width, 4000))
        g.Dispose()
        lblNote.Height = S.Height
    End Sub
End Class
