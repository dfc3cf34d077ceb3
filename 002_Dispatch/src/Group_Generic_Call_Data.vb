''' <summary>
''' Builds one shared DataSet of per-group lookup tables for the selected dispatcher groups, naming
''' them "&lt;group key&gt;:CallSource", ":Priority", ":CallType" and ":QuickCallType", plus
''' "MasterLabelData". Load_Data fetches one combined list per kind for all groups, splits rows by
''' fk_DispatcherGroup into per-group tables, then adds empty fixed-schema tables for groups with no
''' rows, so a lookup by name finds a table for every selected group. Load_Data never clears the
''' set, and adding a name already present throws, so it needs an empty set. Reload_Data keeps the
''' officer list, clears the set and reruns Load_Data with _Refreshing set, which skips the
''' issued-in-error fetch.
''' </summary>
Public Class Group_Generic_Call_Data

    ''' <summary>
    ''' True only while Reload_Data runs Load_Data; if Load_Data throws, it stays True.
    ''' </summary>
    Private Shared _Refreshing As Boolean
    ''' <summary>
    ''' Copy saved by Reload_Data so the officer list survives Tables.Clear; Nothing on a first
    ''' load.
    ''' </summary>
    Private Shared _Master_Officer_List As DataTable
    Private Shared _Group_Generic_Call_Data As New DataSet

    Public Shared Property Group_Generic_Call_DataSet() As DataSet
        Get
            Return _Group_Generic_Call_Data
        End Get
        Set(ByVal value As DataSet)
            _Group_Generic_Call_Data = value
        End Set
    End Property

    Public Shared Sub Load_Data()
        ' Put the saved officer list back first; Reload_Data finds it by the name
        ' Master_Officer_List, a table Load_Data itself never creates.
        If _Master_Officer_List IsNot Nothing Then
            _Group_Generic_Call_Data.Tables.Add(_Master_Officer_List)
        End If


        Dim where_group As String
        Dim DispatchCallSource_Data, Priorities, DispatchCallType_Data As DataTable
        Dim qr As System.Collections.ArrayList, spncgroup As Object, spncDispatchSource() As Object
        Dim filters As String = ""

        ' Builds the same comma list as GlobalSettings.Selected_Group_IDs, e.g. "3,7", sent as
        ' VarChar(500).
        For Each row As DataRow In GlobalSettings.SelectedGroupList.Rows

            If filters = "" Then
                filters = row("pk_Group")
            Else
                filters += "," & row("pk_Group")
            End If
        Next


        DispatchCallSource_Data = New DataTable

        qr = New System.Collections.ArrayList
        spncDispatchSource = {"@fk_DispatcherGroup", SqlDbType.VarChar, 500, filters}
        qr.Add(spncDispatchSource)


        DispatchCallSource_Data = Data_Fetcher.Get_Data("Dispatch_V2_DispatchCallSourceList", qr)

        'Add Group's Call Sources
        where_group = ""
        For Each row As DataRow In DispatchCallSource_Data.Rows
            ' A new table starts whenever the group key differs from the previous row, so the
            ' procedure's rows must come grouped by fk_DispatcherGroup; a group that showed up
            ' again later would add the same table name twice and throw.
            If where_group = "" Or Not where_group.Trim = row("fk_DispatcherGroup").ToString.Trim Then
                where_group = row("fk_DispatcherGroup")
                Dim tmpDispatchCallSource_Data As DataTable = New DataTable
                ' Clone copies columns only; the rows come from the Select below, which gathers
                ' all of this group's rows at once.
                tmpDispatchCallSource_Data = DispatchCallSource_Data.Clone
                tmpDispatchCallSource_Data.TableName = where_group & ":CallSource"
                Dim ncdsd As DataColumn = New DataColumn
                Dim gdra2() As DataRow
                Dim nr As DataRow
                Dim i As Integer
                ' The key is put into the filter unquoted, so it has to be numeric.
                gdra2 = DispatchCallSource_Data.Select("fk_DispatcherGroup = " & where_group)
                For i = 0 To gdra2.Length - 1
                    nr = tmpDispatchCallSource_Data.NewRow
                    nr.ItemArray = gdra2(i).ItemArray

                    tmpDispatchCallSource_Data.Rows.Add(nr)
                Next
                _Group_Generic_Call_Data.Tables.Add(tmpDispatchCallSource_Data)
            End If
        Next
        'Add Groups Call Sources
        For Each group As DataRow In GlobalSettings.SelectedGroupList.Rows


            ' Groups with no call sources get an empty four-column table under the same name.
            Dim Call_Sources As String = group.Item("pk_Group") & ":CallSource"
            If Not _Group_Generic_Call_Data.Tables.Contains(Call_Sources) Then

                Dim tmpDispatchCallSource_Data As DataTable = New DataTable
                tmpDispatchCallSource_Data.TableName = Call_Sources
                Dim pk_DispatchCallSource As New DataColumn("pk_DispatchCallSource", Type.GetType("System.Int32"))
                Dim DispatchCallSource As New DataColumn("DispatchCallSource", Type.GetType("System.String"))
                Dim abbreviation As New DataColumn("abbreviation", Type.GetType("System.String"))
                Dim fk_DispatcherGroup As New DataColumn("fk_DispatcherGroup", Type.GetType("System.Int32"))
                tmpDispatchCallSource_Data.Columns.Add(pk_DispatchCallSource)
                tmpDispatchCallSource_Data.Columns.Add(DispatchCallSource)
                tmpDispatchCallSource_Data.Columns.Add(abbreviation)
                tmpDispatchCallSource_Data.Columns.Add(fk_DispatcherGroup)
                _Group_Generic_Call_Data.Tables.Add(tmpDispatchCallSource_Data)
            End If

        Next
        ' Priorities are fetched once with no parameters and the same list is given to every
        ' group.
        Priorities = New DataTable
        qr.Clear()
        Priorities = Data_Fetcher.Get_Data("Dispatch_V2_SecurityCallPriorityList", qr)
        For cti As Integer = 0 To GlobalSettings.SelectedGroupList.Rows.Count - 1
            ' Renamed before Copy so each copy carries its group's name; a copy is needed because
            ' a DataTable can belong to only one DataSet. The key is the first column of the group
            ' row.
            Priorities.TableName = GlobalSettings.SelectedGroupList.Rows(cti)(0) & ":Priority"
            Dim Group_Priorities As DataTable = New DataTable
            Group_Priorities = Priorities.Copy
            _Group_Generic_Call_Data.Tables.Add(Group_Priorities)
        Next

        DispatchCallType_Data = New DataTable
        qr.Clear()
        spncgroup = {"@fk_DispatcherGroup", SqlDbType.VarChar, 500, filters}
        qr.Add(spncgroup)


        DispatchCallType_Data = Data_Fetcher.Get_Data("Dispatch_V2_SecurityCallTypeList", qr)

        'Add Group's Call Type
        where_group = ""
        For Each row As DataRow In DispatchCallType_Data.Rows
            If where_group = "" Or Not where_group.Trim = row("fk_DispatcherGroup").ToString.Trim Then
                where_group = row("fk_DispatcherGroup")
                Dim tmpDispatchCallType_Data As DataTable = New DataTable

                tmpDispatchCallType_Data = DispatchCallType_Data.Clone
                tmpDispatchCallType_Data.TableName = where_group & ":CallType"
                Dim ncdsd As DataColumn = New DataColumn
                ' Display text built from columns 1 and 2 by position: name "Burglary" with
                ' abbreviation "BURG" gives "Burglary (BURG)", and a blank abbreviation gives
                ' "Burglary".
                ncdsd.ColumnName = "Combined"
                tmpDispatchCallType_Data.Columns.Add(ncdsd)
                Dim gdra2() As DataRow
                Dim nr As DataRow
                Dim i As Integer
                gdra2 = DispatchCallType_Data.Select("fk_DispatcherGroup = " & where_group)
                For i = 0 To gdra2.Length - 1
                    nr = tmpDispatchCallType_Data.NewRow
                    nr.ItemArray = gdra2(i).ItemArray
                    If gdra2(i)(2).ToString <> "" Then
                        nr.Item("Combined") = gdra2(i)(1).ToString & " (" & gdra2(i)(2).ToString & ")"
                    Else
                        nr.Item("Combined") = gdra2(i)(1).ToString
                    End If
                    tmpDispatchCallType_Data.Rows.Add(nr)
                Next
                _Group_Generic_Call_Data.Tables.Add(tmpDispatchCallType_Data)
            End If
        Next

        'Add Quick Call Call Types
        If GroupSettings.Enable_Quick_Calls = True Then
            ' Quick call types are fetched only when GroupSettings.Enable_Quick_Calls is True,
            ' then split the same way under ":QuickCallType".
            Dim QuickCallType_Data As DataTable
            QuickCallType_Data = New DataTable
            qr.Clear()
            spncgroup = {"@fk_DispatcherGroup", SqlDbType.VarChar, 500, filters}
            qr.Add(spncgroup)


            QuickCallType_Data = Data_Fetcher.Get_Data("Dispatch_V2_SecurityCallTypeList_Quick", qr)
            where_group = ""
            For Each row As DataRow In QuickCallType_Data.Rows
                If where_group = "" Or Not where_group.Trim = row("fk_DispatcherGroup").ToString.Trim Then
                    where_group = row("fk_DispatcherGroup")

                    Dim tmpDispatchCallType_Data As DataTable = New DataTable

                    tmpDispatchCallType_Data = QuickCallType_Data.Clone
                    tmpDispatchCallType_Data.TableName = where_group & ":QuickCallType"
                    Dim ncdsd As DataColumn = New DataColumn
                    ncdsd.ColumnName = "Combined"
                    tmpDispatchCallType_Data.Columns.Add(ncdsd)
                    Dim gdra2() As DataRow
                    Dim nr As DataRow
                    Dim i As Integer
                    gdra2 = QuickCallType_Data.Select("fk_DispatcherGroup = " & where_group)
                    For i = 0 To gdra2.Length - 1
                        nr = tmpDispatchCallType_Data.NewRow
                        nr.ItemArray = gdra2(i).ItemArray
                        If gdra2(i)(2).ToString <> "" Then
                            nr.Item("Combined") = gdra2(i)(1).ToString & " (" & gdra2(i)(2).ToString & ")"
                        Else
                            nr.Item("Combined") = gdra2(i)(1).ToString
                        End If
                        tmpDispatchCallType_Data.Rows.Add(nr)
                    Next
                    _Group_Generic_Call_Data.Tables.Add(tmpDispatchCallType_Data)
                End If
            Next


        End If
        'Add Groups Call Types
        For Each group As DataRow In GlobalSettings.SelectedGroupList.Rows


            ' Placeholder tables have no Combined column, unlike the tables filled above, so code
            ' that reads Combined gets nothing from a group without call types.
            Dim Call_Types As String = group.Item("pk_Group") & ":CallType"
            If Not _Group_Generic_Call_Data.Tables.Contains(Call_Types) Then

                Dim tmpDispatchCallType_Data As DataTable = New DataTable
                tmpDispatchCallType_Data.TableName = Call_Types
                Dim pk_DispatchCallSource As New DataColumn("pk_SecurityCallType", Type.GetType("System.Int32"))
                Dim DispatchCallSource As New DataColumn("SecurityCallType", Type.GetType("System.String"))
                Dim abbreviation As New DataColumn("abbreviation", Type.GetType("System.String"))
                Dim fk_DispatcherGroup As New DataColumn("fk_DispatcherGroup", Type.GetType("System.Int32"))
                tmpDispatchCallType_Data.Columns.Add(pk_DispatchCallSource)
                tmpDispatchCallType_Data.Columns.Add(DispatchCallSource)
                tmpDispatchCallType_Data.Columns.Add(abbreviation)
                tmpDispatchCallType_Data.Columns.Add(fk_DispatcherGroup)
                _Group_Generic_Call_Data.Tables.Add(tmpDispatchCallType_Data)
            End If

            ' Added even when quick calls are off, so every selected group has a :QuickCallType
            ' table.
            Dim Quick_Call_Types As String = group.Item("pk_Group") & ":QuickCallType"
            If Not _Group_Generic_Call_Data.Tables.Contains(Quick_Call_Types) Then

                Dim tmpDispatchCallType_Data As DataTable = New DataTable
                tmpDispatchCallType_Data.TableName = Quick_Call_Types
                Dim pk_DispatchCallSource As New DataColumn("pk_SecurityCallType", Type.GetType("System.Int32"))
                Dim DispatchCallSource As New DataColumn("SecurityCallType", Type.GetType("System.String"))
                Dim abbreviation As New DataColumn("abbreviation", Type.GetType("System.String"))
                Dim fk_DispatcherGroup As New DataColumn("fk_DispatcherGroup", Type.GetType("System.Int32"))
                tmpDispatchCallType_Data.Columns.Add(pk_DispatchCallSource)
                tmpDispatchCallType_Data.Columns.Add(DispatchCallSource)
                tmpDispatchCallType_Data.Columns.Add(abbreviation)
                tmpDispatchCallType_Data.Columns.Add(fk_DispatcherGroup)
                _Group_Generic_Call_Data.Tables.Add(tmpDispatchCallType_Data)
            End If
        Next


        'Add Issued in Error
        For i As Integer = 0 To GlobalSettings.SelectedGroupList.Rows.Count - 1
            ' Skipped on reload because GlobalSettings.Issued_In_Error keeps its entries and
            ' Hashtable.Add would throw on a key already there.
            If _Refreshing = False Then


                Dim spncIssuedInError() As Object
                Dim Issued_In_Error_Data As DataTable
                qr = New System.Collections.ArrayList

                spncIssuedInError = {"@fk_DispatcherGroup", SqlDbType.Int, 4, GlobalSettings.SelectedGroupList.Rows(i).Item(0)}
                qr.Add(spncIssuedInError)

                Issued_In_Error_Data = New DataTable
                Issued_In_Error_Data = Data_Fetcher.Get_Data("Dispatch_V2_IssuedInError_Check", qr)
                ' Stores the first cell of the first row as text; the procedure must return at
                ' least one row, or Rows(0) throws.
                GlobalSettings.Issued_In_Error.Add(GlobalSettings.SelectedGroupList.Rows(i).Item(0), Issued_In_Error_Data.Rows(0).Item(0).ToString)


            End If
        Next
        'Add Label Data
        Load_Label_Data()
    End Sub
    ''' <summary>
    ''' The officer list is copied before Tables.Clear, and _Refreshing is set around Load_Data so
    ''' issued-in-error entries are not added again.
    ''' </summary>
    Public Shared Sub Reload_Data()
        _Refreshing = True
        _Master_Officer_List = _Group_Generic_Call_Data.Tables("Master_Officer_List").Copy
        _Group_Generic_Call_Data.Tables.Clear()


        Load_Data()
        _Refreshing = False
    End Sub

    ''' <summary>
    ''' Loads every row of DispatchLabelTitles as one table, MasterLabelData, shared by all groups;
    ''' it is added on each load, which works only because Reload_Data clears the set first.
    ''' </summary>
    Public Shared Sub Load_Label_Data()
        Dim qr As ArrayList
        Dim spncstrsql() As Object


        Dim Active_Label_Titles As DataTable
        Active_Label_Titles = New DataTable
        qr = New ArrayList
        Dim strSQL As String = ""
        strSQL &= "SELECT * FROM DispatchLabelTitles"
        spncstrsql = {"@strSQL", SqlDbType.Text, 2147483647, strSQL}
        qr.Add(spncstrsql)

        Active_Label_Titles = Data_Fetcher.Get_Data("Dispatch_V2_Master_SQL_Engine_Select", qr)
        Active_Label_Titles.TableName = "MasterLabelData"
        _Group_Generic_Call_Data.Tables.Add(Active_Label_Titles)
    End Sub
End Class
