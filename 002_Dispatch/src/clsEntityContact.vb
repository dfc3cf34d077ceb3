''' <summary>
''' Holds one contact person's name, licence, physical description and address, plus two DataTables
''' of phone numbers and other ID numbers, and moves them to and from the database through
''' Data_Fetcher stored-procedure calls. Load_Entity and Load_Entity_From_Master each fetch a
''' three-table DataSet. Table 0 is copied field by field into the private fields, and tables 1 and
''' 2 become the phone and other-ID tables. Load_Entity_From_Master also fetches caution rows and
''' shows a warning box that lists each distinct caution type once. Save_New_Entity inserts the
''' person, takes the returned key as _Entity_ID, writes every phone and other-ID row under that key
''' and then reloads both tables. Update_Entity and the per-row phone and ID methods send the
''' current fields keyed by _Entity_ID, each parameter being an Object array of name, SqlDbType,
''' size and value collected in an ArrayList.
''' </summary>
Public Class clsEntityContact

    Private _Entity_ID As Integer
    ''' <summary>
    ''' Master-name key. The loaders set it to 0 when the column is null. Update_Entity sends it
    ''' only when it is above 0, while the phone and other-ID save and update methods send DBNull
    ''' only when their master value is exactly -1.
    ''' </summary>
    Private _Master_ID As Integer
    ''' <summary>
    ''' Load_Entity_Data sets it to -1 when the column exists but is null.
    ''' Load_Entity_Data_From_Master never touches it, so after a master load it keeps whatever
    ''' value it had before.
    ''' </summary>
    Private _Contact_Type As Integer ' this needs to be in there
    Private _First_Name As String
    Private _Middle_Name As String
    Private _Last_Name As String
    ''' <summary>
    ''' Held as text in the yyyy/MM/dd pattern after a load, or "" when the column is null. The save
    ''' methods parse it back with CDate, so any other text put here must still be a date CDate can
    ''' read.
    ''' </summary>
    Private _Date_Of_Birth As String
    Private _Drivers_License As String
    Private _License_State As String
    ''' <summary>
    ''' The loaders assign the number 0 to this and _Weight when the column is null, which VB stores
    ''' in the String field as "0".
    ''' </summary>
    Private _Height As String
    Private _Weight As String
    ''' <summary>
    ''' Gender, race, hair colour and eye colour have no As clause, so they are Object. The loaders
    ''' fill them with an Integer lookup key, or -1 when the column is null or already -1, and that
    ''' -1 is passed on unchanged to the insert and update procedures.
    ''' </summary>
    Private _Gender
    Private _Race
    Private _Hair_Color
    Private _Eye_Color
    Private _Street_Number As String
    ''' <summary>
    ''' Also an Object holding an Integer key, with -1 when the loaded column is null. _Street_Type
    ''' follows the same rule.
    ''' </summary>
    Private _Street_Direction
    Private _Street As String
    Private _Street_Type
    Private _AptSuite As String
    Private _City As String
    Private _State As String
    Private _Zip As String
    ''' <summary>
    ''' Comes from result table 1 of a load or from Load_Entity_Phone_Information. Save_New_Entity
    ''' reads the fk_PhoneType, PhoneNumber and Extension columns of each row, so a table assigned
    ''' through the property needs those columns.
    ''' </summary>
    Private _Entity_Phone_Information As DataTable
    ''' <summary>
    ''' Comes from result table 2 of a load or from Load_Entity_OtherID. Save_New_Entity reads the
    ''' fk_IDNumberType and Number columns of each row.
    ''' </summary>
    Private _Entity_Other_Information As DataTable

    Public Property Entity_ID As Integer
        Get
            Return _Entity_ID
        End Get
        Set(value As Integer)
            _Entity_ID = value
        End Set
    End Property

    Public Property Contact_Type As Integer
        Get
            Return _Contact_Type
        End Get
        Set(value As Integer)
            _Contact_Type = value
        End Set
    End Property

    Public Property First_Name As String
        Get
            Return _First_Name
        End Get
        Set(value As String)
            _First_Name = value
        End Set
    End Property

    Public Property Middle_Name As String
        Get
            Return _Middle_Name
        End Get
        Set(value As String)
            _Middle_Name = value
        End Set
    End Property

    Public Property Last_Name As String
        Get
            Return _Last_Name
        End Get
        Set(value As String)
            _Last_Name = value
        End Set
    End Property

    Public Property Date_Of_Birth As String
        Get
            Return _Date_Of_Birth
        End Get
        Set(value As String)
            _Date_Of_Birth = value
        End Set
    End Property

    Public Property Drivers_License As String
        Get
            Return _Drivers_License
        End Get
        Set(value As String)
            _Drivers_License = value
        End Set
    End Property

    Public Property License_State As String
        Get
            Return _License_State
        End Get
        Set(value As String)
            _License_State = value
        End Set
    End Property

    ''' <summary>
    ''' Exposes _Height under a different name. The value stays text, with "0" standing for a null
    ''' column.
    ''' </summary>
    Public Property Personal_Height As String
        Get
            Return _Height
        End Get
        Set(value As String)
            _Height = value
        End Set
    End Property

    Public Property Personal_Weight As String
        Get
            Return _Weight
        End Get
        Set(value As String)
            _Weight = value
        End Set
    End Property

    ''' <summary>
    ''' Untyped, so it accepts any Object. The loaders only ever store an Integer key or -1 here.
    ''' </summary>
    Public Property Gender
        Get
            Return _Gender
        End Get
        Set(value)
            _Gender = value
        End Set
    End Property

    Public Property Race
        Get
            Return _Race
        End Get
        Set(value)
            _Race = value
        End Set
    End Property

    Public Property Hair_Color
        Get
            Return _Hair_Color
        End Get
        Set(value)
            _Hair_Color = value
        End Set
    End Property

    Public Property Eye_Color
        Get
            Return _Eye_Color
        End Get
        Set(value)
            _Eye_Color = value
        End Set
    End Property

    Public Property Street_Number As String
        Get
            Return _Street_Number
        End Get
        Set(value As String)
            _Street_Number = value
        End Set
    End Property

    Public Property Street_Direction
        Get
            Return _Street_Direction
        End Get
        Set(value)
            _Street_Direction = value
        End Set
    End Property

    Public Property Street As String
        Get
            Return _Street
        End Get
        Set(value As String)
            _Street = value
        End Set
    End Property

    Public Property Street_Type
        Get
            Return _Street_Type
        End Get
        Set(value)
            _Street_Type = value
        End Set
    End Property

    Public Property AptSuite As String
        Get
            Return _AptSuite
        End Get
        Set(value As String)
            _AptSuite = value
        End Set
    End Property

    Public Property City As String
        Get
            Return _City
        End Get
        Set(value As String)
            _City = value
        End Set
    End Property

    Public Property State As String
        Get
            Return _State
        End Get
        Set(value As String)
            _State = value
        End Set
    End Property

    Public Property Zip As String
        Get
            Return _Zip
        End Get
        Set(value As String)
            _Zip = value
        End Set
    End Property

    ''' <summary>
    ''' The getter hands out the held DataTable reference itself. Rows a caller adds or edits
    ''' through it are the rows Save_New_Entity later walks.
    ''' </summary>
    Public Property Entity_Phone_Information As DataTable
        Get
            Return _Entity_Phone_Information
        End Get
        Set(value As DataTable)
            _Entity_Phone_Information = value
        End Set
    End Property

    Public Property Entity_Other_Information As DataTable
        Get
            Return _Entity_Other_Information
        End Get
        Set(value As DataTable)
            _Entity_Other_Information = value
        End Set
    End Property

    Public Property Master_ID As Integer
        Get
            Return _Master_ID
        End Get
        Set(value As Integer)
            _Master_ID = value
        End Set
    End Property

    ''' <summary>
    ''' Copies row 0 of the person result table into the fields. The table must have at least one
    ''' row, because Rows(0) throws on an empty table. Every column other than fk_ContactType is
    ''' read without a presence check, so each one must exist. Null columns fall back to "" for
    ''' text, -1 for lookup keys, 0 for master ID, height and weight.
    ''' </summary>
    Private Sub Load_Entity_Data(ByVal DT As DataTable)
        ' fk_ContactType is the only column tested for presence. When the result has no such
        ' column, _Contact_Type keeps its earlier value.
        If DT.Columns.Contains("fk_ContactType") Then
            If DT.Rows(0).Item("fk_ContactType") IsNot DBNull.Value Then
                _Contact_Type = DT.Rows(0).Item("fk_ContactType")
            Else
                _Contact_Type = -1
            End If
        End If

        If DT.Rows(0).Item("fk_MasterName") IsNot DBNull.Value Then
            ' The value is turned into text and then implicitly back into Integer. For example, 42
            ' becomes "42" and then 42, and text that is not a whole number would throw on the
            ' assignment.
            _Master_ID = DT.Rows(0).Item("fk_MasterName").ToString
        Else
            _Master_ID = 0    ' if we have null take care of it
        End If


        If DT.Rows(0).Item("FirstName") IsNot DBNull.Value Then
            _First_Name = DT.Rows(0).Item("FirstName").ToString
        Else
            _First_Name = ""
        End If

        If DT.Rows(0).Item("MiddleName") IsNot DBNull.Value Then
            _Middle_Name = DT.Rows(0).Item("MiddleName").ToString
        Else
            _Middle_Name = ""
        End If

        If DT.Rows(0).Item("LastName") IsNot DBNull.Value Then
            _Last_Name = DT.Rows(0).Item("LastName").ToString
        Else
            _Last_Name = ""
        End If

        If DT.Rows(0).Item("DateOfBirth") IsNot DBNull.Value Then
            ' The stored date is reformatted with CDate. A value of 5 March 1980 becomes
            ' "1980/03/05", where each / is the current culture's date separator.
            _Date_Of_Birth = CDate(DT.Rows(0).Item("DateOfBirth")).ToString("yyyy/MM/dd")
        Else
            _Date_Of_Birth = ""
        End If

        If DT.Rows(0).Item("DriversLicenseNumber") IsNot DBNull.Value Then
            _Drivers_License = DT.Rows(0).Item("DriversLicenseNumber").ToString
        Else
            _Drivers_License = ""
        End If

        If DT.Rows(0).Item("DriversLicenseState") IsNot DBNull.Value Then
            _License_State = DT.Rows(0).Item("DriversLicenseState").ToString
        Else
            _License_State = ""
        End If

        If DT.Rows(0).Item("Height") IsNot DBNull.Value Then
            ' Both sides of Or are always evaluated. A numeric 0 makes the first test false, but
            ' its text "0" is not empty, so the first branch stores "0", which matches the null
            ' fallback.
            If Not DT.Rows(0).Item("Height") = 0 Or DT.Rows(0).Item("Height").ToString <> "" Then
                _Height = DT.Rows(0).Item("Height").ToString
            Else
                _Height = 0
            End If
        Else
            _Height = 0
        End If

        If DT.Rows(0).Item("Weight") IsNot DBNull.Value Then
            If Not DT.Rows(0).Item("Weight") = 0 Or DT.Rows(0).Item("Weight").ToString <> "" Then
                _Weight = DT.Rows(0).Item("Weight").ToString
            Else
                _Weight = 0
            End If
        Else
            _Weight = 0
        End If

        If DT.Rows(0).Item("fk_Gender") IsNot DBNull.Value Then
            ' Any non-null value other than -1 is converted with CInt. Both -1 and null end as -1,
            ' the marker used for an unset lookup key in this class.
            If Not DT.Rows(0).Item("fk_Gender") = -1 Then
                _Gender = CInt(DT.Rows(0).Item("fk_Gender"))
            Else
                _Gender = -1
            End If
        Else
            _Gender = -1
        End If

        If DT.Rows(0).Item("fk_Race") IsNot DBNull.Value Then
            If Not DT.Rows(0).Item("fk_Race") = -1 Then
                _Race = CInt(DT.Rows(0).Item("fk_Race"))
            Else
                _Race = -1
            End If
        Else
            _Race = -1
        End If

        If DT.Rows(0).Item("fk_HairColor") IsNot DBNull.Value Then
            If Not DT.Rows(0).Item("fk_HairColor") = -1 Then
                _Hair_Color = CInt(DT.Rows(0).Item("fk_HairColor"))
            Else
                _Hair_Color = -1
            End If
        Else
            _Hair_Color = -1
        End If

        If DT.Rows(0).Item("fk_Eyecolor") IsNot DBNull.Value Then
            If Not DT.Rows(0).Item("fk_Eyecolor") = -1 Then
                _Eye_Color = CInt(DT.Rows(0).Item("fk_Eyecolor"))
            Else
                _Eye_Color = -1
            End If
        Else
            _Eye_Color = -1
        End If

        If DT.Rows(0).Item("StreetNumber") IsNot DBNull.Value Then
            _Street_Number = DT.Rows(0).Item("StreetNumber").ToString
        Else
            _Street_Number = ""
        End If

        If DT.Rows(0).Item("fk_Direction") IsNot DBNull.Value Then
            ' There is no inner -1 test here, unlike the description keys. A stored -1 still ends
            ' as -1 through CInt, so the result is the same.
            _Street_Direction = CInt(DT.Rows(0).Item("fk_Direction"))
        Else
            _Street_Direction = -1
        End If

        If DT.Rows(0).Item("StreetName") IsNot DBNull.Value Then
            _Street = DT.Rows(0).Item("StreetName").ToString
        Else
            _Street = ""
        End If

        If DT.Rows(0).Item("fk_StreetType") IsNot DBNull.Value Then
            _Street_Type = CInt(DT.Rows(0).Item("fk_StreetType"))
        Else
            _Street_Type = -1
        End If

        If DT.Rows(0).Item("Apartment") IsNot DBNull.Value Then
            _AptSuite = DT.Rows(0).Item("Apartment").ToString
        Else
            _AptSuite = ""
        End If

        If DT.Rows(0).Item("City") IsNot DBNull.Value Then
            _City = DT.Rows(0).Item("City").ToString
        Else
            _City = ""
        End If

        If DT.Rows(0).Item("State") IsNot DBNull.Value Then
            _State = DT.Rows(0).Item("State").ToString
        Else
            _State = ""
        End If

        If DT.Rows(0).Item("Zip") IsNot DBNull.Value Then
            _Zip = DT.Rows(0).Item("Zip").ToString
        Else
            _Zip = ""
        End If

    End Sub

    ''' <summary>
    ''' Applies the same column-to-field mapping as Load_Entity_Data to the master-person result.
    ''' The key comes from pk_MasterName, and the contact type is not read. The same one-row and
    ''' column-presence preconditions apply. _Entity_ID is not changed by this method.
    ''' </summary>
    Private Sub Load_Entity_Data_From_Master(ByVal DT As DataTable)


        If DT.Rows(0).Item("pk_MasterName") IsNot DBNull.Value Then
            ' Overwrites the ID Load_Entity_From_Master has just assigned. A null pk_MasterName
            ' therefore leaves _Master_ID at 0, not at the requested ID.
            _Master_ID = DT.Rows(0).Item("pk_MasterName").ToString
        Else
            _Master_ID = 0    ' if we have null take care of it
        End If

        If DT.Rows(0).Item("FirstName") IsNot DBNull.Value Then
            _First_Name = DT.Rows(0).Item("FirstName").ToString
        Else
            _First_Name = ""
        End If

        If DT.Rows(0).Item("MiddleName") IsNot DBNull.Value Then
            _Middle_Name = DT.Rows(0).Item("MiddleName").ToString
        Else
            _Middle_Name = ""
        End If

        If DT.Rows(0).Item("LastName") IsNot DBNull.Value Then
            _Last_Name = DT.Rows(0).Item("LastName").ToString
        Else
            _Last_Name = ""
        End If

        If DT.Rows(0).Item("DateOfBirth") IsNot DBNull.Value Then
            _Date_Of_Birth = CDate(DT.Rows(0).Item("DateOfBirth")).ToString("yyyy/MM/dd")
        Else
            _Date_Of_Birth = ""
        End If

        If DT.Rows(0).Item("DriversLicenseNumber") IsNot DBNull.Value Then
            _Drivers_License = DT.Rows(0).Item("DriversLicenseNumber").ToString
        Else
            _Drivers_License = ""
        End If

        If DT.Rows(0).Item("DriversLicenseState") IsNot DBNull.Value Then
            _License_State = DT.Rows(0).Item("DriversLicenseState").ToString
        Else
            _License_State = ""
        End If

        If DT.Rows(0).Item("Height") IsNot DBNull.Value Then
            If Not DT.Rows(0).Item("Height") = 0 Or DT.Rows(0).Item("Height").ToString <> "" Then
                _Height = DT.Rows(0).Item("Height").ToString
            Else
                _Height = 0
            End If
        Else
            _Height = 0
        End If

        If DT.Rows(0).Item("Weight") IsNot DBNull.Value Then
            If Not DT.Rows(0).Item("Weight") = 0 Or DT.Rows(0).Item("Weight").ToString <> "" Then
                _Weight = DT.Rows(0).Item("Weight").ToString
            Else
                _Weight = 0
            End If
        Else
            _Weight = 0
        End If

        If DT.Rows(0).Item("fk_Gender") IsNot DBNull.Value Then
            If Not DT.Rows(0).Item("fk_Gender") = -1 Then
                _Gender = CInt(DT.Rows(0).Item("fk_Gender"))
            Else
                _Gender = -1
            End If
        Else
            _Gender = -1
        End If

        If DT.Rows(0).Item("fk_Race") IsNot DBNull.Value Then
            If Not DT.Rows(0).Item("fk_Race") = -1 Then
                _Race = CInt(DT.Rows(0).Item("fk_Race"))
            Else
                _Race = -1
            End If
        Else
            _Race = -1
        End If

        If DT.Rows(0).Item("fk_HairColor") IsNot DBNull.Value Then
            If Not DT.Rows(0).Item("fk_HairColor") = -1 Then
                _Hair_Color = CInt(DT.Rows(0).Item("fk_HairColor"))
            Else
                _Hair_Color = -1
            End If
        Else
            _Hair_Color = -1
        End If

        If DT.Rows(0).Item("fk_Eyecolor") IsNot DBNull.Value Then
            If Not DT.Rows(0).Item("fk_Eyecolor") = -1 Then
                _Eye_Color = CInt(DT.Rows(0).Item("fk_Eyecolor"))
            Else
                _Eye_Color = -1
            End If
        Else
            _Eye_Color = -1
        End If

        If DT.Rows(0).Item("StreetNumber") IsNot DBNull.Value Then
            _Street_Number = DT.Rows(0).Item("StreetNumber").ToString
        Else
            _Street_Number = ""
        End If

        If DT.Rows(0).Item("fk_Direction") IsNot DBNull.Value Then
            _Street_Direction = CInt(DT.Rows(0).Item("fk_Direction"))
        Else
            _Street_Direction = -1
        End If

        If DT.Rows(0).Item("StreetName") IsNot DBNull.Value Then
            _Street = DT.Rows(0).Item("StreetName").ToString
        Else
            _Street = ""
        End If

        If DT.Rows(0).Item("fk_StreetType") IsNot DBNull.Value Then
            _Street_Type = CInt(DT.Rows(0).Item("fk_StreetType"))
        Else
            _Street_Type = -1
        End If

        If DT.Rows(0).Item("Apartment") IsNot DBNull.Value Then
            _AptSuite = DT.Rows(0).Item("Apartment").ToString
        Else
            _AptSuite = ""
        End If

        If DT.Rows(0).Item("City") IsNot DBNull.Value Then
            _City = DT.Rows(0).Item("City").ToString
        Else
            _City = ""
        End If

        If DT.Rows(0).Item("State") IsNot DBNull.Value Then
            _State = DT.Rows(0).Item("State").ToString
        Else
            _State = ""
        End If

        If DT.Rows(0).Item("Zip") IsNot DBNull.Value Then
            _Zip = DT.Rows(0).Item("Zip").ToString
        Else
            _Zip = ""
        End If

    End Sub


    ''' <summary>
    ''' Loads a contact by its entity key through Dispatch_V3_Entity_Get_Person, passing the active
    ''' user's Id as well. The returned DataSet must hold at least three tables: the person row, the
    ''' phone rows and the other-ID rows.
    ''' </summary>
    Public Sub Load_Entity(ByVal ID As Integer)
        Dim DS As DataSet

        ' Set first because Param0 below reads the field, not the argument.
        _Entity_ID = ID

        Dim Param_List As New ArrayList
        ' Each parameter array is name, SqlDbType, size and value, in that order. The procedure
        ' receives them in the order they are added to Param_List.
        Dim Param0() As Object = {"@pk_entity", SqlDbType.Int, 4, _Entity_ID}
        Dim Param1() As Object = {"@fk_User", SqlDbType.Int, 4, GlobalSettings.Authentication.ActiveUser.Id}
        ' Param0
        Param_List.Add(Param0)
        Param_List.Add(Param1)
        ' Set DataSet
        DS = Data_Fetcher.Get_DataSet("Dispatch_V3_Entity_Get_Person", Param_List)

        ' start pulling things out of the datasets
        Load_Entity_Data(DS.Tables(0))
        ' The second and third tables of the DataSet are kept as they are, not copied. Asking for
        ' a table index the DataSet lacks throws.
        _Entity_Phone_Information = DS.Tables(1)
        _Entity_Other_Information = DS.Tables(2)

    End Sub
    ''' <summary>
    ''' Loads a contact from the master-person tables by master key, then shows any caution notes
    ''' for that key. _Entity_ID is left as it was, which is 0 on a new instance, so the
    ''' entity-keyed methods still target that value afterwards.
    ''' </summary>
    Public Sub Load_Entity_From_Master(ByVal ID As Integer)
        Dim DS As DataSet

        ' Load_Entity_Data_From_Master later replaces this with the pk_MasterName column, or with
        ' 0 when that column is null.
        _Master_ID = ID  ' make this match the con_EntityInformation

        Dim Param_List As New ArrayList
        Dim Param0() As Object = {"@pk_MasterName", SqlDbType.Int, 4, ID}
        ' Param0
        Param_List.Add(Param0)

        ' Set DataSet
        DS = Data_Fetcher.Get_DataSet("Dispatch_V3_Master_Get_Person", Param_List)

        ' start pulling things out of the datasets
        Load_Entity_Data_From_Master(DS.Tables(0))
        _Entity_Phone_Information = DS.Tables(1)
        ' The tables have been read, so the list is cleared and reused for the caution query
        ' below.
        _Entity_Other_Information = DS.Tables(2)
        ' end lets pull some caution information here
        ' run proc on database to filter the table - load
        ' When loading other entity in scene - Load caution list for that entity in a message box format

        Param_List.Clear()

        ' The same master ID goes in as @fk_entity, and @ismaster is True, so the caution
        ' procedure receives a master key in the entity parameter.
        Dim Param3() As Object = {"@fk_entity", SqlDbType.Int, 4, ID}
        Dim Param1() As Object = {"@fk_User", SqlDbType.Int, 4, GlobalSettings.Authentication.ActiveUser.Id}
        ' A Bit parameter carrying True, with a size of 4.
        Dim Param7() As Object = {"@ismaster", SqlDbType.Bit, 4, True}

        ' Param0
        Param_List.Add(Param3)
        Param_List.Add(Param1)
        Param_List.Add(Param7)
        ' Set DataSet
        Dim DT As DataTable = Data_Fetcher.Get_Data("Dispatch_V2_EntityCautionList", Param_List)

        ' A one-column table used only as the set of caution types already written into the note.
        Dim DT2 As New DataTable
        Dim DC As New DataColumn("CautionType")
        DT2.Columns.Add(DC)

        ' When there are no caution rows, no message box is shown at all.
        If DT.Rows.Count > 0 Then
            Dim CautionNote As String = ""

            For Each DR As DataRow In DT.Rows
                ' The first row is added without a lookup because DT2 is still empty. Each later
                ' row is added only when Select finds no row of its type. For rows (Weapons, a),
                ' (Weapons, b), (Dog, c), the note holds "Weapons: a" and "Dog: c", so only the
                ' first note of each type appears.
                If DT2.Rows.Count < 1 Then
                    Dim NewDR As DataRow = DT2.NewRow
                    NewDR.Item(0) = DR.Item("CautionType")
                    DT2.Rows.Add(NewDR)
                    CautionNote = CautionNote & DR.Item("CautionType") & ": " & DR.Item("Note") & Environment.NewLine
                Else
                    ' Single quotes in the type are doubled so that the text stays one literal
                    ' inside the Select filter expression. For example, O'Neil becomes 'O''Neil'.
                    Dim SelectedRows() As DataRow = DT2.Select("CautionType='" & DR.Item("CautionType").ToString.Replace("'", "''") & "'")
                    If SelectedRows.Length < 1 Then
                        Dim NewDR As DataRow = DT2.NewRow
                        NewDR.Item(0) = DR.Item("CautionType")
                        DT2.Rows.Add(NewDR)
                        CautionNote = CautionNote & DR.Item("CautionType") & ": " & DR.Item("Note") & Environment.NewLine
                    End If
                End If
            Next

            ' The box is modal, so Load_Entity_From_Master does not return until the user presses
            ' OK.
            MessageBox.Show("Use caution with this contact.  See caution list below:" & System.Environment.NewLine & System.Environment.NewLine & CautionNote, "Caution Alert", MessageBoxButtons.OK, MessageBoxIcon.Warning)

        End If

    End Sub

    ''' <summary>
    ''' Removes the record by _Entity_ID alone. The in-memory fields and tables are left unchanged.
    ''' </summary>
    Public Sub Delete_Entity()
        Dim Param_List As New ArrayList
        Dim Param0() As Object = {"@pk_entity", SqlDbType.Int, 4, _Entity_ID}
        Param_List.Add(Param0)
        Data_Fetcher.Execute("Dispatch_V3_Entity_Delete", Param_List)
    End Sub
    ''' <summary>
    ''' Inserts this contact as a new person under the active report. The order matters: the insert
    ''' must run first because the phone and other-ID inserts use the key it returns in _Entity_ID.
    ''' The final reload then replaces both tables with what the database holds for that key.
    ''' </summary>
    Public Sub Save_New_Entity()

        Dim Param_List As New ArrayList
        Dim Param0() As Object = {"@fk_User", SqlDbType.Int, 4, GlobalSettings.Authentication.ActiveUser.Id}
        Dim Param1() As Object = {"@fk_Report", SqlDbType.UniqueIdentifier, 16, GlobalSettings.Active_Report_ID}
        Dim Param2() As Object = {"@fk_ContactType", SqlDbType.Int, 4, _Contact_Type}
        ' Each name parameter sends the field value, and sends "" only when the field test against
        ' DBNull.Value is false.
        Dim Param3() As Object
        If _First_Name IsNot DBNull.Value Then
            Dim Param3a() As Object = {"@FirstName", SqlDbType.VarChar, 50, _First_Name}
            Param3 = Param3a
        Else
            Dim Param3a() As Object = {"@FirstName", SqlDbType.VarChar, 50, ""}
            Param3 = Param3a
        End If
        Dim Param4() As Object
        If _Middle_Name IsNot DBNull.Value Then
            Dim Param4a() As Object = {"@MiddleName", SqlDbType.VarChar, 50, _Middle_Name}
            Param4 = Param4a
        Else
            Dim Param4a() As Object = {"@MiddleName", SqlDbType.VarChar, 50, ""}
            Param4 = Param4a
        End If
        Dim Param5() As Object
        If _Last_Name IsNot DBNull.Value Then
            Dim Param5a() As Object = {"@LastName", SqlDbType.VarChar, 50, _Last_Name}
            Param5 = Param5a
        Else
            Dim Param5a() As Object = {"@LastName", SqlDbType.VarChar, 50, ""}
            Param5 = Param5a
        End If
        Dim Param6() As Object
        ' _Date_Of_Birth must not be Nothing, because ToString is called on it. Empty text is sent
        ' as "" unchanged. Anything else is parsed with CDate and reformatted, so "1980/03/05"
        ' goes out as "1980/03/05".
        If Not _Date_Of_Birth.ToString = "" Then
            Dim Param6a() As Object = {"@DateOfBirth", SqlDbType.VarChar, 50, CDate(_Date_Of_Birth).ToString("yyyy/MM/dd")}
            Param6 = Param6a
        Else
            Dim Param6a() As Object = {"@DateOfBirth", SqlDbType.VarChar, 50, _Date_Of_Birth}
            Param6 = Param6a
        End If
        ' The address, description and licence fields are sent as they are. The Object lookup
        ' fields carry -1 when unset.
        Dim Param7() As Object = {"@StreetNumber", SqlDbType.VarChar, 50, _Street_Number}
        Dim Param8() As Object = {"@fk_Direction", SqlDbType.Int, 4, _Street_Direction}
        Dim Param9() As Object = {"@Street", SqlDbType.VarChar, 50, _Street}
        Dim Param10() As Object = {"@fk_StreetType", SqlDbType.Int, 4, _Street_Type}
        Dim Param11() As Object = {"@Apartment", SqlDbType.VarChar, 50, _AptSuite}
        Dim Param12() As Object = {"@City", SqlDbType.VarChar, 50, _City}
        Dim Param13() As Object = {"@State", SqlDbType.VarChar, 50, _State}
        Dim Param14() As Object = {"@Zip", SqlDbType.VarChar, 20, _Zip}
        Dim Param15() As Object = {"@fk_Gender", SqlDbType.Int, 4, _Gender}
        Dim Param16() As Object = {"@fk_Race", SqlDbType.Int, 4, _Race}
        Dim Param17() As Object = {"@fk_HairColor", SqlDbType.Int, 4, _Hair_Color}
        Dim Param18() As Object = {"@fk_EyeColor", SqlDbType.Int, 4, _Eye_Color}
        Dim Param19() As Object = {"@Height", SqlDbType.VarChar, 10, _Height}
        Dim Param20() As Object = {"@Weight", SqlDbType.VarChar, 10, _Weight}
        Dim Param21() As Object = {"@DriversLicenseNumber", SqlDbType.VarChar, 50, _Drivers_License}
        Dim Param22() As Object = {"@DriversLicenseState", SqlDbType.VarChar, 50, _License_State}
        ' The local current time is stamped as the record date of the insert.
        Dim Param24() As Object = {"@RecordDate", SqlDbType.DateTime, 4, Now}   ' now
        Dim Param25() As Object = {"@MasterName", SqlDbType.Int, 4, _Master_ID}   ' master


        Param_List.Add(Param0)
        Param_List.Add(Param1)
        Param_List.Add(Param2)
        Param_List.Add(Param3)
        Param_List.Add(Param4)
        Param_List.Add(Param5)
        Param_List.Add(Param6)
        Param_List.Add(Param7)
        Param_List.Add(Param8)
        Param_List.Add(Param9)
        Param_List.Add(Param10)
        Param_List.Add(Param11)
        Param_List.Add(Param12)
        Param_List.Add(Param13)
        Param_List.Add(Param14)
        Param_List.Add(Param15)
        Param_List.Add(Param16)
        Param_List.Add(Param17)
        Param_List.Add(Param18)
        Param_List.Add(Param19)
        Param_List.Add(Param20)
        Param_List.Add(Param21)
        Param_List.Add(Param22)
        Param_List.Add(Param24)
        Param_List.Add(Param25)

        ' The value Execute returns becomes the new entity key. Both child-row loops below and the
        ' two reload calls depend on it.
        _Entity_ID = Data_Fetcher.Execute("Dispatch_V3_Entity_Insert_Person", Param_List)

        ' saving phone data and other ID
        If _Entity_Phone_Information IsNot Nothing Then
            For Each DR As DataRow In _Entity_Phone_Information.Rows
                ' _Master_ID is passed as the master argument. Save_Entity_Phone_Data sends DBNull
                ' only for -1, so a master ID of 0 goes out as 0.
                Save_Entity_Phone_Data(DR.Item("fk_PhoneType"), DR.Item("PhoneNumber").ToString, DR.Item("Extension").ToString, _Master_ID)
            Next
        End If
        If _Entity_Other_Information IsNot Nothing Then
            For Each DR As DataRow In _Entity_Other_Information.Rows
                ' Save_Entity_Other_Data takes the master key from the Master_ID property itself
                ' instead of receiving it as an argument.
                Save_Entity_Other_Data(DR.Item("fk_IDNumberType"), DR.Item("Number"))
            Next
        End If

        ' Both tables are re-fetched by the new _Entity_ID, replacing the tables whose rows were
        ' just saved.
        _Entity_Phone_Information = Load_Entity_Phone_Information()
        _Entity_Other_Information = Load_Entity_OtherID()


    End Sub

    ''' <summary>
    ''' Sends every field to Dispatch_V3_Entity_Update_Person for the record named by _Entity_ID.
    ''' The name and date handling is the same as in Save_New_Entity. There is no report or
    ''' record-date parameter, and a fixed entity type of 100 is always sent.
    ''' </summary>
    Public Sub Update_Entity()

        Dim Param_List As New ArrayList
        Dim Param1() As Object = {"@pk_entity", SqlDbType.Int, 4, _Entity_ID}
        Dim Param2() As Object = {"@fk_User", SqlDbType.Int, 4, GlobalSettings.Authentication.ActiveUser.Id}
        Dim Param4() As Object = {"@fk_ContactType", SqlDbType.Int, 4, _Contact_Type}
        Dim Param5() As Object = {"@pk_EntityType", SqlDbType.Int, 4, 100}   ' changed to QRF mean nothing but required if we want to edit the record later
        Dim Param6() As Object
        If _First_Name IsNot DBNull.Value Then
            Dim Param6a() As Object = {"@FirstName", SqlDbType.VarChar, 50, _First_Name}
            Param6 = Param6a
        Else
            Dim Param6a() As Object = {"@FirstName", SqlDbType.VarChar, 50, ""}
            Param6 = Param6a
        End If
        Dim Param7() As Object
        If _Middle_Name IsNot DBNull.Value Then
            Dim Param7a() As Object = {"@MiddleName", SqlDbType.VarChar, 50, _Middle_Name}
            Param7 = Param7a
        Else
            Dim Param7a() As Object = {"@MiddleName", SqlDbType.VarChar, 50, ""}
            Param7 = Param7a
        End If
        Dim Param8() As Object
        If _Last_Name IsNot DBNull.Value Then
            Dim Param8a() As Object = {"@LastName", SqlDbType.VarChar, 50, _Last_Name}
            Param8 = Param8a
        Else
            Dim Param8a() As Object = {"@LastName", SqlDbType.VarChar, 50, ""}
            Param8 = Param8a
        End If
        Dim Param9() As Object
        ' As in the insert, the date text is reparsed and reformatted. An empty date is sent as
        ' "", and Nothing would throw here.
        If Not _Date_Of_Birth.ToString = "" Then
            Dim Param9a() As Object = {"@DateOfBirth", SqlDbType.VarChar, 50, CDate(_Date_Of_Birth).ToString("yyyy/MM/dd")}
            Param9 = Param9a
        Else
            Dim Param9a() As Object = {"@DateOfBirth", SqlDbType.VarChar, 50, _Date_Of_Birth}
            Param9 = Param9a
        End If
        Dim Param10() As Object = {"@StreetNumber", SqlDbType.VarChar, 50, _Street_Number}
        Dim Param11() As Object = {"@fk_Direction", SqlDbType.Int, 4, _Street_Direction}
        Dim Param12() As Object = {"@Street", SqlDbType.VarChar, 50, _Street}
        Dim Param13() As Object = {"@fk_StreetType", SqlDbType.Int, 4, _Street_Type}
        Dim Param14() As Object = {"@Apartment", SqlDbType.VarChar, 50, _AptSuite}
        Dim Param15() As Object = {"@City", SqlDbType.VarChar, 50, _City}
        Dim Param16() As Object = {"@State", SqlDbType.VarChar, 50, _State}
        Dim Param17() As Object = {"@Zip", SqlDbType.VarChar, 20, _Zip}
        Dim Param18() As Object = {"@fk_Gender", SqlDbType.Int, 4, _Gender}
        Dim Param19() As Object = {"@fk_Race", SqlDbType.Int, 4, _Race}
        Dim Param20() As Object = {"@fk_HairColor", SqlDbType.Int, 4, _Hair_Color}
        Dim Param21() As Object = {"@fk_EyeColor", SqlDbType.Int, 4, _Eye_Color}
        Dim Param22() As Object = {"@Height", SqlDbType.VarChar, 10, _Height}
        Dim Param23() As Object = {"@Weight", SqlDbType.VarChar, 10, _Weight}
        Dim Param24() As Object = {"@DriversLicenseNumber", SqlDbType.VarChar, 50, _Drivers_License}
        Dim Param25() As Object = {"@DriversLicenseState", SqlDbType.VarChar, 50, _License_State}

        Param_List.Add(Param1)
        Param_List.Add(Param2)
        Param_List.Add(Param4)
        Param_List.Add(Param5)
        Param_List.Add(Param6)
        Param_List.Add(Param7)
        Param_List.Add(Param8)
        Param_List.Add(Param9)
        Param_List.Add(Param10)
        Param_List.Add(Param11)
        Param_List.Add(Param12)
        Param_List.Add(Param13)
        Param_List.Add(Param14)
        Param_List.Add(Param15)
        Param_List.Add(Param16)
        Param_List.Add(Param17)
        Param_List.Add(Param18)
        Param_List.Add(Param19)
        Param_List.Add(Param20)
        Param_List.Add(Param21)
        Param_List.Add(Param22)
        Param_List.Add(Param23)
        Param_List.Add(Param24)
        Param_List.Add(Param25)
        ' The master parameter is added only for a positive ID. With 0 or -1 the procedure
        ' receives no @Master_Id parameter at all.
        If _Master_ID > 0 Then
            Dim Param26() As Object = {"@Master_Id", SqlDbType.Int, 4, _Master_ID}
            Param_List.Add(Param26)
        End If


        Data_Fetcher.Execute("Dispatch_V3_Entity_Update_Person", Param_List)


    End Sub

    ''' <summary>
    ''' Deletes one other-ID row by that row's own key. The Id argument is used, not _Entity_ID.
    ''' </summary>
    Public Sub Delete_Entity_Other_Data(ByVal Id As Integer)
        Dim Param_List As New ArrayList
        Dim Param0() As Object = {"@pk_EntityOtherID", SqlDbType.Int, 4, Id}
        Param_List.Add(Param0)
        Data_Fetcher.Execute("Dispatch_V3_Entity_OtherID_Delete", Param_List)
    End Sub

    ''' <summary>
    ''' Lists the other-ID rows for the current _Entity_ID, so that key must be set first.
    ''' Save_New_Entity uses the result to refresh _Entity_Other_Information.
    ''' </summary>
    Public Function Load_Entity_OtherID() As DataTable
        Dim DT As DataTable
        Dim Param_List As New ArrayList()
        Dim Param0() As Object = {"@fk_entity", SqlDbType.Int, 4, _Entity_ID}
        Param_List.Add(Param0)
        DT = Data_Fetcher.Get_Data("Dispatch_V3_Entity_OtherID_List", Param_List)
        Return (DT)
    End Function

    ''' <summary>
    ''' Inserts one other-ID number for _Entity_ID. A Master_ID of exactly -1 is sent as DBNull.
    ''' Every other value, including 0, is sent as it is.
    ''' </summary>
    Public Sub Save_Entity_Other_Data(ByVal NumberType As Integer, ByVal Number As String)
        ' Setup Parameters
        Dim Params_List As New ArrayList()
        Dim Param0() As Object = {"@fk_User", SqlDbType.Int, 4, GlobalSettings.Authentication.ActiveUser.Id}
        Dim Param1() As Object = {"@fk_Entity", SqlDbType.Int, 4, _Entity_ID}
        Dim Param2() As Object = {"@fk_IDNumberType", SqlDbType.Int, 4, NumberType}
        Dim Param3() As Object = {"@Number", SqlDbType.VarChar, 20, Number}
        Params_List.Add(Param0)
        Params_List.Add(Param1)
        Params_List.Add(Param2)
        Params_List.Add(Param3)
        If Not Master_ID = -1 Then
            Dim Param4() As Object = {"@pk_MasterName", SqlDbType.Int, 4, Master_ID}
            Params_List.Add(Param4)
        Else
            Dim Param4() As Object = {"@pk_MasterName", SqlDbType.Int, 4, DBNull.Value}
            Params_List.Add(Param4)
        End If

        ' Save other info
        Data_Fetcher.Execute("Dispatch_V3_Entity_OtherID_Insert", Params_List)
    End Sub

    Public Sub Update_Entity_Other_Data(ByVal PhoneType As Integer, ByVal Number As String)
        ' Set Parameters
        Dim Param_List As New ArrayList()
        Dim Param0() As Object = {"@fk_User", SqlDbType.Int, 4, GlobalSettings.Authentication.ActiveUser.Id}
        Dim Param1() As Object = {"@fk_Entity", SqlDbType.Int, 4, _Entity_ID}
        Dim Param2() As Object = {"@fk_IDNumberType", SqlDbType.Int, 4, PhoneType}
        Dim Param3() As Object = {"@Number", SqlDbType.VarChar, 20, Number}
        Param_List.Add(Param0)
        Param_List.Add(Param1)
        Param_List.Add(Param2)
        Param_List.Add(Param3)
        If Not Master_ID = -1 Then
            Dim Param4() As Object = {"@pk_MasterName", SqlDbType.Int, 4, Master_ID}
            Param_List.Add(Param4)
        Else
            Dim Param4() As Object = {"@pk_MasterName", SqlDbType.Int, 4, DBNull.Value}
            Param_List.Add(Param4)
        End If

        Data_Fetcher.Execute("Dispatch_V3_Entity_OtherID_Update", Param_List)
    End Sub

    ''' <summary>
    ''' Lists the phone rows for the current _Entity_ID. Save_New_Entity uses the result to refresh
    ''' _Entity_Phone_Information.
    ''' </summary>
    Public Function Load_Entity_Phone_Information() As DataTable
        ' Setup Parameters 2014.11.22
        Dim DT As DataTable
        Dim Param_List As New ArrayList()
        Param_List.Clear()
        Dim Param0() As Object = {"@fk_entity", SqlDbType.Int, 4, _Entity_ID}
        Param_List.Add(Param0)
        DT = Data_Fetcher.Get_Data("Dispatch_V3_Entity_Phone_List", Param_List)
        Return (DT)
    End Function

    Public Sub Save_Entity_Phone_Data(ByVal Phone_Type As Integer, ByVal Number As String, ByVal Ext As String, ByVal Master_ID As Integer)

        ' Setup Parameters 2014.11.22
        Dim Params_List As New ArrayList()
        Dim Param0() As Object = {"@fk_User", SqlDbType.Int, 4, GlobalSettings.Authentication.ActiveUser.Id}
        Dim Param1() As Object = {"@fk_Entity", SqlDbType.Int, 4, _Entity_ID}
        Dim Param2() As Object = {"@fk_PhoneType", SqlDbType.Int, 4, Phone_Type}
        Dim Param3() As Object = {"@PhoneNumber", SqlDbType.VarChar, 20, Number}
        Dim Param4() As Object = {"@Extension", SqlDbType.VarChar, 20, Ext}
        Params_List.Add(Param0)
        Params_List.Add(Param1)
        Params_List.Add(Param2)
        Params_List.Add(Param3)
        Params_List.Add(Param4)
        If Not Master_ID = -1 Then
            Dim Param5() As Object = {"@pk_MasterName", SqlDbType.Int, 4, Master_ID}
            Params_List.Add(Param5)
        Else  ' this is a new entity
            Dim Param5() As Object = {"@pk_MasterName", SqlDbType.Int, 4, DBNull.Value}
            Params_List.Add(Param5)
        End If

        Data_Fetcher.Execute("Dispatch_V3_Entity_Phone_Insert", Params_List)

    End Sub

    ''' <summary>
    ''' Updates one phone row named by Phone_Id for _Entity_ID. As in the insert, the Master_ID
    ''' argument hides the property, and only -1 is sent as DBNull.
    ''' </summary>
    Public Sub Update_Entity_Phone_Data(ByVal Phone_Type As Integer, ByVal Number As String, ByVal Ext As String, ByVal Phone_Id As Integer, Master_ID As Integer)

        ' Setup Parameters
        Dim Param_List As New ArrayList()
        Dim Param0() As Object = {"@fk_User", SqlDbType.Int, 4, GlobalSettings.Authentication.ActiveUser.Id}
        Dim Param1() As Object = {"@fk_Entity", SqlDbType.Int, 4, _Entity_ID}
        Dim Param2() As Object = {"@fk_PhoneType", SqlDbType.Int, 4, Phone_Type}
        Dim Param3() As Object = {"@PhoneNumber", SqlDbType.VarChar, 20, Number}
        Dim Param4() As Object = {"@Extension", SqlDbType.VarChar, 20, Ext}
        ' The Integer Phone_Id is placed in a parameter typed VarChar, size 20.
        Dim Param5() As Object = {"@pk_EntityPhone", SqlDbType.VarChar, 20, Phone_Id}
        Param_List.Add(Param0)
        Param_List.Add(Param1)
        Param_List.Add(Param2)
        Param_List.Add(Param3)
        Param_List.Add(Param4)
        Param_List.Add(Param5)
        If Not Master_ID = -1 Then
            Dim Param6() As Object = {"@pk_MasterName", SqlDbType.Int, 4, Master_ID}
            Param_List.Add(Param6)
        Else  ' this is a new entity
            Dim Param6() As Object = {"@pk_MasterName", SqlDbType.Int, 4, DBNull.Value}
            Param_List.Add(Param6)
        End If

        Data_Fetcher.Execute("Dispatch_V3_Entity_Phone_Update", Param_List)

    End Sub

    ''' <summary>
    ''' Deletes one phone row by its key and sends the number as well. The master key is included
    ''' only when the argument is positive, so the list is either key, master, number or key,
    ''' number.
    ''' </summary>
    Public Sub Delete_Entity_Phone_Data(ByVal Phone_Key As Integer, ByVal Master_ID As Integer, ByVal Number As String)

        Dim Param_List As New ArrayList
        Dim Param0() As Object = {"@pk_EntityPhone", SqlDbType.Int, 4, Phone_Key}
        Dim Param3() As Object

        Param_List.Add(Param0)
        If Master_ID > 0 Then
            Dim Param1() As Object = {"@pk_MasterName", SqlDbType.Int, 4, Master_ID}
            Param3 = Param1
            Param_List.Add(Param3)
        End If

        Dim Param2() As Object = {"@Number", SqlDbType.VarChar, 50, Number}
        Param_List.Add(Param2)


        Data_Fetcher.Execute("Dispatch_V3_Entity_Phone_Delete", Param_List)
    End Sub


End Class
