''' <summary>
''' Holds one saved report search from DispatchReportCriteria. Many properties are Object so they
''' can hold a value, Nothing or DBNull.Value; Insert_Criteria writes NULL for Nothing and DBNull.Value.
''' </summary>
Public Class clsReport_Search_Criteria
    ''' <summary>
    ''' The constructor sets nothing, so a new instance starts with every Object and String field as
    ''' Nothing and every Boolean as False until Load_Criteria or the property setters fill them.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Holds the primary key of the row as Load_Criteria read it. Update_Criteria uses it in its
    ''' WHERE clause, and Insert_Criteria never writes it.
    ''' </summary>
    Private _Criteria_ID As Object
    Public Property Criteria_ID() As Object
        Get
            Return _Criteria_ID
        End Get
        Set(ByVal value As Object)
            _Criteria_ID = value
        End Set
    End Property

    ''' <summary>
    ''' Saved through Sql_Number, so it must be Nothing, DBNull.Value, an empty string, or something
    ''' Convert.ToDecimal accepts; anything else makes the save throw.
    ''' </summary>
    Private _DispatcherId As Object
    Public Property Dispatcher_ID() As Object
        Get
            Return _DispatcherId
        End Get
        Set(ByVal value As Object)
            _DispatcherId = value
        End Set
    End Property

    ''' <summary>
    ''' Loaded from the IncidentIds column and saved back to it as one quoted text value, so
    ''' whatever list it holds is stored as a single string.
    ''' </summary>
    Private _SecurityCallTypes As Object
    Public Property Security_Call_Types() As Object
        Get
            Return _SecurityCallTypes
        End Get
        Set(ByVal value As Object)
            _SecurityCallTypes = value
        End Set
    End Property

    ''' <summary>
    ''' Maps to the LocationIds column. It is saved through Sql_Text, so Nothing or DBNull.Value is
    ''' stored as an empty string, not as NULL.
    ''' </summary>
    Private _LocationIds As Object
    Public Property Location_ID() As Object
        Get
            Return _LocationIds
        End Get
        Set(ByVal value As Object)
            _LocationIds = value
        End Set
    End Property

    Private _ShowOnlyCompletedCalls As Boolean
    Public Property Show_Only_CompletedCalls() As Boolean
        Get
            Return _ShowOnlyCompletedCalls
        End Get
        Set(ByVal value As Boolean)
            _ShowOnlyCompletedCalls = value
        End Set
    End Property

    Private _ShowWorkOrders As Boolean
    Public Property Show_WorkOrders() As Boolean
        Get
            Return _ShowWorkOrders
        End Get
        Set(ByVal value As Boolean)
            _ShowWorkOrders = value
        End Set
    End Property

    Private _ShowSecurityCalls As Boolean
    Public Property Show_SecurityCalls() As Boolean
        Get
            Return _ShowSecurityCalls
        End Get
        Set(ByVal value As Boolean)
            _ShowSecurityCalls = value
        End Set
    End Property

    ''' <summary>
    ''' Load_Criteria assigns the StartDate column to this String field by implicit conversion. It
    ''' is saved back as quoted text, so Nothing is stored as ''.
    ''' </summary>
    Private _StartDate As String
    Public Property Start_Date() As String
        Get
            Return _StartDate
        End Get
        Set(ByVal value As String)
            _StartDate = value
        End Set
    End Property

    Private _EndDate As String
    Public Property End_Date() As String
        Get
            Return _EndDate
        End Get
        Set(ByVal value As String)
            _EndDate = value
        End Set
    End Property

    ''' <summary>
    ''' Saved as a number. Text that Convert.ToDecimal cannot parse, such as "abc", makes
    ''' Insert_Criteria or Update_Criteria throw before any SQL is sent.
    ''' </summary>
    Private _QuickDate As Object
    Public Property QuickDate() As Object
        Get
            Return _QuickDate
        End Get
        Set(ByVal value As Object)
            _QuickDate = value
        End Set
    End Property

    Private _OfficerId As Object
    Public Property Officer_ID() As Object
        Get
            Return _OfficerId
        End Get
        Set(ByVal value As Object)
            _OfficerId = value
        End Set
    End Property

    Private _PriorityFrom As Object
    Public Property Priority_From() As Object
        Get
            Return _PriorityFrom
        End Get
        Set(ByVal value As Object)
            _PriorityFrom = value
        End Set
    End Property

    Private _PriorityTo As Object
    Public Property Priority_To() As Object
        Get
            Return _PriorityTo
        End Get
        Set(ByVal value As Object)
            _PriorityTo = value
        End Set
    End Property

    ''' <summary>
    ''' Maps to fk_Group. Insert_Criteria writes it, but Update_Criteria leaves that column as it
    ''' was.
    ''' </summary>
    Private _GroupID As Object
    Public Property Group_ID() As Object
        Get
            Return _GroupID
        End Get
        Set(ByVal value As Object)
            _GroupID = value
        End Set
    End Property

    Private _ShowGraph As Boolean
    Public Property Show_Graph() As Boolean
        Get
            Return _ShowGraph
        End Get
        Set(ByVal value As Boolean)
            _ShowGraph = value
        End Set
    End Property

    Private _ShowConfidentialNotes As Boolean
    Public Property Show_Confidential_Notes() As Boolean
        Get
            Return _ShowConfidentialNotes
        End Get
        Set(ByVal value As Boolean)
            _ShowConfidentialNotes = value
        End Set
    End Property

    ''' <summary>
    ''' Maps to fk_CallSource. It is written as a plain number, or NULL when Sql_Number gives an
    ''' empty string.
    ''' </summary>
    Private _CallSource As Object
    Public Property Call_Source() As Object
        Get
            Return _CallSource
        End Get
        Set(ByVal value As Object)
            _CallSource = value
        End Set
    End Property

    Private _ReportType As String
    Public Property Report_Type() As String
        Get
            Return _ReportType
        End Get
        Set(ByVal value As String)
            _ReportType = value
        End Set
    End Property

    Private _Name As String
    Public Property Name() As String
        Get
            Return _Name
        End Get
        Set(ByVal value As String)
            _Name = value
        End Set
    End Property

    Private _Note As String
    Public Property Note() As String
        Get
            Return _Note
        End Get
        Set(ByVal value As String)
            _Note = value
        End Set
    End Property

    ''' <summary>
    ''' Read from and written to the UserName column. Like Name and Note, it is set only by an
    ''' insert, never by an update.
    ''' </summary>
    Private _Creator As String
    Public Property Creator() As String
        Get
            Return _Creator
        End Get
        Set(ByVal value As String)
            _Creator = value
        End Set
    End Property

    Private _DispatchNumber As String
    Public Property DispatchNumber() As String
        Get
            Return _DispatchNumber
        End Get
        Set(ByVal value As String)
            _DispatchNumber = value
        End Set
    End Property

    Private _ShowIssuedInError As Boolean
    Public Property ShowIssuedInError() As Boolean
        Get
            Return _ShowIssuedInError
        End Get
        Set(ByVal value As Boolean)
            _ShowIssuedInError = value
        End Set
    End Property

    Private _SearchBothIncidents As Boolean
    Public Property SearchBothIncidents() As Boolean
        Get
            Return _SearchBothIncidents
        End Get
        Set(ByVal value As Boolean)
            _SearchBothIncidents = value
        End Set
    End Property

    Private _Include_Quick_Calls As Boolean
    Public Property Include_Quick_Calls() As Boolean
        Get
            Return _Include_Quick_Calls
        End Get
        Set(ByVal value As Boolean)
            _Include_Quick_Calls = value
        End Set
    End Property

    Private _Only_Quick_Calls As Boolean
    Public Property Only_Quick_Calls() As Boolean
        Get
            Return _Only_Quick_Calls
        End Get
        Set(ByVal value As Boolean)
            _Only_Quick_Calls = value
        End Set
    End Property

    ''' <summary>
    ''' Fetches one criteria row by key through the Dispatch_V2_ReportCriteriaGet procedure and
    ''' copies each column into its backing field, replacing whatever the instance held before.
    ''' </summary>
    Public Sub Load_Criteria(ByVal ID As Integer)
        Dim ArgList As New ArrayList
        ' Each parameter is a four-slot array holding name, SqlDbType, size and value in that
        ' order. Every call to Data_Fetcher in this class builds the same layout.
        Dim Args(3) As Object

        Dim Data_Table As New DataTable

        Args(0) = "@pk_DispatchReportCriteria"
        Args(1) = SqlDbType.Int
        Args(2) = 4
        Args(3) = ID
        ArgList.Add(Args)

        Data_Table = Data_Fetcher.Get_Data("Dispatch_V2_ReportCriteriaGet", ArgList)

        ' Only the first row is read, so ID must match a row. If the result is empty, Rows(0)
        ' throws an IndexOutOfRangeException before any field is set.
        If Not Data_Table.Rows(0)("pk_DispatchReportCriteria") Is DBNull.Value Then
            _Criteria_ID = Data_Table.Rows(0)("pk_DispatchReportCriteria")
        Else
            _Criteria_ID = Nothing
        End If

        If Not Data_Table.Rows(0)("DispatcherId") Is DBNull.Value Then
            _DispatcherId = Data_Table.Rows(0)("DispatcherId")
        Else
            _DispatcherId = Nothing
        End If

        ' Boolean flags fall back to False on NULL, while key, ID and text fields fall back to
        ' Nothing. A reload therefore cannot leave an old value behind.
        If Not Data_Table.Rows(0)("ShowWorkOrders") Is DBNull.Value Then
            _ShowWorkOrders = Data_Table.Rows(0)("ShowWorkOrders")
        Else
            _ShowWorkOrders = False
        End If

        If Not Data_Table.Rows(0)("ShowSecurityCalls") Is DBNull.Value Then
            _ShowSecurityCalls = Data_Table.Rows(0)("ShowSecurityCalls")
        Else
            _ShowSecurityCalls = False
        End If

        If Not Data_Table.Rows(0)("OnlyCompletedCalls") Is DBNull.Value Then
            _ShowOnlyCompletedCalls = Data_Table.Rows(0)("OnlyCompletedCalls")
        Else
            _ShowOnlyCompletedCalls = False
        End If

        ' The database value is converted implicitly to String here. A non-text column arrives in
        ' whatever form that conversion gives.
        If Not Data_Table.Rows(0)("StartDate") Is DBNull.Value Then
            _StartDate = Data_Table.Rows(0)("StartDate")
        Else
            _StartDate = Nothing
        End If

        If Not Data_Table.Rows(0)("EndDate") Is DBNull.Value Then
            _EndDate = Data_Table.Rows(0)("EndDate")
        Else
            _EndDate = Nothing
        End If

        If Not Data_Table.Rows(0)("QuickDate") Is DBNull.Value Then
            _QuickDate = Data_Table.Rows(0)("QuickDate")
        Else
            _QuickDate = Nothing
        End If

        ' The priorities fall back to DBNull.Value, not Nothing; Insert_Criteria writes NULL for
        ' either.
        If Not Data_Table.Rows(0)("PriorityFrom") Is DBNull.Value Then
            _PriorityFrom = Data_Table.Rows(0)("PriorityFrom")
        Else
            _PriorityFrom = DBNull.Value
        End If

        If Not Data_Table.Rows(0)("PriorityTo") Is DBNull.Value Then
            _PriorityTo = Data_Table.Rows(0)("PriorityTo")
        Else
            _PriorityTo = DBNull.Value
        End If

        If Not Data_Table.Rows(0)("OfficerID") Is DBNull.Value Then
            _OfficerId = Data_Table.Rows(0)("OfficerID")
        Else
            _OfficerId = Nothing
        End If

        ' Name and Note are loaded, but only Insert_Criteria writes them, so edits to these
        ' properties are not kept by Update_Criteria.
        If Not Data_Table.Rows(0)("Name") Is DBNull.Value Then
            _Name = Data_Table.Rows(0)("Name")
        Else
            _Name = Nothing
        End If

        If Not Data_Table.Rows(0)("Note") Is DBNull.Value Then
            _Note = Data_Table.Rows(0)("Note")
        Else
            _Note = Nothing
        End If

        If Not Data_Table.Rows(0)("fk_Group") Is DBNull.Value Then
            _GroupID = Data_Table.Rows(0)("fk_Group")
        Else
            _GroupID = Nothing
        End If

        If Not Data_Table.Rows(0)("UserName") Is DBNull.Value Then
            _Creator = Data_Table.Rows(0)("UserName")
        Else
            _Creator = Nothing
        End If

        If Not Data_Table.Rows(0)("LocationIds") Is DBNull.Value Then
            _LocationIds = Data_Table.Rows(0)("LocationIds")
        Else
            _LocationIds = Nothing
        End If

        ' The column is IncidentIds, but the value goes into the security call types field.
        ' Insert_Criteria and Update_Criteria write it back to the same column.
        If Not Data_Table.Rows(0)("IncidentIds") Is DBNull.Value Then
            _SecurityCallTypes = Data_Table.Rows(0)("IncidentIds")
        Else
            _SecurityCallTypes = Nothing
        End If

        If Not Data_Table.Rows(0)("DispatchNumber") Is DBNull.Value Then
            _DispatchNumber = Data_Table.Rows(0)("DispatchNumber")
        Else
            _DispatchNumber = Nothing
        End If

        If Not Data_Table.Rows(0)("fk_CallSource") Is DBNull.Value Then
            _CallSource = Data_Table.Rows(0)("fk_CallSource")
        Else
            _CallSource = Nothing
        End If

        If Not Data_Table.Rows(0)("ShowIssuedInError") Is DBNull.Value Then
            _ShowIssuedInError = Data_Table.Rows(0)("ShowIssuedInError")
        Else
            _ShowIssuedInError = False
        End If

        If Not Data_Table.Rows(0)("SearchBothIncidents") Is DBNull.Value Then
            _SearchBothIncidents = Data_Table.Rows(0)("SearchBothIncidents")
        Else
            _SearchBothIncidents = False
        End If

        If Not Data_Table.Rows(0)("IncludeQuickCalls") Is DBNull.Value Then
            _Include_Quick_Calls = Data_Table.Rows(0)("IncludeQuickCalls")
        Else
            _Include_Quick_Calls = False
        End If

        If Not Data_Table.Rows(0)("OnlyQuickCalls") Is DBNull.Value Then
            _Only_Quick_Calls = Data_Table.Rows(0)("OnlyQuickCalls")
        Else
            _Only_Quick_Calls = False
        End If
    End Sub

    ''' <summary>
    ''' Turns a value into text for a single-quoted SQL literal. Each ' is doubled, so O'Brien
    ''' becomes O''Brien. Nothing and DBNull.Value give "", which callers wrap as ''.
    ''' </summary>
    Private Function Sql_Text(ByVal value As Object) As String
        If value Is Nothing OrElse value Is DBNull.Value Then
            Return ""
        End If
        ' CStr runs on whatever the Object holds. For example, an Integer 12 gives "12" and a
        ' String passes through unchanged apart from the quote doubling.
        Return CStr(value).Replace("'", "''")
    End Function

    ''' <summary>
    ''' Turns a value into an unquoted numeric SQL literal, or "" for Nothing, DBNull.Value or an
    ''' empty string. Callers test for "" to decide whether to write NULL.
    ''' </summary>
    Private Function Sql_Number(ByVal value As Object) As String
        If value Is Nothing OrElse value Is DBNull.Value OrElse CStr(value) = "" Then
            Return ""
        End If
        ' The invariant culture makes the separator always a dot, whatever the thread culture. For
        ' example, Integer 7 gives "7", the string "2.5" gives "2.5", and Decimal 3.50 keeps its
        ' scale as "3.50". Text that is not a number throws.
        Return Convert.ToDecimal(value, Globalization.CultureInfo.InvariantCulture).ToString(Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Same as Sql_Number, but writes NULL where Sql_Number gives an empty string.
    ''' </summary>
    Private Function Sql_Number_Or_Null(ByVal value As Object) As String
        ' Trace: Nothing goes to Sql_Number, which gives "", so the result is "NULL". An Integer 5
        ' gives "5" and is returned as is.
        Dim Text As String = Sql_Number(value)
        If Text = "" Then
            Return "NULL"
        End If
        Return Text
    End Function

    ''' <summary>
    ''' Builds a complete INSERT statement as text from the current property values and sends it as
    ''' one parameter. Nothing is read back, so Criteria_ID stays as it was after the call.
    ''' </summary>
    Public Sub Insert_Criteria()
        Dim ArgList As New ArrayList
        Dim Args() As Object
        Dim SQL As String = ""

        ' The 22 column names must stay in the same order as the 22 values appended below. Adding
        ' or moving a column means changing both lists together.
        SQL &= "INSERT INTO DispatchReportCriteria"
        SQL &= " ("
        SQL &= "StartDate,"
        SQL &= "EndDate,"
        SQL &= "QuickDate,"
        SQL &= "DispatcherId,"
        SQL &= "ShowWorkOrders,"
        SQL &= "ShowSecurityCalls,"
        SQL &= "OnlyCompletedCalls,"
        SQL &= "OfficerId,"
        SQL &= "PriorityFrom,"
        SQL &= "PriorityTo,"
        SQL &= "[Name],"
        SQL &= "Note,"
        SQL &= "fk_Group,"
        SQL &= "UserName,"
        SQL &= "LocationIds,"
        SQL &= "IncidentIds,"
        SQL &= "DispatchNumber,"
        SQL &= "fk_CallSource,"
        SQL &= "ShowIssuedInError,"
        SQL &= "SearchBothIncidents,"
        SQL &= "IncludeQuickCalls,"
        SQL &= "OnlyQuickCalls"
        SQL &= ")"
        SQL &= " VALUES"
        SQL &= " ("
        ' Text columns are always quoted. Nothing therefore becomes '' here, while the numeric
        ' columns further down become NULL.
        SQL &= "'" & Sql_Text(Start_Date) & "',"
        SQL &= "'" & Sql_Text(End_Date) & "',"
        ' Nothing, DBNull.Value and an empty string all give "" from Sql_Number, so any of them is
        ' stored as NULL.
        If Sql_Number(QuickDate) = "" Then
            SQL &= "NULL,"
        Else
            SQL &= Sql_Number(QuickDate) & ","
        End If

        ' This If block gives the same result as Sql_Number_Or_Null, which is used for Group_ID
        ' below. Sql_Number runs twice when a value is present.
        If Sql_Number(Dispatcher_ID) <> "" Then
            SQL &= Sql_Number(Dispatcher_ID) & ","
        Else
            SQL &= "NULL,"
        End If

        ' In Visual Basic, CInt(True) is -1 and CInt(False) is 0, so each flag is written as -1 or
        ' 0. The & then turns the number into text.
        SQL &= CInt(Show_WorkOrders) & ","
        SQL &= CInt(Show_SecurityCalls) & ","
        SQL &= CInt(Show_Only_CompletedCalls) & ","

        If Sql_Number(Officer_ID) <> "" Then
            SQL &= Sql_Number(Officer_ID) & ","
        Else
            SQL &= "NULL,"
        End If

        If Sql_Number(Priority_From) <> "" Then
            SQL &= Sql_Number(Priority_From) & ","
        Else
            SQL &= "NULL,"
        End If

        If Sql_Number(Priority_To) <> "" Then
            SQL &= Sql_Number(Priority_To) & ","
        Else
            SQL &= "NULL,"
        End If

        SQL &= "'" & Sql_Text(Name) & "',"
        SQL &= "'" & Sql_Text(Note) & "',"
        ' Sql_Number_Or_Null puts either the number or the bare word NULL into the statement, with
        ' no quotes.
        SQL &= Sql_Number_Or_Null(Group_ID) & ","
        SQL &= "'" & Sql_Text(Creator) & "',"
        SQL &= "'" & Sql_Text(Location_ID) & "',"
        SQL &= "'" & Sql_Text(Security_Call_Types) & "',"
        SQL &= "'" & Sql_Text(DispatchNumber) & "',"

        If Sql_Number(Call_Source) <> "" Then
            SQL &= Sql_Number(Call_Source) & ","
        Else
            SQL &= "NULL,"
        End If

        SQL &= CInt(ShowIssuedInError) & ","
        ' Calling .ToString gives the same text that & produces on its own in the flag lines
        ' above, such as "-1" or "0".
        SQL &= CInt(SearchBothIncidents).ToString & ","
        SQL &= CInt(Include_Quick_Calls).ToString & ","
        SQL &= CInt(Only_Quick_Calls).ToString

        ' Closes the VALUES list. The last flag has no trailing comma, which keeps the statement
        ' valid.
        SQL &= ")"

        ' ReDim gives Args four slots, 0 to 3. The size is Integer.MaxValue so the length of the
        ' SQL text is not capped by the parameter.
        ReDim Args(3)
        Args(0) = "@strSQL"
        Args(1) = SqlDbType.Text
        Args(2) = Integer.MaxValue
        Args(3) = SQL

        ArgList.Add(Args)

        ' The whole statement travels as the @strSQL value of
        ' Dispatch_V2_Master_SQL_Engine_Select. Execute is used, so no result is returned to this
        ' method.
        Data_Fetcher.Execute("Dispatch_V2_Master_SQL_Engine_Select", ArgList)
    End Sub

    ''' <summary>
    ''' Builds an UPDATE statement for the row named by Criteria_ID and sends it the same way as
    ''' Insert_Criteria. Only the columns listed in SET change.
    ''' </summary>
    Public Sub Update_Criteria()
        Dim ArgList As New ArrayList
        Dim Args() As Object
        Dim SQL As String = ""

        SQL &= "UPDATE DispatchReportCriteria"
        ' Name, Note, fk_Group and UserName are not in this SET list, so an update keeps the
        ' values stored when the row was inserted. The tab after SET is only whitespace in the
        ' SQL.
        SQL &= " SET" & vbTab & "StartDate = '" & Sql_Text(Start_Date) & "',"
        SQL &= "EndDate = '" & Sql_Text(End_Date) & "',"
        ' Unlike the insert, this method uses Sql_Number_Or_Null for every nullable number. The
        ' text it produces is the same.
        SQL &= "QuickDate = " & Sql_Number_Or_Null(QuickDate) & ","
        SQL &= "DispatcherId = " & Sql_Number_Or_Null(Dispatcher_ID) & ","
        SQL &= "ShowWorkOrders = " & CInt(Show_WorkOrders) & ","
        SQL &= "ShowSecurityCalls = " & CInt(Show_SecurityCalls) & ","
        SQL &= "OnlyCompletedCalls = " & CInt(Show_Only_CompletedCalls) & ","
        SQL &= "OfficerId = " & Sql_Number_Or_Null(Officer_ID) & ","
        SQL &= "PriorityFrom = " & Sql_Number_Or_Null(Priority_From) & ","
        SQL &= "PriorityTo = " & Sql_Number_Or_Null(Priority_To) & ","
        SQL &= "LocationIds = '" & Sql_Text(Location_ID) & "',"
        SQL &= "IncidentIds = '" & Sql_Text(Security_Call_Types) & "',"
        SQL &= "DispatchNumber = '" & Sql_Text(DispatchNumber) & "',"
        SQL &= "fk_CallSource = " & Sql_Number_Or_Null(Call_Source) & ","
        SQL &= "ShowIssuedInError = " & CInt(ShowIssuedInError) & ","
        SQL &= "SearchBothIncidents = " & CInt(SearchBothIncidents) & ","
        ' The backing fields are read directly here. They hold the same values the
        ' Include_Quick_Calls and Only_Quick_Calls properties return.
        SQL &= "IncludeQuickCalls = " & CInt(_Include_Quick_Calls) & ","
        SQL &= "OnlyQuickCalls = " & CInt(_Only_Quick_Calls)

        ' Criteria_ID must hold a number, as Load_Criteria leaves it. Sql_Number gives "" for
        ' Nothing, which leaves the WHERE clause with no value after the equals sign.
        SQL &= " WHERE pk_DispatchReportCriteria = " & Sql_Number(_Criteria_ID)

        ReDim Args(3)
        Args(0) = "@strSQL"
        Args(1) = SqlDbType.Text
        Args(2) = Integer.MaxValue
        Args(3) = SQL

        ArgList.Add(Args)

        Data_Fetcher.Execute("Dispatch_V2_Master_SQL_Engine_Select", ArgList)

    End Sub

    ''' <summary>
    ''' Deletes by the ID argument, not by Criteria_ID, and changes no field of this instance. Its
    ''' properties still hold the deleted row's values after the call.
    ''' </summary>
    Public Sub Delete_Criteria(ByVal ID As Integer)
        Dim ArgList As New ArrayList
        Dim Args(3) As Object

        ' The parameter layout matches Load_Criteria, so the same Int key works for both the get
        ' and the delete procedure.
        Args(0) = "@pk_DispatchReportCriteria"
        Args(1) = SqlDbType.Int
        Args(2) = 4
        Args(3) = ID
        ArgList.Add(Args)

        Data_Fetcher.Execute("Dispatch_V2_ReportCriteriaDelete", ArgList)

    End Sub

End Class
