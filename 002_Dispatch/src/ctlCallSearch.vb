Imports System.Data.SqlClient

Partial Public Class ctlCallSearch
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' WithEvents lets handlers attach through Handles clauses. Assigning a different control to
    ''' one of these fields moves those handlers to the new control and detaches them from the old
    ''' one.
    ''' </summary>
    Friend WithEvents ctlLocation_Tree As Dispatch.ctlTree
    Friend WithEvents btnNewSearch As System.Windows.Forms.Button
    Friend WithEvents lblGroups As System.Windows.Forms.Label
    Friend WithEvents cbGroups As System.Windows.Forms.ComboBox
    Friend WithEvents btnSaved As System.Windows.Forms.Button
    Friend WithEvents btnPrintReport As System.Windows.Forms.Button
    Friend WithEvents btnOpen As System.Windows.Forms.Button
    Friend WithEvents lblNoRecords As System.Windows.Forms.Label
    Friend WithEvents cboQuickSearch As System.Windows.Forms.ComboBox
    Friend WithEvents Group_Advanced As System.Windows.Forms.GroupBox
    Friend WithEvents lblTotal As System.Windows.Forms.Label
    ''' <summary>
    ''' Private, unlike most controls here, so code outside this class cannot reach this button.
    ''' </summary>
    Private WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents chkCompletedOnly As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents tbPriority2 As System.Windows.Forms.TextBox
    Friend WithEvents tbPriority1 As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chkPriority As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Private WithEvents btnSelectAll As System.Windows.Forms.Button
    Friend WithEvents clbCallTypes As System.Windows.Forms.CheckedListBox
    Friend WithEvents rbIncident_Specific As System.Windows.Forms.RadioButton
    Friend WithEvents rbIncident_Any As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents rbOfficer_Specific As System.Windows.Forms.RadioButton
    Friend WithEvents rbOfficer_Any As System.Windows.Forms.RadioButton
    Friend WithEvents cbOfficer_List As System.Windows.Forms.ComboBox
    Friend WithEvents gbDispatcher As System.Windows.Forms.GroupBox
    Friend WithEvents rbDispatcher_Specific As System.Windows.Forms.RadioButton
    Friend WithEvents rbDispatcher_Any As System.Windows.Forms.RadioButton
    Friend WithEvents cbDispatcher_List As System.Windows.Forms.ComboBox
    Friend WithEvents dtpEndTime As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpStartTime As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpEndDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpStartDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents chkUseEndDate As System.Windows.Forms.CheckBox
    Friend WithEvents chkUseStartDate As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents rbLocation_Specific As System.Windows.Forms.RadioButton
    Friend WithEvents rbLocation_Any As System.Windows.Forms.RadioButton
    Friend WithEvents chkQuickSearch As System.Windows.Forms.CheckBox
    Friend WithEvents dgvCallSearch As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn9 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn10 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn11 As System.Windows.Forms.DataGridViewTextBoxColumn

    ''' <summary>
    ''' Untyped ArrayList, so items are read back as Object. Both lists are created with the
    ''' control, so adding to them never meets Nothing.
    ''' </summary>
    Private _Tree_Multi_Values As New System.Collections.ArrayList()
    Private _Incident_Multi_Values As New System.Collections.ArrayList()
    ''' <summary>
    ''' One criteria object per control instance, created together with the control.
    ''' </summary>
    Private Report_Criteria As New clsReport_Search_Criteria()
    ''' <summary>
    ''' These strings start empty rather than Nothing, so member calls such as Length or Trim on
    ''' them are valid before any search assigns them.
    ''' </summary>
    Private valLocation As String = ""
    Private sPath As String = ""
    Private strGroups As String = ""
    Private strLocations As String = ""
    Private strIncidents As String = ""
    Private _Master_SQL_String As String = ""

    ''' <summary>
    ''' VB runs the field initializers above before this body, so the lists, the criteria object and
    ''' the strings already exist when InitializeComponent runs.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents tbDispatchNumber As System.Windows.Forms.TextBox
    Friend WithEvents cbDispatchNumber As System.Windows.Forms.CheckBox
    Friend WithEvents btnCallAverageReport As System.Windows.Forms.Button
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents rbCallSource_Specific As System.Windows.Forms.RadioButton
    Friend WithEvents rbCallSource_Any As System.Windows.Forms.RadioButton
    Friend WithEvents cbCallSource_List As System.Windows.Forms.ComboBox
    Friend WithEvents cbIssuesInError As System.Windows.Forms.CheckBox
    Friend WithEvents DataGridViewTextBoxColumn12 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btnExport As System.Windows.Forms.Button
    Friend WithEvents cbBothIncident As System.Windows.Forms.CheckBox
    Friend WithEvents DataGridViewTextBoxColumn13 As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents rbQuickOnly As System.Windows.Forms.RadioButton
    Friend WithEvents rbIncludeQuick As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents cbQuickCalls As System.Windows.Forms.CheckBox
    Friend WithEvents DataGridViewTextBoxColumn14 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn15 As System.Windows.Forms.DataGridViewTextBoxColumn

    ''' <summary>
    ''' The criteria last loaded from a saved search.
    ''' </summary>
    Private _Criteria As clsReport_Search_Criteria

    ''' <summary>
    ''' Fills the results grid with the calls of the selected groups that match the dates, completed
    ''' flag and dispatch number on the form.
    ''' </summary>
    Public Sub Search()
        Dim Parameters As New ArrayList
        Dim groups As String = ""
        For Each row As DataRow In GlobalSettings.SelectedGroupList.Rows
            groups &= If(groups = "", "", ",") & row("pk_Group").ToString
        Next
        Parameters.Add(New Object() {"@GroupList", SqlDbType.VarChar, 1000, groups})
        Parameters.Add(New Object() {"@StartDate", SqlDbType.DateTime, 8, If(chkUseStartDate.Checked, CObj(dtpStartDate.Value.Date), DBNull.Value)})
        Parameters.Add(New Object() {"@EndDate", SqlDbType.DateTime, 8, If(chkUseEndDate.Checked, CObj(dtpEndDate.Value.Date.AddDays(1)), DBNull.Value)})
        Parameters.Add(New Object() {"@CompletedOnly", SqlDbType.Bit, 1, chkCompletedOnly.Checked})
        Parameters.Add(New Object() {"@DispatchNumber", SqlDbType.VarChar, 50, If(cbDispatchNumber.Checked, CObj(tbDispatchNumber.Text), DBNull.Value)})
        Dim dt As DataTable = Data_Fetcher.Get_Data("Dispatch_V2_CallSearch", Parameters)
        dgvCallSearch.AutoGenerateColumns = False
        dgvCallSearch.DataSource = dt
        lblTotal.Text = dt.Rows.Count & " calls"
        lblNoRecords.Visible = (dt.Rows.Count = 0)
    End Sub

    Private Sub btnSaved_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSaved.Click
        Dim frm As New frmSavedSearches
        frm.Group_ID = GlobalSettings.ActiveGroup.ID
        frm.Caller = Me
        frm.ShowDialog()
    End Sub

End Class
