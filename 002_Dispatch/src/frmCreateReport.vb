' Collects the officer, report type and call type for a new report and builds its reference
' number. On load it fills the call-type picker, offers only report types that have a group report
' in the active group, lists the dispatched officers with the primary one preselected, and may
' lock the report choice to a type the call type requires. The caller must set Officer_List and
' Report_CallType before the form loads, because Load reads them. On OK it validates the three
' choices, looks up the numbering settings, and sets DialogResult to OK so the caller can read
' Report_Officer, Report_Type, Report_CallType and Reference_Number.
Imports System.Data.SqlClient

Public Class frmCreateReport

#Region "Class Vars"

    Private _Officer_List As New clsDispatchedOfficerCollection
    Private _Reference_Number As String
    Private _Report_Officer As Integer
    Private _Report_Type As Integer
    Private _Report_CallType As Integer
    ''' <summary>
    ''' True when the numbering settings say the number is not automatic. It is only assigned when
    ''' IsAutomaticNumbering is not null, so a value from an earlier OK click can carry over.
    ''' </summary>
    Private Requires_Input As Boolean

#End Region


#Region "Props"

    Public Property Officer_List() As clsDispatchedOfficerCollection
        Get
            Return _Officer_List
        End Get
        Set(ByVal value As clsDispatchedOfficerCollection)
            _Officer_List = value
        End Set
    End Property

    Public Property Reference_Number() As String
        Get
            Return _Reference_Number
        End Get
        Set(ByVal value As String)
            _Reference_Number = value
        End Set
    End Property

    Public Property Report_Officer() As Integer
        Get
            Return _Report_Officer
        End Get
        Set(ByVal value As Integer)
            _Report_Officer = value
        End Set
    End Property

    Public Property Report_Type() As Integer
        Get
            Return _Report_Type
        End Get
        Set(ByVal value As Integer)
            _Report_Type = value
        End Set
    End Property

    Public Property Report_CallType() As Integer
        Get
            Return _Report_CallType
        End Get
        Set(ByVal value As Integer)
            _Report_CallType = value
        End Set
    End Property

#End Region

    Private Sub frmCreateReport_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Refresh_Theme()

        Me.ctlCallTypes.Title = "Current Call Type"
        ' The shared dataset keys each group's call-type table as the group ID followed by
        ' ":CallType".
        Me.ctlCallTypes.DataTable = Group_Generic_Call_DataSet.Tables(GlobalSettings.ActiveGroup.ID & ":CallType")
        Me.ctlCallTypes.Value_Member = "pk_SecurityCallType"
        Me.ctlCallTypes.Display_Member = "SecurityCallType"
        Me.ctlCallTypes.Load_Data()

        ' This must come after Load_Data so that the combo already holds the rows it selects from.
        Me.ctlCallTypes.cbData.SelectedValue = _Report_CallType

        Dim Parameters As New ArrayList
        ' Each stored-procedure parameter is a four-element array holding the name, the SqlDbType,
        ' the size (4 bytes for Int) and the value.
        Dim Params(3) As Object
        Dim dt As New DataTable
        'Retrieving list of Reports which already have a Report Type
        Params(0) = "@fk_Group"
        Params(1) = SqlDbType.Int
        Params(2) = 4
        Params(3) = ActiveGroup.ID
        Parameters.Add(Params)
        dt = Get_Data("Dispatch_V2_GroupReportsGet", Parameters)
        ' The list is cleared so that the report-type query below runs with no parameters.
        Parameters.Clear()

        'Retrieving list of Report Types
        Dim dt2 As New DataTable
        dt2 = Get_Data("Dispatch_V2_ReportTypeList", Parameters)

        'Removing any report types which have no matching group report
        Dim i, j As Integer
        i = 0
        j = 0
        ' Rows are removed while looping, so j counts removals and i - j always points at the next
        ' unchecked row. With rows A, B and C where only B has no match: i=0 checks A; i=1 checks
        ' B, removes it and sets j=1; i=2 checks index 1, which is now C.
        For i = 0 To dt2.Rows.Count - 1
            Dim drs() As DataRow
            ' The report type's first column is matched against the fk_Report values of the group
            ' reports.
            drs = dt.Select("fk_Report = " & dt2.Rows(i - j)(0).ToString)
            If drs.Length < 1 Then
                dt2.Rows.RemoveAt(i - j)
                j += 1
            End If
        Next

        cbReport.DataSource = dt2
        cbReport.ValueMember = "pk_ReportType"
        cbReport.DisplayMember = "ReportName"

        Dim dt_Officers As New DataTable
        ' These columns are untyped, so IDs are stored as strings. The fk_user column is never
        ' filled, and Badge holds the badge followed by the last name.
        dt_Officers.Columns.Add("ID")
        dt_Officers.Columns.Add("Badge")
        dt_Officers.Columns.Add("fk_user")
        Dim Primary_Officer As Integer = 0
        Dim Officer_Selected As Integer = 0
        For Each Dispatched_Officer As clsDispatchedOfficer In _Officer_List.Dispatched_Officers
            dt_Officers.Rows.Add(Dispatched_Officer.Dispatched_Officer_Master_ID, Dispatched_Officer.Dispatched_Officer_Badge & " - " & Dispatched_Officer.Dispatched_Officer_Last_Name)
            If Dispatched_Officer.Dispatched_Officer_Is_Primary Then
                ' If several officers are flagged primary, the last one wins; if none is, the
                ' value stays 0 and nothing matches.
                Primary_Officer = Dispatched_Officer.Dispatched_Officer_Master_ID
            End If
        Next
        cbOfficers.DataSource = dt_Officers
        cbOfficers.ValueMember = "ID"
        cbOfficers.DisplayMember = "Badge"
        cbOfficers.SelectedValue = Primary_Officer

        ' When the group assigns reports to the primary officer, the preselected officer cannot be
        ' changed.
        If GroupSettings.Assign_Report_Primary Then
            cbOfficers.Enabled = False
        Else
            cbOfficers.Enabled = True
        End If

        ' The report selection is cleared so the user must choose one, unless the call-type check
        ' below fills it.
        cbReport.SelectedIndex = -1

        ' The values are compared as strings because the ID column holds text while
        ' Primary_Officer is an Integer. A match selects that row by its index.
        For Each dr As DataRowView In cbOfficers.Items
            If (dr(cbOfficers.ValueMember).ToString = Primary_Officer.ToString) Then
                cbOfficers.SelectedIndex = Officer_Selected
            End If
            Officer_Selected += 1
        Next

        ' This runs last so that a required report type overrides the cleared selection above.
        Report_Check_For_CallType(_Report_CallType)
        
    End Sub

    Private Sub Refresh_Theme()

        Me.BackColor = UserSettings.Call_Background_Color
        Label1.BackColor = UserSettings.Call_Background_Color
        Label1.ForeColor = UserSettings.Call_Font_Color
        Label2.BackColor = UserSettings.Call_Background_Color
        Label2.ForeColor = UserSettings.Call_Font_Color
        cbOfficers.BackColor = UserSettings.Call_Control_Background_Color
        cbOfficers.ForeColor = UserSettings.Call_Control_Font_Color
        cbReport.BackColor = UserSettings.Call_Control_Background_Color
        cbReport.ForeColor = UserSettings.Call_Control_Font_Color


    End Sub

    ''' <summary>
    ''' Looks up the call type. If it names a required report type, that type is selected and the
    ''' report combo is locked; otherwise the combo is unlocked. If no row comes back, the combo is
    ''' left as it was.
    ''' </summary>
    Private Sub Report_Check_For_CallType(ByVal CallType As Integer)

        Dim Parameters As New ArrayList
        Dim Params(3) As Object
        Dim dt As New DataTable

        'Get the call type
        Params(0) = "@pk_SecurityCallType"
        Params(1) = SqlDbType.Int
        Params(2) = 4
        Params(3) = CallType
        Parameters.Add(Params)
        dt = Get_Data("Dispatch_V2_SecurityCallTypeGetSimple", Parameters)

        If dt.Rows.Count > 0 Then
            If dt.Rows(0).Item("fk_RequiredReportType") IsNot System.DBNull.Value Then
                cbReport.SelectedValue = dt.Rows(0).Item("fk_RequiredReportType")
                cbReport.Enabled = False
            Else
                cbReport.Enabled = True
            End If
        End If

    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        ' Each check that fails shows a message, focuses the control and exits without setting
        ' DialogResult, so the dialog stays open for a correction.
        If cbOfficers.SelectedValue > 0 Then
            _Report_Officer = cbOfficers.SelectedValue
        Else
            MessageBox.Show("Please Select an Officer!")
            cbOfficers.Focus()
            Exit Sub
        End If

        If cbReport.SelectedValue > 0 Then
            _Report_Type = cbReport.SelectedValue
        Else
            MessageBox.Show("Please Select a Report!")
            cbReport.Focus()
            Exit Sub
        End If

        If Me.ctlCallTypes.Selected_Value > 0 Then
            _Report_CallType = Me.ctlCallTypes.Selected_Value
        Else
            MessageBox.Show("Please Select a Call Type!")
            Me.ctlCallTypes.Focus()
            Exit Sub
        End If

        'Retrieving Reference Number Values
        Dim Parameters As New ArrayList
        Dim Params(3) As Object
        Dim Params2(3) As Object
        Dim dt As New DataTable
        Dim dr As DataRow
        Params(0) = "@fk_group"
        Params(1) = SqlDbType.Int
        Params(2) = 4
        Params(3) = ActiveGroup.ID
        Parameters.Add(Params)
        Params2(0) = "@fk_ReportTypeID"
        Params2(1) = SqlDbType.Int
        Params2(2) = 4
        Params2(3) = _Report_Type
        Parameters.Add(Params2)
        ' Fetches the numbering settings for the active group and the chosen report type.
        dt = Get_Data("Dispatch_V2_NewReportReferenceNumberGet", Parameters)

        Dim Format As String
        Dim Next_Number As Integer
        ' Each row overwrites the reference number, so the last row decides. With no rows, the
        ' reference number keeps its previous value.
        For Each dr In dt.Rows
            Next_Number = -1
            Format = String.Empty
            If dr("NextNumberInSequence") IsNot System.DBNull.Value Then
                Next_Number = DirectCast(dr("NextNumberInSequence"), Integer)
            Else
                Next_Number = -1
            End If

            If dr("NumberFormat") IsNot System.DBNull.Value Then
                Format = DirectCast(dr("NumberFormat"), String)
            Else
                Format = String.Empty
            End If

            If dr("IsAutomaticNumbering") IsNot System.DBNull.Value Then
                Requires_Input = Not DirectCast(dr("IsAutomaticNumbering"), Boolean)
            End If

            If Next_Number >= 0 AndAlso Format.Length > 0 Then
                ' The format receives the current time as {0} and the sequence number as {1}. For
                ' example, prefix "R" with format "{1:D5}" and number 42 gives "R00042".
                _Reference_Number = dr("PrefixText") & String.Format(Format, Date.Now, Next_Number)
            Else
                _Reference_Number = String.Empty
            End If
        Next

        If Requires_Input Then
            ' The user's text is appended to the generated part; an empty reply or a cancel adds
            ' nothing.
            _Reference_Number &= InputBox("Please enter the sequence number for this report, or enter to leave blank:" & Environment.NewLine & Environment.NewLine & Reference_Number, "Reference Number")
        End If

        ' Setting DialogResult closes the modal dialog and reports success to the caller.
        Me.DialogResult = Windows.Forms.DialogResult.OK

    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Closing without setting a result makes a modal dialog return Cancel.
        Me.Close()
    End Sub

End Class
