' Writes one row of a DataTable of dispatch calls per line to a calls CSV file, then writes six
' more CSV files (officers, vehicles, agencies, person contacts, business contacts and agency
' representatives) from further selects keyed on each call row. Create_Export_File_CSV is the only
' public entry point: it writes and closes the calls file first, then calls each private writer in
' turn with the same path and table. Each file name is the caller's path with a suffix inserted
' before ".csv". Every writer starts its lines with item 0 of the call row, so related lines begin
' with the same value as the first column of their call's line. No quoting is used, so commas
' inside values are swapped for semicolons: inline in the calls file and through Csv_Field in the
' others.
Imports System.IO

''' <summary>
''' Has no fields; all state is held in locals, so each export call is independent of the ones
''' before it.
''' </summary>
Public Class ExportCSV
#Region " Create Call Export "
    ''' <summary>
    ''' Create the call export CSV file
    ''' </summary>
    Public Sub Create_Export_File_CSV(ByVal path As String, ByVal DT As DataTable)
        'Place the "_Calls" in front of the .csv part of the path 
        Dim Call_Path As String = path.Insert(InStr(path, ".csv") - 1, "_Calls")

        'Create the CSV File
        Dim objWriter As StreamWriter
        ' The path above is built with InStr, which is 1-based, so subtracting 1 gives the
        ' zero-based index Insert needs: "C:\out\report.csv" becomes "C:\out\report_Calls.csv". If
        ' ".csv" is absent, InStr returns 0, Insert gets -1 and throws before any file is created.
        ' File.CreateText overwrites a file that already exists.
        objWriter = File.CreateText(Call_Path)
        ' The Finally closes the writer even when a query or conversion throws. The exception
        ' still propagates, so in that case none of the related files below are written.
        Try

        'Write the initial headers
        objWriter.WriteLine("Dispatch Call," +
                            "Location," +
                            "SpecificLocation," +
                            "Primary Officer," +
                            "Call Creator," +
                            "Final Call Type," +
                            "Initial Call Type," +
                            "Report Number," +
                            "Call Time," +
                            "Call Completed," +
                            "Dispatch Number," +
                            "Note," +
                            "Priority Level, Priority," +
                            "Confidential Note," +
                            "Disposition," +
                            "Call Source, Group, " +
                            "Contact First Name, " +
                            "Contact Middle Name, " +
                            "Contact Last Name, " +
                            "Contact Phone Number, " +
                            "Contact Location")


        ' Builds one output line per call row. It must be empty when a row starts, because the
        ' loop below treats an empty string as "no field written yet".
        Dim Line_String As String = ""

        Dim row As DataRow
        ' Holds the contact lookup result for the current call row only. It is replaced on each
        ' pass.
        Dim New_DT As DataTable
        ' Each call row produces exactly one line, whether or not contact data is found for it.
        For Each row In DT.Rows
            'Loop through the call items, and add them to the csv file
            For i = 0 To row.ItemArray.Length - 1
                ' The first value is written as-is, with no leading comma and no semicolon
                ' replacement. Every later index goes through the filter below.
                If Line_String = "" Then
                    Line_String = row.ItemArray(i).ToString
                Else
                    ' Skips indexes 10, 12, 13, 15, 16, 17 and 21, and everything from 25 up. For
                    ' a row of 25 or more items, the indexes written are 0 to 9, 11, 14, 18 to 20
                    ' and 22 to 24, which is 18 fields. Adding the 5 contact fields gives 23
                    ' columns, matching the header. A row with fewer items gives a shorter line.
                    If Not i = 10 And
                    Not i = 12 And
                    Not i = 13 And
                    Not i = 15 And
                    Not i = 16 And
                    Not i = 17 And
                    Not i = 21 And
                    i < 25 Then
                        ' Index 14 is the 12th field written, so it lands under the "Note" header.
                        If i = 14 Then
                            ' The group setting is read for every row. When it is on, the note
                            ' column holds the joined history from Get_Advanced_Notes instead of
                            ' the row's own value.
                            If GroupSettings.Use_Advanced_Notes = True Then
                                ' Item 0 is converted to Integer for the call id. A value that is
                                ' not numeric throws here. Commas in the joined notes are replaced
                                ' only at this point, because Get_Advanced_Notes leaves them in
                                ' place.
                                Line_String = Line_String & "," & Get_Advanced_Notes(row.ItemArray(0)).Replace(",", ";")
                            Else
                                Line_String = Line_String & "," & row.ItemArray(i).ToString.Replace(",", ";")
                            End If
                        Else
                            Line_String = Line_String & "," & row.ItemArray(i).ToString.Replace(",", ";")
                        End If
                    End If

                End If
            Next

            'Get Call Person Information 
            Dim List As New ArrayList
            ' Reads the caller contact columns from the DispatchCall row whose key matches this
            ' call.
            Dim SQL_String As String = "SELECT DispatchCall.FirstName, "
            SQL_String = SQL_String + "DispatchCall.MiddleName, "
            SQL_String = SQL_String + "DispatchCall.LastName, "
            SQL_String = SQL_String + "DispatchCall.PhoneNumber, "
            SQL_String = SQL_String + "DispatchCall.CallerLocation"
            SQL_String = SQL_String + " FROM DispatchCall"

            ' DT must contain a pk_DispatchCall column. Its value is pasted into the SQL text
            ' as-is, with no quotes.
            SQL_String += " WHERE DispatchCall.pk_DispatchCall = " & row("pk_DispatchCall")

            ' Each parameter is an object array of name, SqlDbType, size and value. The size here
            ' is Integer.MaxValue (2147483647), and the whole query is passed as the @strSQL text
            ' value.
            Dim objParam1 As Object() = {"@strSQL", SqlDbType.Text, 2147483647, SQL_String}
            List.Add(objParam1)
            ' Every select in this class goes through the same procedure name with a one-entry
            ' parameter list and gets back a DataTable.
            New_DT = Data_Fetcher.Get_Data("Dispatch_V2_Master_Sql_Engine_Select", List)

            ' Only the first returned row is used. When nothing matches, the line ends after the
            ' 18 call fields, five columns short of the header.
            If New_DT.Rows.Count > 0 Then
                Line_String += "," & New_DT.Rows(0)("FirstName").ToString.Replace(",", ";")
                Line_String += "," & New_DT.Rows(0)("MiddleName").ToString.Replace(",", ";")
                Line_String += "," & New_DT.Rows(0)("LastName").ToString.Replace(",", ";")
                Line_String += "," & New_DT.Rows(0)("PhoneNumber").ToString.Replace(",", ";")
                Line_String += "," & New_DT.Rows(0)("CallerLocation").ToString.Replace(",", ";")
            End If

            'Write the line
            objWriter.WriteLine(Line_String)
            ' Clearing the line is required: otherwise the next row's first value would be
            ' appended after a comma, instead of starting the line.
            Line_String = ""
        Next

        Finally
            'Close the file
            objWriter.Close()
        End Try

        'Create the Officer Spreadsheet
        Create_Officer_CSV(path, DT)

        'Create the Vehicle Spreadsheet
        Create_Vehicles_CSV(path, DT)

        'Create the agency spreadsheet
        Create_Agencies_CSV(path, DT)

        ' The related files are written only after the calls file is closed. Each one opens, fills
        ' and closes its own writer.
        Create_Contact_Person_CSV(path, DT)

        Create_Contact_Business_CSV(path, DT)

        ' Runs last, so a failure in any earlier writer leaves this file unwritten.
        Create_Contact_Rep_CSV(path, DT)
    End Sub

    ''' <summary>
    ''' Returns every active note of one call as a single line. Rows come back newest first, and
    ''' each later row is put in front of the text built so far, so the result reads oldest first.
    ''' For example, notes at 09:00, 10:00 and 11:00 arrive as 11, 10, 9 and end up as "9 ... 10 ...
    ''' 11", with five spaces between entries.
    ''' </summary>
    Private Function Get_Advanced_Notes(ByVal Call_Id As Integer) As String
        Dim List As New ArrayList
        Dim SQL_String = "SELECT * FROM DispatchCallNotes"

        ' Notes count as active when IsInactive is 0 or NULL. A plain "= 0" test would drop NULL
        ' rows, because a SQL comparison with NULL is never true.
        SQL_String += " WHERE (IsInactive = 0 Or IsInactive IS NULL) AND fk_DispatchCall = " & Call_Id & " ORDER BY [TimeStamp] DESC"

        Dim objParam1 As Object() = {"@strSQL", SqlDbType.Text, 2147483647, SQL_String}
        List.Add(objParam1)


        Dim DT = Data_Fetcher.Get_Data("Dispatch_V2_Master_Sql_Engine_Select", List)
        Dim Return_string = ""
        ' When the select returns no rows, the loop is skipped and the empty string is returned.
        If DT.Rows.Count > 0 Then
            For Each row As DataRow In DT.Rows
                If Return_string = "" Then
                    ' Environment.NewLine is replaced with two spaces so a note stays on one CSV
                    ' line. A lone CR or LF that differs from Environment.NewLine is left in
                    ' place.
                    Dim note_string = row("Note").ToString.Replace(Environment.NewLine, "  ")
                    ' Each entry has the form "TimeStamp User: note". The values are joined with
                    ' VB's & operator, which turns them into text.
                    Return_string = row("TimeStamp") & " " & row("User") & ": " & note_string
                Else
                    Dim note_string = row("Note").ToString.Replace(Environment.NewLine, "  ")
                    ' Prepending, rather than appending, is what reverses the DESC order into
                    ' chronological order.
                    Return_string = row("TimeStamp") & " " & row("User") & ": " & note_string & "     " & Return_string
                End If
            Next
        End If
        ' Commas are still present in this result. The caller replaces them with semicolons.
        Return Return_string
    End Function

    ''' <summary>
    ''' Returns a value as text that stays inside one column and one line of the file.
    ''' </summary>
    Private Function Csv_Field(ByVal value As Object) As String
        ' Concatenating with an empty string turns Nothing into "" and any other value into its
        ' text form.
        Dim text As String = "" & value
        ' Commas become semicolons, and CR and LF each become a space, so "a,b" + CRLF + "c"
        ' becomes "a;b  c". The value then can't add a column or a line.
        Return text.Replace(",", ";").Replace(vbCr, " ").Replace(vbLf, " ")
    End Function

    ''' <summary>
    ''' Writes one line per active officer on each call. The officers are found by call id, unlike
    ''' the other related files, which use the report key.
    ''' </summary>
    Private Sub Create_Officer_CSV(ByVal path As String, ByVal DT As DataTable)

        ' Same suffix insertion as the calls file: "report.csv" becomes "report_Officers.csv". It
        ' throws the same way when ".csv" is missing.
        Dim officer_path As String = path.Insert(InStr(path, ".csv") - 1, "_Officers")

        'Create the CSV File
        Dim objWriter As StreamWriter
        objWriter = File.CreateText(officer_path)
        Try

        'Write the initial headers
        objWriter.WriteLine("Dispatch Call," +
                            "Badge Number," +
                            "AKA," +
                            "First Name," +
                            "Last Name," +
                            "Dispatch Time," +
                            "EnRoute Time," +
                            "Arrival Time," +
                            "Completed Time," +
                            "Dispatch Disposition," +
                            "Dispatch Officer Activity")

        Dim Line_String As String = ""
        ' Item 0 of each call row is converted from text to Integer when assigned below. A value
        ' that is not numeric throws, and the Finally then closes the file.
        Dim Call_Id As Integer

        ' Each call runs its own select. A call with no officers adds no lines, so the file can
        ' hold just the header.
        For Each row As DataRow In DT.Rows
            'Grab the call id
            Call_Id = row.ItemArray(0).ToString

            'Grab the officers for the call
            Dim List As New ArrayList

            Dim SQL_String = "SELECT pk_DispatchedOfficer,"
            SQL_String += "fk_DispatchDisposition,"
            SQL_String += "fk_User,"
            SQL_String += "IsAssociate,"
            SQL_String += "Person.FirstName,"
            SQL_String += "Person.LastName,"
            SQL_String += "fk_Group,"
            SQL_String += "DispatchTime,"
            SQL_String += "EnRouteTime,"
            SQL_String += "ArrivalTime,"
            SQL_String += "CompletedTime,"
            SQL_String += "IsActivelyDispatched,"
            SQL_String += "IsPrimary,"
            SQL_String += "AKA,"
            ' The badge number column is the user name, upper-cased by the query.
            SQL_String += "UPPER([User]) AS BadgeNumber,"
            SQL_String += "fk_DispatchOfficerActivity,"
            SQL_String += "DispatchDisposition.DispatchDisposition,"
            SQL_String += "DispatchOfficerActivity.DispatchOfficerActivity"
            SQL_String += " FROM DispatchedOfficer"
            ' These are inner joins, so an officer row without a matching User and Person row is
            ' left out of the file.
            SQL_String += " INNER JOIN [User] ON fk_User = pk_User"
            SQL_String += " INNER JOIN Person ON [user].fk_Person = pk_Person"
            ' These are outer joins, so officers with no disposition or activity still appear,
            ' with those two fields empty.
            SQL_String += " LEFT OUTER JOIN DispatchDisposition ON pk_DispatchDisposition = fk_DispatchDisposition"
            SQL_String += " LEFT OUTER JOIN DispatchOfficerActivity ON DispatchOfficerActivity.pk_DispatchOfficerActivity = DispatchedOfficer.fk_DispatchOfficerActivity"
            SQL_String += " WHERE fk_DispatchCall = " & Call_Id
            ' Only rows whose Isinactive is exactly 0 are kept. NULL is excluded here, unlike the
            ' notes query.
            SQL_String += " And DispatchedOfficer.Isinactive = 0"
            ' The primary officer comes first, then the others by completed time, whether they are
            ' actively dispatched, and user name.
            SQL_String += " ORDER BY IsPrimary DESC,"
            SQL_String += "CompletedTime ASC,"
            SQL_String += "IsActivelyDispatched DESC,"
            SQL_String += "[User] Asc"

            Dim objParam1 As Object() = {"@strSQL", SqlDbType.Text, 2147483647, SQL_String}
            List.Add(objParam1)

            Dim New_DT = Data_Fetcher.Get_Data("Dispatch_V2_Master_Sql_Engine_Select", List)


            If New_DT.Rows.Count > 0 Then
                For Each officer As DataRow In New_DT.Rows
                    ' The line starts with the Integer call id as text, and then gets the ten
                    ' fields in header order.
                    Line_String = Call_Id
                    Line_String += "," & Csv_Field(officer("BadgeNumber"))
                    Line_String += "," & Csv_Field(officer("AKA"))
                    Line_String += "," & Csv_Field(officer("FirstName"))
                    Line_String += "," & Csv_Field(officer("LastName"))
                    Line_String += "," & Csv_Field(officer("DispatchTime"))
                    Line_String += "," & Csv_Field(officer("EnRouteTime"))
                    Line_String += "," & Csv_Field(officer("ArrivalTime"))
                    Line_String += "," & Csv_Field(officer("CompletedTime"))
                    Line_String += "," & Csv_Field(officer("DispatchDisposition"))
                    Line_String += "," & Csv_Field(officer("DispatchOfficerActivity"))
                    ' One line per officer, so a call with three officers gives three lines
                    ' sharing the same first column.
                    objWriter.WriteLine(Line_String)
                    Line_String = ""
                Next
            End If
        Next
        Finally
            objWriter.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Writes one line per vehicle linked to each call's report, with 17 fields after the call id.
    ''' </summary>
    Private Sub Create_Vehicles_CSV(ByVal path As String, ByVal DT As DataTable)

        ' "report.csv" becomes "report_Vehicles.csv".
        Dim vehicle_path As String = path.Insert(InStr(path, ".csv") - 1, "_Vehicles")

        'Create the CSV File
        Dim objWriter As StreamWriter
        objWriter = File.CreateText(vehicle_path)
        Try

        'Write the initial headers
        objWriter.WriteLine("Dispatch Number," +
                            "Plate," +
                            "Plate State," +
                            "Plate Expiration," +
                            "VIN," +
                            "Vehicle Year," +
                            "Model," +
                            "Note," +
                            "Insurance Company," +
                            "Insurance Policy Number," +
                            "Expiry Date," +
                            "Plate Type," +
                            "First Name," +
                            "Middle Name," +
                            "Last Name," +
                            "Vehicle Style," +
                            "Vehicle Make," +
                            "Vehicle Color")

        Dim Line_String As String = ""
        Dim Call_Id As Integer

        ' Each call row runs its own select. Two calls that share a report get the same vehicles
        ' written once under each call id.
        For Each row As DataRow In DT.Rows
            'Grab the call id
            Call_Id = row.ItemArray(0).ToString

            'Grab the vehicles for the call
            Dim List As New ArrayList

            Dim SQL_String = "SELECT Vehicle.Plate,"
            SQL_String += "Vehicle.PlateState,"
            SQL_String += "Vehicle.PlateExpiration,"
            SQL_String += "Vehicle.VIN,"
            SQL_String += "Vehicle.VehicleYear,"
            SQL_String += "Vehicle.Model,"
            SQL_String += "Vehicle.Note, "
            SQL_String += "Vehicle.InsuranceCompany,"
            SQL_String += "Vehicle.InsurancePolicyNumber,"
            SQL_String += "Vehicle.ExpiryDate,"
            SQL_String += "_PlateType.PlateType,"
            SQL_String += "Entity.FirstName,"
            SQL_String += "Entity.MiddleName,"
            SQL_String += "Entity.LastName,"
            SQL_String += "_VehicleStyle.VehicleStyle,"
            SQL_String += "_VehicleMake.VehicleMake,"
            SQL_String += "_VehicleColor.VehicleColor"
            SQL_String += " FROM Vehicle"
            ' All lookup joins are outer joins, so a vehicle with a missing plate type, owner,
            ' style, make or color is still written, with those fields empty.
            SQL_String += " LEFT OUTER JOIN _PlateType ON _PlateType.pk_PlateType = Vehicle.fk_PlateType"
            SQL_String += " LEFT OUTER JOIN Entity ON Entity.pk_Entity = Vehicle.fk_Entity"
            SQL_String += " LEFT OUTER JOIN _VehicleStyle ON _VehicleStyle.pk_VehicleStyle = Vehicle.fk_VehicleStyle"
            SQL_String += " LEFT OUTER JOIN _VehicleMake ON _VehicleMake.pk_VehicleMake = Vehicle.fk_VehicleMake"
            SQL_String += " LEFT OUTER JOIN _VehicleColor ON _VehicleColor.pk_VehicleColor = Vehicle.fk_VehicleColor"

            ' DT must contain an fk_Report column. Its text is placed inside single quotes in the
            ' SQL.
            SQL_String += " WHERE Vehicle.fk_Report = '" & row("fk_Report").ToString & "'"

            Dim objParam1 As Object() = {"@strSQL", SqlDbType.Text, 2147483647, SQL_String}
            List.Add(objParam1)

            Dim New_DT = Data_Fetcher.Get_Data("Dispatch_V2_Master_Sql_Engine_Select", List)


            If New_DT.Rows.Count > 0 Then
                For Each vehicle As DataRow In New_DT.Rows
                    ' The order in which fields are appended must stay in step with the header
                    ' above; nothing else ties the columns to their names.
                    Line_String = Call_Id
                    Line_String += "," & Csv_Field(vehicle("Plate"))
                    Line_String += "," & Csv_Field(vehicle("PlateState"))
                    Line_String += "," & Csv_Field(vehicle("PlateExpiration"))
                    Line_String += "," & Csv_Field(vehicle("VIN"))
                    Line_String += "," & Csv_Field(vehicle("VehicleYear"))
                    Line_String += "," & Csv_Field(vehicle("Model"))
                    Line_String += "," & Csv_Field(vehicle("Note"))
                    Line_String += "," & Csv_Field(vehicle("InsuranceCompany"))
                    Line_String += "," & Csv_Field(vehicle("InsurancePolicyNumber"))
                    Line_String += "," & Csv_Field(vehicle("ExpiryDate"))
                    Line_String += "," & Csv_Field(vehicle("PlateType"))
                    Line_String += "," & Csv_Field(vehicle("FirstName"))
                    Line_String += "," & Csv_Field(vehicle("MiddleName"))
                    Line_String += "," & Csv_Field(vehicle("LastName"))
                    Line_String += "," & Csv_Field(vehicle("VehicleStyle"))
                    Line_String += "," & Csv_Field(vehicle("VehicleMake"))
                    Line_String += "," & Csv_Field(vehicle("VehicleColor"))
                    ' The line is written and then cleared before the next vehicle.
                    objWriter.WriteLine(Line_String)
                    Line_String = ""
                Next
            End If
        Next
        Finally
            objWriter.Close()
        End Try
    End Sub


    ''' <summary>
    ''' Writes one line per agency entry on each call's report.
    ''' </summary>
    Private Sub Create_Agencies_CSV(ByVal path As String, ByVal DT As DataTable)
        ' "report.csv" becomes "report_Agencies.csv".
        Dim agency_path As String = path.Insert(InStr(path, ".csv") - 1, "_Agencies")

        'Create the CSV File
        Dim objWriter As StreamWriter
        objWriter = File.CreateText(agency_path)
        Try

        'Write the initial headers
        objWriter.WriteLine("Dispatch Number," +
                            "Case Number," +
                            "Specific Info," +
                            "Note," +
                            "Contact Id," +
                            "Contact Name," +
                            "Contact Time," +
                            "Arrival Time," +
                            "Cleared Time," +
                            "Full String")

        Dim Line_String As String = ""
        Dim Call_Id As Integer

        ' Like the vehicle file, this is keyed on the report, so calls that share a report repeat
        ' the same agencies.
        For Each row As DataRow In DT.Rows
            'Grab the call id
            Call_Id = row.ItemArray(0).ToString

            'Grab the agencies for the call
            Dim List As New ArrayList

            Dim SQL_String = "SELECT ReportAgency.CaseNumber,"
            SQL_String += "ReportAgency.SpecificInfo,"
            SQL_String += "ReportAgency.Note,"
            SQL_String += "ReportAgency.ContactId,"
            SQL_String += "ReportAgency.ContactName,"
            SQL_String += "ReportAgency.ContactTime,"
            SQL_String += "ReportAgency.ArrivalTime,"
            SQL_String += "ReportAgency.ClearedTime,"
            SQL_String += "h_Agency.FullString"
            SQL_String += " FROM ReportAgency"
            ' The outer join keeps agency rows with no matching agency record. Their FullString is
            ' then empty.
            SQL_String += " LEFT OUTER JOIN h_Agency on h_Agency.pk_Agency = ReportAgency.fk_Agency"
            ' Only ReportAgency rows whose fk_Report equals this call row's report key as text are
            ' returned.
            SQL_String += " WHERE ReportAgency.fk_Report = '" & row("fk_Report").ToString & "'"

            Dim objParam1 As Object() = {"@strSQL", SqlDbType.Text, 2147483647, SQL_String}
            List.Add(objParam1)

            Dim New_DT = Data_Fetcher.Get_Data("Dispatch_V2_Master_Sql_Engine_Select", List)


            If New_DT.Rows.Count > 0 Then
                For Each agency As DataRow In New_DT.Rows
                    ' The nine fields that follow the call id match the header after "Dispatch
                    ' Number" one for one.
                    Line_String = Call_Id
                    Line_String += "," & Csv_Field(agency("CaseNumber"))
                    Line_String += "," & Csv_Field(agency("SpecificInfo"))
                    Line_String += "," & Csv_Field(agency("Note"))
                    Line_String += "," & Csv_Field(agency("ContactId"))
                    Line_String += "," & Csv_Field(agency("ContactName"))
                    Line_String += "," & Csv_Field(agency("ContactTime"))
                    Line_String += "," & Csv_Field(agency("ArrivalTime"))
                    Line_String += "," & Csv_Field(agency("ClearedTime"))
                    Line_String += "," & Csv_Field(agency("FullString"))
                    objWriter.WriteLine(Line_String)
                    Line_String = ""
                Next
            End If
        Next
        Finally
            objWriter.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Writes one line per Entity row of type 100 on each call's report, with 21 fields after the
    ''' call id.
    ''' </summary>
    Private Sub Create_Contact_Person_CSV(ByVal path As String, ByVal DT As DataTable)
        ' "report.csv" becomes "report_Contacts_Person.csv".
        Dim contact_path As String = path.Insert(InStr(path, ".csv") - 1, "_Contacts_Person")

        'Create the CSV File
        Dim objWriter As StreamWriter
        objWriter = File.CreateText(contact_path)
        Try

        'Write the initial headers
        objWriter.WriteLine(
                            "Dispatch Number," +
                            "First Name," +
                            "Middle Name," +
                            "Last Name," +
                            "Date Of Birth," +
                            "Drivers License Number," +
                            "Drivers License State," +
                            "Height," +
                            "Weight," +
                            "Street Number," +
                            "Direction," +
                            "Street," +
                            "Street Type," +
                            "Apartment," +
                            "City," +
                            "State," +
                            "Zip," +
                            "Contact Type," +
                            "Gender," +
                            "Hair Color," +
                            "Race," +
                            "Eye Color")

        Dim Line_String As String = ""
        Dim Call_Id As Integer

        ' One select per call row. A report with no matching entities adds no lines.
        For Each row As DataRow In DT.Rows
            'Grab the call id
            Call_Id = row.ItemArray(0).ToString

            'Grab the person contacts for the call
            Dim List As New ArrayList

            ' pk_Entity is selected but never written to the file.
            Dim SQL_String = "SELECT Entity.pk_Entity,"
            SQL_String += "Entity.FirstName,"
            SQL_String += "Entity.MiddleName,"
            SQL_String += "Entity.LastName,"
            SQL_String += "Entity.DateOfBirth,"
            SQL_String += "Entity.DriversLicenseNumber,"
            SQL_String += "Entity.DriversLicenseState,"
            SQL_String += "Entity.Height,"
            SQL_String += "Entity.Weight,"
            SQL_String += "Entity.StreetNumber,"
            SQL_String += "Entity.Street,"
            SQL_String += "Entity.Apartment,"
            SQL_String += "Entity.City,"
            SQL_String += "Entity.State,"
            SQL_String += "Entity.Zip,"
            SQL_String += "_ContactType.ContactType,"
            SQL_String += "_Direction.Direction,"
            SQL_String += "_StreetType.StreetType,"
            SQL_String += "_Gender.Gender,"
            SQL_String += "_HairColor.HairColor,"
            SQL_String += "_Race.Race,"
            SQL_String += "_EyeColor.EyeColor"
            SQL_String += " FROM Entity"
            ' Every lookup is an outer join, so an entity missing any coded value is still
            ' written, with that field empty.
            SQL_String += " LEFT OUTER JOIN _ContactType ON _ContactType.pk_ContactType = Entity.fk_ContactType"
            SQL_String += " LEFT OUTER JOIN _Direction ON _Direction.pk_Direction = Entity.fk_Direction"
            SQL_String += " LEFT OUTER JOIN _StreetType ON _StreetType.pk_StreetType = Entity.fk_StreetType"
            SQL_String += " LEFT OUTER JOIN _Gender ON _Gender.pk_Gender = Entity.fk_Gender"
            SQL_String += " LEFT OUTER JOIN _HairColor ON _HairColor.pk_HairColor = Entity.fk_HairColor"
            SQL_String += " LEFT OUTER JOIN _Race ON _Race.pk_Race = Entity.fk_Race "
            SQL_String += " LEFT OUTER JOIN _EyeColor ON _EyeColor.pk_EyeColor = Entity.fk_EyeColor"

            ' The type filter is what separates this file from the business and representative
            ' files, which use 101 and 102 against the same Entity table.
            SQL_String += " WHERE Entity.fk_EntityType = 100 AND Entity.fk_Report = '" & row("fk_Report").ToString & "'"

            Dim objParam1 As Object() = {"@strSQL", SqlDbType.Text, 2147483647, SQL_String}
            List.Add(objParam1)

            Dim New_DT = Data_Fetcher.Get_Data("Dispatch_V2_Master_Sql_Engine_Select", List)


            If New_DT.Rows.Count > 0 Then
                For Each contact As DataRow In New_DT.Rows
                    ' The fields are appended in the header's order: names, birth date, licence,
                    ' size, address, then the coded lookups. This differs from the select's column
                    ' order.
                    Line_String = Call_Id
                    Line_String += "," & Csv_Field(contact("FirstName"))
                    Line_String += "," & Csv_Field(contact("MiddleName"))
                    Line_String += "," & Csv_Field(contact("LastName"))
                    Line_String += "," & Csv_Field(contact("DateOfBirth"))
                    Line_String += "," & Csv_Field(contact("DriversLicenseNumber"))
                    Line_String += "," & Csv_Field(contact("DriversLicenseState"))
                    Line_String += "," & Csv_Field(contact("Height"))
                    Line_String += "," & Csv_Field(contact("Weight"))
                    Line_String += "," & Csv_Field(contact("StreetNumber"))
                    Line_String += "," & Csv_Field(contact("Direction"))
                    Line_String += "," & Csv_Field(contact("Street"))
                    Line_String += "," & Csv_Field(contact("StreetType"))
                    Line_String += "," & Csv_Field(contact("Apartment"))
                    Line_String += "," & Csv_Field(contact("City"))
                    Line_String += "," & Csv_Field(contact("State"))
                    Line_String += "," & Csv_Field(contact("Zip"))
                    Line_String += "," & Csv_Field(contact("ContactType"))
                    Line_String += "," & Csv_Field(contact("Gender"))
                    Line_String += "," & Csv_Field(contact("HairColor"))
                    Line_String += "," & Csv_Field(contact("Race"))
                    Line_String += "," & Csv_Field(contact("EyeColor"))
                    ' The line is written and then cleared for the next entity.
                    objWriter.WriteLine(Line_String)
                    Line_String = ""
                Next
            End If
        Next
        Finally
            objWriter.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Writes one line per Entity row of type 101 on each call's report, with ten fields after the
    ''' call id.
    ''' </summary>
    Private Sub Create_Contact_Business_CSV(ByVal path As String, ByVal DT As DataTable)
        ' "report.csv" becomes "report_Contacts_Business.csv".
        Dim contact_path As String = path.Insert(InStr(path, ".csv") - 1, "_Contacts_Business")

        'Create the CSV File
        Dim objWriter As StreamWriter
        objWriter = File.CreateText(contact_path)
        Try

        'Write the initial headers
        objWriter.WriteLine(
                            "Dispatch Number," +
                            "Business," +
                            "Street Number," +
                            "Direction," +
                            "Street," +
                            "Street Type," +
                            "Apartment," +
                            "City," +
                            "State," +
                            "Zip," +
                            "Contact Type")

        Dim Line_String As String = ""
        Dim Call_Id As Integer

        ' One select per call row, keyed on the report. Calls sharing a report repeat the same
        ' entities.
        For Each row As DataRow In DT.Rows
            'Grab the call id
            Call_Id = row.ItemArray(0).ToString

            'Grab the business contacts for the call
            Dim List As New ArrayList

            Dim SQL_String = "SELECT Entity.pk_Entity,"
            SQL_String += "Entity.Business,"
            SQL_String += "Entity.StreetNumber,"
            SQL_String += "Entity.Street,"
            SQL_String += "Entity.Apartment,"
            SQL_String += "Entity.City,"
            SQL_String += "Entity.State,"
            SQL_String += "Entity.Zip,"
            SQL_String += "_ContactType.ContactType,"
            SQL_String += "_Direction.Direction,"
            SQL_String += "_StreetType.StreetType"
            SQL_String += " FROM Entity"
            SQL_String += " LEFT OUTER JOIN _ContactType ON _ContactType.pk_ContactType = Entity.fk_ContactType"
            SQL_String += " LEFT OUTER JOIN _Direction ON _Direction.pk_Direction = Entity.fk_Direction"
            SQL_String += " LEFT OUTER JOIN _StreetType ON _StreetType.pk_StreetType = Entity.fk_StreetType"

            ' Only entity type 101 is exported here.
            SQL_String += " WHERE Entity.fk_EntityType = 101 AND Entity.fk_Report = '" & row("fk_Report").ToString & "'"

            Dim objParam1 As Object() = {"@strSQL", SqlDbType.Text, 2147483647, SQL_String}
            List.Add(objParam1)

            Dim New_DT = Data_Fetcher.Get_Data("Dispatch_V2_Master_Sql_Engine_Select", List)


            If New_DT.Rows.Count > 0 Then
                For Each contact As DataRow In New_DT.Rows
                    ' The fields follow the header order, with Direction placed between Street
                    ' Number and Street, as in the header.
                    Line_String = Call_Id
                    Line_String += "," & Csv_Field(contact("Business"))
                    Line_String += "," & Csv_Field(contact("StreetNumber"))
                    Line_String += "," & Csv_Field(contact("Direction"))
                    Line_String += "," & Csv_Field(contact("Street"))
                    Line_String += "," & Csv_Field(contact("StreetType"))
                    Line_String += "," & Csv_Field(contact("Apartment"))
                    Line_String += "," & Csv_Field(contact("City"))
                    Line_String += "," & Csv_Field(contact("State"))
                    Line_String += "," & Csv_Field(contact("Zip"))
                    Line_String += "," & Csv_Field(contact("ContactType"))
                    objWriter.WriteLine(Line_String)
                    Line_String = ""
                Next
            End If
        Next
        Finally
            objWriter.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Writes one line per Entity row of type 102 on each call's report: the name fields, title,
    ''' badge number and the agency's FullString.
    ''' </summary>
    Private Sub Create_Contact_Rep_CSV(ByVal path As String, ByVal DT As DataTable)
        ' "report.csv" becomes "report_Contacts_Agency_Reps.csv".
        Dim contact_path As String = path.Insert(InStr(path, ".csv") - 1, "_Contacts_Agency_Reps")

        'Create the CSV File
        Dim objWriter As StreamWriter
        objWriter = File.CreateText(contact_path)
        Try

        'Write the initial headers
        objWriter.WriteLine(
                            "Dispatch Number," +
                            "First Name," +
                            "Middle Name," +
                            "Last Name," +
                            "Title," +
                            "Badge Number," +
                            "FullString")

        Dim Line_String As String = ""
        Dim Call_Id As Integer

        ' One select per call row, keyed on the report, like the other contact files.
        For Each row As DataRow In DT.Rows
            'Grab the call id
            Call_Id = row.ItemArray(0).ToString

            'Grab the agency representatives for the call
            Dim List As New ArrayList

            Dim SQL_String = "SELECT Entity.FirstName,"
            SQL_String += "Entity.MiddleName,"
            SQL_String += "Entity.LastName,"
            SQL_String += "Entity.Title,"
            SQL_String += "Entity.BadgeNumber,"
            SQL_String += "h_Agency.FullString"
            SQL_String += " FROM Entity"
            ' The outer join keeps representatives who have no linked agency. Their FullString
            ' column is then empty.
            SQL_String += " LEFT OUTER JOIN h_Agency ON h_Agency.pk_Agency = Entity.fk_Agency"

            ' Only entity type 102 is exported here.
            SQL_String += " WHERE Entity.fk_EntityType = 102 AND Entity.fk_Report = '" & row("fk_Report").ToString & "'"

            Dim objParam1 As Object() = {"@strSQL", SqlDbType.Text, 2147483647, SQL_String}
            List.Add(objParam1)

            Dim New_DT = Data_Fetcher.Get_Data("Dispatch_V2_Master_Sql_Engine_Select", List)


            If New_DT.Rows.Count > 0 Then
                For Each contact As DataRow In New_DT.Rows
                    ' The six fields after the call id follow the header order.
                    Line_String = Call_Id
                    Line_String += "," & Csv_Field(contact("FirstName"))
                    Line_String += "," & Csv_Field(contact("MiddleName"))
                    Line_String += "," & Csv_Field(contact("LastName"))
                    Line_String += "," & Csv_Field(contact("Title"))
                    Line_String += "," & Csv_Field(contact("BadgeNumber"))
                    Line_String += "," & Csv_Field(contact("FullString"))
                    objWriter.WriteLine(Line_String)
                    Line_String = ""
                Next
            End If
        Next
        Finally
            ' Closing the last writer ends the export. All seven files now exist, each holding at
            ' least its header line.
            objWriter.Close()
        End Try
    End Sub
#End Region

End Class
