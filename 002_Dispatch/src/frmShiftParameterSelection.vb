''' <summary>
''' Asks the shift report windows for the period, the officer (0 for all) and whether only
''' on-duty officers count.
''' </summary>
Public Class frmShiftParameterSelection
    Inherits System.Windows.Forms.Form

    Friend WithEvents dtpStart As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpEnd As System.Windows.Forms.DateTimePicker
    Friend WithEvents tbOfficer As System.Windows.Forms.NumericUpDown
    Friend WithEvents chkOnDutyOnly As System.Windows.Forms.CheckBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button

    Public Sub New()
        ' The default period runs from midnight yesterday (Today carries no time) to the moment
        ' the window is built. The custom format shows hours and minutes, so the time part of both
        ' bounds is visible.
        dtpStart = New DateTimePicker With {.Location = New Point(110, 12), .Format = DateTimePickerFormat.Custom, .CustomFormat = "yyyy-MM-dd HH:mm", .Value = Today.AddDays(-1)}
        dtpEnd = New DateTimePicker With {.Location = New Point(110, 40), .Format = DateTimePickerFormat.Custom, .CustomFormat = "yyyy-MM-dd HH:mm", .Value = Now}
        ' The Minimum stays at the default 0, which stands for all officers. The Maximum
        ' Integer.MaxValue keeps the value within Integer range, so the id property's CInt cannot
        ' overflow.
        tbOfficer = New NumericUpDown With {.Location = New Point(110, 68), .Maximum = Integer.MaxValue}
        chkOnDutyOnly = New CheckBox With {.Location = New Point(110, 96), .Text = "On duty only", .AutoSize = True}
        ' Both buttons close the dialog through their DialogResult alone. The caller tells OK from
        ' Cancel by the value ShowDialog returns.
        btnOK = New Button With {.Location = New Point(110, 126), .Text = "OK", .DialogResult = DialogResult.OK}
        btnCancel = New Button With {.Location = New Point(195, 126), .Text = "Cancel", .DialogResult = DialogResult.Cancel}
        Me.Controls.Add(New Label With {.Location = New Point(12, 15), .Text = "Start:", .AutoSize = True})
        Me.Controls.Add(New Label With {.Location = New Point(12, 43), .Text = "End:", .AutoSize = True})
        Me.Controls.Add(New Label With {.Location = New Point(12, 71), .Text = "Officer (0 = all):", .AutoSize = True})
        Me.Controls.AddRange(New Control() {dtpStart, dtpEnd, tbOfficer, chkOnDutyOnly, btnOK, btnCancel})
        Me.AcceptButton = btnOK
        Me.CancelButton = btnCancel
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.StartPosition = FormStartPosition.CenterParent
        Me.ClientSize = New Size(300, 165)
        Me.Text = "Shift Report"
    End Sub

    ''' <summary>
    ''' These properties read the controls live, so the caller must read them after ShowDialog
    ''' returns and before the form is disposed.
    ''' </summary>
    Public ReadOnly Property startdate As Date
        Get
            Return dtpStart.Value
        End Get
    End Property
    Public ReadOnly Property enddate As Date
        Get
            Return dtpEnd.Value
        End Get
    End Property
    ''' <summary>
    ''' The NumericUpDown's Decimal value is converted to Integer, where 0 means every officer.
    ''' </summary>
    Public ReadOnly Property id As Integer
        Get
            Return CInt(tbOfficer.Value)
        End Get
    End Property
    Public ReadOnly Property ondutyonly As Boolean
        Get
            Return chkOnDutyOnly.Checked
        End Get
    End Property

End Class
