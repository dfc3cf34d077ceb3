Imports Telerik.Web.UI
Imports System.Drawing.Printing
Imports System.Windows.Forms

Imports System.Web.UI
Imports System.Web.UI.WebControls

Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Web
Imports CrystalDecisions.Shared

Imports System.Data
Imports System.Data.Sql
Imports System.Data.SqlClient


Imports iTextSharp.text.pdf
Imports iTextSharp.text

Imports System.Xml
Imports System.Xml.XPath

Imports Microsoft.VisualBasic

Partial Public Class SyncOfflineXml
    Inherits System.Web.UI.Page

    Private Sub InsertCleryOffenderXml(ByVal xmlOffender As XmlElement, ByVal xmlClerydata As XmlElement, ByVal xmlReportMainInfo As XmlElement)

        Dim iCleryOffender As String

        Dim Sqlcommand1 As New SqlCommand
        Sqlconnection1.ConnectionString = Application("SQLConnectionString")

        Dim strAlchArresed As String
        Dim strAlchReferred As String
        Dim strDrugArrested As String
        Dim strDrugReferred As String
        Dim strWeaponArrested As String
        Dim strWeaponReferred As String

        Dim xmlAlchohol As XmlElement
        Dim xmlDrugs As XmlElement
        Dim xmlWeapons As XmlElement

        With Sqlcommand1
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
                .Parameters(1).Value = CInt(xmlClerydata.GetAttribute("Id"))

                xmlAlchohol = xmlOffender.SelectSingleNode("Alcohol")
                strAlchArresed = xmlAlchohol.SelectSingleNode("Arrested").InnerText
                strAlchReferred = xmlAlchohol.SelectSingleNode("Referred").InnerText

                If strAlchArresed = "True" Then

                    .Parameters(2).Value = True
                Else
                    .Parameters(2).Value = False
                End If

                If strAlchReferred = "True" Then
                    .Parameters(3).Value = True
                Else
                    .Parameters(3).Value = False
                End If

                xmlDrugs = xmlOffender.SelectSingleNode("Drug")
                strDrugArrested = xmlDrugs.SelectSingleNode("Arrested").InnerText
                strDrugReferred = xmlDrugs.SelectSingleNode("Referred").InnerText

                If strDrugArrested = "True" Then

                    .Parameters(4).Value = True
                Else
                    .Parameters(4).Value = False
                End If


                If strDrugReferred = "True" Then
                    .Parameters(5).Value = True
                Else
                    .Parameters(5).Value = False
                End If


                xmlWeapons = xmlOffender.SelectSingleNode("Weapon")
                strWeaponArrested = xmlWeapons.SelectSingleNode("Arrested").InnerText
                strWeaponReferred = xmlWeapons.SelectSingleNode("Referred").InnerText

                If strWeaponArrested = "True" Then

                    .Parameters(6).Value = True
                Else
                    .Parameters(6).Value = False
                End If


                If strWeaponReferred = "True" Then
                    .Parameters(7).Value = True
                Else
                    .Parameters(7).Value = False
                End If

                Sqlconnection1.Open()
                iCleryOffender = Sqlcommand1.ExecuteScalar.ToString
                xmlOffender.SetAttribute("Id", iCleryOffender)
                xmlOffender.SetAttribute("IsUpdatedDB", "True")
                Sqlconnection1.Close()

            Finally
                If Sqlconnection1.State = ConnectionState.Open Then Sqlconnection1.Close()
            End Try

        End With

    End Sub


    Private Sub DeleteCleryOffenderXml(ByVal xmlClerydata As XmlElement, ByVal xmlReportMainInfo As XmlElement)

        Dim Sqlcommand1 As New SqlCommand
        Sqlconnection1.ConnectionString = Application("SQLConnectionString")

        With Sqlcommand1
            .CommandText = "CleryIncidentOffenderClear"
            .Connection = Sqlconnection1
            .CommandType = CommandType.StoredProcedure

            .Parameters.Add("@fk_User", SqlDbType.Int, 4)
            .Parameters.Add("@fk_CleryIncident", SqlDbType.Int, 4)

            .Parameters(0).Value = CInt(xmlReportMainInfo.GetAttribute("RecorderId"))
            .Parameters(1).Value = CInt(xmlClerydata.GetAttribute("Id"))

            Try
                Sqlconnection1.Open()

                .ExecuteNonQuery()

                Sqlconnection1.Close()
            Finally
                If Sqlconnection1.State = ConnectionState.Open Then Sqlconnection1.Close()
            End Try
        End With
    End Sub

    Private Sub SyncCleryCrimeXml(ByVal xmlClerydata As XmlElement, ByVal xmlReportMainInfo As XmlElement)

        Dim lCrimeCount As Integer
        Dim i As Integer
        Dim xmlCrimeList As XmlElement
        Dim xmlCleryCrime As XmlElement

        Dim strDelete As String

        xmlCrimeList = xmlClerydata.SelectSingleNode("CrimeList")

        Dim xmlCrimeAll As XmlNodeList = xmlCrimeList.SelectNodes("Crime")
        lCrimeCount = xmlCrimeAll.Count

        DeleteCleryCrimeXml(xmlClerydata, xmlReportMainInfo)

        For i = 0 To lCrimeCount - 1
            xmlCleryCrime = xmlCrimeAll(i)
            strDelete = xmlCleryCrime.GetAttribute("IsDeleted")
            If strDelete = "False" Then
                InsertCleryCrimeXml(xmlCleryCrime, xmlClerydata, xmlReportMainInfo)
            End If

        Next

    End Sub


    Private Sub InsertCleryCrimeXml(ByVal xmlCrime As XmlElement, ByVal xmlClerydata As XmlElement, ByVal xmlReportMainInfo As XmlElement)
        Dim iCleryCrimeId As String

        Dim Sqlcommand1 As New SqlCommand
        Sqlconnection1.ConnectionString = Application("SQLConnectionString")

        Dim lCrimeCode As Object
        Dim strCrimeDesc As String
        Dim xmlCrimeCode As XmlElement

        With Sqlcommand1
            .Connection = Sqlconnection1
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CleryIncidentCrimeInsert"
            .Parameters.Add("@fk_User", SqlDbType.Int, 4)
            .Parameters.Add("@fk_CleryIncident", SqlDbType.Int, 4)
            .Parameters.Add("@CrimeCode", SqlDbType.Int, 4)
            .Parameters.Add("@CrimeDesc", SqlDbType.VarChar, 100)
            Try


                .Parameters(0).Value = CInt(xmlReportMainInfo.GetAttribute("RecorderId"))
                .Parameters(1).Value = CInt(xmlClerydata.GetAttribute("Id"))
                xmlCrimeCode = xmlCrime.SelectSingleNode("CrimeCode")

                'temporary fix.
                lCrimeCode = xmlCrimeCode.GetAttribute("Id")

                If Not (lCrimeCode = "-1") Then
                    .Parameters(2).Value = CInt(lCrimeCode)
                End If

                strCrimeDesc = xmlCrime.SelectSingleNode("CrimeDesc").InnerText
                If strCrimeDesc IsNot String.Empty Then
                    .Parameters(3).Value = strCrimeDesc
                End If

                Sqlconnection1.Open()
                iCleryCrimeId = .ExecuteScalar.ToString
                xmlCrime.SetAttribute("Id", iCleryCrimeId)
                xmlCrime.SetAttribute("IsUpdatedDB", "True")
                Sqlconnection1.Close()
            Finally
                If Sqlconnection1.State = ConnectionState.Open Then Sqlconnection1.Close()
            End Try

        End With

    End Sub


    Private Sub DeleteCleryCrimeXml(ByVal xmlClerydata As XmlElement, ByVal xmlReportMainInfo As XmlElement)

        Dim Sqlcommand1 As New SqlCommand
        Sqlconnection1.ConnectionString = Application("SQLConnectionString")

        With Sqlcommand1
            .CommandText = "CleryIncidentCrimeClear"
            .Connection = Sqlconnection1
            .CommandType = CommandType.StoredProcedure

            .Parameters.Add("@fk_User", SqlDbType.Int, 4)
            .Parameters.Add("@fk_CleryIncident", SqlDbType.Int, 4)

            .Parameters(0).Value = CInt(xmlReportMainInfo.GetAttribute("RecorderId"))
            .Parameters(1).Value = CInt(xmlClerydata.GetAttribute("Id"))

            Try
                Sqlconnection1.Open()

                .ExecuteNonQuery()

                Sqlconnection1.Close()
            Finally
                If Sqlconnection1.State = ConnectionState.Open Then Sqlconnection1.Close()
            End Try
        End With

    End Sub


    Private Sub SyncContactsXml(ByVal xmlReport As XmlElement)
        Dim xmlReportMainInfo As XmlElement
        Dim lContactCount As Integer
        Dim i As Integer
        Dim xmlContactList As XmlElement
        Dim xmlContact As XmlElement
        Dim strEntityType As String
        Dim strEntityId As String
        Dim strNewContact As String
        Dim strDelete As String

        Dim xmlContactsEntity As XmlElement

        Dim xmlPersonPhone As XmlElement

        Dim strArrested As String
        Dim strInjuredInfo As String
        Dim strTressPasserInfo As String
        Dim strRestrainingInfo As String

        Dim xmlEntityArrested As XmlElement
        Dim xmlEntityInjuryInfo As XmlElement
        Dim xmlEntityTressPasserInfo As XmlElement
        Dim xmlEntityRestrainingInfo As XmlElement
        Dim xmlEntityAdditionalInfo As XmlElement

        Dim xmlEntityDistinguishingFeatures As XmlElement
        Dim xmlEntityKnownAssociates As XmlElement
        Dim xmlEntityCautions As XmlElement
        Dim xmlEntityNickNames As XmlElement
        Dim xmlEntityOtherIdNumbers As XmlElement

        xmlReportMainInfo = xmlReport.SelectSingleNode("ReportMainInfo")
        xmlContactList = xmlReport.SelectSingleNode("Contacts")

        Dim xmlContactListAll As XmlNodeList = xmlContactList.SelectNodes("Contact")
        lContactCount = xmlContactListAll.Count

        For i = 0 To lContactCount - 1
            xmlContact = xmlContactListAll(i)

            strEntityId = xmlContact.GetAttribute("entityId")
            strNewContact = xmlContact.GetAttribute("IsNewContact")
            strDelete = xmlContact.GetAttribute("IsDeleted")

            xmlContactsEntity = xmlContact.SelectSingleNode("Entity")
            strEntityType = xmlContactsEntity.GetAttribute("Type")

            If strNewContact = "True" Then
                InsertEntityXml(xmlContact, xmlReportMainInfo)
            End If

            UpdateEntityXml(xmlContact, xmlReportMainInfo)


            If strEntityType = "100" Then

                xmlEntityArrested = xmlContact.SelectSingleNode("Arrested")
                xmlEntityInjuryInfo = xmlContact.SelectSingleNode("InjuryInfo")
                xmlEntityTressPasserInfo = xmlContact.SelectSingleNode("TressPasserInfo")
                xmlEntityRestrainingInfo = xmlContact.SelectSingleNode("RestrainingInfo")
                xmlEntityAdditionalInfo = xmlContact.SelectSingleNode("AdditionalInfo")

                strInjuredInfo = xmlEntityInjuryInfo.GetAttribute("HasInjuryInfo")
                If strInjuredInfo = "True" Then
                    SyncInjuryXml(xmlEntityInjuryInfo, xmlContact, xmlReportMainInfo)
                End If

                strArrested = xmlEntityArrested.GetAttribute("HasArrestedInfo")

                If strArrested = "True" Then
                    SyncArrestXml(xmlEntityArrested, xmlContact, xmlReportMainInfo)
                End If

                strTressPasserInfo = xmlEntityTressPasserInfo.GetAttribute("HasTressPasserInfo")
                If strTressPasserInfo = "True" Then
                    SyncTressPasserXml(xmlEntityTressPasserInfo, xmlContact, xmlReportMainInfo)
                End If

                strRestrainingInfo = xmlEntityRestrainingInfo.GetAttribute("HasRestrainingInfo")
                If strRestrainingInfo = "True" Then
                    SyncRestrainingXml(xmlEntityRestrainingInfo, xmlContact, xmlReportMainInfo)
                End If

                xmlEntityDistinguishingFeatures = xmlEntityAdditionalInfo.SelectSingleNode("DistinguishingFeatures")
                xmlEntityKnownAssociates = xmlEntityAdditionalInfo.SelectSingleNode("KnownAssociates")
                xmlEntityCautions = xmlEntityAdditionalInfo.SelectSingleNode("Cautions")
                xmlEntityNickNames = xmlEntityAdditionalInfo.SelectSingleNode("NickNames")
                xmlEntityOtherIdNumbers = xmlEntityAdditionalInfo.SelectSingleNode("OtherIdNumbers")
                SyncEntityDistinguishingFeature(xmlEntityDistinguishingFeatures, xmlContact, xmlReportMainInfo)
                SyncKnownAssociates(xmlEntityKnownAssociates, xmlContact, xmlReportMainInfo)
                SyncEntityCautions(xmlEntityCautions, xmlContact, xmlReportMainInfo)
                SyncEntityNickName(xmlEntityNickNames, xmlContact, xmlReportMainInfo)
                SyncEntityIdNumbers(xmlEntityOtherIdNumbers, xmlContact, xmlReportMainInfo)

            End If

            ' get the whole person contactinformation area (phones, cells, faxes )
            If strEntityType = "100" Then
                xmlPersonPhone = xmlContactsEntity.SelectSingleNode("Person/ContactInformation/Phones")
                SyncEntityPhoneXml(xmlPersonPhone, xmlContact, xmlReportMainInfo)

            ElseIf strEntityType = "101" Then

                Dim contactBusinessPhone = xmlContactsEntity.SelectSingleNode("Business/Phones")
                SyncEntityPhoneXml(contactBusinessPhone, xmlContact, xmlReportMainInfo)

            End If

            'deleted field =true
            If strDelete = "True" Then
                DeleteEntity(xmlContact, xmlReportMainInfo)
            End If
        Next
    End Sub

End Class
