''' <summary>
''' Holds one person's contact record: names, birth date, license, physical description codes,
''' street address, phone and other-ID tables, and caution fields. Load_Master runs one stored
''' procedure that returns three result sets. It hands the first set to Load_Master_Data, which
''' fills the scalar fields and puts "" for null text and -1 for null codes, and it keeps the phone
''' and other-ID tables when they have rows. It then fetches the caution list for the active user
''' and shows a warning dialog with one line per distinct caution type. The remaining public
''' functions run standalone queries and return their result without changing any field.
''' </summary>
Public Class clsMasterContact
    Private _Master_ID As Integer
    Public Property Master_ID() As Integer
        Get
            Return _Master_ID
        End Get
        Set(ByVal value As Integer)
            _Master_ID = value
        End Set
    End Property

    Private _Contact_Type As Integer
    Public Property Contact_Type() As Integer
        Get
            Return _Contact_Type
        End Get
        Set(ByVal value As Integer)
            _Contact_Type = value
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

    Private _Date_Of_Birth As String
    Public Property Date_Of_Birth() As String
        Get
            Return _Date_Of_Birth
        End Get
        Set(ByVal value As String)
            _Date_Of_Birth = value
        End Set
    End Property

    Private _Drivers_License As String
    Public Property Drivers_License() As String
        Get
            Return _Drivers_License
        End Get
        Set(ByVal value As String)
            _Drivers_License = value
        End Set
    End Property

    Private _License_State As String
    Public Property License_State() As String
        Get
            Return _License_State
        End Get
        Set(ByVal value As String)
            _License_State = value
        End Set
    End Property

    ''' <summary>
    ''' Filled from the Height column as text, or set to "0" when the column is null; the property
    ''' exposing it is named Personal_Height.
    ''' </summary>
    Private _Height As String
    Public Property Personal_Height() As String
        Get
            Return _Height
        End Get
        Set(ByVal value As String)
            _Height = value
        End Set
    End Property

    Private _Weight As String
    Public Property Personal_Weight() As String
        Get
            Return _Weight
        End Get
        Set(ByVal value As String)
            _Weight = value
        End Set
    End Property

    ''' <summary>
    ''' Holds the fk_Gender code as a boxed Integer, or -1 when the column is null or already -1;
    ''' Race, Hair_Color and Eye_Color follow the same rule.
    ''' </summary>
    Private _Gender As Object
    Public Property Gender() As Object
        Get
            Return _Gender
        End Get
        Set(ByVal value As Object)
            _Gender = value
        End Set
    End Property

    Private _Race As Object
    Public Property Race() As Object
        Get
            Return _Race
        End Get
        Set(ByVal value As Object)
            _Race = value
        End Set
    End Property

    Private _Hair_Color As Object
    Public Property Hair_Color() As Object
        Get
            Return _Hair_Color
        End Get
        Set(ByVal value As Object)
            _Hair_Color = value
        End Set
    End Property

    Private _Eye_Color As Object
    Public Property Eye_Color() As Object
        Get
            Return _Eye_Color
        End Get
        Set(ByVal value As Object)
            _Eye_Color = value
        End Set
    End Property

    Private _Street_Number As String
    Public Property Street_Number() As String
        Get
            Return _Street_Number
        End Get
        Set(ByVal value As String)
            _Street_Number = value
        End Set
    End Property

    ''' <summary>
    ''' Holds a boxed Integer from fk_Direction, or -1 when that column is null; Street_Type is
    ''' filled the same way.
    ''' </summary>
    Private _Street_Direction As Object
    Public Property Street_Direction() As Object
        Get
            Return _Street_Direction
        End Get
        Set(ByVal value As Object)
            _Street_Direction = value
        End Set
    End Property

    Private _Street As String
    Public Property Street() As String
        Get
            Return _Street
        End Get
        Set(ByVal value As String)
            _Street = value
        End Set
    End Property

    Private _Street_Type As Object
    Public Property Street_Type() As Object
        Get
            Return _Street_Type
        End Get
        Set(ByVal value As Object)
            _Street_Type = value
        End Set
    End Property

    Private _AptSuite As String
    Public Property AptSuite() As String
        Get
            Return _AptSuite
        End Get
        Set(ByVal value As String)
            _AptSuite = value
        End Set
    End Property

    Private _City As String
    Public Property City() As String
        Get
            Return _City
        End Get
        Set(ByVal value As String)
            _City = value
        End Set
    End Property

    Private _State As String
    Public Property State() As String
        Get
            Return _State
        End Get
        Set(ByVal value As String)
            _State = value
        End Set
    End Property

    Private _Zip As String
    Public Property Zip() As String
        Get
            Return _Zip
        End Get
        Set(ByVal value As String)
            _Zip = value
        End Set
    End Property

    ''' <summary>
    ''' Load_Master replaces this only when the second result set has rows, so an empty result
    ''' leaves the earlier value, which is Nothing on a new instance.
    ''' </summary>
    Private _Master_Phone_Information As DataTable
    Public Property Master_Phone_Information() As DataTable
        Get
            Return _Master_Phone_Information
        End Get
        Set(ByVal value As DataTable)
            _Master_Phone_Information = value
        End Set
    End Property

    Private _Master_Other_Information As DataTable
    Public Property Master_Other_Information() As DataTable
        Get
            Return _Master_Other_Information
        End Get
        Set(ByVal value As DataTable)
            _Master_Other_Information = value
        End Set
    End Property

    Private _Caution_Note As String
    Public Property Caution_Note() As String
        Get
            Return _Caution_Note
        End Get
        Set(ByVal value As String)
            _Caution_Note = value
        End Set
    End Property

    Private _Caution_Type As String
    Public Property Caution_Type() As String
        Get
            Return _Caution_Type
        End Get
        Set(ByVal value As String)
            _Caution_Type = value
        End Set
    End Property

    Private _isMaster As Boolean

    ''' <summary>
    ''' Copies the first row of the person result set into the fields. DT must hold at least one
    ''' row, because Rows(0) is read with no count check, and every column except fk_ContactType
    ''' must exist or Item throws. Null text columns become "", and null code columns become -1.
    ''' </summary>
    Private Sub Load_Master_Data(ByVal DT As DataTable)
        ' fk_ContactType is optional. If the column is absent, _Contact_Type keeps its earlier
        ' value (0 on a new instance); if it is present but null, the field becomes -1.
        If DT.Columns.Contains("fk_ContactType") Then
            If DT.Rows(0).Item("fk_ContactType") IsNot DBNull.Value Then
                _Contact_Type = DT.Rows(0).Item("fk_ContactType")
            Else
                _Contact_Type = -1
            End If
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
            _Date_Of_Birth = DT.Rows(0).Item("DateOfBirth").ToString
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
            ' Or does not short-circuit, so both tests run. For a stored 0 the second test is
            ' still true, because "0" is not empty, so the text "0" is kept. The Else branches
            ' store the Integer 0, which the String field holds as "0".
            If Not DT.Rows(0).Item("Height") = 0 Or Not DT.Rows(0).Item("Height").ToString = "" Then
                _Height = DT.Rows(0).Item("Height").ToString
            Else
                _Height = 0
            End If
        Else
            _Height = 0
        End If
        If DT.Rows(0).Item("Weight") IsNot DBNull.Value Then
            If Not DT.Rows(0).Item("Weight") = 0 Or Not DT.Rows(0).Item("Weight").ToString = "" Then
                _Weight = DT.Rows(0).Item("Weight").ToString
            Else
                _Weight = 0
            End If
        Else
            _Weight = 0
        End If
        If DT.Rows(0).Item("fk_Gender") IsNot DBNull.Value Then
            ' A stored -1 gives the same -1 as a null. Any other value goes through CInt, which
            ' throws if it is not numeric.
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
        ' There is no -1 test here: a null gives -1, and any other value goes through CInt, so a
        ' stored -1 also ends up as -1.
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
    ''' Loads the person identified by Id, then warns about cautions. The procedure must return at
    ''' least three result sets in the order person, phone, other IDs; with fewer, Tables(1) or
    ''' Tables(2) throws. The caution query runs only after the fields are filled.
    ''' </summary>
    Public Sub Load_Master(ByVal Id As Integer)

        Dim paramters As New ArrayList
        Dim parameter() As Object
        ' Each parameter is an Object array of name, SqlDbType, size and value, and the arrays are
        ' gathered in an ArrayList that is passed to Data_Fetcher.
        parameter = New Object() {"@pk_MasterName", SqlDbType.Int, 4, Id}
        paramters.Add(parameter)
        Dim DS As DataSet = Data_Fetcher.Get_DataSet("Dispatch_V3_Master_Get_Person", paramters)

        Load_Master_Data(DS.Tables(0))
        If DS.Tables(1).Rows.Count > 0 Then _Master_Phone_Information = DS.Tables(1)
        If DS.Tables(2).Rows.Count > 0 Then _Master_Other_Information = DS.Tables(2)

        ' The same list is reused for the caution query, so it is cleared first; without this,
        ' @pk_MasterName would also be sent to the second procedure.
        paramters.Clear()
        Dim pams1() As Object
        pams1 = New Object() {"@fk_entity", SqlDbType.Int, 4, Id}
        paramters.Add(pams1)
        Dim pams2() As Object
        pams2 = New Object() {"@fk_User", SqlDbType.Int, 4, GlobalSettings.Authentication.ActiveUser.Id}
        paramters.Add(pams2)
        Dim pams4() As Object
        ' The flag is always True here, so the caution list is requested for a master record; the
        ' user id comes from the global authentication state.
        pams4 = New Object() {"@ismaster", SqlDbType.Bit, 4, True}
        paramters.Add(pams4)

        Dim DT As DataTable = Data_Fetcher.Get_Data("Dispatch_V2_EntityCautionList", paramters)
        ' One-column table of the caution types already reported, used only to drop later rows
        ' that repeat a type.
        Dim temptable As DataTable = New DataTable()
        Dim tempcolumn As DataColumn = New DataColumn("CautionType")
        temptable.Columns.Add(tempcolumn)
        If DT.Rows.Count > 0 Then
            Dim Notes As String = ""
            ' Only the first row of each CautionType contributes a line. Example: rows (Armed, A),
            ' (Armed, B), (Violent, C) give "Armed: A", then the second Armed row is skipped, then
            ' "Violent: C", each line ending with a newline.
            For Each row As DataRow In DT.Rows
                ' While the table is empty, the first row is added without a lookup; every later
                ' row is checked with Select first.
                If (temptable.Rows.Count < 1) Then
                    Dim NewRow As DataRow = temptable.NewRow()
                    NewRow(0) = row("CautionType")
                    temptable.Rows.Add(NewRow)
                    Notes = Notes & row("CautionType") & ": " & row("Note") & Environment.NewLine
                Else
                    Dim foundrows() As DataRow
                    ' Single quotes in the type are doubled so that a value such as O'Neil stays a
                    ' valid quoted literal in the Select filter expression.
                    foundrows = temptable.[Select]("CautionType='" & row("CautionType").ToString().Replace("'", "''") & "'")
                    If foundrows.Length < 1 Then
                        Dim NewRow As DataRow = temptable.NewRow()
                        NewRow(0) = row("CautionType")
                        temptable.Rows.Add(NewRow)
                        Notes = Notes & row("CautionType") & ": " & row("Note") & Environment.NewLine
                    End If
                End If
            Next
            ' MessageBox.Show is modal, so Load_Master does not return until the user closes the
            ' dialog. The dialog is shown only when the caution query returned rows.
            MessageBox.Show("Use caution with this contact.  See caution list below:" & Environment.NewLine & Environment.NewLine & Notes, "Caution Alert", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub

    ''' <summary>
    ''' Runs its own query for the entity's other-ID list and returns the result without touching
    ''' Master_Other_Information.
    ''' </summary>
    Public Function Load_Master_Other(ByVal Id As Integer) As DataTable
        Dim paramters As New ArrayList
        Dim parameter() As Object
        parameter = New Object() {"@fk_entity", SqlDbType.Int, 4, Id}
        paramters.Add(parameter)

        Return Data_Fetcher.Get_Data("Dispatch_V3_Entity_OtherID_List", paramters)
    End Function

    ''' <summary>
    ''' Works like Load_Master_Other but for phone numbers; Master_Phone_Information is left
    ''' unchanged.
    ''' </summary>
    Public Function Load_Master_Phone(ByVal Id As Integer) As DataTable
        Dim paramters As New ArrayList
        Dim parameter() As Object
        parameter = New Object() {"@fk_entity", SqlDbType.Int, 4, Id}
        paramters.Add(parameter)

        Return Data_Fetcher.Get_Data("Dispatch_V3_Entity_Phone_List", paramters)
    End Function

    ''' <summary>
    ''' Calls the same procedure as Load_Master, through Get_Data. It returns the first column of
    ''' the first row of that table parsed as an Integer, or 0 when there are no rows, and no field
    ''' is changed.
    ''' </summary>
    Public Function Load_Entity_List_From_Master(ByVal Id As Integer) As Integer
        Dim paramters As New ArrayList
        Dim parameter() As Object
        parameter = New Object() {"@pk_Mastername", SqlDbType.Int, 4, Id}
        paramters.Add(parameter)

        Dim DT As DataTable = Data_Fetcher.Get_Data("Dispatch_V3_Master_Get_Person", paramters)
        If DT.Rows.Count > 0 Then
            Return Integer.Parse(DT.Rows(0).Item(0))
        Else
            Return 0
        End If

    End Function

End Class
