''' <summary>
''' The officer actions shown at the mouse (Spot) on a right click in the officers list: dispatch
''' to the open call or the duty change in Duty_Action. Action holds the choice when the dialog
''' returns OK. Below the buttons, one ctlCallMenu line per call the officer is on holds the
''' officer's times there; Area sets the officer's area (frmOfficerArea).
''' </summary>
Public Class frmContextMenu
    Inherits System.Windows.Forms.Form

    Friend WithEvents btnDispatch As System.Windows.Forms.Button
    Friend WithEvents btnDuty As System.Windows.Forms.Button
    Friend WithEvents btnArea As System.Windows.Forms.Button
    Friend WithEvents lblOfficer As System.Windows.Forms.Label

    Public Property Officer As clsOfficer
    Public Property Spot As Point
    Public Property Action As String = ""
    Public Property Duty_Action As String
        Get
            Return btnDuty.Text
        End Get
        Set(value As String)
            btnDuty.Text = value
        End Set
    End Property

    Public Sub New()
        lblOfficer = New Label With {.Dock = DockStyle.Top, .Height = 20, .TextAlign = ContentAlignment.MiddleLeft}
        btnDispatch = New Button With {.Text = "Dispatch", .Location = New Point(4, 24), .Size = New Size(132, 24)}
        btnDuty = New Button With {.Location = New Point(4, 52), .Size = New Size(132, 24)}
        btnArea = New Button With {.Text = "Area", .Location = New Point(4, 80), .Size = New Size(132, 24)}
        Me.Controls.AddRange(New Control() {btnDispatch, btnDuty, btnArea, lblOfficer})
        Me.FormBorderStyle = FormBorderStyle.FixedToolWindow
        Me.StartPosition = FormStartPosition.Manual
        Me.ShowInTaskbar = False
        Me.ClientSize = New Size(140, 110)
        Me.KeyPreview = True
    End Sub

    Private Sub frmContextMenu_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.Location = Spot
        If Officer IsNot Nothing Then
            lblOfficer.Text = Officer.Officer_First_Name & " " & Officer.Officer_Last_Name
            Load_Call_Lines()
        End If
        frmTemplateForm.Apply_Theme(Me)
        Me.btnDispatch.Enabled = GroupSettings.Master_Call_Form IsNot Nothing AndAlso Not GroupSettings.Master_Call_Form.IsDisposed
    End Sub

    Private Sub btnDispatch_Click(sender As Object, e As EventArgs) Handles btnDispatch.Click
        Action = "Dispatch"
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub btnDuty_Click(sender As Object, e As EventArgs) Handles btnDuty.Click
        Action = "Duty"
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub btnArea_Click(sender As Object, e As EventArgs) Handles btnArea.Click
        Dim area As New frmOfficerArea With {.Officer = Officer, .Start_Location = Me.Location}
        If area.ShowDialog() = DialogResult.OK Then GroupSettings.Master_Form.Force_Master_Lists_Refresh()
        Me.DialogResult = DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' One ctlCallMenu per open call of the officer (Load_Officer_Active_Calls), under the buttons.
    ''' </summary>
    Private Sub Load_Call_Lines()
        Dim top As Integer = Me.ClientSize.Height
        For Each row As DataRow In Officer.Load_Officer_Active_Calls().Rows
            Dim line As New ctlCallMenu
            line.Group_Id = CInt(row("fk_Group"))
            line.Group = row("Group").ToString
            line.Call_Number = row("DispatchNumber").ToString
            line.Call_Id = CInt(row("fk_DispatchCall"))
            line.User_Id = Officer.Officer_ID
            line.Location = New Point(0, top)
            Me.Controls.Add(line)
            top += line.Height
            Me.ClientSize = New Size(Math.Max(Me.ClientSize.Width, line.Width), top)
        Next
    End Sub

    Private Sub frmContextMenu_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then Me.DialogResult = DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Opens GlobalSettings.Active_Call_ID in the main window and closes the menu.
    ''' </summary>
    Public Sub Open_Call()
        GroupSettings.Master_Form.Open_Call(GlobalSettings.Active_Call_ID)
        Me.DialogResult = DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' A time of the officer changed in one of the menu's call lines.
    ''' </summary>
    Public Sub Officer_Time_Updated()
        GroupSettings.Master_Form.Officer_Time_Updated()
    End Sub

End Class
