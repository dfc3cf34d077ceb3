''' <summary>
''' Holds one vehicle of a report. After a load, missing keys read as -1, missing text as "" and a
''' missing year as 0, so callers never see DBNull.
''' </summary>
Public Class clsVehicle

#Region "Attributes"
    ''' <summary>
    ''' Holds the ID that the last Load_Vehicle call was given, or any value a caller set.
    ''' Save_Vehicle_Edit uses it to choose the row to update, and Save_Vehicle_New sends it as
    ''' well. Delete_Vehicle does not read it and uses its own argument instead. On a new instance
    ''' it is 0, the Integer default.
    ''' </summary>
    Private _Vehicle_ID As Integer
    Private _Plate As String
    ''' <summary>
    ''' Key fields like this one are plain Integers, so they can never be Nothing. A missing key is
    ''' -1 after a load, and 0 on an instance that was never loaded or set.
    ''' </summary>
    Private _fk_PlateType As Integer
    Private _PlateState As String
    ''' <summary>
    ''' Kept as String, not Date, so nothing in this class parses or checks it. The save methods
    ''' send whatever text is stored here.
    ''' </summary>
    Private _PlateExpiration As String
    Private _VIN As String
    ''' <summary>
    ''' Only Load_Vehicle forces this to 0 or above. The property setter stores any Integer,
    ''' negatives included, without a check.
    ''' </summary>
    Private _VehicleYear As Integer
    Private _fk_VehicleStyle As Integer
    Private _fk_VehicleMake As Integer
    Private _fk_VehicleColor As Integer
    Private _Model As String
    Private _fk_Entity As Integer
    ''' <summary>
    ''' Like the other String fields, this is Nothing, not "", until Load_Vehicle runs or a caller
    ''' sets it.
    ''' </summary>
    Private _Note As String
#End Region

#Region "Properties"
    Public Property Vehicle_ID() As Integer
        Get
            Return Me._Vehicle_ID
        End Get
        Set(ByVal Value As Integer)
            Me._Vehicle_ID = Value
        End Set
    End Property
    Public Property Plate() As String
        Get
            Return Me._Plate
        End Get
        Set(ByVal Value As String)
            Me._Plate = Value
        End Set
    End Property
    ''' <summary>
    ''' This property and Vehicle_Style, Vehicle_Make, Vehicle_Color and Owner read and write the
    ''' key fields directly. A caller should assign lookup IDs, or -1 to match what a load produces
    ''' for a missing key.
    ''' </summary>
    Public Property Plate_Type() As Integer
        Get
            Return Me._fk_PlateType
        End Get
        Set(ByVal Value As Integer)
            Me._fk_PlateType = Value
        End Set
    End Property
    Public Property Plate_State() As String
        Get
            Return Me._PlateState
        End Get
        Set(ByVal Value As String)
            Me._PlateState = Value
        End Set
    End Property
    Public Property Plate_Expiration As String
        Get
            Return Me._PlateExpiration
        End Get
        Set(ByVal value As String)
            Me._PlateExpiration = value
        End Set
    End Property
    Public Property VIN() As String
        Get
            Return Me._VIN
        End Get
        Set(ByVal Value As String)
            Me._VIN = Value
        End Set
    End Property
    Public Property Vehicle_Year() As Integer
        Get
            Return Me._VehicleYear
        End Get
        Set(ByVal Value As Integer)
            Me._VehicleYear = Value
        End Set
    End Property
    Public Property Vehicle_Style() As Integer
        Get
            Return Me._fk_VehicleStyle
        End Get
        Set(ByVal Value As Integer)
            Me._fk_VehicleStyle = Value
        End Set
    End Property
    Public Property Vehicle_Make() As Integer
        Get
            Return Me._fk_VehicleMake
        End Get
        Set(ByVal Value As Integer)
            Me._fk_VehicleMake = Value
        End Set
    End Property
    Public Property Vehicle_Color() As Integer
        Get
            Return Me._fk_VehicleColor
        End Get
        Set(ByVal Value As Integer)
            Me._fk_VehicleColor = Value
        End Set
    End Property
    Public Property Vehicle_Model() As String
        Get
            Return Me._Model
        End Get
        Set(ByVal Value As String)
            Me._Model = Value
        End Set
    End Property
    Public Property Owner() As Integer
        Get
            Return Me._fk_Entity
        End Get
        Set(ByVal value As Integer)
            Me._fk_Entity = value
        End Set
    End Property
    Public Property Note() As String
        Get
            Return Me._Note
        End Get
        Set(ByVal Value As String)
            Me._Note = Value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Loads the vehicle with the given ID into this instance, reading only the first row returned.
    ''' If the procedure returns no row, Rows(0) throws.
    ''' </summary>
    Public Sub Load_Vehicle(ByVal ID As Integer,ByVal Is_From_Master As Boolean)
        Dim Data As System.Data.DataTable
        Dim List As New System.Collections.ArrayList
        ' A Dim with an upper bound of 3 gives indices 0 to 3, which is why every parameter array
        ' here is declared as (3).
        Dim Parameter_User(3) as Object
        ' Each parameter is a four-slot array of name, SqlDbType, size and value. The signed-in
        ' user is sent with every call in this class.
        Parameter_User(0) = "@fk_User" : Parameter_User(1) = SqlDbType.Int : Parameter_User(2) = 4 : Parameter_User(3) = GlobalSettings.Authentication.ActiveUser.Id  
        ' For the load, the parameters are added in the order user, vehicle ID, master flag. The
        ' whole list then goes to Data_Fetcher.Get_Data with the procedure name.
        List.Add(Parameter_User)
        Dim Parameter_Vehicle_ID(3) as Object
        Parameter_Vehicle_ID(0) = "@pk_Vehicle" : Parameter_Vehicle_ID(1) = SqlDbType.Int : Parameter_Vehicle_ID(2) = 4 : Parameter_Vehicle_ID(3) = ID  
        List.Add(Parameter_Vehicle_ID)
        Dim Parameter_Is_Master_ID(3) as Object
        ' Is_From_Master goes unchanged into the Bit parameter. This method itself treats ID the
        ' same either way and stores it in _Vehicle_ID below.
        Parameter_Is_Master_ID(0) = "@IsMasterID" : Parameter_Is_Master_ID(1) = SqlDbType.Bit : Parameter_Is_Master_ID(2) = 4 : Parameter_Is_Master_ID(3) = Is_From_Master  
        List.Add(Parameter_Is_Master_ID)
        Data = New System.Data.DataTable
        ' Each column name read below must exist in the returned table, because the DataRow
        ' indexer throws for an unknown column name.
        Data = Data_Fetcher.Get_Data("Dispatch_V2_VehicleGet",List)

        ' Vehicle_ID is set before any row is read, so it changes even when the read that follows
        ' throws.
        Me._Vehicle_ID = ID
        ' DBNull.Value is a single shared instance, so the IsNot reference test is enough to
        ' detect a NULL column. Every column below follows the same pattern: convert the value
        ' when present, store a fallback when NULL.
        If Data.Rows(0)("Plate") IsNot DBNull.Value Then
            Me._Plate = Data.Rows(0)("Plate").ToString()
        Else
            Me._Plate = ""
        End If
        If Data.Rows(0)("fk_PlateType") IsNot DBNull.Value Then
            ' CInt converts whatever numeric type the column holds. If a value cannot become an
            ' Integer, this throws and stops the load partway, so the fields set earlier hold new
            ' values and the later ones keep their old ones.
            Me._fk_PlateType = CInt(Data.Rows(0)("fk_PlateType"))
        Else
            ' -1 marks a missing plate type, and the same value is used for style, make, colour
            ' and owner. Both save methods send it back as -1, not as NULL.
            Me._fk_PlateType = -1
        End If
        If Data.Rows(0)("PlateState") IsNot DBNull.Value Then
            Me._PlateState = Data.Rows(0)("PlateState").ToString()
        Else
            Me._PlateState = ""
        End If
        ' Unlike the other text columns, this value is assigned without ToString and relies on
        ' VB's implicit conversion to String. If the column comes back as a date type, the text
        ' follows the current culture's date format.
        If Data.Rows(0)("PlateExpiration") IsNot DBNull.Value Then
            ' The expiration is kept as text in both directions, and the save methods send it as
            ' VarChar of size 20.
            Me._PlateExpiration = Data.Rows(0)("PlateExpiration")
        Else
            ' The "" fallback is what both save methods send back for a missing expiration; they
            ' do not turn it into NULL.
            Me._PlateExpiration = ""
        End If
        If Data.Rows(0)("VIN") IsNot DBNull.Value Then
            Me._VIN = Data.Rows(0)("VIN").ToString()
        Else
            Me._VIN = ""
        End If
        ' NULL, zero and negative years all load as 0, so 0 is the only "no year" value the rest
        ' of the class sees.
        If Data.Rows(0)("VehicleYear") IsNot DBNull.Value Then
            ' The > 0 test is done late-bound on the Object value. For example, a stored 2015
            ' passes and CInt gives 2015, while a stored -3 fails the test and the year is left at
            ' 0.
            If Data.Rows(0)("VehicleYear") > 0 Then
                Me._VehicleYear = CInt(Data.Rows(0)("VehicleYear"))
            Else
                Me._VehicleYear = 0
            End If
        Else
            Me._VehicleYear = 0
        End If
        If Data.Rows(0)("fk_VehicleStyle") IsNot DBNull.Value Then
            Me._fk_VehicleStyle = CInt(Data.Rows(0)("fk_VehicleStyle"))
        Else
            Me._fk_VehicleStyle = -1
        End If
        If Data.Rows(0)("fk_VehicleMake") IsNot DBNull.Value Then
            Me._fk_VehicleMake = CInt(Data.Rows(0)("fk_VehicleMake"))
        Else
            Me._fk_VehicleMake = -1
        End If
        If Data.Rows(0)("fk_VehicleColor") IsNot DBNull.Value Then
            Me._fk_VehicleColor = CInt(Data.Rows(0)("fk_VehicleColor"))
        Else
            Me._fk_VehicleColor = -1
        End If
        If Data.Rows(0)("Model") IsNot DBNull.Value Then
            Me._Model = Data.Rows(0)("Model").ToString()
        Else
            Me._Model = ""
        End If
        ' A NULL owner loads as -1, and the Owner property then returns that -1 unchanged.
        If Data.Rows(0)("fk_Entity") IsNot DBNull.Value Then
            Me._fk_Entity = CInt(Data.Rows(0)("fk_Entity"))
        Else
            Me._fk_Entity = -1
        End If
        ' The note is loaded at full length, while the save methods declare it as VarChar of size
        ' 1500.
        If Data.Rows(0)("Note") IsNot DBNull.Value Then
            Me._Note = Data.Rows(0)("Note").ToString()
        Else
            Me._Note = ""
        End If
    End Sub
    ''' <summary>
    ''' Writes every field back for Vehicle_ID. A year of 0 is sent as 0 here, and no report or
    ''' record date is passed.
    ''' </summary>
    Public Sub Save_Vehicle_Edit()
        ' Builds the same parameters as Save_Vehicle_New, minus the report and record date, and
        ' runs the update procedure. Nothing is read back, so the instance keeps the values it
        ' had.
        Dim List As New System.Collections.ArrayList
        Dim Parameter_Vehicle_ID(3) As Object
        ' Vehicle_ID decides which row the update targets, so it must hold the loaded or
        ' caller-set key. On an instance that was never loaded or given an ID, it is 0.
        Parameter_Vehicle_ID(0) = "pk_Vehicle" : Parameter_Vehicle_ID(1) = SqlDbType.Int : Parameter_Vehicle_ID(2) = 4 : Parameter_Vehicle_ID(3) = Vehicle_ID
        List.Add(Parameter_Vehicle_ID)
        Dim Parameter_Plate_Type(3) As Object
        Parameter_Plate_Type(0) = "@fk_PlateType" : Parameter_Plate_Type(1) = SqlDbType.Int : Parameter_Plate_Type(2) = 4 : Parameter_Plate_Type(3) = _fk_PlateType
        List.Add(Parameter_Plate_Type)
        Dim Parameter_Plate(3) As Object
        ' Plate, Plate_State and VIN are read through their properties and the rest through
        ' fields. The properties only return their fields, so the values sent are the same either
        ' way.
        Parameter_Plate(0) = "@Plate" : Parameter_Plate(1) = SqlDbType.VarChar : Parameter_Plate(2) = 50 : Parameter_Plate(3) = Me.Plate
        List.Add(Parameter_Plate)
        Dim Parameter_Plate_State(3) As Object
        Parameter_Plate_State(0) = "@PlateState" : Parameter_Plate_State(1) = SqlDbType.VarChar : Parameter_Plate_State(2) = 50 : Parameter_Plate_State(3) = Me.Plate_State
        List.Add(Parameter_Plate_State)
        Dim Parameter_VIN(3) As Object
        Parameter_VIN(0) = "@VIN" : Parameter_VIN(1) = SqlDbType.VarChar : Parameter_VIN(2) = 50 : Parameter_VIN(3) = Me.VIN
        List.Add(Parameter_VIN)
        Dim Parameter_Plate_Expiration(3) As Object
        Parameter_Plate_Expiration(0) = "@PlateExpiration" : Parameter_Plate_Expiration(1) = SqlDbType.VarChar : Parameter_Plate_Expiration(2) = 20 : Parameter_Plate_Expiration(3) = _PlateExpiration
        List.Add(Parameter_Plate_Expiration)
        Dim Parameter_Vehicle_Year(3) As Object
        ' Because _VehicleYear goes out unchanged, a vehicle loaded without a year and then edited
        ' is written with 0. Save_Vehicle_New writes NULL for that same value.
        Parameter_Vehicle_Year(0) = "@VehicleYear" : Parameter_Vehicle_Year(1) = SqlDbType.Int : Parameter_Vehicle_Year(2) = 4 : Parameter_Vehicle_Year(3) = _VehicleYear
        List.Add(Parameter_Vehicle_Year)
        Dim Parameter_Style(3) As Object
        Parameter_Style(0) = "@fk_VehicleStyle" : Parameter_Style(1) = SqlDbType.Int : Parameter_Style(2) = 4 : Parameter_Style(3) = _fk_VehicleStyle
        List.Add(Parameter_Style)
        Dim Parameter_Make(3) As Object
        Parameter_Make(0) = "@fk_VehicleMake" : Parameter_Make(1) = SqlDbType.Int : Parameter_Make(2) = 4 : Parameter_Make(3) = _fk_VehicleMake
        List.Add(Parameter_Make)
        Dim Parameter_Color(3) As Object
        Parameter_Color(0) = "@fk_VehicleColor" : Parameter_Color(1) = SqlDbType.Int : Parameter_Color(2) = 4 : Parameter_Color(3) = _fk_VehicleColor
        List.Add(Parameter_Color)
        Dim Parameter_Model(3) As Object
        Parameter_Model(0) = "@Model" : Parameter_Model(1) = SqlDbType.VarChar : Parameter_Model(2) = 50 : Parameter_Model(3) = _Model
        List.Add(Parameter_Model)
        Dim Parameter_Note(3) As Object
        Parameter_Note(0) = "@Note" : Parameter_Note(1) = SqlDbType.VarChar : Parameter_Note(2) = 1500 : Parameter_Note(3) = _Note
        List.Add(Parameter_Note)
        Dim Parameter_User(3) as Object
        ' The user ID is read from GlobalSettings at the moment of the call. It reflects whoever
        ' is signed in then, not whoever loaded the vehicle.
        Parameter_User(0) = "@fk_User" : Parameter_User(1) = SqlDbType.Int : Parameter_User(2) = 4 : Parameter_User(3) = GlobalSettings.Authentication.ActiveUser.Id  
        List.Add(Parameter_User)
        Dim Parameter_Entity(3) As Object
        Parameter_Entity(0) = "@fk_Entity" : Parameter_Entity(1) = SqlDbType.Int : Parameter_Entity(2) = 4 : Parameter_Entity(3) = _fk_Entity
        List.Add(Parameter_Entity)
        Data_Fetcher.Execute("Dispatch_V3_Vehicle_Update",List)
    End Sub
    ''' <summary>
    ''' Creates a vehicle on the active report. All fields, including Vehicle_ID, are sent as they
    ''' stand on this instance.
    ''' </summary>
    Public Sub Save_Vehicle_New()
        Dim List As New System.Collections.ArrayList
        Dim Parameter_Vehicle_ID(3) As Object
        ' Vehicle_ID is 0 here unless a load or a caller set it first.
        Parameter_Vehicle_ID(0) = "pk_Vehicle" : Parameter_Vehicle_ID(1) = SqlDbType.Int : Parameter_Vehicle_ID(2) = 4 : Parameter_Vehicle_ID(3) = Vehicle_ID
        List.Add(Parameter_Vehicle_ID)
        Dim Parameter_Plate_Type(3) As Object
        Parameter_Plate_Type(0) = "@fk_PlateType" : Parameter_Plate_Type(1) = SqlDbType.Int : Parameter_Plate_Type(2) = 4 : Parameter_Plate_Type(3) = _fk_PlateType
        List.Add(Parameter_Plate_Type)
        Dim Parameter_Plate(3) As Object
        Parameter_Plate(0) = "@Plate" : Parameter_Plate(1) = SqlDbType.VarChar : Parameter_Plate(2) = 50 : Parameter_Plate(3) = Me.Plate
        List.Add(Parameter_Plate)
        Dim Parameter_Plate_State(3) As Object
        Parameter_Plate_State(0) = "@PlateState" : Parameter_Plate_State(1) = SqlDbType.VarChar : Parameter_Plate_State(2) = 50 : Parameter_Plate_State(3) = Me.Plate_State
        List.Add(Parameter_Plate_State)
        Dim Parameter_VIN(3) As Object
        Parameter_VIN(0) = "@VIN" : Parameter_VIN(1) = SqlDbType.VarChar : Parameter_VIN(2) = 50 : Parameter_VIN(3) = Me.VIN
        List.Add(Parameter_VIN)
        Dim Parameter_Plate_Expiration(3) As Object
        Parameter_Plate_Expiration(0) = "@PlateExpiration" : Parameter_Plate_Expiration(1) = SqlDbType.VarChar : Parameter_Plate_Expiration(2) = 20 : Parameter_Plate_Expiration(3) = _PlateExpiration
        List.Add(Parameter_Plate_Expiration)
        Dim Parameter_Vehicle_Year(3) As Object
        Parameter_Vehicle_Year(0) = "@VehicleYear" : Parameter_Vehicle_Year(1) = SqlDbType.Int : Parameter_Vehicle_Year(2) = 4
        ' A year of 0, which is how Load_Vehicle stores a missing year, is written as NULL instead
        ' of 0.
        If Vehicle_Year = 0 Then
            Parameter_Vehicle_Year(3) = DBNull.Value
        Else
            Parameter_Vehicle_Year(3) = _VehicleYear
        End If
        List.Add(Parameter_Vehicle_Year)
        Dim Parameter_Style(3) As Object
        ' Keys that loaded as -1 are sent as -1 here, the same as in Save_Vehicle_Edit.
        Parameter_Style(0) = "@fk_VehicleStyle" : Parameter_Style(1) = SqlDbType.Int : Parameter_Style(2) = 4 : Parameter_Style(3) = _fk_VehicleStyle
        List.Add(Parameter_Style)
        Dim Parameter_Make(3) As Object
        Parameter_Make(0) = "@fk_VehicleMake" : Parameter_Make(1) = SqlDbType.Int : Parameter_Make(2) = 4 : Parameter_Make(3) = _fk_VehicleMake
        List.Add(Parameter_Make)
        Dim Parameter_Color(3) As Object
        Parameter_Color(0) = "@fk_VehicleColor" : Parameter_Color(1) = SqlDbType.Int : Parameter_Color(2) = 4 : Parameter_Color(3) = _fk_VehicleColor
        List.Add(Parameter_Color)
        Dim Parameter_Model(3) As Object
        Parameter_Model(0) = "@Model" : Parameter_Model(1) = SqlDbType.VarChar : Parameter_Model(2) = 50 : Parameter_Model(3) = _Model
        List.Add(Parameter_Model)
        Dim Parameter_Note(3) As Object
        Parameter_Note(0) = "@Note" : Parameter_Note(1) = SqlDbType.VarChar : Parameter_Note(2) = 1500 : Parameter_Note(3) = _Note
        List.Add(Parameter_Note)
        Dim Parameter_User(3) as Object
        Parameter_User(0) = "@fk_User" : Parameter_User(1) = SqlDbType.Int : Parameter_User(2) = 4 : Parameter_User(3) = GlobalSettings.Authentication.ActiveUser.Id
        List.Add(Parameter_User)
        Dim Parameter_Entity(3) As Object
        Parameter_Entity(0) = "@fk_Entity" : Parameter_Entity(1) = sqlDbType.Int : Parameter_Entity(2) = 4 : Parameter_Entity(3) = _fk_Entity
        List.Add(Parameter_Entity)
        Dim Parameter_Report(3) As Object
        ' The new vehicle is tied to GlobalSettings.Active_Report_ID, so that must already point
        ' at the intended report when this runs.
        Parameter_Report(0) = "@fk_Report" : Parameter_Report(1) = SqlDbType.UniqueIdentifier : Parameter_Report(2) = 4 : Parameter_Report(3) = GlobalSettings.Active_Report_ID
        List.Add(Parameter_Report)
        Dim Parameter_Record_Date(3) As Object
        ' Now() is the local clock of this machine at save time, not the database server's time.
        Parameter_Record_Date(0) = "@RecordDate" : Parameter_Record_Date(1) = sqlDbType.DateTime : Parameter_Record_Date(2) = 4 : Parameter_Record_Date(3) = Now()
        List.Add(Parameter_Record_Date)
        ' Nothing is read back from Execute, so Vehicle_ID keeps its earlier value after the
        ' insert. A Save_Vehicle_Edit call on the same instance afterwards would target that
        ' earlier ID, not the row this insert created.
        Data_Fetcher.Execute("Dispatch_V3_Vehicle_Insert",List)
    End Sub
    ''' <summary>
    ''' Deletes by the ID argument, not by Vehicle_ID, and leaves this instance's fields as they
    ''' were.
    ''' </summary>
    Public Sub Delete_Vehicle(ByVal ID As Integer)
        ' Sends the same user and vehicle parameters as Load_Vehicle, in the same order, but
        ' without the master flag.
        Dim List As New System.Collections.ArrayList

        Dim Parameter_User(3) as Object
        Parameter_User(0) = "@fk_User" : Parameter_User(1) = SqlDbType.Int : Parameter_User(2) = 4 : Parameter_User(3) = GlobalSettings.Authentication.ActiveUser.Id  
        List.Add(Parameter_User)
        Dim Parameter_Vehicle_ID(3) as Object
        Parameter_Vehicle_ID(0) = "@pk_Vehicle" : Parameter_Vehicle_ID(1) = SqlDbType.Int : Parameter_Vehicle_ID(2) = 4 : Parameter_Vehicle_ID(3) = ID  
        List.Add(Parameter_Vehicle_ID)
        ' Because the key comes from the argument, any instance can delete any vehicle, including
        ' an instance that was never loaded.
        Data_Fetcher.Execute("Dispatch_V2_VehicleDelete",List)
    End Sub
End Class
