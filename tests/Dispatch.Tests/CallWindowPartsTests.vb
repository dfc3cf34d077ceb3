Imports Dispatch
Imports System.Windows.Forms

' More of the call window through the main window (CallWindowTests' helpers): the dispatched
' officers' columns, the primary officer in the search, the representative's agency and the captions.
Partial Public Class CallWindowTests

    <Fact>
    Public Sub The_Call_Search_Shows_The_Primary_Officer_Of_A_Dispatched_Call()
        Dim main As frmMain = Start_Main()
        Try
            Dim officer As Integer = New_Officer(True)
            Dim callId As Integer = New_Call(main, "Primary Hall " & officer)
            Dim number As String = main.childCall.ActiveCall.Dispatch_Number
            Raise(main.childOfficers.dgvOfficers, "OnCellDoubleClick", New DataGridViewCellEventArgs(1, Select_Officer(main, officer)))

            Dim search As New ctlCallSearch With {.Dock = DockStyle.Fill}
            Dim host As New Form
            host.Controls.Add(search)
            host.Show()
            Pump()
            CType(search.Controls.Find("cbDispatchNumber", True)(0), CheckBox).Checked = True
            search.Controls.Find("tbDispatchNumber", True)(0).Text = number
            CType(search.Controls.Find("btnSearch", True)(0), Button).PerformClick()
            Dim found As DataRow = Rows_Of(CType(search.Controls.Find("dgvCallSearch", True)(0), DataGridView))(0)
            host.Close()
            Assert.Equal(callId, CInt(found("pk_DispatchCall")))
            Assert.Equal(Sql("SELECT [User] FROM [User] WHERE pk_User = " & officer).Rows(0)(0), found("Primary"))
        Finally
            Close_Main(main)
        End Try
    End Sub

    <Fact>
    Public Sub A_Representative_Keeps_The_Agency_Picked_In_Its_Tree()
        Dim agency As String = "Agency " & Guid.NewGuid.ToString("N").Substring(0, 8)
        Sql("INSERT INTO h_Agency (Agency, FullString, ParentID) VALUES ('" & agency & "', '" & agency & "', 1)")
        Dim main As frmMain = Start_Main()
        Try
            Dim callId As Integer = New_Call(main, "Liaison Hall " & agency)
            When_Shown(Of frmAddEditContact)(Sub(f)
                                                 f.TabControl_Entity.SelectedTab = f.TabPage_Agency
                                                 f.tbRepLastName.Text = "Liaison"
                                                 Dim tree As TreeView = f.ctlRepAgency.tvContent
                                                 tree.SelectedNode = tree.Nodes.Cast(Of TreeNode).Single(Function(n) n.Text = agency)
                                                 f.btnOK.PerformClick()
                                             End Sub)
            Part_Of(Of ctlIncidentContacts)(main.childCall.Tab_Page_Incident_Contacts).btnAdd.PerformClick()

            main.ToolStripButton_Close.PerformClick()
            main.Open_Call(callId)
            Dim contacts As ctlIncidentContacts = Part_Of(Of ctlIncidentContacts)(main.childCall.Tab_Page_Incident_Contacts)
            contacts.dgvContacts.Rows(0).Selected = True
            Dim shown As String = ""
            When_Shown(Of frmAddEditContact)(Sub(f)
                                                 shown = f.ctlRepAgency.tvContent.SelectedNode?.Text
                                                 f.btnCancel.PerformClick()
                                             End Sub)
            contacts.btnEdit.PerformClick()
            Assert.Equal(agency, shown)
        Finally
            Close_Main(main)
        End Try
    End Sub

End Class
