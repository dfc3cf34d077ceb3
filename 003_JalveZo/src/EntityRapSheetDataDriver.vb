' Builds an in-memory DataSet of fifteen tables from one stored-procedure call that returns
' several result sets, then hands that DataSet to an EntityRapSheetReport. Callers set the
' connection string, identifiers and options through the properties, then call Populate. Populate
' first creates every table with a fixed schema. It then runs either the entity procedure or the
' contact procedure and copies each result set, in order, into the table at the same position. The
' order of the Create calls fixes the index each Populate method reads, and the procedure's
' result-set order and column order must match both.
Imports System.Data.SqlClient
Imports DataDynamics.ActiveReports.Document

Public Class EntityRapSheetDataDriver

	''' <summary>
	''' Starts empty at construction and Populate adds its tables here, so the indices 0 to 14 used
	''' below hold only if this DataSet has no tables before Populate runs.
	''' </summary>
	Dim _ds As New DataSet
	Dim _myconnectionstring, _sessionid As String
	Dim _fkuser, _masternameid As Integer
	''' <summary>
	''' Set only by CreateLayout at the end of Populate; until then Report returns Nothing.
	''' </summary>
	Dim _myuberreport As DataDynamics.ActiveReports.ActiveReport
    ''' <summary>
    ''' Chooses the stored procedure and parameter list in Populate; the default False selects the
    ''' entity procedure.
    ''' </summary>
    Dim _iscontactfinalreport As Boolean = False
    Dim _servermappedpath As String

	''' <summary>
	''' Sent only by the contact branch of Populate; EntityId is held as text and parsed to an
	''' integer there.
	''' </summary>
	Dim _fname, _mname, _lname, _dob, _EntityId As String

    ''' <summary>
    ''' Copied onto the report in CreateLayout; defaults to True.
    ''' </summary>
    Dim _PrintAddress As Boolean = True


    Public Property PrintAddress() As Boolean
        Get
            Return _PrintAddress
        End Get
        Set(ByVal Value As Boolean)
            _PrintAddress = Value
        End Set
    End Property

    ''' <summary>
    ''' Read only in CreateLayout, which passes it on to the report.
    ''' </summary>
    Public Property ServerMappedPath() As String
        Get
            Return _servermappedpath
        End Get
        Set(ByVal Value As String)
            _servermappedpath = Value
        End Set
    End Property


	''' <summary>
	''' True switches Populate to the contact procedure, which also sends EntityId, the three names
	''' and Dob, so those must be set before Populate.
	''' </summary>
	Public Property IsContactFinalReport() As Boolean
		Get
			Return _iscontactfinalreport
		End Get
		Set(ByVal Value As Boolean)
			_iscontactfinalreport = Value
		End Set
	End Property


	Public Property Fk_User() As Integer
		Get
			Return _fkuser
		End Get
		Set(ByVal Value As Integer)
			_fkuser = Value
		End Set
	End Property

	Public Property MasterNameID() As Integer
		Get
			Return _masternameid
		End Get
		Set(ByVal Value As Integer)
			_masternameid = Value
		End Set
	End Property

	''' <summary>
	''' Populate adds its tables to whatever DataSet this holds when it runs; one that already has
	''' tables would shift the positional indices the Populate methods use, and a name already
	''' present makes the add fail.
	''' </summary>
	Public Property DataSource() As DataSet
		Get
			Return _ds
		End Get
		Set(ByVal Value As DataSet)
			_ds = Value
		End Set
	End Property

	''' <summary>
	''' Nothing until Populate has reached CreateLayout; each Populate that completes replaces it
	''' with a new report object.
	''' </summary>
	Public ReadOnly Property Report() As DataDynamics.ActiveReports.ActiveReport
		Get
			Return _myuberreport
		End Get
	End Property
	Public Property ConnectionString() As String
		Get
			Return _myconnectionstring
		End Get
		Set(ByVal Value As String)
			_myconnectionstring = Value
		End Set
	End Property
	''' <summary>
	''' When IsContactFinalReport is True this must be text that Integer.Parse accepts, e.g. "42"
	''' becomes 42; Nothing or non-numeric text throws before the connection opens.
	''' </summary>
	Public Property EntityId() As String
		Get
			Return _EntityId
		End Get
		Set(ByVal Value As String)
			_EntityId = Value
		End Set
	End Property

	Public Property Fname() As String
		Get
			Return _fname
		End Get
		Set(ByVal Value As String)
			_fname = Value
		End Set
	End Property
	Public Property Mname() As String
		Get
			Return _mname
		End Get
		Set(ByVal Value As String)
			_mname = Value
		End Set
	End Property
	Public Property Lname() As String
		Get
			Return _lname
		End Get
		Set(ByVal Value As String)
			_lname = Value
		End Set
	End Property
	Public Property Dob() As String
		Get
			Return _dob
		End Get
		Set(ByVal Value As String)
			_dob = Value
		End Set
	End Property

	Public Property SessionID() As String
		Get
			Return _sessionid
		End Get
		Set(ByVal Value As String)
			_sessionid = Value
		End Set
	End Property
    Private _groupId As String
    Public Property GroupId() As String
        Get
            Return _groupId
        End Get
        Set(ByVal Value As String)
            _groupId = Value
        End Set
    End Property
    ''' <summary>
    ''' Runs three phases in a fixed order: create the schemas, read the result sets into them, then
    ''' build the report. Call it once per DataSet, since a second call adds tables whose names
    ''' already exist. If the query throws, Finally closes the reader and connection and the
    ''' exception propagates, so CreateLayout is skipped and Report keeps its earlier value.
    ''' </summary>
    Public Sub Populate()
		' Build the tables/columns for the dataset
		CreateMainInfoTable()
		CreateInvolvedReportsTable()
        CreateIncidentsTable()
		CreateAddressesTable()
		CreateFeaturesTable()
		CreateIDNumbersTable()
		CreateOtherNamesTable()
		CreatePhonesTable()
		CreateAssociatesTable()
		CreateCautionsTable()
		CreateDescriptionsTable()
		CreateDigitalMediaTable()
		CreateVehiclesTable()
		CreateContactHistoryTable()
		CreateAddressHistoryTable()


        Dim dr As SqlDataReader
        Dim cmd As SqlCommand
        ' The connection is opened only inside the Try, so the Finally block can close it whether
        ' opening or reading fails.
        Dim mycon As New SqlConnection

        cmd = New SqlCommand
        mycon.ConnectionString = _myconnectionstring
        cmd.CommandType = CommandType.StoredProcedure
		cmd.Connection = mycon


		' Parameters are filled by index, so the Value assignments in each branch must follow the
		' order of the Add calls just above them.
		If Not IsContactFinalReport Then
            cmd.CommandText = "dbo.[r_EntitySuperReport]"
			cmd.Parameters.Add(New SqlParameter("@fk_MasterName", SqlDbType.Int, 4))
			cmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
			' The size bounds what is sent: a session ID longer than 36 characters is cut to 36.
			cmd.Parameters.Add(New SqlParameter("@sessionID", SqlDbType.VarChar, 36))

			With cmd.Parameters
				.Item(0).Value = MasterNameID
				.Item(1).Value = Fk_User
				.Item(2).Value = SessionID
			End With
		Else
            cmd.CommandText = "dbo.[r_ContactSuperReport]"
			cmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
			cmd.Parameters.Add(New SqlParameter("@pk_entity", SqlDbType.Int, 4))
			cmd.Parameters.Add(New SqlParameter("@IsMasterID", SqlDbType.Int, 4))
			cmd.Parameters.Add(New SqlParameter("@sessionID", SqlDbType.VarChar, 36))
			cmd.Parameters.Add(New SqlParameter("@firstname", SqlDbType.VarChar, 50))
			cmd.Parameters.Add(New SqlParameter("@Middlename", SqlDbType.VarChar, 50))
			cmd.Parameters.Add(New SqlParameter("@lastname", SqlDbType.VarChar, 50))
			' The date of birth is sent as text of up to 50 characters, in whatever format Dob
			' holds; nothing here converts it to a date.
			cmd.Parameters.Add(New SqlParameter("@DateOfBirth", SqlDbType.VarChar, 50))

			With cmd.Parameters
				.Item(0).Value = Fk_User
				' Throws FormatException for non-numeric text or ArgumentNullException for
				' Nothing, before any database work.
				.Item(1).Value = Integer.Parse(EntityId)
				.Item(2).Value = MasterNameID
				.Item(3).Value = SessionID
				.Item(4).Value = Fname
				.Item(5).Value = Mname
				.Item(6).Value = Lname
				.Item(7).Value = Dob
			End With
		End If

		dr = Nothing
		Try
			mycon.Open()
			' CloseConnection ties the connection to the reader, so closing the reader after the
			' last table also closes the connection.
			dr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
			' Each Populate call consumes one result set and NextResult moves to the next. Its
			' return value is not checked, so every table depends on the procedure emitting its
			' result set in exactly this slot.
			PopulateMainInfoTable(dr)
			dr.NextResult()
			PopulateInvolvedReportsTable(dr)
			dr.NextResult()
            PopulateInvolvedIncidentsTable(dr)
			dr.NextResult()
			PopulateAddressesTable(dr)
			dr.NextResult()
			PopulateFeaturesTable(dr)
			dr.NextResult()
			PopulateIDNumbersTable(dr)
			dr.NextResult()
			PopulateOtherNamesTable(dr)
			dr.NextResult()
			PopulatePhonesTable(dr)
			dr.NextResult()
			PopulateAssociatesTable(dr)
			dr.NextResult()
			PopulateCautionsTable(dr)
			dr.NextResult()
			PopulateDescriptionsTable(dr)
			dr.NextResult()
			PopulateDigitalMediaTable(dr)
			dr.NextResult()
			PopulateVehiclesTable(dr)
			dr.NextResult()
			PopulateContactHistoryTable(dr)
			dr.NextResult()
			PopulateAddressHistoryTable(dr)
			dr.Close()

		Finally
			' Runs on success and on failure; if Open or ExecuteReader threw, dr is still Nothing
			' and only the connection check applies.
			If Not (dr Is Nothing) AndAlso Not dr.IsClosed Then dr.Close()
			If mycon.State = ConnectionState.Open Then mycon.Close()
		End Try

        ' Reached only when every result set was read without an exception.
        CreateLayout()
    End Sub

	''' <summary>
	''' Wraps the filled DataSet in a new EntityRapSheetReport. PrintAddress and ServerMappedPath
	''' are read at this moment, so changing them after Populate does not reach this report.
	''' </summary>
	Private Sub CreateLayout()
        Dim r As EntityRapSheetReport
        r = New EntityRapSheetReport
        r.ServerMappedPath = Me.ServerMappedPath
        r.DataSource = _ds
        ' Binds the report to the first table, MainInfo, by name; the other tables stay reachable
        ' through DataSource.
        r.DataMember = _ds.Tables(0).TableName
        r.PrintAddress = PrintAddress
        _myuberreport = r
    End Sub

	''' <summary>
	''' Column order must match the first result set, because PopulateMainInfoTable assigns rows by
	''' position; all twenty columns are strings, so date of birth and age are held as text.
	''' </summary>
	Private Sub CreateMainInfoTable()
		Dim mytable As New DataTable
		mytable.TableName = "MainInfo"

		mytable.Columns.Add(New DataColumn("FirstName", GetType(String)))
		mytable.Columns.Add(New DataColumn("MiddleName", GetType(String)))
		mytable.Columns.Add(New DataColumn("LastName", GetType(String)))
		mytable.Columns.Add(New DataColumn("StreetAddress", GetType(String)))
		mytable.Columns.Add(New DataColumn("City", GetType(String)))
		mytable.Columns.Add(New DataColumn("State", GetType(String)))
		mytable.Columns.Add(New DataColumn("Zip", GetType(String)))
		mytable.Columns.Add(New DataColumn("DateOfBirth", GetType(String)))
		mytable.Columns.Add(New DataColumn("Age", GetType(String)))
		mytable.Columns.Add(New DataColumn("DriversLicenseNumber", GetType(String)))
		mytable.Columns.Add(New DataColumn("DriversLicenseState", GetType(String)))
		mytable.Columns.Add(New DataColumn("height", GetType(String)))
		mytable.Columns.Add(New DataColumn("weight", GetType(String)))
		mytable.Columns.Add(New DataColumn("Gender", GetType(String)))
		mytable.Columns.Add(New DataColumn("Race", GetType(String)))
		mytable.Columns.Add(New DataColumn("HairColor", GetType(String)))
		mytable.Columns.Add(New DataColumn("EyeColor", GetType(String)))
		mytable.Columns.Add(New DataColumn("SSNumber", GetType(String)))
        mytable.Columns.Add(New DataColumn("Business", GetType(String)))
        mytable.Columns.Add(New DataColumn("EntityType", GetType(String)))

		_ds.Tables.Add(mytable)
	End Sub

	''' <summary>
	''' Index 1. Its Guid pk_Report has the same type as fk_Report in InvolvedIncidents, but no
	''' DataRelation links the two in this DataSet.
	''' </summary>
	Private Sub CreateInvolvedReportsTable()
		Dim mytable As New DataTable
		mytable.TableName = "InvolvedReports"
		mytable.Columns.Add(New DataColumn("pk_Report", GetType(Guid)))
        mytable.Columns.Add(New DataColumn("contactType", GetType(String)))
        mytable.Columns.Add(New DataColumn("ReportType", GetType(String)))
		mytable.Columns.Add(New DataColumn("Date", GetType(String)))
		_ds.Tables.Add(mytable)
	End Sub
	Private Sub CreateIncidentsTable()
		Dim mytable As New DataTable
		mytable.TableName = "InvolvedIncidents"
		mytable.Columns.Add(New DataColumn("fk_Report", GetType(Guid)))
        mytable.Columns.Add(New DataColumn("fullstring", GetType(String)))

		_ds.Tables.Add(mytable)
	End Sub
	''' <summary>
	''' Index 3. RecordDate is typed DateTime, so the value in the result set must convert to a
	''' date, or be DBNull, when the row's ItemArray is set.
	''' </summary>
	Private Sub CreateAddressesTable()
		Dim mytable As New DataTable
		mytable.TableName = "Addresses"
		mytable.Columns.Add(New DataColumn("RecordDate", GetType(DateTime)))
		mytable.Columns.Add(New DataColumn("Address", GetType(String)))
		_ds.Tables.Add(mytable)
	End Sub
	Private Sub CreateFeaturesTable()
		Dim mytable As New DataTable
		mytable.TableName = "Features"
		mytable.Columns.Add(New DataColumn("RecordDate", GetType(DateTime)))
		mytable.Columns.Add(New DataColumn("DistinguishingFeature", GetType(String)))
		mytable.Columns.Add(New DataColumn("Description", GetType(String)))
		_ds.Tables.Add(mytable)
	End Sub
	Private Sub CreateIDNumbersTable()
		Dim mytable As New DataTable
		' Registered as "OtherIDS" at index 5; the Populate code reaches it by index, not by this
		' name.
		mytable.TableName = "OtherIDS"
		mytable.Columns.Add(New DataColumn("RecordDate", GetType(DateTime)))
		mytable.Columns.Add(New DataColumn("IDNumberType", GetType(String)))
		mytable.Columns.Add(New DataColumn("Number", GetType(String)))
		_ds.Tables.Add(mytable)
	End Sub
	Private Sub CreateOtherNamesTable()
		Dim mytable As New DataTable
        ' Named "Aliases" at index 6 and filled by PopulateOtherNamesTable.
        mytable.TableName = "Aliases"
		mytable.Columns.Add(New DataColumn("RecordDate", GetType(DateTime)))
		mytable.Columns.Add(New DataColumn("otherNameType", GetType(String)))
		mytable.Columns.Add(New DataColumn("Name", GetType(String)))
		_ds.Tables.Add(mytable)
	End Sub
	Private Sub CreatePhonesTable()
		Dim mytable As New DataTable
		mytable.TableName = "Phones"
		mytable.Columns.Add(New DataColumn("RecordDate", GetType(DateTime)))
		mytable.Columns.Add(New DataColumn("PhoneType", GetType(String)))
		mytable.Columns.Add(New DataColumn("PhoneNumber", GetType(String)))
		_ds.Tables.Add(mytable)
	End Sub
	Private Sub CreateAssociatesTable()
		Dim mytable As New DataTable
		mytable.TableName = "Associates"
		mytable.Columns.Add(New DataColumn("RecordDate", GetType(DateTime)))
		mytable.Columns.Add(New DataColumn("KnownAssociateType", GetType(String)))
		mytable.Columns.Add(New DataColumn("Associate", GetType(String)))
		_ds.Tables.Add(mytable)
	End Sub
	Private Sub CreateCautionsTable()
		Dim mytable As New DataTable
		mytable.TableName = "Cautions"
		mytable.Columns.Add(New DataColumn("RecordDate", GetType(DateTime)))
		mytable.Columns.Add(New DataColumn("CautionType", GetType(String)))
		mytable.Columns.Add(New DataColumn("Note", GetType(String)))
		_ds.Tables.Add(mytable)
	End Sub
	Private Sub CreateDescriptionsTable()
		Dim mytable As New DataTable
		mytable.TableName = "Descriptions"
		mytable.Columns.Add(New DataColumn("RecordDate", GetType(DateTime)))
		mytable.Columns.Add(New DataColumn("Gender", GetType(String)))
		mytable.Columns.Add(New DataColumn("Race", GetType(String)))
		mytable.Columns.Add(New DataColumn("HairColor", GetType(String)))
		mytable.Columns.Add(New DataColumn("EyeColor", GetType(String)))
		mytable.Columns.Add(New DataColumn("Height", GetType(String)))
		mytable.Columns.Add(New DataColumn("Weight", GetType(String)))

		_ds.Tables.Add(mytable)
	End Sub
	Private Sub CreateDigitalMediaTable()
		Dim mytable As New DataTable
		mytable.TableName = "DigitalMedia"
		mytable.Columns.Add(New DataColumn("PhotoFile", GetType(String)))
		mytable.Columns.Add(New DataColumn("contentType", GetType(String)))
		mytable.Columns.Add(New DataColumn("Description", GetType(String)))
		mytable.Columns.Add(New DataColumn("formerFileName", GetType(String)))
		mytable.Columns.Add(New DataColumn("extension", GetType(String)))
		mytable.Columns.Add(New DataColumn("title", GetType(String)))
		' Unlike most tables here, the date is the last column, so the result set must put it
		' seventh.
		mytable.Columns.Add(New DataColumn("recordDate", GetType(DateTime)))

		_ds.Tables.Add(mytable)
	End Sub
	Private Sub CreateVehiclesTable()
		Dim mytable As New DataTable
		mytable.TableName = "Vehicles"
		' Index 12 with ten columns; PopulateVehiclesTable sizes its buffer to ten slots to match.
		mytable.Columns.Add(New DataColumn("pk_Vehicle", GetType(Int32)))
		mytable.Columns.Add(New DataColumn("RecordDate", GetType(DateTime)))
		mytable.Columns.Add(New DataColumn("VehicleYear", GetType(String)))
		mytable.Columns.Add(New DataColumn("VehicleColor", GetType(String)))
		mytable.Columns.Add(New DataColumn("VehicleMake", GetType(String)))
		mytable.Columns.Add(New DataColumn("Model", GetType(String)))
		mytable.Columns.Add(New DataColumn("VehicleStyle", GetType(String)))
		mytable.Columns.Add(New DataColumn("Plate", GetType(String)))
		mytable.Columns.Add(New DataColumn("PlateState", GetType(String)))
		mytable.Columns.Add(New DataColumn("PlateType", GetType(String)))

		_ds.Tables.Add(mytable)
	End Sub

	Private Sub CreateContactHistoryTable()
		Dim mytable As New DataTable
		mytable.TableName = "ContactHistory"
		mytable.Columns.Add(New DataColumn("pk_Report", GetType(Guid)))
		mytable.Columns.Add(New DataColumn("ReportDate", GetType(DateTime)))
		mytable.Columns.Add(New DataColumn("ReferenceNumber", GetType(String)))
		mytable.Columns.Add(New DataColumn("ContactType", GetType(String)))
		mytable.Columns.Add(New DataColumn("ReportType", GetType(String)))
		mytable.Columns.Add(New DataColumn("ReportUrlName", GetType(String)))
        ' IsTrespasser and fk_ReportType are typed Boolean and Integer, so the matching result-set
        ' values must convert to those types or be DBNull.
        mytable.Columns.Add(New DataColumn("IsTrespasser", GetType(Boolean)))
		mytable.Columns.Add(New DataColumn("fk_ReportType", GetType(Integer)))
		mytable.Columns.Add(New DataColumn("IncidentTypes", GetType(String)))
		mytable.Columns.Add(New DataColumn("Location", GetType(String)))
		mytable.Columns.Add(New DataColumn("OfficerId", GetType(String)))
		_ds.Tables.Add(mytable)
	End Sub

	Private Sub CreateAddressHistoryTable()
		Dim mytable As New DataTable
		mytable.TableName = "AddressHistory"
		mytable.Columns.Add(New DataColumn("RecordDate", GetType(DateTime)))
		mytable.Columns.Add(New DataColumn("StreetAddress", GetType(String)))
		mytable.Columns.Add(New DataColumn("City", GetType(String)))
		mytable.Columns.Add(New DataColumn("State", GetType(String)))
		mytable.Columns.Add(New DataColumn("Zip", GetType(String)))
		_ds.Tables.Add(mytable)
	End Sub

	''' <summary>
	''' Copies every row of the current result set into MainInfo. myValues(19) declares indices 0 to
	''' 19, which gives twenty slots for twenty columns. GetValues fills at most that many and drops
	''' any extra result columns, and ItemArray then assigns by position. The buffer is reused for
	''' each row, and an empty result set leaves the table with no rows.
	''' </summary>
	Private Sub PopulateMainInfoTable(ByVal dr As SqlDataReader)
		Dim dro As DataRow
		Dim myValues(19) As Object
		If dr.HasRows() Then
			Do While dr.Read()
				dro = _ds.Tables(0).NewRow
				dr.GetValues(myValues)
				dro.ItemArray = myValues
				_ds.Tables(0).Rows.Add(dro)
			Loop
		End If
	End Sub

	''' <summary>
	''' Same pattern as PopulateMainInfoTable: a four-slot buffer for the four InvolvedReports
	''' columns at index 1.
	''' </summary>
	Private Sub PopulateInvolvedReportsTable(ByVal dr As SqlDataReader)
		Dim dro As DataRow
		Dim myValues(3) As Object
		If dr.HasRows() Then
			Do While dr.Read()
				dro = _ds.Tables(1).NewRow
				dr.GetValues(myValues)
				dro.ItemArray = myValues
				_ds.Tables(1).Rows.Add(dro)
			Loop
		End If
	End Sub
	''' <summary>
	''' Two slots for fk_Report and fullstring in InvolvedIncidents at index 2.
	''' </summary>
	Private Sub PopulateInvolvedIncidentsTable(ByVal dr As SqlDataReader)
		Dim dro As DataRow
		Dim myValues(1) As Object
		If dr.HasRows() Then
			Do While dr.Read()
				dro = _ds.Tables(2).NewRow
				dr.GetValues(myValues)
				dro.ItemArray = myValues
				_ds.Tables(2).Rows.Add(dro)
			Loop
		End If
	End Sub
	Private Sub PopulateAddressesTable(ByVal dr As SqlDataReader)
		Dim dro As DataRow
		Dim myValues(1) As Object
		If dr.HasRows() Then
			Do While dr.Read()
				dro = _ds.Tables(3).NewRow
				dr.GetValues(myValues)
				dro.ItemArray = myValues
				_ds.Tables(3).Rows.Add(dro)
			Loop
		End If
	End Sub
	Private Sub PopulateFeaturesTable(ByVal dr As SqlDataReader)
		Dim dro As DataRow
		Dim myValues(2) As Object
		If dr.HasRows() Then
			Do While dr.Read()
				dro = _ds.Tables(4).NewRow
				dr.GetValues(myValues)
				dro.ItemArray = myValues
				_ds.Tables(4).Rows.Add(dro)
			Loop
		End If
	End Sub
	''' <summary>
	''' Each three-column table from index 4 to index 9 uses a myValues(2) buffer, which holds three
	''' slots.
	''' </summary>
	Private Sub PopulateIDNumbersTable(ByVal dr As SqlDataReader)
		Dim dro As DataRow
		Dim myValues(2) As Object
		If dr.HasRows() Then
			Do While dr.Read()
				dro = _ds.Tables(5).NewRow
				dr.GetValues(myValues)
				dro.ItemArray = myValues
				_ds.Tables(5).Rows.Add(dro)
			Loop
		End If
	End Sub
	Private Sub PopulateOtherNamesTable(ByVal dr As SqlDataReader)
		Dim dro As DataRow
		Dim myValues(2) As Object
		If dr.HasRows() Then
			Do While dr.Read()
				dro = _ds.Tables(6).NewRow
				dr.GetValues(myValues)
				dro.ItemArray = myValues
				_ds.Tables(6).Rows.Add(dro)
			Loop
		End If
	End Sub
	Private Sub PopulatePhonesTable(ByVal dr As SqlDataReader)
		Dim dro As DataRow
		Dim myValues(2) As Object
		If dr.HasRows() Then
			Do While dr.Read()
				dro = _ds.Tables(7).NewRow
				dr.GetValues(myValues)
				dro.ItemArray = myValues
				_ds.Tables(7).Rows.Add(dro)
			Loop
		End If
	End Sub
	Private Sub PopulateAssociatesTable(ByVal dr As SqlDataReader)
		Dim dro As DataRow
		Dim myValues(2) As Object
		If dr.HasRows() Then
			Do While dr.Read()
				dro = _ds.Tables(8).NewRow
				dr.GetValues(myValues)
				dro.ItemArray = myValues
				_ds.Tables(8).Rows.Add(dro)
			Loop
		End If
	End Sub
	Private Sub PopulateCautionsTable(ByVal dr As SqlDataReader)
		Dim dro As DataRow
		Dim myValues(2) As Object
		If dr.HasRows() Then
			Do While dr.Read()
				dro = _ds.Tables(9).NewRow
				dr.GetValues(myValues)
				dro.ItemArray = myValues
				_ds.Tables(9).Rows.Add(dro)
			Loop
		End If
	End Sub
	''' <summary>
	''' myValues(6) gives seven slots, which fits both Descriptions here and DigitalMedia below.
	''' </summary>
	Private Sub PopulateDescriptionsTable(ByVal dr As SqlDataReader)
		Dim dro As DataRow
		Dim myValues(6) As Object
		If dr.HasRows() Then
			Do While dr.Read()
				dro = _ds.Tables(10).NewRow
				dr.GetValues(myValues)
				dro.ItemArray = myValues
				_ds.Tables(10).Rows.Add(dro)
			Loop
		End If
	End Sub
	Private Sub PopulateDigitalMediaTable(ByVal dr As SqlDataReader)
		Dim dro As DataRow
		Dim myValues(6) As Object
		If dr.HasRows() Then
			Do While dr.Read()
				dro = _ds.Tables(11).NewRow
				dr.GetValues(myValues)
				dro.ItemArray = myValues
				_ds.Tables(11).Rows.Add(dro)
			Loop
		End If
	End Sub
	Private Sub PopulateVehiclesTable(ByVal dr As SqlDataReader)
		Dim dro As DataRow
		Dim myValues(9) As Object
		If dr.HasRows() Then
			Do While dr.Read()
				dro = _ds.Tables(12).NewRow
				dr.GetValues(myValues)
				dro.ItemArray = myValues
				_ds.Tables(12).Rows.Add(dro)
			Loop
		End If
	End Sub

	''' <summary>
	''' Index 13 is ContactHistory, the fourteenth table created; myValues(10) gives the eleven
	''' slots its columns need.
	''' </summary>
	Private Sub PopulateContactHistoryTable(ByVal dr As SqlDataReader)
		Dim dro As DataRow
		Dim myValues(10) As Object
		If dr.HasRows() Then
			Do While dr.Read()
				dro = _ds.Tables(13).NewRow
				dr.GetValues(myValues)
				dro.ItemArray = myValues
				_ds.Tables(13).Rows.Add(dro)
			Loop
		End If
	End Sub

	''' <summary>
	''' The last result set: five slots for AddressHistory at index 14, after which Populate closes
	''' the reader.
	''' </summary>
	Private Sub PopulateAddressHistoryTable(ByVal dr As SqlDataReader)
		Dim dro As DataRow
		Dim myValues(4) As Object
		If dr.HasRows() Then
			Do While dr.Read()
				dro = _ds.Tables(14).NewRow
				dr.GetValues(myValues)
				dro.ItemArray = myValues
				_ds.Tables(14).Rows.Add(dro)
			Loop
		End If
	End Sub
End Class
