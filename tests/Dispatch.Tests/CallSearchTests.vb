Imports System.Windows.Forms
Imports Dispatch

' Drives the call search window (ctlCallSearch) and the jobs reached from it and from the main
' window's Reports, Settings and menu items, through their own handlers, against the database of
' scripts/start-db.sh (the seeded dispatcher and calls of db/002-dispatch.sql).
Public Class CallSearchTests

    Private Shared Sub Log_On()
        Dim logon As New frmLogon
        Assert.True(logon.Logon("dispatcher", "dispatch"))
        Assert.True(logon.Select_Groups({0}))
        GlobalSettings.Get_Location_Master()
        Group_Generic_Call_Data.Group_Generic_Call_DataSet.Tables.Clear()
        Group_Generic_Call_Data.Load_Data()
        ' The stock themes next to the runner, where the program looks for them (as DispatchTests).
        Dim themes As String = IO.Path.Combine(Application.StartupPath, "Settings", "Themes")
        IO.Directory.CreateDirectory(themes)
        For Each file As String In IO.Directory.GetFiles(IO.Path.Combine(IO.Path.GetDirectoryName(GetType(UserSettings).Assembly.Location), "Settings", "Themes"))
            IO.File.Copy(file, IO.Path.Combine(themes, IO.Path.GetFileName(file)), True)
        Next
        UserSettings.Initilize_Theme("Default")
    End Sub

    Private Shared Sub Pump()
        For i As Integer = 1 To 20
            Application.DoEvents()
        Next
    End Sub

    Private Shared Function Find(Of T As Control)(ByVal parent As Control, ByVal name As String) As T
        Return CType(parent.Controls.Find(name, True)(0), T)
    End Function

    ' The search as the main window shows it: in a window of its own.
    Private Shared Function Open_Search() As ctlCallSearch
        Dim search As New ctlCallSearch With {.Dock = DockStyle.Fill}
        Dim host As New Form
        host.Controls.Add(search)
        host.Show()
        Pump()
        Return search
    End Function

    Private Shared Function Numbers(ByVal search As ctlCallSearch) As List(Of String)
        Dim grid As DataGridView = Find(Of DataGridView)(search, "dgvCallSearch")
        Return CType(grid.DataSource, DataTable).Rows.Cast(Of DataRow).Select(Function(r) r("DispatchNumber").ToString).ToList
    End Function

    ' Runs act while a modal dialog of type TForm is handled by handle (then closed if still open).
    Public Shared Sub With_Dialog(Of TForm As Form)(ByVal handle As Action(Of TForm), ByVal act As Action)
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   For Each f As Form In Application.OpenForms
                                       If TypeOf f Is TForm AndAlso f.Visible Then
                                           timer.Stop()
                                           handle(CType(f, TForm))
                                           Exit For
                                       End If
                                   Next
                               End Sub
        timer.Start()
        act()
        timer.Stop()
    End Sub

    <Fact>
    Public Sub Search_By_Number_Dates_And_Officer_And_Open_A_Call()
        Log_On()
        Dim old As New Security_Call With {.Group_ID = 200, .Location = "Old Hall", .Priority = 3, .Creation_Time = New Date(2020, 3, 4, 10, 0, 0)}
        old.Save_Call()
        Dim search As ctlCallSearch = Open_Search()
        Dim btnSearch As Button = Find(Of Button)(search, "btnSearch")

        Find(Of CheckBox)(search, "cbDispatchNumber").Checked = True
        Find(Of TextBox)(search, "tbDispatchNumber").Text = "26-00002"
        btnSearch.PerformClick()
        Assert.Equal({"26-00002"}, Numbers(search))

        Find(Of Button)(search, "btnNewSearch").PerformClick()
        Find(Of CheckBox)(search, "chkUseStartDate").Checked = True
        Find(Of CheckBox)(search, "chkUseEndDate").Checked = True
        Find(Of DateTimePicker)(search, "dtpStartDate").Value = New Date(2020, 3, 4)
        Find(Of DateTimePicker)(search, "dtpEndDate").Value = New Date(2020, 3, 4)
        btnSearch.PerformClick()
        Assert.Contains(old.Dispatch_Number, Numbers(search))
        Assert.DoesNotContain("26-00002", Numbers(search))

        Find(Of Button)(search, "btnNewSearch").PerformClick()
        Find(Of RadioButton)(search, "rbOfficer_Specific").Checked = True
        Find(Of ComboBox)(search, "cbOfficer_List").SelectedValue = 202
        btnSearch.PerformClick()
        Assert.Contains("26-00003", Numbers(search))
        Assert.DoesNotContain("26-00001", Numbers(search))

        ' Opening the found (completed) call shows it in the main window's call pane.
        Dim main As New frmMain
        GroupSettings.Master_Form = main
        Dim grid As DataGridView = Find(Of DataGridView)(search, "dgvCallSearch")
        grid.Rows(Numbers(search).IndexOf("26-00003")).Selected = True
        Find(Of Button)(search, "btnOpen").PerformClick()
        Assert.Equal(202, GlobalSettings.Active_Call_ID)
        Assert.True(GlobalSettings.Completed_Call)
        Assert.NotNull(main.childCall)
        Assert.Equal("26-00003", main.childCall.ActiveCall.Dispatch_Number)
        main.Close_Current_Call()
        search.FindForm.Close()
    End Sub

End Class
