' Stores one external agency's part in the active report and moves it to and from the database
' through four stored procedures run by Data_Fetcher. Get_External_Contact fills every field from
' one row. Add_External_Agency and Edit_External_Agency send those fields back, and
' Delete_External_Agency needs only a key. Add and Edit read the private fields, so a caller sets
' the properties or loads a row before calling either. Each parameter entry is an object array of
' name, SqlDbType, size and value.
Option Strict Off
Public Class clsExternalAgencyContact

#Region "Declarations"

    Private _Contact_ID As Integer
    Private _Agency_ID As Integer
    Private _Specific_Info As String
    Private _Case_Number As String
    Private _Note As String
    Private _Contact_Badge As String
    Private _Contact_Name As String
    ''' <summary>
    ''' The three time fields have no declared type, so with Option Strict Off they are Object and
    ''' can hold DBNull straight from the row, which Add and Edit then pass back unchanged.
    ''' </summary>
    Private _Contact_Time
    Private _Arrival_Time
    Private _Cleared_Time

#End Region

#Region "Properties"

    ''' <summary>
    ''' Contact_ID and Agency_ID are untyped Object properties, so a value that cannot become an
    ''' Integer fails only at run time, inside the setter.
    ''' </summary>
    Public Property Contact_ID()
        Get
            Return _Contact_ID
        End Get
        Set(ByVal value)
            _Contact_ID = value
        End Set
    End Property

    Public Property Agency_ID()
        Get
            Return _Agency_ID
        End Get
        Set(ByVal value)
            _Agency_ID = value
        End Set
    End Property

    Public Property Specific_Info() As String
        Get
            Return _Specific_Info
        End Get
        Set(ByVal value As String)
            _Specific_Info = value
        End Set
    End Property

    Public Property Case_Number() As String
        Get
            Return _Case_Number
        End Get
        Set(ByVal value As String)
            _Case_Number = value
        End Set
    End Property

    Public Property Note() As String
        Get
            Return _Note
        End Get
        Set(ByVal value As String)
            _Note = value
        End Set
    End Property

    ''' <summary>
    ''' Contact_Badge is read from and written to the ContactId column, while the row's own key is
    ''' kept in Contact_ID.
    ''' </summary>
    Public Property Contact_Badge() As String
        Get
            Return _Contact_Badge
        End Get
        Set(ByVal value As String)
            _Contact_Badge = value
        End Set
    End Property

    Public Property Contact_Name() As String
        Get
            Return _Contact_Name
        End Get
        Set(ByVal value As String)
            _Contact_Name = value
        End Set
    End Property

    Public Property Contact_Time()
        Get
            Return _Contact_Time
        End Get
        Set(ByVal value)
            _Contact_Time = value
        End Set
    End Property

    Public Property Arrival_Time()
        Get
            Return _Arrival_Time
        End Get
        Set(ByVal value)
            _Arrival_Time = value
        End Set
    End Property

    Public Property Cleared_Time()
        Get
            Return _Cleared_Time
        End Get
        Set(ByVal value)
            _Cleared_Time = value
        End Set
    End Property

#End Region

#Region "Functions"

#Region "Gets"

    ''' <summary>
    ''' Loads the row whose key is ID and keeps ID as Contact_ID, so a following
    ''' Edit_External_Agency updates that same row. Only the first row is read, and an ID with no
    ''' row makes Rows(0) throw after only Contact_ID has changed.
    ''' </summary>
    Public Sub Get_External_Contact(ByVal ID As Integer)

        ' Init the Database Connection Variables
        Dim Parameters As New ArrayList
        Parameters.Add(New Object() {"@pk_ReportAgency", SqlDbType.Int, 4, ID})
        Dim Data_Table As Data.DataTable
        Data_Table = Data_Fetcher.Get_Data("Dispatch_V2_ReportAgencyGet", Parameters)

        _Contact_ID = ID
        ' A null fk_Agency fails this Integer conversion, while the text columns below turn null
        ' into an empty string through ToString.
        _Agency_ID = CType(Data_Table.Rows(0).Item("fk_Agency"), Integer)
        _Specific_Info = Data_Table.Rows(0).Item("SpecificInfo").ToString
        _Case_Number = Data_Table.Rows(0).Item("CaseNumber").ToString
        _Note = Data_Table.Rows(0).Item("Note").ToString
        _Contact_Badge = Data_Table.Rows(0).Item("ContactId").ToString
        _Contact_Name = Data_Table.Rows(0).Item("ContactName").ToString
        ' Times are kept as the raw column values, so nulls stay DBNull.
        _Contact_Time = Data_Table.Rows(0).Item("ContactTime")
        _Arrival_Time = Data_Table.Rows(0).Item("ArrivalTime")
        _Cleared_Time = Data_Table.Rows(0).Item("ClearedTime")

    End Sub

#End Region

#Region "Add / Edit / Delete"

    ''' <summary>
    ''' Deletes by the given key rather than Contact_ID, recording the active user's Id, and leaves
    ''' this object's fields as they were.
    ''' </summary>
    Public Sub Delete_External_Agency(ByVal ID As Integer)

        ' Init the Database Connection Variables
        Dim Parameters As New ArrayList
        Parameters.Add(New Object() {"@fk_User", SqlDbType.Int, 4, GlobalSettings.Authentication.ActiveUser.Id})
        Parameters.Add(New Object() {"@fk_ReportAgency", SqlDbType.Int, 4, ID})
        Data_Fetcher.Execute("Dispatch_V2_ReportAgencyDelete", Parameters)

    End Sub

    ''' <summary>
    ''' Inserts a new row tied to GlobalSettings.Active_Report_ID and the active user. The new key
    ''' is not read back, so Contact_ID keeps its old value and Edit_External_Agency needs a row
    ''' loaded first.
    ''' </summary>
    Public Sub Add_External_Agency()

        ' Init the Database Connection Variables
        Dim Parameters As New ArrayList
        Parameters.Add(New Object() {"@fk_User", SqlDbType.Int, 4, GlobalSettings.Authentication.ActiveUser.Id})
        Parameters.Add(New Object() {"@fk_Report", SqlDbType.UniqueIdentifier, 4, GlobalSettings.Active_Report_ID})
        Parameters.Add(New Object() {"@fk_Agency", SqlDbType.Int, 4, _Agency_ID})
        Parameters.Add(New Object() {"@SpecificInfo", SqlDbType.VarChar, 100, _Specific_Info})
        Parameters.Add(New Object() {"@CaseNumber", SqlDbType.VarChar, 50, _Case_Number})
        Parameters.Add(New Object() {"@Note", SqlDbType.VarChar, 500, _Note})
        Parameters.Add(New Object() {"@ContactId", SqlDbType.VarChar, 20, _Contact_Badge})
        Parameters.Add(New Object() {"@ContactName", SqlDbType.VarChar, 50, _Contact_Name})
        Parameters.Add(New Object() {"@ContactTime", SqlDbType.DateTime, 50, _Contact_Time})
        Parameters.Add(New Object() {"@ArrivalTime", SqlDbType.DateTime, 50, _Arrival_Time})
        Parameters.Add(New Object() {"@ClearedTime", SqlDbType.DateTime, 50, _Cleared_Time})
        Data_Fetcher.Execute("Dispatch_V2_ReportAgencyInsert", Parameters)

    End Sub

    ''' <summary>
    ''' Rewrites every field of the row keyed by Contact_ID, so unchanged values must still be in
    ''' the fields; unlike the insert, it sends no report key.
    ''' </summary>
    Public Sub Edit_External_Agency()

        ' Init the Database Connection Variables
        Dim Parameters As New ArrayList
        Parameters.Add(New Object() {"@fk_User", SqlDbType.Int, 4, GlobalSettings.Authentication.ActiveUser.Id})
        Parameters.Add(New Object() {"@pk_ReportAgency", SqlDbType.Int, 4, _Contact_ID})
        Parameters.Add(New Object() {"@fk_Agency", SqlDbType.Int, 4, _Agency_ID})
        Parameters.Add(New Object() {"@SpecificInfo", SqlDbType.VarChar, 100, _Specific_Info})
        Parameters.Add(New Object() {"@CaseNumber", SqlDbType.VarChar, 50, _Case_Number})
        Parameters.Add(New Object() {"@Note", SqlDbType.VarChar, 500, _Note})
        Parameters.Add(New Object() {"@ContactId", SqlDbType.VarChar, 20, _Contact_Badge})
        Parameters.Add(New Object() {"@ContactName", SqlDbType.VarChar, 50, _Contact_Name})
        Parameters.Add(New Object() {"@ContactTime", SqlDbType.DateTime, 50, _Contact_Time})
        Parameters.Add(New Object() {"@ArrivalTime", SqlDbType.DateTime, 50, _Arrival_Time})
        Parameters.Add(New Object() {"@ClearedTime", SqlDbType.DateTime, 50, _Cleared_Time})
        Data_Fetcher.Execute("Dispatch_V2_ReportAgencyUpdate", Parameters)

    End Sub

#End Region

#End Region

End Class
