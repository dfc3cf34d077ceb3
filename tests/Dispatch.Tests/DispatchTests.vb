Imports Dispatch

' Drives the dispatch program's logon, group load, call lists and call saving through its own
' classes, against the database of scripts/start-db.sh (the seeded dispatcher of db/002-dispatch.sql).
Public Class DispatchTests

    ''' <summary>
    ''' Shared logon for every test here except the wrong-password one. Both calls must return True,
    ''' so a failed logon or group selection stops the test at this point. The results are kept in
    ''' the shared GlobalSettings and GroupSettings, which the other tests read afterwards.
    ''' </summary>
    Private Shared Function Log_On() As frmLogon
        Dim logon As New frmLogon
        Assert.True(logon.Logon("dispatcher", "dispatch"))
        Assert.True(logon.Select_Groups({0}))
        Return logon
    End Function

    ''' <summary>
    ''' Initilize_Theme reads <Application.StartupPath>\Settings\Themes, the runner's folder here, which
    ''' a new machine's runner lacks: the stock themes built next to the tests go there first.
    ''' </summary>
    Friend Shared Sub Copy_Stock_Themes()
        ' Directory.CreateDirectory does nothing when the folder already exists, so a runner that
        ' already has the folder is unaffected.
        Dim themes As String = IO.Path.Combine(System.Windows.Forms.Application.StartupPath, "Settings", "Themes")
        IO.Directory.CreateDirectory(themes)
        ' The source is Settings\Themes beside the assembly that defines UserSettings, so the
        ' stock themes come from wherever that build output sits.
        For Each file As String In IO.Directory.GetFiles(IO.Path.Combine(IO.Path.GetDirectoryName(GetType(UserSettings).Assembly.Location), "Settings", "Themes"))
            ' Overwrite is True, so a copy left by an earlier run is replaced instead of raising
            ' an IOException.
            IO.File.Copy(file, IO.Path.Combine(themes, IO.Path.GetFileName(file)), True)
        Next
    End Sub

    ' The rows the list form's grid (its only control) shows.
    Private Shared Function Rows_Of(ByVal list As System.Windows.Forms.Form) As IEnumerable(Of DataRow)
        ' The casts expect Controls(0) to be a DataGridView bound to a DataTable. Any other
        ' control or data source throws an InvalidCastException instead of failing an assertion.
        Return CType(CType(list.Controls(0), System.Windows.Forms.DataGridView).DataSource, DataTable).Rows.Cast(Of DataRow)()
    End Function

    <Fact>
    Public Sub Logon_Accepts_The_Dispatcher_And_Loads_The_Group()
        Log_On()
        ' The expected id 200 and the names come from the seeded dispatch data, so these checks
        ' hold only against that database.
        Assert.Equal(200, GlobalSettings.Authentication.ActiveUser.Id)
        Assert.Equal("dispatcher", GlobalSettings.UserName)
        Assert.False(String.IsNullOrEmpty(GlobalSettings.Session_Id))
        Assert.Equal("Campus Security", GlobalSettings.ActiveGroup.Name)
        Assert.True(GlobalSettings.ActiveGroup.IsSupervisor)
        Assert.Equal(Global_OfficerDispatchMode.Single_Call, GroupSettings.Dispatch_Mode)
        Assert.Equal(200, CInt(GlobalSettings.SelectedGroupList.Rows(0)("pk_Group")))
    End Sub

    <Fact>
    Public Sub Logon_Refuses_A_Wrong_Password()
        ' GlobalSettings is shared state. The Null check therefore needs ActiveUser to be Nothing
        ' after this failed attempt, even when an earlier test in the same process has logged on.
        Dim logon As New frmLogon
        Assert.False(logon.Logon("dispatcher", "wrong"))
        Assert.Null(GlobalSettings.Authentication.ActiveUser)
    End Sub

    <Fact>
    Public Sub Call_Lists_Are_Filled_And_A_Saved_Call_Is_Pending()
        Log_On()
        Dim active As New frmActiveSecurityCalls
        active.Load_Data()
        ' "26-00001" is a dispatch number expected in the seeded active calls.
        Assert.Contains(Rows_Of(active), Function(r) r("Dispatch Number").ToString = "26-00001")

        ' The Guid makes each run's location distinct. Group_ID 200 is the group that Log_On
        ' selected.
        Dim newCall As New Security_Call With {.Group_ID = 200, .Location = "Test Hall " & Guid.NewGuid.ToString("N"), .Priority = 2}
        newCall.Save_Call()
        ' A positive ID shows that Save_Call assigned the new row's key. Both pending-list checks
        ' below match on that key.
        Assert.True(newCall.ID > 0)
        Dim pending As New frmPendingSecurityCalls
        pending.Load_Data()
        Assert.Contains(Rows_Of(pending), Function(r) CInt(r("pk_DispatchCall")) = newCall.ID)

        ' Load_Data is called again on the same form so the grid rebinds. The completed call must
        ' then be gone from the pending list.
        newCall.Set_Completed(True)
        pending.Load_Data()
        Assert.DoesNotContain(Rows_Of(pending), Function(r) CInt(r("pk_DispatchCall")) = newCall.ID)
    End Sub

    <Fact>
    Public Sub A_Theme_Changes_The_Colours()
        Copy_Stock_Themes()
        Log_On()
        Dim pending As New frmPendingSecurityCalls
        ' The theme lives in the shared UserSettings and may be left over from another test, so
        ' Default is applied first to give a known starting colour.
        UserSettings.Initilize_Theme("Default")
        pending.Refresh_Theme()
        Dim before As System.Drawing.Color = pending.BackColor
        UserSettings.Initilize_Theme("Night")
        pending.Refresh_Theme()
        Assert.NotEqual(before, pending.BackColor)
        ' Besides differing from Default, the colour must equal the exact value that the Night
        ' theme sets.
        Assert.Equal(System.Drawing.Color.FromArgb(-14803416), pending.BackColor)
    End Sub

    <Fact>
    Public Sub Print_Shows_The_Active_Call_In_The_Report()
        Log_On()
        Group_Generic_Call_Data.Load_Data()   ' the master lists frmMain loads for the group
        Dim location As String = "Print Hall " & Guid.NewGuid.ToString("N")
        Dim newCall As New Security_Call With {.Group_ID = 200, .Location = location, .Priority = 2}
        newCall.Save_Call()
        ' The report window reads the call to show from GlobalSettings.Active_Call_ID, so this
        ' must be set before the window is created.
        GlobalSettings.Active_Call_ID = newCall.ID
        ' As frmMain's Print button does: the window loads the active call and renders its report.
        Dim report As New frmCallReportWindow
        ' DoEvents is run a fixed 20 times to process queued messages so the report can fill in.
        ' Nothing waits on a completion signal.
        report.Show()
        For i As Integer = 1 To 20
            System.Windows.Forms.Application.DoEvents()
        Next
        Dim texts As New System.Text.StringBuilder
        ' A depth-first walk with an explicit stack collects every nested control's Text. The
        ' location is then found whichever control shows it.
        Dim pending As New Stack(Of System.Windows.Forms.Control)({report})
        While pending.Count > 0
            Dim c As System.Windows.Forms.Control = pending.Pop()
            texts.AppendLine(c.Text)
            For Each child As System.Windows.Forms.Control In c.Controls
                pending.Push(child)
            Next
        End While
        ' The window is closed before asserting, so a failing Contains does not leave it open.
        report.Close()
        Assert.Contains(location, texts.ToString)
    End Sub

End Class
