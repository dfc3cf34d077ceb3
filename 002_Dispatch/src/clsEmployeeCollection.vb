''' <summary>
''' Builds a SQL query listing active people with their user ID, badge, AKA and group, limited to
''' the groups in GlobalSettings.SelectedGroupList. The selected group keys are joined into a comma
''' string, which fn_Split turns back into rows inside the query. An optional search term filters on
''' user, last name or first name. The finished SQL text is passed as a single parameter to a select
''' procedure through Data_Fetcher.
''' </summary>
Public Class clsEmployeeCollection
    Public Function Search_Employees(ByVal Search As String) As DataTable
        ' Holds the comma-joined pk_Group values, so groups 3 and 7 give "3,7". It stays empty
        ' when no group is selected.
        Dim strGroups As String = ""
        For Each r As DataRow In GlobalSettings.SelectedGroupList.Rows
            If strGroups = "" Then
                strGroups = r("pk_Group")
            Else
                strGroups += "," & r("pk_Group")
            End If
        Next
        Dim param As New ArrayList
        Dim p() As Object
        Dim strSQL As String = ""

        ' With no search term, every active member of the selected groups is returned. Because
        ' Group is one of the DISTINCT columns, a person in two selected groups gets one row per
        ' group.
        If Search = "" Then
            strSQL += "Select DISTINCT pk_Person,"
            strSQL += "FirstName,"
            strSQL += "LastName,"
            strSQL += "MiddleName,"
            strSQL += "[User].pk_User as ID,"
            strSQL += "[User].[User] AS Badge,"
            strSQL += "[User].[AKA] AS AKA,"
            strSQL += "[Group].[Group],"
            strSQL += "[Group].pk_Group as Group_Id"
            strSQL += " FROM person"
            strSQL += " INNER JOIN [User] ON fk_Person=pk_Person"
            strSQL += " INNER JOIN [GroupMember] ON fk_Member=[User].pk_User"
            strSQL += " INNER JOIN [Group] ON pk_group=[GroupMember].fk_Group"
            strSQL += " WHERE person.IsInactive = 0 AND [Group].pk_Group IN (SELECT item FROM fn_Split('" & strGroups & "',','))"
        Else
            ' Doubling single quotes keeps a term such as O'Neil inside the string literal as
            ' '%O''Neil%'.
            Dim strSearch As String = Replace(Search, "'", "''")
            strSQL += "SELECT DISTINCT pk_Person,"
            strSQL += "FirstName,"
            strSQL += "LastName,"
            strSQL += "MiddleName,"
            strSQL += "[User].pk_User as ID,"
            strSQL += "[User].[User] AS Badge,"
            strSQL += "[User].[AKA] AS AKA,"
            strSQL += "[Group].[Group],"
            strSQL += "[Group].pk_Group as Group_Id"
            strSQL += " FROM person"
            strSQL += " INNER JOIN [User] ON fk_Person=pk_Person"
            strSQL += " INNER JOIN [GroupMember] ON fk_Member=[User].pk_User"
            strSQL += " INNER JOIN [Group] ON pk_group=[GroupMember].fk_Group"
            strSQL += " WHERE "
            ' Each column is matched on a substring anywhere in its value. The parentheses make
            ' the active and group conditions apply to all three alternatives.
            strSQL += "([User] LIKE '%" & strSearch & "%' "
            strSQL += " OR LastName LIKE '%" & strSearch & "%' "
            strSQL += " OR firstName LIKE '%" & strSearch & "%')"
            strSQL += " AND person.IsInactive=0 AND [Group].pk_Group IN (SELECT item FROM fn_Split('" & strGroups & "',','))"
            strSQL += " Order By LastName,FirstName, MiddleName"
        End If

        ' Each parameter is a name, type, size and value array; here the whole SQL text is sent as
        ' one Text value sized Integer.MaxValue.
        p = {"@strSQL", SqlDbType.Text, Integer.MaxValue, strSQL}
        param.Add(p)
        Return Data_Fetcher.Get_Data("Dispatch_V2_Master_SQL_Engine_Select", param)
    End Function
End Class
