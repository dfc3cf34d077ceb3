''' <summary>
''' The dispatcher's logon: the user name and password of the web site's users, then the groups to
''' dispatch for. On OK the logon is in GlobalSettings (UserName, Password, Session_Id,
''' SelectedGroupList) and the first chosen group is the current group.
''' </summary>
Public Class frmLogon
    Inherits System.Windows.Forms.Form

    Friend WithEvents tbUserName As System.Windows.Forms.TextBox
    Friend WithEvents tbPassword As System.Windows.Forms.TextBox
    Friend WithEvents clbGroups As System.Windows.Forms.CheckedListBox
    Friend WithEvents lblMessage As System.Windows.Forms.Label
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button

    ''' <summary>
    ''' The current user's groups, as Dispatch_V2_UserGroupList returns them. Logon sets this table,
    ''' and Select_Groups reads it, so Logon must have succeeded first. Its rows are in the same
    ''' order as clbGroups' items, which lets the checked positions serve as row indexes.
    ''' </summary>
    Private _Group_Table As DataTable

    Public Sub New()
        tbUserName = New TextBox With {.Location = New Point(100, 12), .Size = New Size(180, 21), .Name = "tbUserName"}
        tbPassword = New TextBox With {.Location = New Point(100, 40), .Size = New Size(180, 21), .UseSystemPasswordChar = True, .Name = "tbPassword"}
        ' The list stays disabled until Logon succeeds, and btnOK_Click uses its Enabled state to
        ' tell the two steps apart.
        clbGroups = New CheckedListBox With {.Location = New Point(100, 70), .Size = New Size(180, 80), .Enabled = False, .CheckOnClick = True, .Name = "clbGroups"}
        lblMessage = New Label With {.Location = New Point(12, 156), .Size = New Size(270, 18), .ForeColor = Color.DarkRed, .Name = "lblMessage"}
        btnOK = New Button With {.Location = New Point(124, 180), .Text = "Log On", .Name = "btnOK"}
        ' Its DialogResult closes the dialog with Cancel without a click handler; CancelButton
        ' below also maps Escape to it.
        btnCancel = New Button With {.Location = New Point(205, 180), .Text = "Cancel", .DialogResult = DialogResult.Cancel, .Name = "btnCancel"}
        Me.Controls.Add(New Label With {.Location = New Point(12, 15), .Text = "User Name:", .AutoSize = True})
        Me.Controls.Add(New Label With {.Location = New Point(12, 43), .Text = "Password:", .AutoSize = True})
        Me.Controls.Add(New Label With {.Location = New Point(12, 72), .Text = "Groups:", .AutoSize = True})
        Me.Controls.AddRange(New Control() {tbUserName, tbPassword, clbGroups, lblMessage, btnOK, btnCancel})
        Me.AcceptButton = btnOK
        Me.CancelButton = btnCancel
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.ClientSize = New Size(295, 215)
        Me.Text = "Dispatch Logon"
    End Sub

    ''' <summary>
    ''' Checks the user name and password; on success fills the user's groups. False when refused.
    ''' </summary>
    Public Function Logon(ByVal userName As String, ByVal password As String) As Boolean
        ' Each attempt gets a new session id, which is passed to the authentication. On refusal it
        ' is cleared, so a failed attempt leaves no session id behind.
        GlobalSettings.Session_Id = Guid.NewGuid.ToString
        If Not GlobalSettings.Authentication.Logon(userName, password, GlobalSettings.Session_Id) Then
            GlobalSettings.Session_Id = Nothing
            lblMessage.Text = "The user name or password is not valid."
            Return False
        End If
        ' The credentials are kept only after the authentication accepts them.
        GlobalSettings.UserName = userName
        GlobalSettings.Password = password

        Dim qr As New ArrayList
        qr.Add(New Object() {"@fk_User", SqlDbType.Int, 4, GlobalSettings.Authentication.ActiveUser.Id})
        _Group_Table = Data_Fetcher.Get_Data("Dispatch_V2_UserGroupList", qr)
        clbGroups.Items.Clear()
        For Each row As DataRow In _Group_Table.Rows
            ' The second argument checks the item only when the user has exactly one group. With
            ' one row that group is already checked; with two rows both start unchecked.
            clbGroups.Items.Add(row("Group").ToString, _Group_Table.Rows.Count = 1)
        Next
        ' A user with no groups is logged out again. The credential boxes stay enabled, so another
        ' user can try.
        If _Group_Table.Rows.Count = 0 Then
            lblMessage.Text = "This user dispatches for no group."
            GlobalSettings.Authentication.Logout()
            Return False
        End If
        ' The credentials are locked, and OK becomes the second step, which chooses the groups.
        tbUserName.Enabled = False
        tbPassword.Enabled = False
        clbGroups.Enabled = True
        btnOK.Text = "Dispatch"
        lblMessage.Text = "Choose the groups to dispatch for."
        Return True
    End Function

    ''' <summary>
    ''' Keeps the checked groups (by position in the list) as SelectedGroupList and makes the first
    ''' the current group. False when none is checked.
    ''' </summary>
    Public Function Select_Groups(ByVal indexes As IEnumerable(Of Integer)) As Boolean
        ' Clone copies only the columns; ImportRow then copies each chosen row.
        Dim selected As DataTable = _Group_Table.Clone
        For Each i As Integer In indexes
            selected.ImportRow(_Group_Table.Rows(i))
        Next
        If selected.Rows.Count = 0 Then
            lblMessage.Text = "Choose at least one group."
            Return False
        End If
        GlobalSettings.SelectedGroupList = selected
        ' For example, checked positions 0 and 2 give two rows, so DispatchingToMultipleGroups is
        ' True and the current group is the pk_Group of the row at position 0.
        GlobalSettings.DispatchingToMultipleGroups = selected.Rows.Count > 1
        GlobalSettings.SetCurrentGroup(CInt(selected.Rows(0)("pk_Group")))
        Return True
    End Function

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        If Not clbGroups.Enabled Then
            If Not Logon(tbUserName.Text, tbPassword.Text) Then
                ' After a refusal only the password is cleared, and focus returns to it; the user
                ' name stays.
                tbPassword.Clear()
                tbPassword.Focus()
            End If
        Else
            ' The dialog closes with OK only when at least one group was checked; otherwise it
            ' stays open with the message.
            If Select_Groups(clbGroups.CheckedIndices.Cast(Of Integer)()) Then Me.DialogResult = DialogResult.OK
        End If
    End Sub

End Class
