''' <summary>
''' Modal dialog where the user picks a group and a report time range. On load it applies the user's
''' colour theme and fills the group list with an extra "ALL GROUPS" entry. It then either fixes the
''' group to the active one or lets the user choose. OK writes the chosen group ID and a report-type
''' code into the public properties and returns DialogResult.OK, so a caller should read Group_ID
''' and Report_Type only after that result. Cancel returns Cancel without reading the selections.
''' </summary>
Public Class frmReportSelect

    Public Sub New()
        InitializeComponent()
    End Sub

    Private _Group_ID As Integer
    Public Property Group_ID() As Integer
        Get
            Return _Group_ID
        End Get
        Set(ByVal value As Integer)
            _Group_ID = value
        End Set
    End Property

    Private _Report_Type As String
    Public Property Report_Type() As String
        Get
            Return _Report_Type
        End Get
        Set(ByVal value As String)
            _Report_Type = value
        End Set
    End Property

    Private _Graphs As Boolean
    Public Property Graphs() As Boolean
        Get
            Return _Graphs
        End Get
        Set(ByVal value As Boolean)
            _Graphs = value
        End Set
    End Property

    Private _Confidential As Boolean
    Public Property Confidential() As Boolean
        Get
            Return _Confidential
        End Get
        Set(ByVal value As Boolean)
            _Confidential = value
        End Set
    End Property


    Private _Loading As Boolean


    Private Sub frmReportSelect_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        _Loading = True

        Refresh_Theme()

        Load_Groups()
        ' In single-group mode the group ID is fixed here, and btnOK_Click later keeps it because
        ' the combo stays disabled.
        If GlobalSettings.DispatchingToMultipleGroups = False Then
            _Group_ID = GlobalSettings.ActiveGroup.ID
            cbGroups.Enabled = False
        Else
            cbGroups.Enabled = True
        End If

        ' Sets the default range so one report type is checked when OK is pressed.
        rb24.Checked = True

        _Loading = False


    End Sub

    Private Sub Refresh_Theme()

        ' Labels and radio buttons use the call background and font colours, while the combo uses
        ' the control colours.
        Me.BackColor = UserSettings.Call_Background_Color

        lblGroups.BackColor = UserSettings.Call_Background_Color
        lblGroups.ForeColor = UserSettings.Call_Font_Color

        cbGroups.BackColor = UserSettings.Call_Control_Background_Color
        cbGroups.ForeColor = UserSettings.Call_Control_Font_Color

        Label1.BackColor = UserSettings.Call_Background_Color
        Label1.ForeColor = UserSettings.Call_Font_Color

        Label2.BackColor = UserSettings.Call_Background_Color
        Label2.ForeColor = UserSettings.Call_Font_Color

        Label3.BackColor = UserSettings.Call_Background_Color
        Label3.ForeColor = UserSettings.Call_Font_Color

        Label4.BackColor = UserSettings.Call_Background_Color
        Label4.ForeColor = UserSettings.Call_Font_Color

        rb24.BackColor = UserSettings.Call_Background_Color
        rb24.ForeColor = UserSettings.Call_Font_Color

        rb48.BackColor = UserSettings.Call_Background_Color
        rb48.ForeColor = UserSettings.Call_Font_Color

        rbCustom.BackColor = UserSettings.Call_Background_Color
        rbCustom.ForeColor = UserSettings.Call_Font_Color

        rbSaved.BackColor = UserSettings.Call_Background_Color
        rbSaved.ForeColor = UserSettings.Call_Font_Color

    End Sub

    Private Sub Load_Groups()

        Dim TempTable As DataTable = New DataTable

        ' Adds rows to a copy, so the shared SelectedGroupList never gets the extra entry.
        TempTable = GlobalSettings.SelectedGroupList.Copy
        ' The values map by position to the table's columns, assumed here to be pk_Group then
        ' Group. The row goes last, so a group ID of 0 means all groups.
        TempTable.Rows.Add(New Object() {"0", "ALL GROUPS"})

        cbGroups.DataSource = TempTable
        cbGroups.ValueMember = "pk_Group"
        cbGroups.DisplayMember = "Group"

        ' Index 0 is the first real group, not "ALL GROUPS", which was appended at the end.
        cbGroups.SelectedIndex = 0

    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' The combo is read only when it is enabled, so the active group ID set on load is kept
        ' otherwise.
        If cbGroups.Enabled Then _Group_ID = CType(cbGroups.SelectedValue, Integer)

        If rb24.Checked Then
            ' Each range is passed to the caller as a fixed code: "24", "48", "Custom" or "Saved".
            _Report_Type = "24"
        ElseIf rb48.Checked Then
            _Report_Type = "48"
        ElseIf rbCustom.Checked Then
            _Report_Type = "Custom"
        ElseIf rbSaved.Checked Then
            _Report_Type = "Saved"
        End If

        ' Setting DialogResult on a form shown with ShowDialog closes it, so no Close call is
        ' needed here.
        Me.DialogResult = Windows.Forms.DialogResult.OK

    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub
End Class
