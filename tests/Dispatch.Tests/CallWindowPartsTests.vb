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

End Class
