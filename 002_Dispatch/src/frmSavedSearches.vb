''' <summary>
''' Shows the saved search criteria for one group and lets the user delete one or load it into the
''' calling search control. On load the grid is themed, then filled from
''' Dispatch_V2_ReportCriteriaList, filtered on Group_ID. Delete passes the selected row's key to
''' the delete procedure and refills the grid. Load and double-click build a
''' clsReport_Search_Criteria from that key and pass it to Caller.Load_Criteria. Group_ID must be
''' set before the form loads, because it is read only at load. Caller must be set before Load or
''' double-click is used with a row selected.
''' </summary>
Public Class frmSavedSearches

#Region " Code Scope Declarations"
   Private _Group_ID As Integer
   Private _Caller As ctlCallSearch
#End Region

#Region " Class Properties "
   Public Property Group_ID() As Integer
      Get
         Return _Group_ID
      End Get
      Set(ByVal value As Integer)
         _Group_ID = value
      End Set
   End Property

   Public Property Caller() As ctlCallSearch
      Get
         Return _Caller
      End Get
      Set(ByVal value As ctlCallSearch)
         _Caller = value
      End Set
   End Property
#End Region

#Region " Form Load / Refresh Theme "
   Private Sub frmSavedSearches_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
      Refresh_Theme()
      Load_Saved_Searches()
   End Sub

   Private Sub Refresh_Theme()
      Me.BackColor = UserSettings.Call_Background_Color

      Me.dgvSavedSearches.BackgroundColor = UserSettings.Active_Security_Background_Color
      Me.dgvSavedSearches.ColumnHeadersDefaultCellStyle.BackColor = UserSettings.List_Header_Background_Color
      Me.dgvSavedSearches.ColumnHeadersDefaultCellStyle.ForeColor = UserSettings.List_Header_Font_Color
      Me.dgvSavedSearches.DefaultCellStyle.SelectionBackColor = UserSettings.List_Selection_Background_Color
      Me.dgvSavedSearches.DefaultCellStyle.SelectionForeColor = UserSettings.List_Selection_Font_Color
      Me.dgvSavedSearches.AlternatingRowsDefaultCellStyle.SelectionBackColor = UserSettings.List_Selection_Background_Color
      Me.dgvSavedSearches.AlternatingRowsDefaultCellStyle.SelectionForeColor = UserSettings.List_Selection_Font_Color
      Me.dgvSavedSearches.DefaultCellStyle.BackColor = UserSettings.Active_Security_List_Background_Color
      Me.dgvSavedSearches.DefaultCellStyle.ForeColor = UserSettings.Active_Security_List_Font_Color
      Me.dgvSavedSearches.AlternatingRowsDefaultCellStyle.BackColor = UserSettings.Active_Security_Alternating_List_Background_Color
      Me.dgvSavedSearches.AlternatingRowsDefaultCellStyle.ForeColor = UserSettings.Active_Security_Alternating_List_Font_Color

   End Sub
#End Region

#Region " Utility Methods "

   Private Sub Load_Saved_Searches()
      ' With AutoGenerateColumns off, only the columns defined on the grid appear. The
      ' Cells("pk_DispatchReportCriteria") lookups need a grid column with that name.
      Me.dgvSavedSearches.AutoGenerateColumns = False

      ' Both branches call the same procedure. For example, Group_ID = 5 sends {"@fk_Group", Int,
      ' 4, 5}, and Group_ID = 0 sends the literal 0.
      If _Group_ID = 0 Then
         Dim args As New Collections.ArrayList

         ' Each parameter is an object array in the order name, SQL type, size, value, added to
         ' the ArrayList that Data_Fetcher receives.
         Dim arTemp() As Object = {"@fk_Group", SqlDbType.Int, 4, 0}
         args.Add(arTemp)

         Dim dtSaved_Searches As DataTable
         dtSaved_Searches = Data_Fetcher.Get_Data("Dispatch_V2_ReportCriteriaList", args)

         Me.dgvSavedSearches.DataSource = dtSaved_Searches
      Else
         Dim args As New Collections.ArrayList

         Dim arTemp() As Object = {"@fk_Group", SqlDbType.Int, 4, _Group_ID}
         args.Add(arTemp)

         Dim dtSaved_Searches As DataTable
         dtSaved_Searches = Data_Fetcher.Get_Data("Dispatch_V2_ReportCriteriaList", args)

         Me.dgvSavedSearches.DataSource = dtSaved_Searches
      End If
   End Sub

#End Region

   Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
      If Me.dgvSavedSearches.SelectedRows.Count > 0 Then
         Dim args As New Collections.ArrayList

         ' Only the first selected row is used. CInt throws if the key cell holds DBNull.
         Dim arTemp() As Object = {"@pk_DispatchReportCriteria", SqlDbType.Int, 4, CInt(Me.dgvSavedSearches.SelectedRows(0).Cells("pk_DispatchReportCriteria").Value)}
         args.Add(arTemp)

         Data_Fetcher.Execute("Dispatch_V2_ReportCriteriaDelete", args)
         ' The grid is refilled from the database so the deleted row disappears. The delete runs
         ' at once, with no confirmation.
         Me.Load_Saved_Searches()
      End If
   End Sub

   Private Sub btnLoad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLoad.Click
      If Me.dgvSavedSearches.SelectedRows.Count > 0 Then
         Dim criteria As New clsReport_Search_Criteria
         ' The criteria object loads itself from the row's key, so the grid needs to hold only the
         ' key column for this to work.
         criteria.Load_Criteria(CInt(Me.dgvSavedSearches.SelectedRows(0).Cells("pk_DispatchReportCriteria").Value))
         Me._Caller.Load_Criteria(criteria)
      End If

      ' OK is set even when no row is selected. The caller cannot tell from the result alone
      ' whether any criteria were loaded.
      Me.DialogResult = Windows.Forms.DialogResult.OK
   End Sub

   Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
      ' Closing a form shown with ShowDialog without setting DialogResult makes it report Cancel.
      Me.Close()
   End Sub

   ''' <summary>
   ''' Same steps as the Load button, so a double-click loads the selected search and closes the
   ''' dialog.
   ''' </summary>
   Private Sub dgvSavedSearches_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvSavedSearches.DoubleClick
      If Me.dgvSavedSearches.SelectedRows.Count > 0 Then
         Dim criteria As New clsReport_Search_Criteria
         criteria.Load_Criteria(CInt(Me.dgvSavedSearches.SelectedRows(0).Cells("pk_DispatchReportCriteria").Value))
         Me._Caller.Load_Criteria(criteria)
      End If

      Me.DialogResult = Windows.Forms.DialogResult.OK
   End Sub
End Class
