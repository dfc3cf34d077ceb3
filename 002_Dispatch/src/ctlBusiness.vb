''' <summary>
''' A UserControl that holds one business contact's address, name and phone table in fields and
''' moves them to and from the database through stored procedures. Load_Entity and
''' Load_Entity_From_Master fill the address fields from row 0 of the first returned table and keep
''' the second table as phone information. Save_New_Entity and Update_Entity send the current field
''' values back. The phone insert, update and delete methods take their keys as arguments instead of
''' reading the fields, while the phone list query uses _Entity_ID. Every database call passes an
''' ArrayList of {name, SqlDbType, size, value} arrays to Get_DataSet, Get_Data or Execute.
''' </summary>
Public Class ctlBusiness
    Inherits System.Windows.Forms.UserControl
    ''' <summary>
    ''' Key of the entity row; it is set by Load_Entity or the Entity_ID property and read by
    ''' Load_Business_Phone_Information, but Save_New_Entity does not write it back.
    ''' </summary>
    Dim _Entity_ID As Integer
    Dim _Master_ID As Integer
    Dim _Contact_Type As Integer
    Dim _Street_Number As String
    ''' <summary>
    ''' Declared without a type, so it holds Object; the loaders store an Integer lookup id here, or
    ''' -1 when the column is null, and the save methods pass it as an Int parameter.
    ''' </summary>
    Dim _Street_Direction
    Dim _Street As String
    ''' <summary>
    ''' Untyped like _Street_Direction, holding an Integer lookup id or -1 after a load.
    ''' </summary>
    Dim _Street_Type
    Dim _AptSuite As String
    Dim _City As String
    Dim _State As String
    Dim _ZIP As String
    Dim _Business As String
    ''' <summary>
    ''' Second table returned by either load; the phone insert, update and delete methods do not
    ''' refresh it.
    ''' </summary>
    Dim _Business_Phone_Information As DataTable


    Public Property Entity_ID() As Integer
        Get
            Return _Entity_ID
        End Get
        Set(ByVal value As Integer)
            _Entity_ID = value
        End Set
    End Property

    Public Property Master_ID() As Integer
        Get
            Return _Master_ID
        End Get
        Set(ByVal value As Integer)
            _Master_ID = value
        End Set
    End Property

    Public Property Contact_Type() As Integer
        Get
            Return _Contact_Type
        End Get
        Set(ByVal value As Integer)
            _Contact_Type = value
        End Set
    End Property

    Public Property Street_Number() As String
        Get
            Return _Street_Number
        End Get
        Set(ByVal value As String)
            _Street_Number = value
        End Set
    End Property


    ''' <summary>
    ''' Untyped property, so callers get and set an Object that the loaders fill with an Integer or
    ''' -1.
    ''' </summary>
    Public Property Street_Direction()
        Get
            Return _Street_Direction
        End Get
        Set(ByVal value)
            _Street_Direction = value
        End Set
    End Property

    Public Property Street() As String
        Get
            Return _Street
        End Get
        Set(ByVal value As String)
            _Street = value
        End Set
    End Property


    Public Property Street_Type()
        Get
            Return _Street_Type
        End Get
        Set(ByVal value)
            _Street_Type = value
        End Set
    End Property

    Public Property AptSuite() As String
        Get
            Return _AptSuite
        End Get
        Set(ByVal value As String)
            _AptSuite = value
        End Set
    End Property

    Public Property City() As String
        Get
            Return _City
        End Get
        Set(ByVal value As String)
            _City = value
        End Set
    End Property

    Public Property State() As String
        Get
            Return _State
        End Get
        Set(ByVal value As String)
            _State = value
        End Set
    End Property

    Public Property Zip() As String
        Get
            Return _ZIP
        End Get
        Set(ByVal value As String)
            _ZIP = value
        End Set
    End Property

    Public Property Business() As String
        Get
            Return _Business
        End Get
        Set(ByVal value As String)
            _Business = value
        End Set
    End Property

    Public Property Business_Phone_Information() As DataTable
        Get
            Return _Business_Phone_Information
        End Get
        Set(ByVal value As DataTable)
            _Business_Phone_Information = value
        End Set
    End Property
    ''' <summary>
    ''' Reads only row 0, so an empty table throws on Rows(0). Null text columns become "" and null
    ''' lookup ids become -1. It leaves _Contact_Type and _Master_ID unchanged; the caller sets
    ''' _Master_ID before calling.
    ''' </summary>
    Private Sub Load_Entity_Data_Master(ByVal DT As DataTable)

        If DT.Rows(0).Item("StreetNumber") IsNot System.DBNull.Value Then
            _Street_Number = DT.Rows(0).Item("StreetNumber").ToString
        Else
            _Street_Number = ""
        End If

        ' CInt cannot convert DBNull, so the null check must come first; for example, a null
        ' fk_Direction stores -1 rather than throwing.
        If DT.Rows(0).Item("fk_Direction") IsNot System.DBNull.Value Then
            _Street_Direction = CInt(DT.Rows(0).Item("fk_Direction"))
        Else
            _Street_Direction = -1
        End If

        If DT.Rows(0).Item("StreetName") IsNot System.DBNull.Value Then
            _Street = DT.Rows(0).Item("StreetName").ToString
        Else
            _Street = ""
        End If

        If DT.Rows(0).Item("fk_StreetType") IsNot System.DBNull.Value Then
            _Street_Type = CInt(DT.Rows(0).Item("fk_StreetType"))
        Else
            _Street_Type = -1
        End If

        If DT.Rows(0).Item("Apartment") IsNot System.DBNull.Value Then
            _AptSuite = DT.Rows(0).Item("Apartment").ToString
        Else
            _AptSuite = ""
        End If

        If DT.Rows(0).Item("City") IsNot System.DBNull.Value Then
            _City = DT.Rows(0).Item("City").ToString
        Else
            _City = ""
        End If

        If DT.Rows(0).Item("State") IsNot System.DBNull.Value Then
            _State = DT.Rows(0).Item("State").ToString
        Else
            _State = ""
        End If

        If DT.Rows(0).Item("Zip") IsNot System.DBNull.Value Then
            _ZIP = DT.Rows(0).Item("Zip").ToString
        Else
            _ZIP = ""
        End If

        If DT.Rows(0).Item("Business") IsNot System.DBNull.Value Then
            _Business = DT.Rows(0).Item("Business").ToString
        Else
            _Business = ""
        End If


    End Sub
    ''' <summary>
    ''' Same mapping as the master loader, plus the contact type, which uses -1 for null, and the
    ''' master link.
    ''' </summary>
    Private Sub Load_Entity_Data(ByVal DT As DataTable)
        If DT.Rows(0).Item("fk_ContactType") IsNot System.DBNull.Value Then
            _Contact_Type = CInt(DT.Rows(0).Item("fk_ContactType"))
        Else
            _Contact_Type = -1
        End If

        If DT.Rows(0).Item("StreetNumber") IsNot System.DBNull.Value Then
            _Street_Number = DT.Rows(0).Item("StreetNumber").ToString
        Else
            _Street_Number = ""
        End If

        If DT.Rows(0).Item("fk_Direction") IsNot System.DBNull.Value Then
            _Street_Direction = CInt(DT.Rows(0).Item("fk_Direction"))
        Else
            _Street_Direction = -1
        End If

        If DT.Rows(0).Item("StreetName") IsNot System.DBNull.Value Then
            _Street = DT.Rows(0).Item("StreetName").ToString
        Else
            _Street = ""
        End If


        If DT.Rows(0).Item("fk_StreetType") IsNot System.DBNull.Value Then
            _Street_Type = CInt(DT.Rows(0).Item("fk_StreetType"))
        Else
            _Street_Type = -1
        End If

        If DT.Rows(0).Item("Apartment") IsNot System.DBNull.Value Then
            _AptSuite = DT.Rows(0).Item("Apartment").ToString
        Else
            _AptSuite = ""
        End If

        If DT.Rows(0).Item("City") IsNot System.DBNull.Value Then
            _City = DT.Rows(0).Item("City").ToString
        Else
            _City = ""
        End If

        If DT.Rows(0).Item("State") IsNot System.DBNull.Value Then
            _State = DT.Rows(0).Item("State").ToString
        Else
            _State = ""
        End If

        If DT.Rows(0).Item("Zip") IsNot System.DBNull.Value Then
            _ZIP = DT.Rows(0).Item("Zip").ToString
        Else
            _ZIP = ""
        End If

        If DT.Rows(0).Item("Business") IsNot System.DBNull.Value Then
            _Business = DT.Rows(0).Item("Business").ToString
        Else
            _Business = ""
        End If

        ' The value is turned into a string and then converted implicitly to Integer when
        ' assigned. A null link stores 0 rather than the -1 used for the lookup ids.
        If DT.Rows(0).Item("fk_MasterName") IsNot System.DBNull.Value Then
            _Master_ID = DT.Rows(0).Item("fk_MasterName").ToString
        Else
            _Master_ID = 0
        End If
    End Sub
    ''' <summary>
    ''' Stores ID in _Master_ID first so that the parameter and later calls to Update_Entity use it.
    ''' Entity_ID and Contact_Type keep whatever values they held before.
    ''' </summary>
    Public Sub Load_Entity_From_Master(ByVal ID As Integer)
        _Master_ID = ID
        Dim DS As DataSet
        Dim Parameters As New ArrayList


        ' Each parameter is an array of {name, SqlDbType, size, value}; the procedure must return
        ' at least two tables, or Tables(1) throws.
        Parameters.Add(New Object() {"@pk_MasterName", SqlDbType.Int, 4, _Master_ID})
        DS = Get_DataSet("Dispatch_V3_Master_Get_Business", Parameters)
        Load_Entity_Data_Master(DS.Tables(0))
        _Business_Phone_Information = DS.Tables(1)

    End Sub
    ''' <summary>
    ''' Sets _Entity_ID before building the parameters, so the later phone list call queries the
    ''' same entity.
    ''' </summary>
    Public Sub Load_Entity(ByVal ID As Integer)
        _Entity_ID = ID
        Dim DS As DataSet
        Dim Parameters As New ArrayList
        Parameters.Add(New Object() {"@pk_entity", SqlDbType.Int, 4, _Entity_ID})
        ' Sends the signed-in user's id together with the entity key.
        Parameters.Add(New Object() {"@fk_User", SqlDbType.Int, 4, Authentication.ActiveUser.Id})
        DS = Get_DataSet("Dispatch_V3_Entity_Get_Business", Parameters)
        Load_Entity_Data(DS.Tables(0))
        _Business_Phone_Information = DS.Tables(1)
    End Sub
    ''' <summary>
    ''' Inserts a new business entity from the current fields and the active report id, with the
    ''' entity type fixed at 101. It returns column 0 of the first result row, converted implicitly
    ''' to Integer. The caller must keep that id, because _Entity_ID is not updated.
    ''' </summary>
    Public Function Save_New_Entity() As Integer
        Dim DT As DataTable
        Dim Parameters As New ArrayList
        Parameters.Add(New Object() {"@fk_User", SqlDbType.Int, 4, Authentication.ActiveUser.Id})
        Parameters.Add(New Object() {"@fk_Report", SqlDbType.UniqueIdentifier, 4, Active_Report_ID})
        Parameters.Add(New Object() {"@fk_ContactType", SqlDbType.Int, 4, _Contact_Type})
        Parameters.Add(New Object() {"@fk_EntityType", SqlDbType.Int, 4, 101})
        Parameters.Add(New Object() {"@BusinessStreetNumber", SqlDbType.VarChar, 50, _Street_Number})
        ' Sends -1 when the row was loaded with a null direction, or whatever Object the caller
        ' assigned to Street_Direction.
        Parameters.Add(New Object() {"@Businessfk_Direction", SqlDbType.Int, 4, _Street_Direction})
        Parameters.Add(New Object() {"@BusinessStreet", SqlDbType.VarChar, 50, _Street})
        Parameters.Add(New Object() {"@Businessfk_StreetType", SqlDbType.Int, 4, _Street_Type})
        Parameters.Add(New Object() {"@BusinessApartment", SqlDbType.VarChar, 50, _AptSuite})
        Parameters.Add(New Object() {"@BusinessCity", SqlDbType.VarChar, 50, _City})
        Parameters.Add(New Object() {"@BusinessState", SqlDbType.VarChar, 50, _State})
        Parameters.Add(New Object() {"@BusinessZip", SqlDbType.VarChar, 20, _ZIP})
        ' Stamps the record with the local clock at the moment of the call.
        Parameters.Add(New Object() {"@RecordDate", SqlDbType.DateTime, 4, Now})
        Parameters.Add(New Object() {"@Business", SqlDbType.VarChar, 100, _Business})
        DT = Get_Data("Dispatch_V3_Entity_Insert_Business", Parameters)

        Return DT.Rows(0).Item(0)

    End Function
    ''' <summary>
    ''' Writes the current fields over the entity named by ID rather than _Entity_ID, so a caller
    ''' can update a row this control did not load. The master link sent is whatever _Master_ID last
    ''' held.
    ''' </summary>
    Public Sub Update_Entity(ByVal ID As Integer)
        Dim Parameters As New ArrayList
        Parameters.Add(New Object() {"@pk_entity", SqlDbType.Int, 4, ID})
        Parameters.Add(New Object() {"@fk_User", SqlDbType.Int, 4, Authentication.ActiveUser.Id})
        ' Read through the property, which returns the same _Contact_Type field the other methods
        ' use.
        Parameters.Add(New Object() {"@fk_ContactType", SqlDbType.Int, 4, Contact_Type})
        Parameters.Add(New Object() {"@BusinessStreetNumber", SqlDbType.VarChar, 50, _Street_Number})
        Parameters.Add(New Object() {"@Businessfk_Direction", SqlDbType.Int, 4, _Street_Direction})
        Parameters.Add(New Object() {"@BusinessStreet", SqlDbType.VarChar, 50, _Street})
        Parameters.Add(New Object() {"@Businessfk_StreetType", SqlDbType.Int, 4, _Street_Type})
        Parameters.Add(New Object() {"@BusinessApartment", SqlDbType.VarChar, 50, _AptSuite})
        Parameters.Add(New Object() {"@BusinessCity", SqlDbType.VarChar, 50, _City})
        Parameters.Add(New Object() {"@BusinessState", SqlDbType.VarChar, 50, _State})
        Parameters.Add(New Object() {"@BusinessZip", SqlDbType.VarChar, 20, _ZIP})
        Parameters.Add(New Object() {"@Business", SqlDbType.VarChar, 100, _Business})
        Parameters.Add(New Object() {"@Master_Id", SqlDbType.Int, 4, _Master_ID})
        Execute("Dispatch_V3_Entity_Update_Business", Parameters)
    End Sub
    ''' <summary>
    ''' Updates one phone row identified by PhoneKey. All values come from the arguments, so it
    ''' works without loading the control first.
    ''' </summary>
    Public Sub Update_Entity_Phone_Data(ByVal UserID As Integer, ByVal EntityID As Integer, ByVal PhoneType As Integer, ByVal Number As String, ByVal Ext As String, ByVal PhoneKey As Integer, ByVal Master_ID As Integer)
        Dim Parameters As New ArrayList()
        Parameters.Add(New Object() {"@fk_User", SqlDbType.Int, 4, UserID})
        Parameters.Add(New Object() {"@fk_Entity", SqlDbType.Int, 4, EntityID})
        Parameters.Add(New Object() {"@fk_PhoneType", SqlDbType.Int, 4, PhoneType})
        Parameters.Add(New Object() {"@PhoneNumber", SqlDbType.VarChar, 20, Number})
        Parameters.Add(New Object() {"@Extension", SqlDbType.VarChar, 20, Ext})
        Parameters.Add(New Object() {"@pk_EntityPhone", SqlDbType.VarChar, 20, PhoneKey})
        ' A Master_ID of -1 means no master link and is sent as DBNull; any other value, including
        ' 0, is sent as given.
        If Master_ID <> -1 Then
            Parameters.Add(New Object() {"@pk_MasterName", SqlDbType.Int, 4, Master_ID})
        Else
            Parameters.Add(New Object() {"@pk_MasterName", SqlDbType.Int, 4, DBNull.Value})
        End If
        Execute("Dispatch_V3_Entity_Phone_Update", Parameters)
    End Sub

    ''' <summary>
    ''' Deletes one phone row by PhoneID and also sends the number.
    ''' </summary>
    Public Sub Delete_Business_Phone_Data(ByVal UserID As Integer, ByVal PhoneID As Integer, ByVal Master_ID As Integer, ByVal Number As String)
        Dim Parameters As New ArrayList()

        Parameters.Add(New Object() {"@pk_EntityPhone", SqlDbType.Int, 4, PhoneID})
        ' With Master_ID of -1, @pk_MasterName is left out of the call entirely, while the insert
        ' and update methods send DBNull instead.
        If Master_ID <> -1 Then
            Parameters.Add(New Object() {"@pk_MasterName", SqlDbType.Int, 4, Master_ID})
        End If

        Parameters.Add(New Object() {"@Number", SqlDbType.VarChar, 50, Number})

        Execute("Dispatch_V3_Entity_Phone_Delete", Parameters)
    End Sub
    ''' <summary>
    ''' Inserts a phone row for EntityID and returns nothing. To see the new row, call
    ''' Load_Business_Phone_Information, because the cached phone table is not updated.
    ''' </summary>
    Public Sub Save_Business_Phone_Data(ByVal UserID As Integer, ByVal EntityID As Integer, ByVal PhoneType As Integer, ByVal Number As String, ByVal Ext As String, ByVal Master_ID As Integer)
        Dim Parameters As New ArrayList()
        Parameters.Add(New Object() {"@fk_User", SqlDbType.Int, 4, UserID})
        Parameters.Add(New Object() {"@fk_Entity", SqlDbType.Int, 4, EntityID})
        Parameters.Add(New Object() {"@fk_PhoneType", SqlDbType.Int, 4, PhoneType})
        Parameters.Add(New Object() {"@PhoneNumber", SqlDbType.VarChar, 20, Number})
        Parameters.Add(New Object() {"@Extension", SqlDbType.VarChar, 20, Ext})
        ' Same -1 rule as the update: it is sent as DBNull, and every other value is sent as the
        ' master key.
        If Master_ID <> -1 Then
            Parameters.Add(New Object() {"@pk_MasterName", SqlDbType.Int, 4, Master_ID})
        Else
            Parameters.Add(New Object() {"@pk_MasterName", SqlDbType.Int, 4, DBNull.Value})
        End If
        Execute("Dispatch_V3_Entity_Phone_Insert", Parameters)

    End Sub

    ''' <summary>
    ''' Queries the phones for _Entity_ID and returns them without storing them in
    ''' _Business_Phone_Information. After only Load_Entity_From_Master, _Entity_ID still holds its
    ''' earlier value, which is 0 on a new control.
    ''' </summary>
    Public Function Load_Business_Phone_Information() As DataTable
        Dim Parameters As New ArrayList
        Parameters.Add(New Object() {"@fk_entity", SqlDbType.Int, 4, _Entity_ID})
        Return Get_Data("Dispatch_V3_Entity_Phone_List", Parameters)
    End Function
End Class
