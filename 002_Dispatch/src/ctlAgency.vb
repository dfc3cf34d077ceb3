''' <summary>
''' Holds an agency contact tied to an entity: agency id, officer names, badge number, title and a
''' display string. Load_Entity records the entity id, fetches one row and copies its columns into
''' the fields, using "" for null text and DBNull for a missing agency. Save_New_Entity and
''' Update_Entity send those fields, with the active user, to the insert and update procedures. The
''' update also needs the entity id that Load_Entity stored, so a load or an Entity_ID assignment
''' must come before it.
''' </summary>
Public Class ctlAgency

#Region " Properties "
    Private _Entity_ID As Integer
    Public Property Entity_ID() As Integer
        Get
            Return _Entity_ID
        End Get
        Set(ByVal value As Integer)
            _Entity_ID = value
        End Set
    End Property

    Private _Agency_ID As Object
    Public Property Agency_ID() As Object
        Get
            Return _Agency_ID
        End Get
        Set(ByVal value As Object)
            _Agency_ID = value
        End Set
    End Property

    Private _First_Name As String
    Public Property First_Name() As String
        Get
            Return _First_Name
        End Get
        Set(ByVal value As String)
            _First_Name = value
        End Set
    End Property

    Private _Middle_Name As String
    Public Property Middle_Name() As String
        Get
            Return _Middle_Name
        End Get
        Set(ByVal value As String)
            _Middle_Name = value
        End Set
    End Property

    Private _Last_Name As String
    Public Property Last_Name() As String
        Get
            Return _Last_Name
        End Get
        Set(ByVal value As String)
            _Last_Name = value
        End Set
    End Property

    Private _Badge_Number As String
    Public Property Badge_Number() As String
        Get
            Return _Badge_Number
        End Get
        Set(ByVal value As String)
            _Badge_Number = value
        End Set
    End Property

    Private _Title As String
    Public Property Title() As String
        Get
            Return _Title
        End Get
        Set(ByVal value As String)
            _Title = value
        End Set
    End Property

    ''' <summary>
    ''' Read from the FullString column on load, but neither Save_New_Entity nor Update_Entity sends
    ''' it.
    ''' </summary>
    Private _FullString As String
    Public Property FullString() As String
        Get
            Return _FullString
        End Get
        Set(ByVal value As String)
            _FullString = value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Copies the first row into the fields. DT must have at least one row and all seven columns,
    ''' or Rows(0) or Item throws; null text columns become "".
    ''' </summary>
    Private Sub Load_Entity_Data(ByVal DT As DataTable)
        If DT.Rows(0).Item("fk_Agency") IsNot DBNull.Value Then
            _Agency_ID = CInt(DT.Rows(0).Item("fk_Agency"))
        Else
            _Agency_ID = DBNull.Value
        End If
        If DT.Rows(0).Item("AgencyFirstName") IsNot DBNull.Value Then
            _First_Name = DT.Rows(0).Item("AgencyFirstName").ToString
        Else
            _First_Name = ""
        End If
        If DT.Rows(0).Item("AgencyMiddleName") IsNot DBNull.Value Then
            _Middle_Name = DT.Rows(0).Item("AgencyMiddleName").ToString
        Else
            _Middle_Name = ""
        End If
        If DT.Rows(0).Item("AgencyLastName") IsNot DBNull.Value Then
            _Last_Name = DT.Rows(0).Item("AgencyLastName").ToString
        Else
            _Last_Name = ""
        End If
        If DT.Rows(0).Item("BadgeNumber") IsNot DBNull.Value Then
            _Badge_Number = DT.Rows(0).Item("BadgeNumber").ToString
        Else
            _Badge_Number = ""
        End If
        If DT.Rows(0).Item("Title") IsNot DBNull.Value Then
            _Title = DT.Rows(0).Item("Title").ToString
        Else
            _Title = ""
        End If
        If DT.Rows(0).Item("FullString") IsNot DBNull.Value Then
            _FullString = DT.Rows(0).Item("FullString").ToString
        Else
            _FullString = ""
        End If
    End Sub
#Region " Data Load / Save Functions "
    Public Sub Load_Entity(ByVal ID As Integer)
        _Entity_ID = ID
        Dim paramters As New ArrayList
        Dim parameter() As Object
        parameter = New Object() {"@pk_entity", SqlDbType.Int, 4, _Entity_ID}
        paramters.Add(parameter)
        Dim DT As DataTable = Data_Fetcher.Get_Data("Dispatch_V3_Entity_Get_Agency", paramters)
        Load_Entity_Data(DT)
    End Sub

    ''' <summary>
    ''' Inserts a new agency contact from the current fields, the active user and
    ''' GlobalSettings.Active_Report_ID. Entity_ID is neither sent nor set by the insert.
    ''' </summary>
    Public Sub Save_New_Entity()
        'fk_User, fk_report, fk_ContactType, fk_EntityType, fk_Agency, AgencyFirstName, 
        '    AgencyMiddleName, AgencyLastName, BadgeNumber, Title
        Dim paramters As New ArrayList
        Dim UserID() As Object
        UserID = New Object() {"@fk_User", SqlDbType.Int, 4, GlobalSettings.Authentication.ActiveUser.Id}
        paramters.Add(UserID)
        Dim ReportId() As Object
        ReportId = New Object() {"@fk_Report", SqlDbType.UniqueIdentifier, 4, GlobalSettings.Active_Report_ID}
        paramters.Add(ReportId)
        Dim contact_type() As Object
        ' Contact type is always sent as null and entity type as the fixed 102, on both insert and
        ' update.
        contact_type = New Object() {"@fk_ContactType", SqlDbType.Int, 4, DBNull.Value}
        paramters.Add(contact_type)
        Dim Entity_Type() As Object
        Entity_Type = New Object() {"@fk_EntityType", SqlDbType.Int, 4, 102}
        paramters.Add(Entity_Type)
        Dim agency() As Object
        agency = New Object() {"@fk_Agency", SqlDbType.Int, 4, _Agency_ID}
        paramters.Add(agency)
        Dim first() As Object
        first = New Object() {"@AgencyFirstName", SqlDbType.VarChar, 50, _First_Name}
        paramters.Add(first)
        Dim middle() As Object
        middle = New Object() {"@AgencyMiddleName", SqlDbType.VarChar, 50, _Middle_Name}
        paramters.Add(middle)
        Dim last() As Object
        last = New Object() {"@AgencyLastName", SqlDbType.VarChar, 50, _Last_Name}
        paramters.Add(last)
        Dim badge() As Object
        badge = New Object() {"@BadgeNumber", SqlDbType.VarChar, 50, _Badge_Number}
        paramters.Add(badge)
        Dim titleParam() As Object
        titleParam = New Object() {"@Title", SqlDbType.VarChar, 50, _Title}
        paramters.Add(titleParam)
        Data_Fetcher.Execute("Dispatch_V3_Entity_Insert_Agency", paramters)
    End Sub

    ''' <summary>
    ''' Updates the row identified by Entity_ID, so Load_Entity or the Entity_ID setter must run
    ''' first; on a new instance the update would send 0.
    ''' </summary>
    Public Sub Update_Entity()
        'fk_User, fk_ContactType, pk_entityType, fk_Agency, AgencyFirstName, 
        '    AgencyMiddleName, AgencyLastName, BadgeNumber, Title, @pk_entity
        Dim paramters As New ArrayList
        Dim UserID() As Object
        UserID = New Object() {"@fk_User", SqlDbType.Int, 4, GlobalSettings.Authentication.ActiveUser.Id}
        paramters.Add(UserID)
        Dim contact_type() As Object
        contact_type = New Object() {"@fk_ContactType", SqlDbType.Int, 4, DBNull.Value}
        paramters.Add(contact_type)
        Dim Entity_Type() As Object
        ' This procedure takes the entity type as @pk_entityType, while the insert uses
        ' @fk_EntityType; each name must match the parameter declared by its own procedure.
        Entity_Type = New Object() {"@pk_entityType", SqlDbType.Int, 4, 102}
        paramters.Add(Entity_Type)
        Dim agency() As Object
        agency = New Object() {"@fk_Agency", SqlDbType.Int, 4, _Agency_ID}
        paramters.Add(agency)
        Dim first() As Object
        first = New Object() {"@AgencyFirstName", SqlDbType.VarChar, 50, _First_Name}
        paramters.Add(first)
        Dim middle() As Object
        middle = New Object() {"@AgencyMiddleName", SqlDbType.VarChar, 50, _Middle_Name}
        paramters.Add(middle)
        Dim last() As Object
        last = New Object() {"@AgencyLastName", SqlDbType.VarChar, 50, _Last_Name}
        paramters.Add(last)
        Dim badge() As Object
        badge = New Object() {"@BadgeNumber", SqlDbType.VarChar, 50, _Badge_Number}
        paramters.Add(badge)
        Dim titleParam() As Object
        titleParam = New Object() {"@Title", SqlDbType.VarChar, 50, _Title}
        paramters.Add(titleParam)
        Dim Entity() As Object
        Entity = New Object() {"@pk_entity", SqlDbType.Int, 4, _Entity_ID}
        paramters.Add(Entity)
        Data_Fetcher.Execute("Dispatch_V3_Entity_Update_Agency", paramters)
    End Sub
#End Region
End Class
