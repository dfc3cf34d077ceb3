Imports System.Data
Imports System.Data.SqlClient
Imports System.Xml


Partial Class ReportSync
    Inherits System.Web.UI.Page
    '================================================================================
    ' SyncCleryDataXml
    '   Calls Procedure Based on Need to Update XML with CleryDB Table ID
    '================================================================================
    Private Sub SyncCleryDataXml(ByVal xmlReport As XmlElement)
        Dim strId As String                                  'The ID for this Report's record in the CleryIncident Table
        Dim xmlCleryData As XmlElement                              ' XmlElement that points to the ClerieData section of the Report/Incident
        Dim xmlReportMainInfo As XmlElement                         ' XmlElement that points to the ReportMainInfo section of the Report/Incident
        Dim strYesClery As String = "False"                         ' Flag that indicates whether CleryData is to be collected for this Report
        Dim xmlOffenderList As XmlElement
        Dim xmlCrimeList As XmlElement

        '--------------------------------------------------------
        ' 1.  Capture References to Clery Data and Main Info XMl
        '--------------------------------------------------------
        xmlReportMainInfo = CType(xmlReport.SelectSingleNode("ReportMainInfo"), XmlElement)
        xmlCleryData = CType(xmlReport.SelectSingleNode("Clerydata"), XmlElement)

        ' A Clerydata element with no children skips every step, including the report update
        ' below. The element itself must be present, because the lookup above is case-sensitive
        ' and a missing node gives Nothing.
        If (xmlCleryData.HasChildNodes()) Then

            '-------------------------------------------------------------------
            ' 2.  Check if Clery is Applicable Parent Record has valid Clery ID
            '-------------------------------------------------------------------
            strYesClery = xmlCleryData.SelectSingleNode("YesClery").InnerText
            ' The comparison is exact and case-sensitive. Only "True" selects the incident,
            ' offender and crime steps; "true" or "1" behaves like "False".
            If (strYesClery = "True") Then
                strId = xmlCleryData.GetAttribute("Id")
                '---------------------------------------------------------------
                ' 3.  Make Insert Call If Id is -1, update if has valid current ID
                '---------------------------------------------------------------
                If (strId = "-1" Or strId = "") Then
                    ' The insert must run before the offender and crime steps because it writes
                    ' the new incident key into the Id attribute, and those steps read that
                    ' attribute with CInt. For example, if the procedure returns 57, an Id of "-1"
                    ' becomes "57", and the clears and inserts that follow all use 57.
                    InsertCleryXml(xmlCleryData, xmlReportMainInfo)
                Else
                    ' Any Id other than "-1" or empty is taken as an existing incident key and
                    ' must parse as an integer.
                    UpdateCleryxml(xmlCleryData, xmlReportMainInfo)
                End If

                '---------------------------------------------------------------
                ' 4.  Update Clery Offender Records
                '---------------------------------------------------------------
                SyncCleryOffenderXml(xmlCleryData, xmlReportMainInfo)

                '--------------------------------------------------------'
                'Update Clery Crime Records
                '--------------------------------------------------------'
                SyncCleryCrimeXml(xmlCleryData, xmlReportMainInfo)


            End If

            '--------------------------------------------------------------------
            ' 4.  Update Report Record with Id (Regardless if Clery applicable)
            '--------------------------------------------------------------------
            UpdateReportCleryXml(xmlCleryData, xmlReportMainInfo)
        End If
    End Sub  '  SyncCleryDataXml


    '================================================================================
    ' InsertCleryXml
    '   Subroutine Prepares parameters and Calls Stoped Procedure ReportCleryIncidentInsert
    '   NOTE:  !!! Needed to handle the Race/Disability features
    '   This will insert or attempt to insert the Information associated with the detection of Clery Related
    '   Material.<Report IS, IsDuplicate, IsToBeFiled or NOT Filed.
    '================================================================================
    Private Sub InsertCleryXml(ByVal xmlClerydata As XmlElement, _
                                ByVal xmlReportMainInfo As XmlElement)
        Dim myCommand As New SqlCommand
        Dim strId As String                                 ' Unique Id for the Associated XML Node, that ties to Storage Table
        Dim strRace, strGender, strEthinicity As String     ' When Further Automated process is availabe, will use to indicate Automatic population
        Dim strSexualOrientation As String                  ' When Further Automated process is availabe, will use to indicate Automatic population
        Dim strReligion, strDisability As String
        Dim strIsStudentHousing, strOther As String
        Dim objLocationCode As Object
        Dim strLocationCode As String
        Dim xmlLocationData As XmlElement
        Dim cleryId As Integer
        Dim varClery As Object
        ' Update Database with Clery Fields, then re-extract the Primary Key into ID field for Xml
        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        myCommand.Parameters.Clear()

        With myCommand
            .Connection = Sqlconnection1
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ReportCleryIncidentInsert"
            .Parameters.Add("@fk_User", SqlDbType.Int, 4)
            .Parameters.Add("@fk_Report", SqlDbType.UniqueIdentifier, 16)
            .Parameters.Add("@IsRaceRelated", SqlDbType.Bit, 1)
            .Parameters.Add("@IsSexualOrientRelated", SqlDbType.Bit, 1)
            .Parameters.Add("@IsGenderRelated", SqlDbType.Bit, 1)
            .Parameters.Add("@IsEthnicityRelated", SqlDbType.Bit, 1)
            .Parameters.Add("@IsReligionRelated", SqlDbType.Bit, 1)
            .Parameters.Add("@IsDisabilityRelated", SqlDbType.Bit, 1)
            .Parameters.Add("@IsStudentHousing", SqlDbType.Bit, 1)
            .Parameters.Add("@LocationCode", SqlDbType.Int, 4)
            .Parameters.Add("@IsOther", SqlDbType.Bit, 1)

            ' RecorderId must be integer text and ReportId must be in a Guid format. Otherwise
            ' CInt or the Guid constructor throws before any database call is made.
            .Parameters(0).Value = CInt(xmlReportMainInfo.GetAttribute("RecorderId"))
            .Parameters(1).Value = New Guid(xmlReportMainInfo.GetAttribute("ReportId"))

            strRace = xmlClerydata.SelectSingleNode("Race").InnerText
            ' Each flag is True only for the exact text "True". Anything else, including an empty
            ' element, is stored as False. The named element must exist, or InnerText is read from
            ' Nothing.
            If strRace = "True" Then .Parameters(2).Value = True Else .Parameters(2).Value = False

            strSexualOrientation = xmlClerydata.SelectSingleNode("SexualOrientation").InnerText
            If strSexualOrientation = "True" Then .Parameters(3).Value = True Else .Parameters(3).Value = False

            strGender = xmlClerydata.SelectSingleNode("Gender").InnerText
            If strGender = "True" Then .Parameters(4).Value = True Else .Parameters(4).Value = False

            strEthinicity = xmlClerydata.SelectSingleNode("Ethinicity").InnerText
            If strEthinicity = "True" Then .Parameters(5).Value = True Else .Parameters(5).Value = False

            strReligion = xmlClerydata.SelectSingleNode("Religion").InnerText
            If strReligion = "True" Then .Parameters(6).Value = True Else .Parameters(6).Value = False

            strDisability = xmlClerydata.SelectSingleNode("Disability").InnerText
            If strDisability = "True" Then .Parameters(7).Value = True Else .Parameters(7).Value = False

            '-- Process Location Data Items
            xmlLocationData = CType(xmlClerydata.SelectSingleNode("LocationData"), XmlElement)
            ' Add Location Code for Clery Incident Residential
            objLocationCode = xmlLocationData.GetAttribute("Id")
            ' A location Id of "-1" or empty leaves @LocationCode without a value, so the
            ' procedure's default applies. Any other text must parse as an integer.
            If Not objLocationCode = "-1" And Not objLocationCode = "" Then
                .Parameters(9).Value = CInt(objLocationCode)
            End If
            strIsStudentHousing = xmlClerydata.SelectSingleNode("IsStudentHousing").InnerText
            ' Parameter positions follow the order of the Add calls above, not the order of these
            ' assignments. Position 8 is @IsStudentHousing and 9 is @LocationCode.
            If strIsStudentHousing = "True" Then .Parameters(8).Value = True Else .Parameters(8).Value = False

            strOther = xmlClerydata.SelectSingleNode("Other").InnerText
            If strOther = "True" Then .Parameters(10).Value = True Else .Parameters(10).Value = False


            Try
                Sqlconnection1.Open()
                ' The procedure must return the new incident key in the first column of the first
                ' row. Its text is written as-is into the Id attribute of the Clerydata element,
                ' so the caller's document carries the key after the sync.
                strId = .ExecuteScalar.ToString

                'Save the Report ID in the XML
                xmlClerydata.SetAttribute("Id", strId)

            Finally
                ' Each stored procedure call commits on its own, with no shared transaction. If a
                ' later step throws, the rows written by earlier steps stay, and the exception
                ' still reaches the caller after the connection is closed here.
                If Sqlconnection1.State = ConnectionState.Open Then
                    Sqlconnection1.Close()
                End If
            End Try

        End With
    End Sub  'Private Sub InsertCleryXml

    '================================================================================
    ' UpdateCleryxml
    '   Subroutine Prepares parameters and Calls Stoped Procedure ReportCleryIncidentUpdate
    '   This will update the Report clery information in the Database with information collected from the front end of the system.
    '================================================================================
    Private Sub UpdateCleryxml(ByVal xmlClerydata As XmlElement, _
                                ByVal xmlReportMainInfo As XmlElement) 'And Update
        Dim myCommand As New SqlCommand
        Dim strRace, strGender, strEthinicity As String     ' When Further Automated process is availabe, will use to indicate Automatic population
        Dim strSexualOrientation As String                  ' When Further Automated process is availabe, will use to indicate Automatic population
        Dim strReligion, strDisability As String
        Dim objLocationCode As Object
        Dim strLocationCode As String
        Dim xmlLocationData As XmlElement
        Dim strIsStudentHousing As String
        Dim strOther As String

        ' Update Database with Clery Fields
        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        myCommand.Parameters.Clear()

        With myCommand
            .Connection = Sqlconnection1
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ReportCleryIncidentUpdate"
            .Parameters.Add("@fk_User", SqlDbType.Int, 4)
            .Parameters.Add("@fk_Report", SqlDbType.UniqueIdentifier, 16)
            ' This extra key parameter shifts every later position by one compared with the
            ' insert. So @LocationCode is position 10 here and @IsOther is 11.
            .Parameters.Add("@pk_CleryIncident", SqlDbType.Int, 4)
            .Parameters.Add("@IsRaceRelated", SqlDbType.Bit, 1)
            .Parameters.Add("@IsSexualOrientRelated", SqlDbType.Bit, 1)
            .Parameters.Add("@IsGenderRelated", SqlDbType.Bit, 1)
            .Parameters.Add("@IsEthnicityRelated", SqlDbType.Bit, 1)
            .Parameters.Add("@IsReligionRelated", SqlDbType.Bit, 1)
            .Parameters.Add("@IsDisabilityRelated", SqlDbType.Bit, 1)
            .Parameters.Add("@IsStudentHousing", SqlDbType.Bit, 1)
            .Parameters.Add("@LocationCode", SqlDbType.Int, 4)
            .Parameters.Add("@IsOther", SqlDbType.Bit, 1)


            ' Handle Main Report Parameters
            .Parameters(0).Value = CInt(xmlReportMainInfo.GetAttribute("RecorderId"))
            .Parameters(1).Value = New Guid(xmlReportMainInfo.GetAttribute("ReportId"))

            ' Update record has additional ClerydataId ID parameter
            .Parameters(2).Value = CInt(xmlClerydata.GetAttribute("Id"))

            strRace = xmlClerydata.SelectSingleNode("Race").InnerText
            If strRace = "True" Then .Parameters(3).Value = True Else .Parameters(3).Value = False

            strSexualOrientation = xmlClerydata.SelectSingleNode("SexualOrientation").InnerText
            If strSexualOrientation = "True" Then .Parameters(4).Value = True Else .Parameters(4).Value = False

            strGender = xmlClerydata.SelectSingleNode("Gender").InnerText
            If strGender = "True" Then .Parameters(5).Value = True Else .Parameters(5).Value = False

            strEthinicity = xmlClerydata.SelectSingleNode("Ethinicity").InnerText
            If strEthinicity = "True" Then .Parameters(6).Value = True Else .Parameters(6).Value = False

            strReligion = xmlClerydata.SelectSingleNode("Religion").InnerText
            If strReligion = "True" Then .Parameters(7).Value = True Else .Parameters(7).Value = False

            strDisability = xmlClerydata.SelectSingleNode("Disability").InnerText
            If strDisability = "True" Then .Parameters(8).Value = True Else .Parameters(8).Value = False

            '-- Process Location Data Items
            xmlLocationData = CType(xmlClerydata.SelectSingleNode("LocationData"), XmlElement)
            ' Add Location Code for Clery Incident Residential
            objLocationCode = xmlLocationData.GetAttribute("Id")
            ' The same location rule as the insert applies, but at position 10 because of the
            ' extra key parameter.
            If Not objLocationCode = "-1" And Not objLocationCode = "" Then
                .Parameters(10).Value = CInt(objLocationCode)
            End If

            strIsStudentHousing = xmlClerydata.SelectSingleNode("IsStudentHousing").InnerText
            If strIsStudentHousing = "True" Then .Parameters(9).Value = True Else .Parameters(9).Value = False

            strOther = xmlClerydata.SelectSingleNode("Other").InnerText
            If strOther = "True" Then .Parameters(11).Value = True Else .Parameters(11).Value = False


            Try
                Sqlconnection1.Open()
                .ExecuteNonQuery()
            Finally
                If Sqlconnection1.State = ConnectionState.Open Then
                    Sqlconnection1.Close()
                End If
            End Try

        End With
    End Sub  'Private Sub UpdateCleryxml

    '================================================================================
    ' UpdateReportCleryXml
    ' Sub routine Calls Stored Procedure ReportCleryUpdate
    '================================================================================
    Private Sub UpdateReportCleryXml(ByVal xmlClerydata As XmlElement, _
                                ByVal xmlReportMainInfo As XmlElement) 'And Update
        ' Called at End of all normal Sync Procedures to make sure that IsCleryRelevant Flag and Associated
        ' Information is properly Updated.
        Dim myCommand As New SqlCommand
        Dim strIsCleryReviewed As String

        ' Update Database with Additional Clery Fields, -- In this case, just update the parent data with
        ' CleryReviewed Flag.
        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        myCommand.Parameters.Clear()

        With myCommand
            .Connection = Sqlconnection1
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ReportCleryUpdate"

            .Parameters.Add("@fk_User", SqlDbType.Int, 4)
            .Parameters.Add("@fk_Report", SqlDbType.UniqueIdentifier, 16)
            .Parameters.Add("@fk_CleryIncident", SqlDbType.Int, 4)
            .Parameters.Add("@IsCleryReviewed", SqlDbType.Bit, 1)

            .Parameters(0).Value = CInt(xmlReportMainInfo.GetAttribute("RecorderId"))
            .Parameters(1).Value = New Guid(xmlReportMainInfo.GetAttribute("ReportId"))

            ' Check for CleryId Properly Extant in Detail.  If not, no need to add it to the record.
            If (Not xmlClerydata.GetAttribute("Id").ToString = "-1") And _
               (Not xmlClerydata.GetAttribute("Id").ToString = "") Then
                ' When the Id is "-1" or empty, @fk_CleryIncident is sent without a value and the
                ' procedure's own default applies. This is the case when YesClery is not "True"
                ' and no insert ran.
                .Parameters(2).Value = CInt(xmlClerydata.GetAttribute("Id"))
            End If

            ' The reviewed flag is read on every save, even when Clery does not apply, so the
            ' MarkCleryInformation element must exist whenever Clerydata has children.
            strIsCleryReviewed = xmlClerydata.SelectSingleNode("MarkCleryInformation").InnerText
            ' Record flag that User has checked this in
            If strIsCleryReviewed = "True" Then .Parameters(3).Value = True Else .Parameters(3).Value = False

            Try
                Sqlconnection1.Open()
                .ExecuteNonQuery()
                ' Closing here and checking State in Finally means the connection is closed once
                ' on success and is still closed when the call throws.
                Sqlconnection1.Close()
            Finally
                ' If the connection was opened but not closed, make sure that it is
                If Sqlconnection1.State = ConnectionState.Open Then
                    Sqlconnection1.Close()
                End If
            End Try
        End With
    End Sub  'Private Sub UpdateReportCleryXml

    '================================================================================
    ' SyncCleryOffenderXml
    ' Routine loads an Offender List from the "Persons" in the OffenderList XML member.  It deletes
    ' Existing Offender Records for the present CleryEvent  and then  Calls the InsertCleryOffenderXml Routine
    ' To Insert a Single offender into the XML associated with the Detail Record (Fear and Fire for example ...)
    '================================================================================
    Private Sub SyncCleryOffenderXml(ByVal xmlClerydata As XmlElement, ByVal xmlReportMainInfo As XmlElement)
        ' Operates on Clerydata Object and ReportMainInfoObject to sync Offender data.
        ' Fields Expects:
        ' 1.  Xml Element:   Clery Data Object
        ' 2.  Xml Element:   Report MainInfo Object 
        Dim xmlPerson As XmlElement
        Dim xmlOffenderList As XmlElement
        Dim objNodeList As XmlNodeList
        Dim objNodeCount As Object
        Dim strIsDeleted As String
        Dim i As Integer

        ' -------------------------------------------------
        ' 1.  Retrieve the References to various Xml Data
        ' -------------------------------------------------
        xmlOffenderList = CType(xmlClerydata.SelectSingleNode("OffenderList"), XmlElement)
        ' Only direct Person children of OffenderList are taken, and the OffenderList element must
        ' exist or the lookup gives Nothing.
        objNodeList = xmlOffenderList.SelectNodes("Person")
        objNodeCount = objNodeList.Count
        '-----------------------------------------------------------
        ' 2.  Delete Old Offender Records based on CleryIncident ID
        '-----------------------------------------------------------
        DeleteCleryOffenderXml(xmlClerydata, xmlReportMainInfo)
        ' -------------------------------------------------
        ' Run Insert subroutine for each surviving record
        ' -------------------------------------------------
        For i = 0 To objNodeCount - 1
            ' The old offender rows are cleared before this loop, so every surviving Person is
            ' inserted as a new row and its Id is replaced. Ids held in the XML are never matched
            ' against existing rows.
            xmlPerson = CType(objNodeList(i), XmlElement)
            strIsDeleted = xmlPerson.GetAttribute("IsDeleted")
            ' Only the exact text "False" keeps a record. "True", any other text, or a missing
            ' attribute (GetAttribute returns an empty string) skips it. The old rows were already
            ' cleared, so a skipped Person is gone from the database. For three Person elements
            ' marked "False", marked "True" and with no attribute, one offender row remains and
            ' only the first element gets a new Id.
            If (strIsDeleted = "False") Then
                InsertCleryOffenderXml(xmlPerson, xmlClerydata, xmlReportMainInfo)
            End If
        Next
    End Sub  ' SyncCleryOffenderXml

    '================================================================================
    ' InsertCleryOffenderXml
    ' Subroutine Inserts a Clery Offender into the Offender Table.  Currently NOT used from Front
    ' end, Offender data is re-entered in as part of the detail Clery/Incident information.
    ' Will hopefully be changed soon from User driven to automated procedure.
    '================================================================================
    Private Sub InsertCleryOffenderXml(ByVal xmlOffender As XmlElement, _
                                        ByVal xmlClerydata As XmlElement, _
                                        ByVal xmlReportMainInfo As XmlElement)
        Dim myCommand As New SqlCommand
        Dim strId As String
        Dim strAlcArrest, strAlcRefer, strDugArrest, strDrugRefer, strWeaponArrest, strWeaponRefer As String
        Dim xmlAlcohol, xmlDrug, xmlWeapon As XmlElement


        ' Update Database with Offender Fields, then re-extract the Primary Key into ID field for Xml
        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        myCommand.Parameters.Clear()

        With myCommand
            .Connection = Sqlconnection1
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CleryIncidentOffenderInsert"

            .Parameters.Add("@fk_User", SqlDbType.Int, 4)
            .Parameters.Add("@fk_CleryIncident", SqlDbType.Int, 4)
            .Parameters.Add("@IsAlchArrest", SqlDbType.Bit, 1)
            .Parameters.Add("@IsAlchRefer", SqlDbType.Bit, 1)
            .Parameters.Add("@IsDrugArrest", SqlDbType.Bit, 1)
            .Parameters.Add("@IsDrugRefer", SqlDbType.Bit, 1)
            .Parameters.Add("@IsWeaponArrest", SqlDbType.Bit, 1)
            .Parameters.Add("@IsWeaponRefer", SqlDbType.Bit, 1)

            Try
                .Parameters(0).Value = CInt(xmlReportMainInfo.GetAttribute("RecorderId"))
                ' The incident Id must already hold a real key here, set by the insert or present
                ' from an earlier save.
                .Parameters(1).Value = CInt(xmlClerydata.GetAttribute("Id"))
                ' Get Values Associated with Alcohol, Drugs and Weapons Arrest and Referral
                xmlAlcohol = CType(xmlOffender.SelectSingleNode("Alcohol"), XmlElement)
                strAlcArrest = xmlAlcohol.SelectSingleNode("Arrested").InnerText
                strAlcRefer = xmlAlcohol.SelectSingleNode("Referred").InnerText

                If (strAlcArrest = "True") Then .Parameters(2).Value = True Else .Parameters(2).Value = False
                If (strAlcRefer = "True") Then .Parameters(3).Value = True Else .Parameters(3).Value = False

                xmlDrug = CType(xmlOffender.SelectSingleNode("Drug"), XmlElement)
                strDugArrest = xmlDrug.SelectSingleNode("Arrested").InnerText
                strDrugRefer = xmlDrug.SelectSingleNode("Referred").InnerText

                If (strDugArrest = "True") Then .Parameters(4).Value = True Else .Parameters(4).Value = False
                If (strDrugRefer = "True") Then .Parameters(5).Value = True Else .Parameters(5).Value = False

                xmlWeapon = CType(xmlOffender.SelectSingleNode("Weapon"), XmlElement)
                strWeaponArrest = xmlWeapon.SelectSingleNode("Arrested").InnerText
                strWeaponRefer = xmlWeapon.SelectSingleNode("Referred").InnerText

                If (strWeaponArrest = "True") Then .Parameters(6).Value = True Else .Parameters(6).Value = False
                If (strWeaponRefer = "True") Then .Parameters(7).Value = True Else .Parameters(7).Value = False


                Sqlconnection1.Open()
                ' As with the incident insert, the new offender key comes back in the first
                ' column. The Id and IsUpdatedDB attributes are set on the Person element only
                ' after the insert succeeds.
                strId = .ExecuteScalar.ToString
                'Save the Offender ID in the XML
                xmlOffender.SetAttribute("Id", strId)
                xmlOffender.SetAttribute("IsUpdatedDB", "True")
                Sqlconnection1.Close()
            Finally
                If Sqlconnection1.State = ConnectionState.Open Then
                    Sqlconnection1.Close()
                End If
            End Try

        End With
    End Sub  ' InsertCleryOffenderXml

    '================================================================================
    ' DeleteCleryOffenderXml
    ' Routine deletes all Offender Records in the DB that belong to the Clery Incident of an XmlClerydata Element
    ' Called as Prep Step for complete replacement of Offender data.  (Assumes we drop data and recreate)
    '================================================================================
    Private Sub DeleteCleryOffenderXml(ByVal xmlClerydata As XmlElement, _
                                        ByVal xmlReportMainInfo As XmlElement)
        Dim myCommand As New SqlCommand

        ' Clear out Existing Offender Data in DB based on Clery Incident 

        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        myCommand.Parameters.Clear()

        With myCommand
            .CommandText = "CleryIncidentOffenderClear"
            .Connection = Sqlconnection1
            .CommandType = CommandType.StoredProcedure

            .Parameters.Add("@fk_User", SqlDbType.Int, 4)
            .Parameters.Add("@fk_CleryIncident", SqlDbType.Int, 4)

            .Parameters(0).Value = CInt(xmlReportMainInfo.GetAttribute("RecorderId"))
            ' This removes every offender row of the incident. It runs even when the OffenderList
            ' has no Person elements, which leaves the incident with no offenders.
            .Parameters(1).Value = CInt(xmlClerydata.GetAttribute("Id"))

            Try
                Sqlconnection1.Open()
                .ExecuteNonQuery()
                Sqlconnection1.Close()
            Finally
                If Sqlconnection1.State = ConnectionState.Open Then
                    Sqlconnection1.Close()
                End If
            End Try
        End With
    End Sub  ' DeleteCleryOffenderXml

    '================================================================================
    ' SyncCleryCrimeXml
    '    Operates on Clerydata Object and ReportMainInfoObject to sync Crime data.
    ' It loads a CrimeList from the Clerydata section of the Report XML and deletes
    ' All Crime records of the Clery Incident from the database.  It then loops through the XML and calls
    ' InsertCleryCrimeXml for each Non DELETED crime record.
    '================================================================================
    Private Sub SyncCleryCrimeXml(ByVal xmlClerydata As XmlElement, _
                                  ByVal xmlReportMainInfo As XmlElement)
        ' Fields Expects:
        ' 1.  Xml Element:   Clery Data Object
        ' 2.  Xml Element:   Report MainInfo Object 
        Dim xmlCrime As XmlElement
        Dim xmlCrimeList As XmlElement
        Dim objNodeList As XmlNodeList
        Dim objNodeCount As Object
        Dim strIsDeleted As String
        Dim i As Integer

        ' -------------------------------------------------
        ' 1.  Retrieve the References to various Xml Data
        ' -------------------------------------------------
        xmlCrimeList = CType(xmlClerydata.SelectSingleNode("CrimeList"), XmlElement)
        ' Only direct Crime children of CrimeList are taken, and the CrimeList element must exist.
        objNodeList = xmlCrimeList.SelectNodes("Crime")
        objNodeCount = objNodeList.Count
        '-----------------------------------------------------------
        ' 2.  Delete Old Crime Records based on CleryIncident ID
        '-----------------------------------------------------------
        DeleteCleryCrimeXml(xmlClerydata, xmlReportMainInfo)
        ' -------------------------------------------------
        ' Run Insert subroutine for each surviving record
        ' -------------------------------------------------
        For i = 0 To objNodeCount - 1
            xmlCrime = CType(objNodeList(i), XmlElement)
            strIsDeleted = xmlCrime.GetAttribute("IsDeleted")
            ' As with offenders, only "False" keeps a Crime element. A missing IsDeleted attribute
            ' drops it after the clear.
            If (strIsDeleted = "False") Then
                InsertCleryCrimeXml(xmlCrime, xmlClerydata, xmlReportMainInfo)
            End If
        Next
    End Sub  ' SyncCleryCrimeXml

    '================================================================================
    ' InsertCleryCrimeXml
    ' Subroutine will insert Clery Crimes for a Single Clery Incident row.  Should be called in
    ' Table synchronization and reporting
    '================================================================================
    Private Sub InsertCleryCrimeXml(ByVal xmlCrime As XmlElement, _
                                        ByVal xmlClerydata As XmlElement, _
                                        ByVal xmlReportMainInfo As XmlElement)
        Dim myCommand As New SqlCommand
        Dim strId As String
        Dim objCrimeCode As Object
        Dim strCrimeDesc As String
        Dim strextCrimeCode As String
        Dim xmlextCrimeCodeCurrent As XmlElement

        ' Update Database with Crime Fields, then re-extract the Primary Key into ID field for Xml
        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        myCommand.Parameters.Clear()

        With myCommand
            .Connection = Sqlconnection1
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CleryIncidentCrimeInsert"

            .Parameters.Add("@fk_User", SqlDbType.Int, 4)
            .Parameters.Add("@fk_CleryIncident", SqlDbType.Int, 4)
            .Parameters.Add("@CrimeCode", SqlDbType.Int, 4)
            .Parameters.Add("@CrimeDesc", SqlDbType.VarChar, 100)
            Try
                .Parameters(0).Value = CInt(xmlReportMainInfo.GetAttribute("RecorderId"))
                ' The incident key comes from the Clerydata element, not the Crime element, so
                ' every crime is tied to the incident saved just before.
                .Parameters(1).Value = CInt(xmlClerydata.GetAttribute("Id"))
                ' Append Crime Code if set,  If CrimeCode is -1, don't Append
                xmlextCrimeCodeCurrent = CType(xmlCrime.SelectSingleNode("CrimeCode"), XmlElement)
                objCrimeCode = xmlextCrimeCodeCurrent.GetAttribute("Id")
                ' A CrimeCode Id of "-1" leaves @CrimeCode without a value; any other text must
                ' parse as an integer.
                If (Not objCrimeCode = "-1") Then
                    .Parameters(2).Value = CInt(objCrimeCode)
                End If
                strCrimeDesc = xmlCrime.SelectSingleNode("CrimeDesc").InnerText
                If (Not strCrimeDesc Is String.Empty) Then
                    .Parameters(3).Value = strCrimeDesc
                End If
                Sqlconnection1.Open()
                ' The new crime key and IsUpdatedDB are written back to the Crime element only
                ' after the insert succeeds. If the call throws, the element keeps its old Id.
                strId = .ExecuteScalar.ToString

                'Save the Crime ID in the XML
                xmlCrime.SetAttribute("Id", strId)
                xmlCrime.SetAttribute("IsUpdatedDB", "True")

                Sqlconnection1.Close()
            Finally
                If Sqlconnection1.State = ConnectionState.Open Then
                    Sqlconnection1.Close()
                End If
            End Try

        End With
    End Sub  ' InsertCleryCrimeXml

    '================================================================================
    ' DeleteCleryCrimeXml
    ' Sub routine to take an Xml Clery data record and clear all its Crime records
    ' from the database.  Used as prep step for complete replacement of Crime data.
    '================================================================================
    Private Sub DeleteCleryCrimeXml(ByVal xmlClerydata As XmlElement, _
                                       ByVal xmlReportMainInfo As XmlElement)
        Dim myCommand As New SqlCommand

        ' Clear out Existing Crime Data in DB based on Clery Incident

        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        myCommand.Parameters.Clear()

        With myCommand
            .CommandText = "CleryIncidentCrimeClear"
            .Connection = Sqlconnection1
            .CommandType = CommandType.StoredProcedure

            .Parameters.Add("@fk_User", SqlDbType.Int, 4)
            .Parameters.Add("@fk_CleryIncident", SqlDbType.Int, 4)

            .Parameters(0).Value = CInt(xmlReportMainInfo.GetAttribute("RecorderId"))
            ' This removes every crime row of the incident, so a CrimeList with no surviving Crime
            ' elements leaves none in the database.
            .Parameters(1).Value = CInt(xmlClerydata.GetAttribute("Id"))

            Try
                Sqlconnection1.Open()
                .ExecuteNonQuery()
                Sqlconnection1.Close()
            Finally
                If Sqlconnection1.State = ConnectionState.Open Then
                    Sqlconnection1.Close()
                End If
            End Try

        End With
    End Sub  ' DeleteCleryCrimeXml

End Class
