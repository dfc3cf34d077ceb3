' A search panel for dispatch calls. The dispatcher filters calls by group, time range,
' dispatcher, officer, call source, priority, call type, location, dispatch number and several
' flags; the control runs the Dispatch_V2_CallSearch procedure and shows the matching calls in a
' grid. Search first calls Set_Criteria, which copies the controls into the shared Report_Criteria
' object, and then turns that object into procedure parameters. Load_Criteria does the reverse for
' a saved search and then searches again. The grid's DataTable is the state that Open_Call, the
' summary report, the call average report and the export all read, so each of them does nothing
' until a search has filled the grid.
Imports System.Data.SqlClient

Partial Public Class ctlCallSearch
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Location tree. Each of its nodes gets a clsLocationNode in its Tag (Tag_Location_Nodes,
    ''' during Load). Set_Criteria collects the checked nodes, and Load_Criteria checks nodes again
    ''' from a saved ID list.
    ''' </summary>
    Friend WithEvents ctlLocation_Tree As Dispatch.ctlTree
    Friend WithEvents btnNewSearch As System.Windows.Forms.Button
    Friend WithEvents lblGroups As System.Windows.Forms.Label
    Friend WithEvents cbGroups As System.Windows.Forms.ComboBox
    Friend WithEvents btnSaved As System.Windows.Forms.Button
    Friend WithEvents btnPrintReport As System.Windows.Forms.Button
    Friend WithEvents btnOpen As System.Windows.Forms.Button
    Friend WithEvents lblNoRecords As System.Windows.Forms.Label
    ''' <summary>
    ''' The item's position matters. Set_Criteria stores SelectedIndex as QuickDate, and
    ''' Quick_Date_Range turns that index into dates. The items added in Load must stay in the same
    ''' order as the cases of Quick_Date_Range, or saved searches will map to the wrong ranges.
    ''' </summary>
    Friend WithEvents cboQuickSearch As System.Windows.Forms.ComboBox
    Friend WithEvents Group_Advanced As System.Windows.Forms.GroupBox
    Friend WithEvents lblTotal As System.Windows.Forms.Label
    Private WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents chkCompletedOnly As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents tbPriority2 As System.Windows.Forms.TextBox
    Friend WithEvents tbPriority1 As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chkPriority As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Private WithEvents btnSelectAll As System.Windows.Forms.Button
    ''' <summary>
    ''' The items are DataRowView rows from Dispatch_V2_SecurityCallTypeList. Set_Criteria and
    ''' Load_Criteria both key a call type by the row's first column, item(0), and not by
    ''' ValueMember.
    ''' </summary>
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
    ''' <summary>
    ''' AutoGenerateColumns is set to False in Search, so only the designer columns show. The bound
    ''' DataTable can also hold columns such as CallCompletionTime and pk_DispatchCall, which
    ''' Open_Call and the average report read from the table.
    ''' </summary>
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
    ''' Set_Criteria clears this list and then fills it with the Selected_Location_ID of every
    ''' checked tree node. Its contents are joined into Location_ID.
    ''' </summary>
    Private _Tree_Multi_Values As New System.Collections.ArrayList()
    ''' <summary>
    ''' Set_Criteria clears this list and then fills it with the keys of the checked call types. Its
    ''' contents are joined into Security_Call_Types.
    ''' </summary>
    Private _Incident_Multi_Values As New System.Collections.ArrayList()
    ''' <summary>
    ''' A single criteria object that is reused by every Search and Save_Search. Set_Criteria
    ''' overwrites its filter fields each time. Name, Note and Creator keep the values of the last
    ''' save until Save_Search sets them again.
    ''' </summary>
    Private Report_Criteria As New clsReport_Search_Criteria()
    Private valLocation As String = ""
    Private sPath As String = ""
    Private strGroups As String = ""
    ''' <summary>
    ''' strLocations and strIncidents hold the comma-joined ID lists built by the last Set_Criteria.
    ''' </summary>
    Private strLocations As String = ""
    Private strIncidents As String = ""
    Private _Master_SQL_String As String = ""

    ''' <summary>
    ''' Only builds the controls. The group list, the lookup lists, the quick date items and the
    ''' location tree are filled in the Load handler.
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
    ''' <summary>
    ''' cbQuickCalls turns the two radio buttons below on or off. Only_Quick_Calls is true only when
    ''' this box and rbQuickOnly are both checked.
    ''' </summary>
    Friend WithEvents cbQuickCalls As System.Windows.Forms.CheckBox
    Friend WithEvents DataGridViewTextBoxColumn14 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn15 As System.Windows.Forms.DataGridViewTextBoxColumn

    ''' <summary>
    ''' The criteria last loaded from a saved search.
    ''' </summary>
    Private _Criteria As clsReport_Search_Criteria

    ''' <summary>
    ''' Fills the results grid with the calls that match every criterion on the form (Set_Criteria).
    ''' </summary>
    Public Sub Search()
        ' Set_Criteria must run first, because every value below is read from Report_Criteria and
        ' not from the controls.
        Set_Criteria()
        ' By default the search covers every group selected in GlobalSettings. A nonzero Group_ID
        ' narrows it to that one group. The ALL GROUPS row added in Load has the value 0, so
        ' choosing it keeps the full list.
        Dim groups As String = GlobalSettings.Selected_Group_IDs()
        If CInt(Report_Criteria.Group_ID) <> 0 Then groups = Report_Criteria.Group_ID.ToString
        ' DBNull.Value means the procedure gets no bound on that side of the time range.
        Dim startDate As Object = DBNull.Value
        Dim endDate As Object = DBNull.Value
        ' A quick range takes priority over the custom dates. For example, QuickDate 2 ("Today")
        ' gives today at 00:00:00 to 23:59:59, and any start or end date on the form is ignored.
        If Report_Criteria.QuickDate IsNot DBNull.Value Then
            Dim range() As Date = Quick_Date_Range(CInt(Report_Criteria.QuickDate))
            startDate = range(0)
            endDate = range(1)
        Else
            ' Set_Criteria stores the dates as strings made by Date.ToString. CDate parses them
            ' back under the same current culture, and "" leaves the bound as DBNull.
            If Report_Criteria.Start_Date <> "" Then startDate = CDate(Report_Criteria.Start_Date)
            If Report_Criteria.End_Date <> "" Then endDate = CDate(Report_Criteria.End_Date)
        End If
        ' Each parameter is an object array of name, SqlDbType, size and value, the layout passed
        ' to Data_Fetcher.Get_Data.
        Dim Parameters As New ArrayList
        Parameters.Add(New Object() {"@GroupList", SqlDbType.VarChar, 1000, groups})
        Parameters.Add(New Object() {"@StartDate", SqlDbType.DateTime, 8, startDate})
        Parameters.Add(New Object() {"@EndDate", SqlDbType.DateTime, 8, endDate})
        ' These flags are Booleans from the check boxes, sent as bits.
        Parameters.Add(New Object() {"@CompletedOnly", SqlDbType.Bit, 1, Report_Criteria.Show_Only_CompletedCalls})
        Parameters.Add(New Object() {"@DispatchNumber", SqlDbType.VarChar, 50, Report_Criteria.DispatchNumber})
        ' The priority bounds, officer, dispatcher and call source are either a value or
        ' DBNull.Value, as Set_Criteria sets them.
        Parameters.Add(New Object() {"@PriorityFrom", SqlDbType.Int, 4, Report_Criteria.Priority_From})
        Parameters.Add(New Object() {"@PriorityTo", SqlDbType.Int, 4, Report_Criteria.Priority_To})
        Parameters.Add(New Object() {"@OfficerID", SqlDbType.Int, 4, Report_Criteria.Officer_ID})
        Parameters.Add(New Object() {"@DispatcherID", SqlDbType.Int, 4, Report_Criteria.Dispatcher_ID})
        Parameters.Add(New Object() {"@CallSource", SqlDbType.Int, 4, Report_Criteria.Call_Source})
        ' Call types and locations are comma-joined key lists such as "4,9", or "" when "any" is
        ' chosen.
        Parameters.Add(New Object() {"@CallTypes", SqlDbType.VarChar, 2000, Report_Criteria.Security_Call_Types})
        Parameters.Add(New Object() {"@SearchBothIncidents", SqlDbType.Bit, 1, Report_Criteria.SearchBothIncidents})
        Parameters.Add(New Object() {"@LocationIDs", SqlDbType.VarChar, 2000, Report_Criteria.Location_ID})
        Parameters.Add(New Object() {"@ShowIssuedInError", SqlDbType.Bit, 1, Report_Criteria.ShowIssuedInError})
        Parameters.Add(New Object() {"@IncludeQuickCalls", SqlDbType.Bit, 1, Report_Criteria.Include_Quick_Calls})
        Parameters.Add(New Object() {"@OnlyQuickCalls", SqlDbType.Bit, 1, Report_Criteria.Only_Quick_Calls})
        Dim dt As DataTable = Data_Fetcher.Get_Data("Dispatch_V2_CallSearch", Parameters)
        dgvCallSearch.AutoGenerateColumns = False
        dgvCallSearch.DataSource = dt
        ' For example, an empty result shows "0 calls" and makes lblNoRecords visible.
        lblTotal.Text = dt.Rows.Count & " calls"
        lblNoRecords.Visible = (dt.Rows.Count = 0)
    End Sub

    ''' <summary>
    ''' Copies the form's criteria into Report_Criteria: DBNull.Value (QuickDate, the keys, the
    ''' priorities) or "" where a criterion is not used, as Insert_Criteria writes them.
    ''' </summary>
    Private Sub Set_Criteria()
        With Report_Criteria
            ' 0 when no group is selected, which Search treats as all selected groups.
            .Group_ID = If(cbGroups.SelectedValue Is Nothing, 0, CInt(cbGroups.SelectedValue))
            ' The index is boxed with CObj so that both branches of If are Object. Without a
            ' checked box and a chosen item, QuickDate is DBNull.Value.
            .QuickDate = If(chkQuickSearch.Checked AndAlso cboQuickSearch.SelectedIndex >= 0, CObj(cboQuickSearch.SelectedIndex), DBNull.Value)
            ' Combines the day from the date picker with the time of day from the time picker, for
            ' example the chosen day at 14:30. The result is stored as a culture-formatted string,
            ' or "" when the start date is not used.
            .Start_Date = If(chkUseStartDate.Checked, dtpStartDate.Value.Date.Add(dtpStartTime.Value.TimeOfDay).ToString, "")
            .End_Date = If(chkUseEndDate.Checked, dtpEndDate.Value.Date.Add(dtpEndTime.Value.TimeOfDay).ToString, "")
            ' The IDs are the combo's SelectedValue (fk_User for dispatchers and officers). They
            ' are taken only when "Specific" is checked and an item is selected, and are
            ' DBNull.Value otherwise.
            .Dispatcher_ID = If(rbDispatcher_Specific.Checked AndAlso cbDispatcher_List.SelectedValue IsNot Nothing, cbDispatcher_List.SelectedValue, DBNull.Value)
            .Officer_ID = If(rbOfficer_Specific.Checked AndAlso cbOfficer_List.SelectedValue IsNot Nothing, cbOfficer_List.SelectedValue, DBNull.Value)
            .Call_Source = If(rbCallSource_Specific.Checked AndAlso cbCallSource_List.SelectedValue IsNot Nothing, cbCallSource_List.SelectedValue, DBNull.Value)
            ' Val reads the leading number of the text, so "3abc" gives 3. A blank, zero, negative
            ' or non-numeric entry gives DBNull.Value. Each bound is checked on its own, so one
            ' side can stay open.
            .Priority_From = If(chkPriority.Checked AndAlso Val(tbPriority1.Text) > 0, CObj(CInt(Val(tbPriority1.Text))), DBNull.Value)
            .Priority_To = If(chkPriority.Checked AndAlso Val(tbPriority2.Text) > 0, CObj(CInt(Val(tbPriority2.Text))), DBNull.Value)
            .Show_Only_CompletedCalls = chkCompletedOnly.Checked
            .ShowIssuedInError = cbIssuesInError.Checked
            ' The dispatch number is trimmed. It is "" when its box is unchecked.
            .DispatchNumber = If(cbDispatchNumber.Checked, tbDispatchNumber.Text.Trim, "")
            .SearchBothIncidents = cbBothIncident.Checked
            .Include_Quick_Calls = cbQuickCalls.Checked
            ' "Only quick calls" needs cbQuickCalls as well as the radio button. The radio state
            ' alone is ignored while the box is unchecked.
            .Only_Quick_Calls = cbQuickCalls.Checked AndAlso rbQuickOnly.Checked
            ' Always True for this search.
            .Show_SecurityCalls = True

            ' Cleared first so that selections from an earlier search do not add up.
            _Incident_Multi_Values.Clear()
            If rbIncident_Specific.Checked Then
                ' CheckedItems are DataRowView because the list is bound to a DataTable. item(0)
                ' is the first column of the row.
                For Each item As DataRowView In clbCallTypes.CheckedItems
                    _Incident_Multi_Values.Add(item(0).ToString)
                Next
            End If
            ' For example, checked items 4 and 9 give "4,9". With "Any" chosen or nothing checked,
            ' the result is "".
            strIncidents = String.Join(",", _Incident_Multi_Values.ToArray)
            .Security_Call_Types = strIncidents

            _Tree_Multi_Values.Clear()
            If rbLocation_Specific.Checked Then
                ' Only the roots are walked here; Tree_View_Loop recurses into their children, so
                ' a checked node at any depth is counted.
                For Each node As TreeNode In ctlLocation_Tree.tvContent.Nodes
                    Tree_View_Loop(node)
                Next
            End If
            strLocations = String.Join(",", _Tree_Multi_Values.ToArray)
            .Location_ID = strLocations
        End With
    End Sub

    ''' <summary>
    ''' The start and end of the quick date range at this index of cboQuickSearch.
    ''' </summary>
    Private Function Quick_Date_Range(ByVal index As Integer) As Date()
        ' Date.Today is midnight at the start of today. The calendar cases end at 23:59:59, one
        ' second before the next midnight.
        Dim today As Date = Date.Today
        Select Case index
            ' Cases 0 and 1 are rolling windows that end at the current moment, not calendar days.
            Case 0 : Return {Now.AddHours(-24), Now}
            Case 1 : Return {Now.AddHours(-48), Now}
            Case 2 : Return {today, today.AddDays(1).AddSeconds(-1)}
            ' Yesterday: from yesterday at 00:00:00 to yesterday at 23:59:59.
            Case 3 : Return {today.AddDays(-1), today.AddSeconds(-1)}
            ' Seven calendar days including today: today minus 6 days at 00:00 through the end of
            ' today.
            Case 4 : Return {today.AddDays(-6), today.AddDays(1).AddSeconds(-1)}
            Case 5 : Return {New Date(today.Year, today.Month, 1), today.AddDays(1).AddSeconds(-1)}
            ' The whole previous month, from its first day at 00:00 to one second before the first
            ' of the current month. This also spans a year boundary in January.
            Case 6 : Return {New Date(today.Year, today.Month, 1).AddMonths(-1), New Date(today.Year, today.Month, 1).AddSeconds(-1)}
            ' Index 7 ("This Year"), and any other index, runs from the first of January to the
            ' end of today.
            Case Else : Return {New Date(today.Year, 1, 1), today.AddDays(1).AddSeconds(-1)}
        End Select
    End Function

    ''' <summary>
    ''' The dialog is modal and gets this control as Caller. Code that runs after Saved_Searches,
    ''' such as Run_Report's check of _Criteria, therefore sees what the dialog did.
    ''' </summary>
    Private Sub btnSaved_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSaved.Click
        Dim frm As New frmSavedSearches
        frm.Group_ID = GlobalSettings.ActiveGroup.ID
        frm.Caller = Me
        frm.ShowDialog()
    End Sub


    Friend WithEvents DataGridViewTextBoxColumn16 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Call_Key As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Group_Key As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Dispatcher As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents RcvdTime As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CallSource As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DispatchNumber As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CallType As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FinalCallType As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Primary As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents RptRef As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Location As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Priority As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Group As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ReportingPerson As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ReportingPersonPhone As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ReportingPersonLocation As System.Windows.Forms.DataGridViewTextBoxColumn

#Region "Properties"

    ''' <summary>
    ''' Set by the host. Open_Call copies it into GlobalSettings.Reviewing, and the Disposed handler
    ''' clears that flag again.
    ''' </summary>
    Private _Reviewing As Boolean
    Public Property Reviewing() As Boolean
        Get
            Return _Reviewing
        End Get
        Set(ByVal value As Boolean)
            _Reviewing = value
        End Set
    End Property

    Private _Show_Conf_Notes As Boolean
    Public Property Show_Conf_Notes() As Boolean
        Get
            Return _Show_Conf_Notes
        End Get
        Set(ByVal value As Boolean)
            _Show_Conf_Notes = value
        End Set
    End Property
    ''' <summary>
    ''' Run_Report's parameter of the same name shadows this property inside that method.
    ''' </summary>
    Private _Group_ID As Integer
    Public Property Group_ID() As Integer
        Get
            Return _Group_ID
        End Get
        Set(ByVal value As Integer)
            _Group_ID = value
        End Set
    End Property


#End Region

#Region "Public Functions"

    ''' <summary>
    ''' Runs the same dialog as the Saved button. The handler never reads its EventArgs, so passing
    ''' Nothing is enough.
    ''' </summary>
    Public Sub Saved_Searches()
        btnSaved_Click(Me, Nothing)
    End Sub

    ''' <summary>
    ''' Runs the report chosen in frmReportSelect for the group (0 for all): "24" and "48" the
    ''' summary of the last 24 or 48 hours, "Saved" that of a saved search; "Custom" leaves the
    ''' criteria to the dispatcher, who prints with Print Report.
    ''' </summary>
    Public Sub Run_Report(ByVal Report_Type As String, ByVal Group_ID As Integer)
        ' The group is set first. A change of selection reloads the lookup lists through
        ' cbGroups_SelectedIndexChanged before the search runs.
        cbGroups.SelectedValue = Group_ID
        Select Case Report_Type
            Case "24", "48"
                ' Checking the box runs HideShow_Advanced(True), which clears and disables the
                ' custom date boxes, so only the quick range applies.
                chkQuickSearch.Checked = True
                ' "24" selects index 0 and "48" selects index 1, the rolling 24- and 48-hour
                ' windows of Quick_Date_Range.
                cboQuickSearch.SelectedIndex = If(Report_Type = "24", 0, 1)
                chkCompletedOnly.Checked = True
                Search()
                Print_Report(True)
            Case "Saved"
                Saved_Searches()
                ' Prints only if _Criteria is set. Load_Criteria sets it and has already searched
                ' by then. Any other report type, such as "Custom", only selects the group.
                If _Criteria IsNot Nothing Then Print_Report(True)
        End Select
    End Sub

    Public Sub Load_Criteria(ByVal Criteria As clsReport_Search_Criteria)

        ' Kept so that Run_Report can tell that a saved search was loaded. New_Search clears it.
        _Criteria = Criteria

        'Load the quick search options
        If Criteria.QuickDate IsNot Nothing Then
            chkQuickSearch.CheckState = CheckState.Checked
            ' The stored value is the cboQuickSearch index that Set_Criteria saved, so the item
            ' order must not change.
            cboQuickSearch.SelectedIndex = Criteria.QuickDate
        Else
            ' chkQuickSearch must be set before the date boxes. Unchecking it runs
            ' HideShow_Advanced(False), which unchecks both date boxes, and the code below then
            ' checks the ones it needs.
            chkQuickSearch.CheckState = CheckState.Unchecked
            If Criteria.Start_Date <> Nothing Then
                chkUseStartDate.CheckState = CheckState.Checked
                ' The same stored value goes to both pickers; the date picker uses its day and the
                ' time picker uses its time of day.
                dtpStartDate.Value = Criteria.Start_Date
                dtpStartTime.Value = Criteria.Start_Date
            Else
                chkUseStartDate.CheckState = CheckState.Unchecked
            End If
            If Criteria.End_Date <> Nothing Then
                chkUseEndDate.CheckState = CheckState.Checked
                dtpEndDate.Value = Criteria.End_Date
                dtpEndTime.Value = Criteria.End_Date
            Else
                chkUseEndDate.CheckState = CheckState.Unchecked
            End If
        End If

        'Load Dispatch Person
        If Not Criteria.Dispatcher_ID = Nothing Then
            rbDispatcher_Any.Checked = False
            rbDispatcher_Specific.Checked = True
            ' Selects the dispatcher whose fk_User equals the stored ID.
            cbDispatcher_List.SelectedValue = Criteria.Dispatcher_ID
        Else
            rbDispatcher_Any.Checked = True
            rbDispatcher_Specific.Checked = False
        End If


        'Load Locations
        If Not Criteria.Location_ID = Nothing Then
            rbLocation_Any.Checked = False
            rbLocation_Specific.Checked = True

            ' For example, "4,9" splits into {"4","9"}. Node IDs are compared with these strings.
            Dim Loc() As String = Criteria.Location_ID.ToString.Split(",")
            Dim MasterNode As TreeNode
            Dim Loc_Node As clsLocationNode

            ' Each root is compared with every stored ID, and Loop_Locations then does the same
            ' for all its descendants. Nodes are only checked here, never unchecked.
            For Each MasterNode In Me.ctlLocation_Tree.tvContent.Nodes
                Loc_Node = New clsLocationNode
                ' The Tag holds the clsLocationNode that Tag_Location_Nodes put there in Load.
                Loc_Node = CType(MasterNode.Tag, clsLocationNode)

                For l = 0 To Loc.Length - 1
                    If Loc_Node.Selected_Location_ID = Loc(l).ToString Then
                        MasterNode.Checked = True
                    End If
                Next

                'recursively look for selected nodes
                Loop_Locations(MasterNode, Loc)
            Next
        Else
            rbLocation_Any.Checked = True
            rbLocation_Specific.Checked = False
        End If


        'Load Call Types
        If Not Criteria.Security_Call_Types = Nothing Then
            rbIncident_Any.Checked = False
            rbIncident_Specific.Checked = True

            ' The stored call-type keys, in the same first-column form that Set_Criteria wrote.
            Dim Groups_Criteria() As String = Criteria.Security_Call_Types.ToString.Split(",")

            ' Each list item is compared with every stored key, and matches are checked. Items are
            ' never unchecked here, so any item that was already checked stays checked.
            For cT = 0 To clbCallTypes.Items.Count - 1
                Dim myRow As DataRowView = clbCallTypes.Items.Item(cT)
                For t = 0 To Groups_Criteria.Length - 1
                    If Groups_Criteria(t).ToString = myRow(0).ToString Then
                        clbCallTypes.SetItemChecked(cT, True)
                    End If
                Next
            Next


        Else
            rbIncident_Any.Checked = True
            rbIncident_Specific.Checked = False
        End If

        'Load Completed Only
        If Criteria.Show_Only_CompletedCalls = True Then
            chkCompletedOnly.CheckState = CheckState.Checked
        Else
            chkCompletedOnly.CheckState = CheckState.Unchecked
        End If

        'Load Issued in Error
        If Criteria.ShowIssuedInError = True Then
            cbIssuesInError.CheckState = CheckState.Checked
        Else
            cbIssuesInError.CheckState = CheckState.Unchecked
        End If

        'Load Officer Number
        If Not Criteria.Officer_ID = Nothing Then
            rbOfficer_Any.Checked = False
            rbOfficer_Specific.Checked = True
            ' Selects the officer whose fk_User equals the stored ID.
            cbOfficer_List.SelectedValue = Criteria.Officer_ID

        Else
            rbOfficer_Any.Checked = True
            rbOfficer_Specific.Checked = False
        End If

        'Load Call Source
        If Not Criteria.Call_Source = Nothing Then
            rbCallSource_Any.Checked = False
            rbCallSource_Specific.Checked = True
            ' Selects the call source whose pk_DispatchCallSource equals the stored ID.
            cbCallSource_List.SelectedValue = Criteria.Call_Source
        Else
            rbCallSource_Any.Checked = True
            rbCallSource_Specific.Checked = False
        End If

        'Load Priority
        If Criteria.Priority_From IsNot DBNull.Value Then
            chkPriority.CheckState = CheckState.Checked
            ' Fills the From box with the stored number.
            tbPriority1.Text = Criteria.Priority_From.ToString
        Else
            chkPriority.CheckState = CheckState.Unchecked
        End If

        ' Runs after the From block, so the To bound decides the final state of chkPriority. For
        ' example, From 2 with To DBNull leaves the box unchecked.
        If Criteria.Priority_To IsNot DBNull.Value Then
            chkPriority.CheckState = CheckState.Checked
            ' A stored To bound of 0 is shown as "10" in the box.
            If Criteria.Priority_To = 0 Then
                tbPriority2.Text = "10"
            Else
                tbPriority2.Text = Criteria.Priority_To.ToString
            End If
        Else
            chkPriority.CheckState = CheckState.Unchecked
        End If

        'Load Groups
        If Not Criteria.Group_ID = Nothing Then
            cbGroups.SelectedValue = Criteria.Group_ID
        Else
            ' 0 selects the ALL GROUPS row added in Load.
            cbGroups.SelectedValue = 0
        End If


        'Load Dispatch Number
        If Criteria.DispatchNumber = Nothing Then
            cbDispatchNumber.CheckState = CheckState.Unchecked
            tbDispatchNumber.Text = ""
        Else
            cbDispatchNumber.CheckState = CheckState.Checked
            ' Checks the box, which enables the text box, and restores the stored number.
            tbDispatchNumber.Text = Criteria.DispatchNumber
        End If

        'Load Search both Incident
        If Criteria.SearchBothIncidents = False Then
            cbBothIncident.Checked = False
        Else
            cbBothIncident.Checked = True
        End If

        'Load Quick Calls data
        If Criteria.Include_Quick_Calls = False Then
            cbQuickCalls.Checked = False
            ' Sets the radio buttons as cbQuickCalls_CheckedChanged would. That handler fires only
            ' when the check state actually changes.
            rbIncludeQuick.Enabled = False
            rbQuickOnly.Enabled = False
        Else
            cbQuickCalls.Checked = True
            rbIncludeQuick.Enabled = True
            rbQuickOnly.Enabled = True
            ' Restores which quick-call choice was saved.
            If Criteria.Only_Quick_Calls = True Then
                rbQuickOnly.Checked = True
            Else
                rbIncludeQuick.Checked = True
            End If
        End If

        ' Search runs Set_Criteria again, so the results come from what the controls now show, not
        ' from the criteria object directly.
        Search()
    End Sub

#End Region

#Region "Private Functions"

    ''' <summary>
    ''' Depth-first walk below node n. It checks every descendant whose Selected_Location_ID is
    ''' among the IDs in cLoc.
    ''' </summary>
    Private Sub Loop_Locations(ByVal n As TreeNode, ByVal cLoc() As String)

        Dim SubNode As TreeNode
        Dim Loc_Node As clsLocationNode

        For Each SubNode In n.Nodes
            Loc_Node = New clsLocationNode
            ' Reads the clsLocationNode that Tag_Location_Nodes stored in the Tag.
            Loc_Node = CType(SubNode.Tag, clsLocationNode)

            For l = 0 To cLoc.Length - 1
                If Loc_Node.Selected_Location_ID = cLoc(l).ToString Then
                    SubNode.Checked = True
                End If
            Next

            ' Recurses only into nodes that have children.
            If SubNode.Nodes.Count > 0 Then
                Loop_Locations(SubNode, cLoc)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Applies the user's color settings to the panel, its filter controls and the results grid.
    ''' </summary>
    Private Sub Refresh_Theme()
        Me.BackColor = UserSettings.Call_Background_Color
        chkQuickSearch.BackColor = UserSettings.Call_Background_Color
        chkQuickSearch.ForeColor = UserSettings.Call_Font_Color
        cboQuickSearch.BackColor = UserSettings.Call_Control_Background_Color
        cboQuickSearch.ForeColor = UserSettings.Call_Control_Font_Color
        lblGroups.BackColor = UserSettings.Call_Background_Color
        lblGroups.ForeColor = UserSettings.Call_Font_Color
        cbGroups.BackColor = UserSettings.Call_Control_Background_Color
        cbGroups.ForeColor = UserSettings.Call_Control_Font_Color
        chkUseStartDate.BackColor = UserSettings.Call_Background_Color
        chkUseStartDate.ForeColor = UserSettings.Call_Font_Color
        dtpStartDate.BackColor = UserSettings.Call_Background_Color
        dtpStartDate.ForeColor = UserSettings.Call_Font_Color
        dtpStartTime.BackColor = UserSettings.Call_Background_Color
        dtpStartTime.ForeColor = UserSettings.Call_Font_Color
        chkUseEndDate.BackColor = UserSettings.Call_Background_Color
        chkUseEndDate.ForeColor = UserSettings.Call_Font_Color
        dtpEndDate.BackColor = UserSettings.Call_Background_Color
        dtpEndDate.ForeColor = UserSettings.Call_Font_Color
        dtpEndTime.BackColor = UserSettings.Call_Background_Color
        dtpEndTime.ForeColor = UserSettings.Call_Font_Color
        rbDispatcher_Any.BackColor = UserSettings.Call_Background_Color
        rbDispatcher_Any.ForeColor = UserSettings.Call_Font_Color
        rbDispatcher_Specific.BackColor = UserSettings.Call_Background_Color
        rbDispatcher_Specific.ForeColor = UserSettings.Call_Font_Color
        cbDispatcher_List.BackColor = UserSettings.Call_Control_Background_Color
        cbDispatcher_List.ForeColor = UserSettings.Call_Control_Font_Color
        rbOfficer_Any.BackColor = UserSettings.Call_Background_Color
        rbOfficer_Any.ForeColor = UserSettings.Call_Font_Color
        rbOfficer_Specific.BackColor = UserSettings.Call_Background_Color
        rbOfficer_Specific.ForeColor = UserSettings.Call_Font_Color
        cbOfficer_List.BackColor = UserSettings.Call_Control_Background_Color
        cbOfficer_List.ForeColor = UserSettings.Call_Control_Font_Color
        rbCallSource_Any.BackColor = UserSettings.Call_Background_Color
        rbCallSource_Any.ForeColor = UserSettings.Call_Font_Color
        rbCallSource_Specific.BackColor = UserSettings.Call_Background_Color
        rbCallSource_Specific.ForeColor = UserSettings.Call_Font_Color
        cbCallSource_List.BackColor = UserSettings.Call_Control_Background_Color
        cbCallSource_List.ForeColor = UserSettings.Call_Control_Font_Color
        cbQuickCalls.BackColor = UserSettings.Call_Background_Color
        cbQuickCalls.ForeColor = UserSettings.Call_Font_Color
        rbIncludeQuick.BackColor = UserSettings.Call_Background_Color
        rbIncludeQuick.ForeColor = UserSettings.Call_Font_Color
        rbQuickOnly.BackColor = UserSettings.Call_Background_Color
        rbQuickOnly.ForeColor = UserSettings.Call_Font_Color
        rbIncident_Any.BackColor = UserSettings.Call_Background_Color
        rbIncident_Any.ForeColor = UserSettings.Call_Font_Color
        rbIncident_Specific.BackColor = UserSettings.Call_Background_Color
        rbIncident_Specific.ForeColor = UserSettings.Call_Font_Color
        clbCallTypes.BackColor = UserSettings.Call_Control_Background_Color
        clbCallTypes.ForeColor = UserSettings.Call_Control_Font_Color
        rbLocation_Any.BackColor = UserSettings.Call_Background_Color
        rbLocation_Any.ForeColor = UserSettings.Call_Font_Color
        rbLocation_Specific.BackColor = UserSettings.Call_Background_Color
        rbLocation_Specific.ForeColor = UserSettings.Call_Font_Color
        chkPriority.BackColor = UserSettings.Call_Background_Color
        chkPriority.ForeColor = UserSettings.Call_Font_Color
        tbPriority1.BackColor = UserSettings.Call_Background_Color
        tbPriority1.ForeColor = UserSettings.Call_Font_Color
        tbPriority2.BackColor = UserSettings.Call_Background_Color
        tbPriority2.ForeColor = UserSettings.Call_Font_Color
        Label1.BackColor = UserSettings.Call_Background_Color
        Label1.ForeColor = UserSettings.Call_Font_Color
        chkCompletedOnly.BackColor = UserSettings.Call_Background_Color
        chkCompletedOnly.ForeColor = UserSettings.Call_Font_Color
        cbIssuesInError.BackColor = UserSettings.Call_Background_Color
        cbIssuesInError.ForeColor = UserSettings.Call_Font_Color
        lblNoRecords.BackColor = UserSettings.Call_Background_Color
        ' The "no records" message is always red, whatever the theme.
        lblNoRecords.ForeColor = Color.Red
        cbDispatchNumber.BackColor = UserSettings.Call_Background_Color
        cbDispatchNumber.ForeColor = UserSettings.Call_Font_Color
        tbDispatchNumber.BackColor = UserSettings.Call_Background_Color
        tbDispatchNumber.ForeColor = UserSettings.Call_Font_Color

        Group_Advanced.ForeColor = UserSettings.Call_Control_Font_Color
        gbDispatcher.ForeColor = UserSettings.Call_Control_Font_Color

        GroupBox1.ForeColor = UserSettings.Call_Control_Font_Color
        GroupBox2.ForeColor = UserSettings.Call_Control_Font_Color
        GroupBox3.ForeColor = UserSettings.Call_Control_Font_Color
        GroupBox4.ForeColor = UserSettings.Call_Control_Font_Color

        ' Grid background, header and selection colors come from the list settings; the row colors
        ' below come from the security list settings.
        dgvCallSearch.BackgroundColor = UserSettings.Call_Background_Color
        dgvCallSearch.ColumnHeadersDefaultCellStyle.BackColor = UserSettings.List_Header_Background_Color
        dgvCallSearch.ColumnHeadersDefaultCellStyle.ForeColor = UserSettings.List_Header_Font_Color
        dgvCallSearch.DefaultCellStyle.SelectionBackColor = UserSettings.List_Selection_Background_Color
        dgvCallSearch.DefaultCellStyle.SelectionForeColor = UserSettings.List_Selection_Font_Color
        dgvCallSearch.AlternatingRowsDefaultCellStyle.SelectionBackColor = UserSettings.List_Selection_Background_Color
        dgvCallSearch.AlternatingRowsDefaultCellStyle.SelectionForeColor = UserSettings.List_Selection_Font_Color

        dgvCallSearch.DefaultCellStyle.BackColor = UserSettings.Active_Security_List_Background_Color
        dgvCallSearch.DefaultCellStyle.ForeColor = UserSettings.Active_Security_List_Font_Color
        dgvCallSearch.AlternatingRowsDefaultCellStyle.BackColor = UserSettings.Active_Security_Alternating_List_Background_Color
        dgvCallSearch.AlternatingRowsDefaultCellStyle.ForeColor = UserSettings.Active_Security_Alternating_List_Font_Color

        ' The quick-calls check box takes the group's status title. The two radio labels change
        ' only when that title is exactly "Officer Status".
        cbQuickCalls.Text = GroupSettings.Officer_Status_Title
        If GroupSettings.Officer_Status_Title = "Officer Status" Then
            rbIncludeQuick.Text = "Include Status Calls"
            rbQuickOnly.Text = "Only Status Calls"
        End If
    End Sub

    ''' <summary>
    ''' True means quick search is on: the custom date boxes are cleared and disabled and the range
    ''' combo is enabled. False re-enables the date boxes, still unchecked, and disables the combo.
    ''' In both cases the pickers stay disabled until a date box is checked and its handler enables
    ''' them.
    ''' </summary>
    Private Sub HideShow_Advanced(ByVal val As Boolean)
        'Visible advanced calendar settings
        If val Then
            chkUseStartDate.CheckState = CheckState.Unchecked
            chkUseEndDate.CheckState = CheckState.Unchecked
            chkUseStartDate.Enabled = False
            chkUseEndDate.Enabled = False
            dtpStartDate.Enabled = False
            dtpStartTime.Enabled = False
            dtpEndDate.Enabled = False
            dtpEndTime.Enabled = False

            cboQuickSearch.Enabled = True
        Else
            chkUseStartDate.CheckState = CheckState.Unchecked
            chkUseEndDate.CheckState = CheckState.Unchecked
            chkUseStartDate.Enabled = True
            chkUseEndDate.Enabled = True
            dtpStartDate.Enabled = False
            dtpStartTime.Enabled = False
            dtpEndDate.Enabled = False
            dtpEndTime.Enabled = False

            cboQuickSearch.Enabled = False
        End If

    End Sub

    Private Sub Open_Call()

        ' Copies the review flag to the global state. Read-only mode is switched on here when
        ' reviewing, but this method never switches it off.
        GlobalSettings.Reviewing = _Reviewing
        If _Reviewing Then
            GlobalSettings.Read_Only = True
        End If

        ' Opening needs a selected grid row. Without one, an error message is shown and the focus
        ' returns to the grid.
        If dgvCallSearch.SelectedRows.Count > 0 Then

            If GlobalSettings.Active_Call_ID <> Nothing Then
                'close current call without offering save
                GroupSettings.Master_Form.Close_Current_Call()
            End If

            ' The DataTable that Search bound to the grid.
            Dim dt As DataTable = DirectCast(dgvCallSearch.DataSource, DataTable)

            ' A DBNull or empty CallCompletionTime gives "", which marks the call as not
            ' completed. Both branches set the group and the call key; only Completed_Call
            ' differs.
            If dt.Rows(dgvCallSearch.SelectedRows(0).Index)("CallCompletionTime").ToString = "" Then
                GlobalSettings.SetCurrentGroup(dgvCallSearch.SelectedRows(0).Cells("Group_Key").Value)
                GlobalSettings.Active_Call_ID = dgvCallSearch.SelectedRows(0).Cells("Call_Key").Value
                GlobalSettings.Completed_Call = False
            Else
                GlobalSettings.SetCurrentGroup(dgvCallSearch.SelectedRows(0).Cells("Group_Key").Value)
                GlobalSettings.Active_Call_ID = dgvCallSearch.SelectedRows(0).Cells("Call_Key").Value
                GlobalSettings.Completed_Call = True
            End If

            ' In review mode the opened call is removed from the results so it is not picked
            ' twice. Its table row is deleted (Mono's grid does not delete a bound row), and
            ' AcceptChanges turns the deletion into a real removal instead of leaving a row marked
            ' Deleted in the table.
            If GlobalSettings.Reviewing Then
                dt.Rows(dgvCallSearch.SelectedRows(0).Index).Delete()
                dt.AcceptChanges()
            End If

        Else
            MessageBox.Show("Please select a call!", "Open Call Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            dgvCallSearch.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Depth-first walk that adds the ID of every checked node, parents before children. For
    ''' example, a checked root 1 with a checked child 5 gives "1,5".
    ''' </summary>
    Private Sub Tree_View_Loop(ByVal MasterNode As TreeNode)
        Dim SubNode As TreeNode
        If MasterNode.Checked Then
            Dim Loc_Node As New clsLocationNode
            ' Reads the clsLocationNode that Tag_Location_Nodes stored in the Tag.
            Loc_Node = CType(MasterNode.Tag, clsLocationNode)
            _Tree_Multi_Values.Add(Loc_Node.Selected_Location_ID)
        End If

        If MasterNode.Nodes.Count > 0 Then
            For Each SubNode In MasterNode.Nodes
                Tree_View_Loop(SubNode)
            Next
        End If
    End Sub

#End Region

#Region "Event Handling"

    ''' <summary>
    ''' Fills the groups, the group lists (Load_Lists), the quick date ranges and the location tree,
    ''' and sets the criteria to their "any" state.
    ''' </summary>
    Private Sub ctlCallSearch_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Returns early in the designer, so no database or global settings are read while the form
        ' is being designed.
        If DesignMode Then Exit Sub
        Refresh_Theme()

        ' Works on a copy so that the extra ALL GROUPS row does not change the shared
        ' GlobalSettings table.
        Dim groups As DataTable = GlobalSettings.SelectedGroupList.Copy
        ' The values are given by position, so this relies on pk_Group and Group being the first
        ' two columns of the table.
        groups.Rows.Add(New Object() {"0", "ALL GROUPS"})
        cbGroups.DataSource = groups
        cbGroups.ValueMember = "pk_Group"
        cbGroups.DisplayMember = "Group"
        ' ALL GROUPS (0) is preselected when dispatching to several groups; otherwise the active
        ' group is. The change handler ignores the DataRowView values seen while binding, so
        ' Load_Lists is called explicitly next.
        cbGroups.SelectedValue = If(GlobalSettings.DispatchingToMultipleGroups, 0, GlobalSettings.ActiveGroup.ID)
        Load_Lists()

        cboQuickSearch.DropDownStyle = ComboBoxStyle.DropDownList
        ' The order of these items must match the cases of Quick_Date_Range.
        cboQuickSearch.Items.AddRange(New Object() {"Last 24 Hours", "Last 48 Hours", "Today", "Yesterday", "Last 7 Days", "This Month", "Last Month", "This Year"})
        cboQuickSearch.SelectedIndex = 0

        ' The location tree (loaded by ctlTree) carries a clsLocationNode on each node, which
        ' Tree_View_Loop and Load_Criteria read.
        ctlLocation_Tree.Show_Check_Boxes = True
        ctlLocation_Tree.Load_Agency_Location(0)
        ' Replaces each node's integer Tag with a clsLocationNode. This must run exactly once
        ' after the tree is loaded: a second run would apply CInt to a clsLocationNode and fail.
        Tag_Location_Nodes(ctlLocation_Tree.tvContent.Nodes, 0)

        dtpStartTime.Format = DateTimePickerFormat.Time
        dtpEndTime.Format = DateTimePickerFormat.Time
        ' The start time defaults to 00:00 and the end time to 23:59:59, so checking a date box
        ' alone covers whole days.
        dtpStartTime.Value = Date.Today
        dtpEndTime.Value = Date.Today.AddDays(1).AddSeconds(-1)
        New_Search()
    End Sub

    ''' <summary>
    ''' The call types, officers, dispatchers and call sources of the chosen group (all selected
    ''' groups for ALL GROUPS).
    ''' </summary>
    Private Sub Load_Lists()
        Dim groups As String = GlobalSettings.Selected_Group_IDs()
        ' Skips DataRowView values (seen while the combo is binding) and 0 (ALL GROUPS); only a
        ' real group ID narrows the lists.
        If cbGroups.SelectedValue IsNot Nothing AndAlso TypeOf cbGroups.SelectedValue IsNot DataRowView AndAlso CInt(cbGroups.SelectedValue) <> 0 Then groups = cbGroups.SelectedValue.ToString

        Dim Parameters As New ArrayList
        Parameters.Add(New Object() {"@fk_DispatcherGroup", SqlDbType.VarChar, 500, groups})
        clbCallTypes.DataSource = Data_Fetcher.Get_Data("Dispatch_V2_SecurityCallTypeList", Parameters)
        clbCallTypes.DisplayMember = "SecurityCallType"
        clbCallTypes.ValueMember = "pk_SecurityCallType"

        ' The same parameter list is reused, so the call-source query gets the group list plus
        ' @CombineAbbreviation.
        Parameters.Add(New Object() {"@CombineAbbreviation", SqlDbType.Bit, 1, False})
        cbCallSource_List.DataSource = Data_Fetcher.Get_Data("Dispatch_V2_DispatchCallSourceList", Parameters)
        cbCallSource_List.DisplayMember = "DispatchCallSource"
        cbCallSource_List.ValueMember = "pk_DispatchCallSource"

        ' Cleared because the officer query takes only @Groups.
        Parameters.Clear()
        Parameters.Add(New Object() {"@Groups", SqlDbType.VarChar, 500, groups})
        ' ToTable(True, ...) keeps distinct rows of these three columns, so a user who is
        ' available in several groups appears once.
        Dim users As DataTable = Data_Fetcher.Get_Data("Dispatch_V2_Available_Officers", Parameters).DefaultView.ToTable(True, "fk_User", "BadgeNumber", "LastName")
        ' A computed column for display. For example, badge 123 with no last name shows "123 - ".
        users.Columns.Add("Name", GetType(String), "BadgeNumber + ' - ' + ISNULL(LastName, '')")
        cbOfficer_List.DataSource = users
        cbOfficer_List.DisplayMember = "Name"
        cbOfficer_List.ValueMember = "fk_User"
        ' The dispatcher combo gets its own copy. If both combos were bound to the same table,
        ' they would share one CurrencyManager, and choosing in one would move the other.
        cbDispatcher_List.DataSource = users.Copy
        cbDispatcher_List.DisplayMember = "Name"
        cbDispatcher_List.ValueMember = "fk_User"
    End Sub

    ''' <summary>
    ''' Recursive. Roots get parent ID 0, and each child gets its parent's location ID. The incoming
    ''' Tag must still be the integer ID.
    ''' </summary>
    Private Sub Tag_Location_Nodes(ByVal nodes As TreeNodeCollection, ByVal parentId As Integer)
        For Each node As TreeNode In nodes
            Dim Loc_Node As New clsLocationNode
            Loc_Node.Selected_Location_ID = CInt(node.Tag)
            Loc_Node.Selected_Location = node.Text
            Loc_Node.Selected_Location_Parent_ID = parentId
            node.Tag = Loc_Node
            Tag_Location_Nodes(node.Nodes, Loc_Node.Selected_Location_ID)
        Next
    End Sub

    ''' <summary>
    ''' Clears the results and puts every criterion back to "any".
    ''' </summary>
    Private Sub New_Search()
        ' Cleared so that Run_Report does not mistake an earlier saved search for a newly loaded
        ' one.
        _Criteria = Nothing
        ' CheckedChanged fires only on a real change, so HideShow_Advanced and the Enabled lines
        ' below set the state explicitly.
        chkQuickSearch.Checked = False
        HideShow_Advanced(False)
        rbDispatcher_Any.Checked = True
        rbOfficer_Any.Checked = True
        rbCallSource_Any.Checked = True
        rbIncident_Any.Checked = True
        rbLocation_Any.Checked = True
        chkPriority.Checked = False
        tbPriority1.Enabled = False
        tbPriority2.Enabled = False
        chkCompletedOnly.Checked = False
        cbIssuesInError.Checked = False
        cbDispatchNumber.Checked = False
        tbDispatchNumber.Enabled = False
        tbDispatchNumber.Text = ""
        cbBothIncident.Checked = False
        cbQuickCalls.Checked = False
        ' "Include" is the default choice, disabled until cbQuickCalls is checked.
        rbIncludeQuick.Checked = True
        rbIncludeQuick.Enabled = False
        rbQuickOnly.Enabled = False
        cbDispatcher_List.Enabled = False
        cbOfficer_List.Enabled = False
        cbCallSource_List.Enabled = False
        clbCallTypes.Enabled = False
        ctlLocation_Tree.Enabled = False
        ' Unchecks every call type so that a later switch to "Specific" starts empty.
        For i As Integer = 0 To clbCallTypes.Items.Count - 1
            clbCallTypes.SetItemChecked(i, False)
        Next
        ' With no data source, printing, the average report and export all exit until the next
        ' Search.
        dgvCallSearch.DataSource = Nothing
        lblTotal.Text = ""
        lblNoRecords.Visible = False
    End Sub

    ''' <summary>
    ''' Closing a review ends it: calls opened afterwards are no longer read only.
    ''' </summary>
    Private Sub ctlCallSearch_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        If _Reviewing Then GlobalSettings.Reviewing = False
    End Sub

    Private Sub btnSearch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        Search()
    End Sub

    Private Sub btnNewSearch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNewSearch.Click
        New_Search()
    End Sub

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click
        ' Closes the form hosting the control. It does nothing when the control is not on a form.
        If Me.FindForm IsNot Nothing Then Me.FindForm.Close()
    End Sub

    ''' <summary>
    ''' Opens the selected call in the main window (read only when reviewing).
    ''' </summary>
    Private Sub btnOpen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOpen.Click, dgvCallSearch.DoubleClick
        ' Taken before Open_Call. In review mode Open_Call deletes the opened row, which can
        ' change the grid's selection.
        Dim selected As Boolean = dgvCallSearch.SelectedRows.Count > 0
        Open_Call()
        ' Opens the call whose ID Open_Call stored in GlobalSettings.Active_Call_ID.
        If selected AndAlso GroupSettings.Master_Form IsNot Nothing Then GroupSettings.Master_Form.Open_Call(GlobalSettings.Active_Call_ID)
    End Sub

    Private Sub dgvCallSearch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvCallSearch.KeyDown
        ' Enter is marked handled and opens the selected call, the same as a double click or the
        ' Open button.
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            btnOpen_Click(sender, e)
        End If
    End Sub

    Private Sub btnSelectAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSelectAll.Click
        ' Switches to "Specific" so that the list is enabled and Set_Criteria reads its checked
        ' items.
        rbIncident_Specific.Checked = True
        For i As Integer = 0 To clbCallTypes.Items.Count - 1
            clbCallTypes.SetItemChecked(i, True)
        Next
    End Sub

    Private Sub cbGroups_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbGroups.SelectedIndexChanged
        ' Ignores the Nothing and DataRowView values the combo reports while its DataSource is
        ' being bound.
        If cbGroups.SelectedValue Is Nothing OrElse TypeOf cbGroups.SelectedValue Is DataRowView Then Exit Sub
        Load_Lists()
    End Sub

    Private Sub chkQuickSearch_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkQuickSearch.CheckedChanged
        ' Checked enables the quick range combo; unchecked re-enables the custom date boxes.
        HideShow_Advanced(chkQuickSearch.Checked)
    End Sub

    Private Sub chkUseStartDate_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkUseStartDate.CheckedChanged
        dtpStartDate.Enabled = chkUseStartDate.Checked
        dtpStartTime.Enabled = chkUseStartDate.Checked
    End Sub

    Private Sub chkUseEndDate_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkUseEndDate.CheckedChanged
        dtpEndDate.Enabled = chkUseEndDate.Checked
        dtpEndTime.Enabled = chkUseEndDate.Checked
    End Sub

    Private Sub chkPriority_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkPriority.CheckedChanged
        tbPriority1.Enabled = chkPriority.Checked
        tbPriority2.Enabled = chkPriority.Checked
    End Sub

    Private Sub cbDispatchNumber_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbDispatchNumber.CheckedChanged
        tbDispatchNumber.Enabled = cbDispatchNumber.Checked
    End Sub

    Private Sub cbQuickCalls_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbQuickCalls.CheckedChanged
        ' The quick-call choices can be used only while the box is checked.
        rbIncludeQuick.Enabled = cbQuickCalls.Checked
        rbQuickOnly.Enabled = cbQuickCalls.Checked
    End Sub

    Private Sub rbDispatcher_Specific_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbDispatcher_Specific.CheckedChanged
        cbDispatcher_List.Enabled = rbDispatcher_Specific.Checked
    End Sub

    Private Sub rbOfficer_Specific_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbOfficer_Specific.CheckedChanged
        cbOfficer_List.Enabled = rbOfficer_Specific.Checked
    End Sub

    Private Sub rbCallSource_Specific_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbCallSource_Specific.CheckedChanged
        cbCallSource_List.Enabled = rbCallSource_Specific.Checked
    End Sub

    Private Sub rbIncident_Specific_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbIncident_Specific.CheckedChanged
        clbCallTypes.Enabled = rbIncident_Specific.Checked
    End Sub

    Private Sub rbLocation_Specific_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbLocation_Specific.CheckedChanged
        ' The tree can be changed only while "Specific" locations is chosen.
        ctlLocation_Tree.Enabled = rbLocation_Specific.Checked
    End Sub

#End Region

#Region "Reports and Export"

    ''' <summary>
    ''' Asks the report's properties, offers to keep the search (Save_Search) and shows the summary
    ''' report of the results.
    ''' </summary>
    Private Sub btnPrintReport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrintReport.Click
        ' Cancelling the properties dialog stops before anything is saved or printed.
        Dim properties As New frmReportProperties
        If properties.ShowDialog() <> DialogResult.OK Then Exit Sub
        ' Save_Search has its own dialog. Cancelling it skips only the save, and the report is
        ' still printed.
        Save_Search()
        Print_Report(properties.Detail)
    End Sub

    ''' <summary>
    ''' Keeps the form's criteria under the name and note given in frmSaveSearch (nothing on Cancel).
    ''' </summary>
    Public Sub Save_Search()
        ' Cancelling the dialog leaves Report_Criteria unchanged.
        Dim frm As New frmSaveSearch
        If frm.ShowDialog() <> DialogResult.OK Then Exit Sub
        ' Re-reads the controls, so the saved search matches what is on screen even if it was
        ' edited after the last Search.
        Set_Criteria()
        Report_Criteria.Name = frm.Search_Name
        Report_Criteria.Note = frm.Search_Note
        Report_Criteria.Creator = GlobalSettings.UserName
        Report_Criteria.Insert_Criteria()
    End Sub

    ''' <summary>
    ''' The summary report (frmSummaryDataReportWindow) of the results: the number of calls, then
    ''' the calls of each call type and, with detail, of each location and primary officer; for a
    ''' search of chosen locations also the location report (frmLocationReportWindow).
    ''' </summary>
    Public Sub Print_Report(ByVal detail As Boolean)
        ' Nothing before any search, or after New_Search cleared the grid.
        Dim dt As DataTable = TryCast(dgvCallSearch.DataSource, DataTable)
        If dt Is Nothing Then Exit Sub
        Dim summary As New DataTable
        summary.Columns.Add("Description")
        summary.Columns.Add("Total")
        ' The first summary row is the total number of calls.
        summary.Rows.Add("Total Calls", dt.Rows.Count)
        Dim columns As New List(Of String)({"CallType"})
        ' Detail adds a breakdown by location and by primary officer after the call-type rows.
        If detail Then columns.AddRange({"Location", "Primary"})
        For Each column As String In columns
            ' One pass for each distinct value of the column in the results.
            For Each value As DataRow In dt.DefaultView.ToTable(True, column).Rows
                Dim key As String = value(0).ToString
                ' DBNull is counted with IS NULL. Other values are quoted, with single quotes
                ' doubled, so a key such as Dock's End becomes '[Location] = ''Dock''s End'''.
                Dim count As Integer = dt.Select(If(value(0) Is DBNull.Value, "[" & column & "] IS NULL", "[" & column & "] = '" & key.Replace("'", "''") & "'")).Length
                ' The label uses the header of the grid column with the same name as the data
                ' column. An empty value shows as "(none)".
                summary.Rows.Add(dgvCallSearch.Columns(column).HeaderText & ": " & If(key = "", "(none)", key), count)
            Next
        Next
        Dim report As New frmSummaryDataReportWindow
        report.Active_Data = summary
        report.Show()
        ' The location report is shown only when the search was limited to chosen locations.
        If rbLocation_Specific.Checked Then
            Dim locations As New frmLocationReportWindow
            locations.Show()
        End If
    End Sub

    ''' <summary>
    ''' The call average report: for each call of the results, the average, shortest and longest
    ''' minutes from the call to its officers' dispatch, en route, arrival and completion times
    ''' (dsAverage.dtCallData), shown in the report viewer.
    ''' </summary>
    Private Sub btnCallAverageReport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCallAverageReport.Click
        ' Nothing before any search, or after New_Search cleared the grid.
        Dim dt As DataTable = TryCast(dgvCallSearch.DataSource, DataTable)
        If dt Is Nothing Then Exit Sub
        Dim ds As New dsAverage
        For Each r As DataRow In dt.Rows
            ' Cleared for each call so that only this call's officers are counted.
            ds.Dispatch_V2_Dispatched_Officers.Clear()
            Dim Parameters As New ArrayList
            Parameters.Add(New Object() {"@pk_DispatchCall", SqlDbType.Int, 4, r("pk_DispatchCall")})
            Parameters.Add(New Object() {"@pk_Group", SqlDbType.Int, 4, r("Group_Key")})
            ' MissingSchemaAction.Ignore drops returned columns that the typed table does not
            ' have.
            ds.Dispatch_V2_Dispatched_Officers.Merge(Data_Fetcher.Get_Data("Dispatch_V2_Dispatched_Officers", Parameters), True, MissingSchemaAction.Ignore)
            Dim callTime As Date = CDate(r("RcvdTime"))
            ' The first four values are the call key, call type, location and received time.
            Dim values As New List(Of String)({r("pk_DispatchCall").ToString, r("CallType").ToString, r("Location").ToString, callTime.ToString})
            Dim times As New List(Of List(Of Double))
            For Each column As String In {"DispatchTime", "EnRouteTime", "ArrivalTime", "CompletedTime"}
                Dim minutes As New List(Of Double)
                For Each o As DataRow In ds.Dispatch_V2_Dispatched_Officers.Rows
                    ' Minutes after the call was received, with missing times skipped. For
                    ' example, received at 10:00 and dispatched at 10:04 and 10:10 gives 4 and 10:
                    ' average 7.0, shortest 4.0, longest 10.0.
                    If o(column) IsNot DBNull.Value Then minutes.Add(CDate(o(column)).Subtract(callTime).TotalMinutes)
                Next
                times.Add(minutes)
            Next
            ' Values are added as all four averages, then all four minimums, then all four
            ' maximums: 16 values per row, in the column order dtCallData must have.
            For Each pick As Func(Of List(Of Double), Double) In New Func(Of List(Of Double), Double)() {Function(m) m.Average, Function(m) m.Min, Function(m) m.Max}
                For Each minutes As List(Of Double) In times
                    ' A stage with no recorded times gives "".
                    values.Add(If(minutes.Count = 0, "", pick(minutes).ToString("0.0")))
                Next
            Next
            ds.dtCallData.Rows.Add(values.ToArray)
        Next
        Dim viewer As New Microsoft.Reporting.WinForms.ReportViewer With {.Dock = DockStyle.Fill, .Name = "ReportViewer1"}
        ' The data source name must match the dataset name used by the report definition.
        viewer.LocalReport.DataSources.Add(New Microsoft.Reporting.WinForms.ReportDataSource("dsAverage_dtCallData", ds.dtCallData))
        Dim window As New Form With {.Text = "Call Average Report", .Size = New Size(900, 600)}
        window.Controls.Add(viewer)
        window.Show()
        viewer.RefreshReport()
    End Sub

    ''' <summary>
    ''' Writes the results to the CSV files of ExportCSV (the calls and their officers, vehicles,
    ''' agencies and contacts), for Excel or as plain CSV, where the dispatcher saves them.
    ''' </summary>
    Private Sub btnExport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnExport.Click
        ' Nothing before any search, or after New_Search cleared the grid.
        Dim dt As DataTable = TryCast(dgvCallSearch.DataSource, DataTable)
        If dt Is Nothing Then Exit Sub
        Dim selection As New frmExportSelection
        If selection.ShowDialog() <> DialogResult.OK Then Exit Sub
        Dim dialog As New SaveFileDialog
        ' Export type 0 only changes the filter text; both choices save a .csv file.
        dialog.Filter = If(selection.Export_Type = 0, "Excel CSV files (*.csv)|*.csv", "CSV files (*.csv)|*.csv")
        dialog.DefaultExt = "csv"
        dialog.FileName = "CallSearch.csv"
        If dialog.ShowDialog() <> DialogResult.OK Then Exit Sub
        Dim export As New ExportCSV
        ' The whole result table is passed, including columns the grid does not show.
        export.Create_Export_File_CSV(dialog.FileName, dt)
    End Sub

#End Region

End Class
