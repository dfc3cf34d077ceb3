Imports System.Configuration.ConfigurationManager
Imports System.Data.SqlClient
Imports System.Data.SqlDbType
Imports System.Drawing
Imports System.Web.Configuration
Imports System.Web.UI.Page
Imports System.Web.UI.WebControls
Imports System.Xml
Imports JalveZo.BasePage
Imports log4net

Partial Public Class MasterPagePopup
    Inherits System.Web.UI.MasterPage

#Region "Module variables"


#End Region

#Region "XML Related Procedures"

    ''' <summary>
    ''' Fills the injury section from the first row of a reader the caller opened and still owns.
    ''' Only one row is read and the reader is not closed here. Every child element is appended even
    ''' when there is no row, so the section always has the same shape, with empty elements.
    ''' InjuryStatus comes from the caller and is set either way.
    ''' </summary>
    Private Sub LoadInjuryInfoXml(ByVal dr As SqlDataReader, ByVal xmlInjuryInfo As XmlElement, ByVal xmlDoc As XmlDocument, ByVal injuryStatus As String)
        Dim xmlInjureryType As XmlElement = xmlDoc.CreateElement("InjuryType")
        Dim xmlInjureryStatus As XmlElement = xmlDoc.CreateElement("InjuryStatus")
        Dim xmlDescription As XmlElement = xmlDoc.CreateElement("Description")
        Dim xmlGlasses As XmlElement = xmlDoc.CreateElement("WearingGlasses")
        Dim xmlContacts As XmlElement = xmlDoc.CreateElement("WearingContacts")
        Dim xmlPackages As XmlElement = xmlDoc.CreateElement("CarryingPackages")
        Dim xmlNumPackages As XmlElement = xmlDoc.CreateElement("NoOfPackages")
        Dim xmlShoeType As XmlElement = xmlDoc.CreateElement("ShoeType")
        Dim xmlHeelType As XmlElement = xmlDoc.CreateElement("HeelType")
        Dim xmlHeelHeight As XmlElement = xmlDoc.CreateElement("HeelHeight")
        Dim xmlSpouseName As XmlElement = xmlDoc.CreateElement("NameOfSpouseOrCompanion")
        Dim xmlPhysicalDevice As XmlElement = xmlDoc.CreateElement("PhysicalDevice")
        Dim xmlFamilyNotified As XmlElement = xmlDoc.CreateElement("WasFamilyFriendNotified")
        Dim xmlMedicalOffered As XmlElement = xmlDoc.CreateElement("WasTreatmentOffered")
        Dim xmlMedicalRefused As XmlElement = xmlDoc.CreateElement("Refused")
        Dim xmlPhysicianReferred As XmlElement = xmlDoc.CreateElement("PhysicianReferred")
        Dim xmlNoReferral As XmlElement = xmlDoc.CreateElement("ReferredReason")
        Dim xmlHospital As XmlElement = xmlDoc.CreateElement("TakenToHospital")
        Dim xmlWhatHospital As XmlElement = xmlDoc.CreateElement("WhatHospital")
        Dim xmlTransport As XmlElement = xmlDoc.CreateElement("TransportingAgency")
        Dim xmlUnitNumber As XmlElement = xmlDoc.CreateElement("UnitNo")
        Dim xmlTranportTime As XmlElement = xmlDoc.CreateElement("TimeOfTransport")
        Dim xmlCheckList As XmlElement = xmlDoc.CreateElement("CheckThoseThatApply")
        Dim xmlSlurredSpeech As XmlElement = xmlDoc.CreateElement("SlurredSpeech")
        Dim xmlOdor As XmlElement = xmlDoc.CreateElement("OdorOfAlcohol")
        Dim xmlGait As XmlElement = xmlDoc.CreateElement("StaggeredGait")
        Dim xmlEyes As XmlElement = xmlDoc.CreateElement("BloodShotEyes")

        xmlInjureryStatus.SetAttribute("Id", injuryStatus)

        ' Yes/no columns are written as a three-state Id: -1 for a null column, 1 for true, 0 for
        ' false. Readers of this XML have to treat -1 as "not answered", not as no.
        If dr.Read Then

            If dr.Item("IsWearingGlasses") Is DBNull.Value Then
                xmlGlasses.SetAttribute("Id", "-1")
            Else
                xmlGlasses.SetAttribute("Id", IIf(CBool(dr.Item("IsWearingGlasses")), 1, 0))
            End If

            If dr.Item("IsCarryingPackages") Is DBNull.Value Then
                xmlPackages.SetAttribute("Id", "-1")
            Else
                xmlPackages.SetAttribute("Id", IIf(CBool(dr.Item("IsCarryingPackages")), 1, 0))
            End If

            If dr.Item("IsWearingContacts") Is DBNull.Value Then
                xmlContacts.SetAttribute("Id", "-1")
            Else
                xmlContacts.SetAttribute("Id", IIf(CBool(dr.Item("IsWearingContacts")), 1, 0))
            End If
            xmlShoeType.InnerText = dr.Item("ShoeType")
            xmlHeelType.InnerText = dr.Item("HeelType")
            xmlInjureryType.SetAttribute("Id", dr.Item("fk_InjuryType"))
            If dr.Item("NumberOfPackages") IsNot DBNull.Value Then xmlNumPackages.InnerText = Convert.ToString(dr.Item("NumberOfPackages"))
            If dr.Item("WasFamilyFriendNotified") Is DBNull.Value Then
                xmlFamilyNotified.SetAttribute("Id", "-1")
            Else
                xmlFamilyNotified.SetAttribute("Id", IIf(CBool(dr.Item("WasFamilyFriendNotified")), 1, 0))
            End If


            ' The checklist items differ from the three-state fields. A null column becomes False,
            ' so "not recorded" and "no" both come out as False. A non-null value is written as
            ' its text, such as True.
            xmlSlurredSpeech.InnerText = IIf(dr.Item("HasSlurredSpeech") Is DBNull.Value, False, dr.Item("HasSlurredSpeech"))
            xmlGait.InnerText = IIf(dr.Item("HasStaggeredGait") Is DBNull.Value, False, dr.Item("HasStaggeredGait"))
            xmlOdor.InnerText = IIf(dr.Item("HasOdorOfAlcohol") Is DBNull.Value, False, dr.Item("HasOdorOfAlcohol"))
            xmlEyes.InnerText = IIf(dr.Item("HasBloodshotEyes") Is DBNull.Value, False, dr.Item("HasBloodshotEyes"))


            If dr.Item("fk_PhysicalDevice") Is DBNull.Value Then
                xmlPhysicalDevice.SetAttribute("Id", "-1")
            Else
                xmlPhysicalDevice.SetAttribute("Id", dr.Item("fk_PhysicalDevice"))
            End If
            If dr.Item("WasMedicalOffered") Is DBNull.Value Then
                xmlMedicalOffered.SetAttribute("Id", "-1")
            Else
                xmlMedicalOffered.SetAttribute("Id", IIf(CBool(dr.Item("WasMedicalOffered")), 1, 0))
            End If

            If dr.Item("WasMedicalRefused") Is DBNull.Value Then
                xmlMedicalRefused.SetAttribute("Id", "-1")
            Else
                xmlMedicalRefused.SetAttribute("Id", IIf(CBool(dr.Item("WasMedicalRefused")), 1, 0))
            End If

            If dr.Item("WasPhysicianReferred") Is DBNull.Value Then
                xmlPhysicianReferred.SetAttribute("Id", "-1")
            Else
                xmlPhysicianReferred.SetAttribute("Id", IIf(CBool(dr.Item("WasPhysicianReferred")), 1, 0))
            End If

            xmlNoReferral.InnerText = dr.Item("NoReferralReason")
            xmlHeelHeight.InnerText = dr.Item("HeelHeight")
            If dr.Item("WasTakenToHospital") Is DBNull.Value Then
                xmlHospital.SetAttribute("Id", "-1")
            Else
                xmlHospital.SetAttribute("Id", IIf(CBool(dr.Item("WasTakenToHospital")), 1, 0))
            End If
            xmlWhatHospital.SetAttribute("Id", dr.Item("fk_Hospital"))
            ' Only the time-of-day part is kept, as hh:mm:ss. For example, 2:05 PM becomes
            ' 14:05:00. The date part is dropped.
            If dr.Item("TransportTime") IsNot DBNull.Value Then xmlTranportTime.InnerText = Date.Parse(dr.Item("TransportTime")).TimeOfDay.ToString

            xmlTransport.SetAttribute("Id", dr.Item("fk_TransportingAgency"))

            xmlUnitNumber.InnerText = dr.Item("TransportingUnitNumber")
            xmlSpouseName.InnerText = dr.Item("SpouseOrCompanionName")
            xmlDescription.InnerText = dr.Item("InjuryDescription")
        End If


        ' The append order fixes the child order of the injury section in the output. The
        ' checklist is always the last child.
        xmlInjuryInfo.AppendChild(xmlInjureryType)
        xmlInjuryInfo.AppendChild(xmlInjureryStatus)
        xmlInjuryInfo.AppendChild(xmlDescription)
        xmlInjuryInfo.AppendChild(xmlGlasses)
        xmlInjuryInfo.AppendChild(xmlContacts)
        xmlInjuryInfo.AppendChild(xmlPackages)
        xmlInjuryInfo.AppendChild(xmlNumPackages)
        xmlInjuryInfo.AppendChild(xmlShoeType)
        xmlInjuryInfo.AppendChild(xmlHeelType)
        xmlInjuryInfo.AppendChild(xmlHeelHeight)
        xmlInjuryInfo.AppendChild(xmlSpouseName)
        xmlInjuryInfo.AppendChild(xmlPhysicalDevice)
        xmlInjuryInfo.AppendChild(xmlFamilyNotified)
        xmlInjuryInfo.AppendChild(xmlMedicalOffered)
        xmlInjuryInfo.AppendChild(xmlMedicalRefused)
        xmlInjuryInfo.AppendChild(xmlPhysicianReferred)
        xmlInjuryInfo.AppendChild(xmlNoReferral)
        xmlInjuryInfo.AppendChild(xmlHospital)
        xmlInjuryInfo.AppendChild(xmlWhatHospital)
        xmlInjuryInfo.AppendChild(xmlTransport)
        xmlInjuryInfo.AppendChild(xmlUnitNumber)
        xmlInjuryInfo.AppendChild(xmlTranportTime)

        xmlCheckList.AppendChild(xmlSlurredSpeech)
        xmlCheckList.AppendChild(xmlOdor)
        xmlCheckList.AppendChild(xmlGait)
        xmlCheckList.AppendChild(xmlEyes)
        xmlInjuryInfo.AppendChild(xmlCheckList)
    End Sub
    ''' <summary>
    ''' Builds ArrestInfo, OffenderForceUsed, OfficerForceUsed and ForceComment under xmlArrested,
    ''' in that order. The offender force Id and the comment come from the caller and are written
    ''' even when the reader has no row.
    ''' </summary>
    Private Sub LoadArrestInfoXml(ByVal dr As SqlDataReader, ByVal xmlArrested As XmlElement, ByVal xmlDoc As XmlDocument, ByVal OffenderForce As String, ByVal ForceComments As String, ByVal entityid As String)
        Dim xmlArrestInfo As XmlElement = xmlDoc.CreateElement("ArrestInfo")
        Dim xmlSubjectArrested As XmlElement = xmlDoc.CreateElement("WasSubjectArrested")
        Dim xmlDateOfArrest As XmlElement = xmlDoc.CreateElement("DateOfArrest")
        Dim xmlDate As XmlElement = xmlDoc.CreateElement("Date")
        Dim xmlTime As XmlElement = xmlDoc.CreateElement("Time")
        Dim xmlDidSubjectResist As XmlElement = xmlDoc.CreateElement("SubjectResist")
        Dim xmlAnyHandcufsUsed As XmlElement = xmlDoc.CreateElement("HandcuffsUsed")
        Dim xmlReasonForArrest As XmlElement = xmlDoc.CreateElement("ReasonForArrest")



        Dim xmlOffenderForceUsed As XmlElement = xmlDoc.CreateElement("OffenderForceUsed")
        Dim xmlforceUsedByOffender As XmlElement = xmlDoc.CreateElement("ForceUsedByOffender")

        Dim xmlOfficerForceUsed As XmlElement = xmlDoc.CreateElement("OfficerForceUsed")
        Dim xmlforceComment As XmlElement = xmlDoc.CreateElement("ForceComment")
        xmlforceUsedByOffender.SetAttribute("Id", OffenderForce)
        xmlforceComment.InnerText = ForceComments

        If dr.Read Then
            If dr.Item("ArrestResisted") Is DBNull.Value Then
                xmlDidSubjectResist.SetAttribute("Id", "-1")
            Else
                xmlDidSubjectResist.SetAttribute("Id", IIf(CBool(dr.Item("ArrestResisted")), 1, 0))
            End If

            If dr.Item("ArrestHandcuffsUsed") Is DBNull.Value Then
                xmlAnyHandcufsUsed.SetAttribute("Id", "-1")
            Else
                xmlAnyHandcufsUsed.SetAttribute("Id", IIf(CBool(dr.Item("ArrestHandcuffsUsed")), 1, 0))
            End If

            If dr.Item("Arrested") Is DBNull.Value Then
                ' Same -1/1/0 encoding as the other yes/no fields. The integer -1 is written as
                ' the text "-1".
                xmlSubjectArrested.SetAttribute("Id", -1)
            Else
                xmlSubjectArrested.SetAttribute("Id", IIf(CBool(dr.Item("Arrested")), 1, 0))
            End If

            ' One ArrestTime value is split in two. Date gets the short date, formatted for the
            ' current culture, and Time gets hh:mm:ss. Both stay empty when the column is null.
            If dr.Item("ArrestTime") IsNot DBNull.Value Then
                xmlDate.InnerText = Date.Parse(dr.Item("ArrestTime")).ToShortDateString
                xmlTime.InnerText = Date.Parse(dr.Item("ArrestTime")).TimeOfDay.ToString
            End If

            xmlReasonForArrest.InnerText = dr.Item("ArrestReason")

        End If
        ' This runs a second query on Sqlconnection3 while the caller's reader is still in use.
        ' The caller's reader therefore must not be open on Sqlconnection3. It fills
        ' OfficerForceUsed before that element is attached, and the element is appended after
        ' ArrestInfo and OffenderForceUsed.
        LoadOfficerForceXml(xmlOfficerForceUsed, xmlDoc, entityid)
        xmlArrestInfo.AppendChild(xmlSubjectArrested)
        xmlDateOfArrest.AppendChild(xmlDate)
        xmlDateOfArrest.AppendChild(xmlTime)
        xmlArrestInfo.AppendChild(xmlDateOfArrest)
        xmlArrestInfo.AppendChild(xmlDidSubjectResist)
        xmlArrestInfo.AppendChild(xmlAnyHandcufsUsed)
        xmlArrestInfo.AppendChild(xmlReasonForArrest)
        xmlArrested.AppendChild(xmlArrestInfo)
        xmlOffenderForceUsed.AppendChild(xmlforceUsedByOffender)
        xmlArrested.AppendChild(xmlOffenderForceUsed)
        xmlArrested.AppendChild(xmlOfficerForceUsed)
        xmlArrested.AppendChild(xmlforceComment)
    End Sub
    ''' <summary>
    ''' Fills the trespass section from the first row of the caller's reader. All seven children are
    ''' appended even without a row. Quickdate is never given content here.
    ''' </summary>
    Private Sub LoadTrespassInfoXml(ByVal dr As SqlDataReader, ByVal xmlTressPasserInfo As XmlElement, ByVal xmlDoc As XmlDocument)
        Dim xmlExpirationDate As XmlElement = xmlDoc.CreateElement("ExpireDate")
        Dim xmlQuickDate As XmlElement = xmlDoc.CreateElement("Quickdate")
        Dim xmlBarredFrom As XmlElement = xmlDoc.CreateElement("BarredFrom")
        Dim xmlPoliceRefNo As XmlElement = xmlDoc.CreateElement("PoliceReferencedNo")
        Dim xmlPrimaryPoliceOfficer As XmlElement = xmlDoc.CreateElement("PrimaryPoliceOfficer")
        Dim xmlReasonForBarring As XmlElement = xmlDoc.CreateElement("ReasonForBarring")

        Dim xmlTrespassConditions As XmlElement = xmlDoc.CreateElement("AdditionalComments")

        If dr.Read Then
            xmlTrespassConditions.InnerText = dr.Item("TrespassConditions")
            If dr.Item("BarredFrom") IsNot DBNull.Value Then xmlBarredFrom.InnerText = dr.Item("BarredFrom")
            If dr.Item("PoliceRefNum") IsNot DBNull.Value Then xmlPoliceRefNo.InnerText = dr.Item("PoliceRefNum")
            If dr.Item("PoliceOfficer") IsNot DBNull.Value Then xmlPrimaryPoliceOfficer.InnerText = dr.Item("PoliceOfficer")
            If dr.Item("Reason") IsNot DBNull.Value Then xmlReasonForBarring.SetAttribute("Id", dr.Item("Reason"))

            ' Both a null and a blank ExpirationDate leave ExpireDate empty, so Date.Parse only
            ' sees non-empty text.
            If Not (dr.Item("ExpirationDate") Is DBNull.Value) And Not (dr.Item("ExpirationDate").ToString = "") Then
                xmlExpirationDate.InnerText = Date.Parse(dr.Item("ExpirationDate")).ToShortDateString
            End If
        End If

        xmlTressPasserInfo.AppendChild(xmlExpirationDate)
        xmlTressPasserInfo.AppendChild(xmlQuickDate)
        xmlTressPasserInfo.AppendChild(xmlBarredFrom)
        xmlTressPasserInfo.AppendChild(xmlPoliceRefNo)
        xmlTressPasserInfo.AppendChild(xmlPrimaryPoliceOfficer)
        xmlTressPasserInfo.AppendChild(xmlReasonForBarring)
        xmlTressPasserInfo.AppendChild(xmlTrespassConditions)
    End Sub
    ''' <summary>
    ''' Fills the restraining order section from the first row of the caller's reader. All six
    ''' children are appended even without a row.
    ''' </summary>
    Private Sub LoadRestrainInfoXml(ByVal dr As SqlDataReader, ByVal xmlRestrainingInfo As XmlElement, ByVal xmlDoc As XmlDocument)
        Dim xmlrestrainingOrderIssued As XmlElement = xmlDoc.CreateElement("RestrainingOrderIssued")
        Dim xmlIssuedCourt As XmlElement = xmlDoc.CreateElement("IssuingCourt")
        Dim xmlRestrainingOrderNo As XmlElement = xmlDoc.CreateElement("RestrainingOrderNo")
        Dim xmlrestrainExpireDate As XmlElement = xmlDoc.CreateElement("DateRestrainingExpire")
        Dim xmlconditions As XmlElement = xmlDoc.CreateElement("ConditionsOfRestainingOrder")
        Dim xmlVictim As XmlElement = xmlDoc.CreateElement("Victim")
        If dr.Read Then

            xmlconditions.InnerText = dr.Item("RestrainingConditions")
            xmlRestrainingOrderNo.InnerText = dr.Item("OrderNumber")
            xmlIssuedCourt.InnerText = dr.Item("IssuingCourt")
            xmlVictim.SetAttribute("Id", dr.Item("fk_Victim"))
            ' A null HasRestrainingOrder gives -1, and otherwise 1 or 0, matching the other yes/no
            ' fields.
            If Not (dr.Item("HasRestrainingOrder") Is DBNull.Value) Then
                xmlrestrainingOrderIssued.SetAttribute("Id", IIf(CBool(dr.Item("HasRestrainingOrder")), 1, 0))
            Else
                xmlrestrainingOrderIssued.SetAttribute("Id", "-1")
            End If

            If Not (dr.Item("ExpirationDate") Is DBNull.Value) And Not (dr.Item("ExpirationDate").ToString = "") Then
                xmlrestrainExpireDate.InnerText = Date.Parse(dr.Item("ExpirationDate")).ToShortDateString
            End If

        End If

        xmlRestrainingInfo.AppendChild(xmlrestrainingOrderIssued)
        xmlRestrainingInfo.AppendChild(xmlIssuedCourt)
        xmlRestrainingInfo.AppendChild(xmlRestrainingOrderNo)
        xmlRestrainingInfo.AppendChild(xmlrestrainExpireDate)
        xmlRestrainingInfo.AppendChild(xmlconditions)
        xmlRestrainingInfo.AppendChild(xmlVictim)


    End Sub
    ''' <summary>
    ''' Appends one Phone element per row returned for this entity and the session user. Each phone
    ''' is marked IsUpdatedDB True and IsDeleted False. With no rows, xmlPhones gets no children.
    ''' </summary>
    Private Sub LoadPhoneDataXml(ByVal xmlPhones As XmlElement, ByVal xmlDoc As XmlDocument, ByVal entityid As String)
        Dim SqlCmd As New SqlCommand
        Dim dr As SqlDataReader
        SqlCmd.CommandText = "dbo.[EntityPhoneList]"
        SqlCmd.CommandType = CommandType.StoredProcedure
        Me.Sqlconnection3.ConnectionString = Me.Application("SQLConnectionString")
        SqlCmd.Connection = Me.Sqlconnection3
        SqlCmd.Parameters.Clear()
        SqlCmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        SqlCmd.Parameters.Add(New SqlParameter("@fk_Entity", SqlDbType.Int, 4))
        ' The session value is sent as an Int parameter, so it must convert to an integer.
        SqlCmd.Parameters(0).Value = Me.Session("userguid")
        ' Integer.Parse throws for an empty or non-numeric entityid. This happens before the Try
        ' block, so the connection has not been opened yet.
        SqlCmd.Parameters(1).Value = Integer.Parse(entityid)
        Try
            Me.Sqlconnection3.Open()
            dr = SqlCmd.ExecuteReader
            If dr.HasRows Then
                While dr.Read

                    Dim xmlPhone As XmlElement = xmlDoc.CreateElement("Phone")
                    Dim xmlNumber As XmlElement = xmlDoc.CreateElement("Number")
                    Dim xmlExt As XmlElement = xmlDoc.CreateElement("Extension")
                    Dim xmlPhoneType As XmlElement = xmlDoc.CreateElement("Type")
                    xmlPhone.SetAttribute("Id", dr("pk_EntityPhone").ToString)
                    xmlPhone.SetAttribute("IsUpdatedDB", "True")
                    xmlPhone.SetAttribute("IsDeleted", "False")
                    xmlNumber.InnerText = dr("PhoneNumber").ToString
                    xmlExt.InnerText = dr("Extension").ToString
                    xmlPhoneType.InnerText = dr("PhoneType")
                    xmlPhoneType.SetAttribute("Id", dr("fk_PhoneType"))
                    xmlPhone.AppendChild(xmlNumber)
                    xmlPhone.AppendChild(xmlExt)
                    xmlPhone.AppendChild(xmlPhoneType)
                    xmlPhones.AppendChild(xmlPhone)
                End While
            End If
            ' Closed here on the normal path. The Finally block closes the reader only if an
            ' exception left it open, and then always closes the connection.
            dr.Close()
        Finally
            If dr IsNot Nothing AndAlso Not dr.IsClosed Then
                dr.Close()
            End If
            Me.Sqlconnection3.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Appends one Address element per row for this entity. A null column leaves its element empty,
    ''' but every Address still has all ten children in a fixed order.
    ''' </summary>
    Private Sub LoadAddressDataXml(ByVal xmlAddresses As XmlElement, ByVal xmlDoc As XmlDocument, ByVal entityid As String)
        Dim SqlCmd As New Data.SqlClient.SqlCommand
        Dim dr As Data.SqlClient.SqlDataReader
        SqlCmd.CommandText = "dbo.[GetEntityAddress]"
        SqlCmd.CommandType = CommandType.StoredProcedure
        Me.Sqlconnection3.ConnectionString = Me.Application("SQLConnectionString")
        SqlCmd.Connection = Me.Sqlconnection3
        SqlCmd.Parameters.Clear()
        SqlCmd.Parameters.Add(New Data.SqlClient.SqlParameter("@fk_Entity", SqlDbType.Int, 4))
        SqlCmd.Parameters(0).Value = Integer.Parse(entityid)
        Try
            Me.Sqlconnection3.Open()
            dr = SqlCmd.ExecuteReader
            If dr.HasRows Then
                While dr.Read

                    Dim xmlAddress As XmlElement = xmlDoc.CreateElement("Address")
                    Dim xmlStreetNumber As XmlElement = xmlDoc.CreateElement("StreetNumber")
                    Dim xmlStreetName As XmlElement = xmlDoc.CreateElement("StreetName")
                    Dim xmlStreetType As XmlElement = xmlDoc.CreateElement("StreetType")
                    Dim xmlDirection As XmlElement = xmlDoc.CreateElement("Direction")
                    Dim xmlApartment As XmlElement = xmlDoc.CreateElement("Apartment")
                    Dim xmlCity As XmlElement = xmlDoc.CreateElement("City")
                    Dim xmlState As XmlElement = xmlDoc.CreateElement("State")
                    Dim xmlZip As XmlElement = xmlDoc.CreateElement("Zip")
                    Dim xmlAddressType As XmlElement = xmlDoc.CreateElement("AddressType")
                    Dim xmlCaution As XmlElement = xmlDoc.CreateElement("Caution")

                    ' Each address is marked IsUpdatedDB True and IsDeleted False.
                    xmlAddress.SetAttribute("Id", dr("fk_Entity").ToString)
                    xmlAddress.SetAttribute("IsUpdatedDB", "True")
                    xmlAddress.SetAttribute("IsDeleted", "False")
                    If Not (dr("StreetNumber") Is DBNull.Value) Then xmlStreetNumber.InnerText = dr("StreetNumber").ToString
                    If Not (dr("StreetName") Is DBNull.Value) Then xmlStreetName.InnerText = dr("StreetName").ToString
                    ' The type text and its Id are set together, and only when the foreign key is
                    ' present.
                    If Not (dr("fk_StreetType") Is DBNull.Value) Then
                        xmlStreetType.InnerText = dr("StreetType")
                        xmlStreetType.SetAttribute("Id", dr("fk_StreetType"))
                    End If
                    If Not (dr("fk_Direction") Is DBNull.Value) Then
                        xmlDirection.SetAttribute("Id", dr("fk_Direction"))
                        xmlDirection.InnerText = dr("Direction").ToString
                    End If
                    If Not (dr("Apartment") Is DBNull.Value) Then xmlApartment.InnerText = dr("Apartment").ToString
                    If Not (dr("City") Is DBNull.Value) Then xmlCity.InnerText = dr("City")
                    If Not (dr("State") Is DBNull.Value) Then xmlState.InnerText = dr("State").ToString
                    If Not (dr("Zip") Is DBNull.Value) Then xmlZip.InnerText = dr("Zip")
                    If Not (dr("Caution") Is DBNull.Value) Then xmlCaution.InnerText = dr("Caution").ToString

                    ' AddressType is filled only when fk_AddressType is present. The text and the
                    ' Id then travel together.
                    If Not (dr("fk_AddressType") Is DBNull.Value) Then
                        xmlAddressType.InnerText = dr("AddressType").ToString
                        xmlAddressType.SetAttribute("Id", dr("fk_AddressType"))
                    End If
                    xmlAddress.AppendChild(xmlStreetNumber)
                    xmlAddress.AppendChild(xmlStreetName)
                    xmlAddress.AppendChild(xmlStreetType)
                    xmlAddress.AppendChild(xmlDirection)
                    xmlAddress.AppendChild(xmlApartment)
                    xmlAddress.AppendChild(xmlCity)
                    xmlAddress.AppendChild(xmlState)
                    xmlAddress.AppendChild(xmlZip)
                    xmlAddress.AppendChild(xmlCaution)
                    xmlAddress.AppendChild(xmlAddressType)
                    xmlAddresses.AppendChild(xmlAddress)
                End While
            End If
            dr.Close()
        Finally
            If dr IsNot Nothing AndAlso Not dr.IsClosed Then
                dr.Close()
            End If
            Me.Sqlconnection3.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Appends one Force element per officer-force row for this entity and the session user. Each
    ''' element holds the row's Fullstring as text and is marked IsUpdatedDB False and IsDeleted
    ''' False, unlike phones and addresses.
    ''' </summary>
    Private Sub LoadOfficerForceXml(ByVal xmlOfficerForceUsed As XmlElement, ByVal xmlDoc As XmlDocument, ByVal entityid As String)
        Dim SqlCmd As New Data.SqlClient.SqlCommand
        Dim dr As Data.SqlClient.SqlDataReader

        SqlCmd.CommandText = "dbo.[EntityOfficerForceList]"
        SqlCmd.CommandType = CommandType.StoredProcedure
        Me.Sqlconnection3.ConnectionString = Me.Application("SQLConnectionString")
        SqlCmd.Connection = Me.Sqlconnection3
        SqlCmd.Parameters.Clear()
        SqlCmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        SqlCmd.Parameters.Add(New SqlParameter("@fk_Entity", SqlDbType.Int, 4))
        SqlCmd.Parameters(0).Value = Me.Session("userguid")
        ' entityid must parse as an integer. Otherwise this throws before the connection is
        ' opened.
        SqlCmd.Parameters(1).Value = Integer.Parse(entityid)
        Try
            Me.Sqlconnection3.Open()
            dr = SqlCmd.ExecuteReader

            If dr.HasRows Then
                While dr.Read
                    Dim xmlOfficerForce As XmlElement = xmlDoc.CreateElement("Force")
                    xmlOfficerForce.SetAttribute("Id", dr("pk_EntityOffenderForceUsedByOfficer"))
                    xmlOfficerForce.SetAttribute("IsUpdatedDB", "False")
                    xmlOfficerForce.SetAttribute("IsDeleted", "False")
                    xmlOfficerForce.InnerText = dr("Fullstring")
                    xmlOfficerForceUsed.AppendChild(xmlOfficerForce)
                End While
            End If

        Finally
            dr.Close()
            Me.Sqlconnection3.Close()
        End Try
    End Sub
#End Region

End Class
