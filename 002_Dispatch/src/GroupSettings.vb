''' <summary>
''' The settings of the active dispatcher group, loaded by GlobalSettings.SetCurrentGroup, and the
''' main and call windows that the rest of the program talks to. All members are Shared.
''' </summary>
Public Class GroupSettings

#Region "Windows"
    ''' <summary>
    ''' These shared windows are Nothing until the program assigns them, so any code that reaches
    ''' them before the main and call windows exist gets no window.
    ''' </summary>
    Public Shared Property Master_Form As frmMain
    Public Shared Property Master_Call_Form As frmCall
#End Region

#Region "Group Settings"
    Public Shared Property Time_Format As Global_TimeFormat
    Public Shared Property Dispatch_Mode As Global_OfficerDispatchMode
    ''' <summary>
    ''' The initial value matches Load_Data's fallback for a null OfficerStatusTitle column, so a
    ''' null column and a never-loaded group show the same title.
    ''' </summary>
    Public Shared Property Officer_Status_Title As String = "Officer Status"
    Public Shared Property Silent_Dispatch As Boolean
    Public Shared Property Assign_Report_Primary As Boolean
    Public Shared Property Enable_Quick_Calls As Boolean
    Public Shared Property Use_Single_Contact_Address As Boolean
    Public Shared Property Use_Advanced_Notes As Boolean
    Public Shared Property Allow_Advanced_Edit_Delete As Boolean
#End Region

#Region "Quick Keys"
    ''' <summary>
    ''' F1 to F12 hold the pk_DispatchShortcutAction of the key's action, 0 for none.
    ''' </summary>
    Public Shared Property F1 As Integer
    Public Shared Property F2 As Integer
    Public Shared Property F3 As Integer
    Public Shared Property F4 As Integer
    Public Shared Property F5 As Integer
    Public Shared Property F6 As Integer
    Public Shared Property F7 As Integer
    Public Shared Property F8 As Integer
    Public Shared Property F9 As Integer
    Public Shared Property F10 As Integer
    Public Shared Property F11 As Integer
    Public Shared Property F12 As Integer
#End Region

#Region "SPROC Calls"
    ''' <summary>
    ''' Reads the active group's settings; a group without a settings row keeps the defaults.
    ''' </summary>
    Public Shared Sub Load_Data()
        Dim qr As New ArrayList
        ' GlobalSettings.ActiveGroup must be set before this runs; its ID picks the settings row.
        qr.Add(New Object() {"@fk_DispatcherGroup", SqlDbType.Int, 4, GlobalSettings.ActiveGroup.ID})
        Dim dt As DataTable = Data_Fetcher.Get_Data("Dispatch_V2_GroupSettings_Get", qr)
        ' With no row, every property is left exactly as it is; nothing is reset.
        If dt.Rows.Count = 0 Then Exit Sub

        Dim row As DataRow = dt.Rows(0)
        ' Value_Or swaps only DBNull for the fallback, and CType then turns the stored number into
        ' the enum: a stored 1 gives TwentyFour_Hour, and a null gives Twelve_Hour. CType does not
        ' check the range, so an undefined number is kept as it is.
        Time_Format = CType(Value_Or(row("TimeFormat"), Global_TimeFormat.Twelve_Hour), Global_TimeFormat)
        Dispatch_Mode = CType(Value_Or(row("DispatchMode"), Global_OfficerDispatchMode.Multiple_Calls), Global_OfficerDispatchMode)
        Officer_Status_Title = Value_Or(row("OfficerStatusTitle"), "Officer Status")
        ' Value_Or returns Object, so the conversion to Boolean or Integer happens at run time
        ' when the property is assigned.
        Silent_Dispatch = Value_Or(row("SilentDispatch"), False)
        Assign_Report_Primary = Value_Or(row("AssignReportPrimary"), False)
        Enable_Quick_Calls = Value_Or(row("EnableQuickCalls"), False)
        Use_Single_Contact_Address = Value_Or(row("UseSingleContactAddress"), False)
        Use_Advanced_Notes = Value_Or(row("UseAdvancedNotes"), False)
        Allow_Advanced_Edit_Delete = Value_Or(row("AllowAdvancedEditDelete"), False)
        ' A null key column becomes 0, which these properties use for a key with no action.
        F1 = Value_Or(row("F1"), 0) : F2 = Value_Or(row("F2"), 0) : F3 = Value_Or(row("F3"), 0)
        F4 = Value_Or(row("F4"), 0) : F5 = Value_Or(row("F5"), 0) : F6 = Value_Or(row("F6"), 0)
        F7 = Value_Or(row("F7"), 0) : F8 = Value_Or(row("F8"), 0) : F9 = Value_Or(row("F9"), 0)
        F10 = Value_Or(row("F10"), 0) : F11 = Value_Or(row("F11"), 0) : F12 = Value_Or(row("F12"), 0)
    End Sub

    ''' <summary>
    ''' Writes the quick keys of the active group.
    ''' </summary>
    Public Shared Sub Save_Data()
        Dim qr As New ArrayList
        qr.Add(New Object() {"@fk_DispatcherGroup", SqlDbType.Int, 4, GlobalSettings.ActiveGroup.ID})
        ' Index i goes to parameter @F(i+1): i = 0 sends F1 as @F1 and i = 11 sends F12 as @F12,
        ' so the array must stay in F1 to F12 order.
        Dim keys() As Integer = {F1, F2, F3, F4, F5, F6, F7, F8, F9, F10, F11, F12}
        For i As Integer = 0 To 11
            qr.Add(New Object() {"@F" & (i + 1), SqlDbType.Int, 4, keys(i)})
        Next
        ' Only the group id and the twelve keys are sent; the other group settings are not written
        ' by this call.
        Data_Fetcher.Execute("Dispatch_V2_GroupSettings_Save", qr)
    End Sub

    ''' <summary>
    ''' Only DBNull is replaced. A value of Nothing, or any real value such as 0 or False, is
    ''' returned unchanged.
    ''' </summary>
    Private Shared Function Value_Or(ByVal value As Object, ByVal [default] As Object) As Object
        If value Is DBNull.Value Then Return [default]
        Return value
    End Function
#End Region

End Class
