Imports System.Data.SqlClient
Imports System.Xml
Imports System.Data
Imports System.Math

Partial Public Class SyncOfflineXml
    Inherits System.Web.UI.Page

#Region "Sql Declaration"

#End Region

    Private Sub SyncTheftInfoXml(ByVal xmlReport As XmlElement)

        Dim xmlReportMainInfo As XmlElement = xmlReport.SelectSingleNode("ReportMainInfo")
        Dim xmlTheftInfo As XmlElement = xmlReportMainInfo.SelectSingleNode("TheftInfo")

        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        Dim cmdTheftInfoReportUpdate As SqlCommand = New SqlCommand
        cmdTheftInfoReportUpdate.CommandText = "dbo.[TheftInfoReportUpdate]"
        cmdTheftInfoReportUpdate.CommandType = CommandType.StoredProcedure
        cmdTheftInfoReportUpdate.Connection = Sqlconnection1

        cmdTheftInfoReportUpdate.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        cmdTheftInfoReportUpdate.Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))
        cmdTheftInfoReportUpdate.Parameters.Add(New SqlParameter("@fk_ApprehendedBy", SqlDbType.Int, 4))
        cmdTheftInfoReportUpdate.Parameters.Add(New SqlParameter("@TimeSubjectEnteredOffice", SqlDbType.DateTime))
        cmdTheftInfoReportUpdate.Parameters.Add(New SqlParameter("@TimeSubjectLeftOffice", SqlDbType.DateTime))
        cmdTheftInfoReportUpdate.Parameters.Add(New SqlParameter("@MoneyOnPerson", SqlDbType.Money, 4))
        cmdTheftInfoReportUpdate.Parameters.Add(New SqlParameter("@fk_Subject", SqlDbType.Int, 4))
        cmdTheftInfoReportUpdate.Parameters.Add(New SqlParameter("@PoliceCaseNumber", SqlDbType.VarChar, 30))
        cmdTheftInfoReportUpdate.Parameters.Add(New SqlParameter("@StolenItemDescription", SqlDbType.VarChar, 100))
        cmdTheftInfoReportUpdate.Parameters.Add(New SqlParameter("@StolenItemValue", SqlDbType.Money, 4))
        cmdTheftInfoReportUpdate.Parameters.Add(New SqlParameter("@LocationOfConcealment", SqlDbType.VarChar, 100))
        cmdTheftInfoReportUpdate.Parameters.Add(New SqlParameter("@TimeOfConcealment", SqlDbType.DateTime))
        cmdTheftInfoReportUpdate.Parameters.Add(New SqlParameter("@LocationOfApprehension", SqlDbType.VarChar, 100))
        cmdTheftInfoReportUpdate.Parameters.Add(New SqlParameter("@TimeOfApprehension", SqlDbType.DateTime))
        cmdTheftInfoReportUpdate.Parameters.Add(New SqlParameter("@LocationFirstObserved", SqlDbType.VarChar, 100))
        cmdTheftInfoReportUpdate.Parameters.Add(New SqlParameter("@TimeFirstObserved", SqlDbType.DateTime))
        cmdTheftInfoReportUpdate.Parameters.Add(New SqlParameter("@IsRetailTheft", SqlDbType.Bit))

        With cmdTheftInfoReportUpdate.Parameters
            .Item(0).Value = CInt(xmlReportMainInfo.GetAttribute("RecorderId"))
            .Item(1).Value = New Guid(xmlReportMainInfo.GetAttribute("ReportId"))

            Dim fk_ApprehendedBy As String
            Dim xmlApprehendedBy As XmlElement = xmlTheftInfo.SelectSingleNode("ApprehendedBy")
            fk_ApprehendedBy = xmlApprehendedBy.GetAttribute("Id")
            If fk_ApprehendedBy <> "-1" Then

                Dim xmlapprehendedBy1 As XmlElement = xmlReport.SelectSingleNode("Contacts/Contact[@entityId ='" & fk_ApprehendedBy & "']")
                If Not (xmlapprehendedBy1 Is Nothing) Then
                    Dim Isnewcontact As String
                    Isnewcontact = xmlapprehendedBy1.GetAttribute("IsNewContact")
                    If Isnewcontact = "True" Then
                        Dim NewentityId As String
                        NewentityId = xmlapprehendedBy1.GetAttribute("NewentityId")
                        If Not NewentityId Is Nothing Then
                            fk_ApprehendedBy = NewentityId
                        End If
                    End If
                End If

                .Item(2).Value = CInt(fk_ApprehendedBy)
            End If

            Dim TimeSubjectEnteredOffice As String
            TimeSubjectEnteredOffice = xmlTheftInfo.SelectSingleNode("TimeSubjectEnteredOffice").InnerText
            TimeSubjectEnteredOffice = CheckTimeFormat(TimeSubjectEnteredOffice)
            If Not TimeSubjectEnteredOffice Is String.Empty Then
                .Item(3).Value = Date.Parse(TimeSubjectEnteredOffice)
            End If

            Dim TimeSubjectLeftOffice As String
            TimeSubjectLeftOffice = xmlTheftInfo.SelectSingleNode("TimeSubjectLeftOffice").InnerText
            TimeSubjectLeftOffice = CheckTimeFormat(TimeSubjectLeftOffice)
            If Not TimeSubjectLeftOffice Is String.Empty Then
                .Item(4).Value = Date.Parse(TimeSubjectLeftOffice)
            End If

            Dim MoneyOnPerson As String
            MoneyOnPerson = xmlTheftInfo.SelectSingleNode("MoneyOnPerson").InnerText
            If Not MoneyOnPerson Is String.Empty Then
                .Item(5).Value = CDec(MoneyOnPerson)
            End If

            Dim fk_Subject As String


            Dim xmlSubject As XmlElement = xmlTheftInfo.SelectSingleNode("Subject")
            fk_Subject = xmlSubject.GetAttribute("Id")
            If fk_Subject <> "-1" Then
                Dim xmlSubject1 As XmlElement = xmlReport.SelectSingleNode("Contacts/Contact[@entityId ='" & fk_Subject & "']")
                If Not (xmlSubject1 Is Nothing) Then

                    Dim Isnewcontact As String
                    Isnewcontact = xmlSubject1.GetAttribute("IsNewContact")
                    If Isnewcontact = "True" Then
                        Dim NewentityId As String
                        NewentityId = xmlSubject1.GetAttribute("NewentityId")
                        If Not NewentityId Is Nothing Then
                            fk_Subject = NewentityId
                        End If
                    End If
                End If
                .Item(6).Value = CInt(fk_Subject)
            End If

            Dim PoliceCaseNumber As String
            PoliceCaseNumber = xmlTheftInfo.SelectSingleNode("PoliceCaseNumber").InnerText
            If Not PoliceCaseNumber Is String.Empty Then
                .Item(7).Value = PoliceCaseNumber
            End If

            Dim StolenItemDescription As String
            StolenItemDescription = xmlTheftInfo.SelectSingleNode("StolenItemDescription").InnerText
            If Not StolenItemDescription Is String.Empty Then
                .Item(8).Value = StolenItemDescription
            End If

            Dim StolenItemValue As String
            StolenItemValue = xmlTheftInfo.SelectSingleNode("StolenItemValue").InnerText
            If Not StolenItemValue Is String.Empty Then
                .Item(9).Value = CDec(StolenItemValue)
            End If

            Dim LocationOfConcealment As String
            LocationOfConcealment = xmlTheftInfo.SelectSingleNode("LocationOfConcealment").InnerText
            If Not LocationOfConcealment Is String.Empty Then
                .Item(10).Value = LocationOfConcealment
            End If

            Dim xmlConcealment As XmlElement = xmlTheftInfo.SelectSingleNode("TimeOfConcealment")
            Dim DateOfConcealment As String = xmlConcealment.SelectSingleNode("Date").InnerText
            Dim TimeOfConcealment As String = xmlConcealment.SelectSingleNode("Time").InnerText
            TimeOfConcealment = CheckTimeFormat(TimeOfConcealment)
            If Not DateOfConcealment Is String.Empty And Not TimeOfConcealment Is String.Empty Then
                Dim DateAndTimeOfConcealment As Object = DateOfConcealment + " " + TimeOfConcealment
                Dim dtTimeOfConcealment As Date = Date.Parse(DateAndTimeOfConcealment)
                .Item(11).Value = dtTimeOfConcealment
            End If

            Dim LocationOfApprehension As String
            LocationOfApprehension = xmlTheftInfo.SelectSingleNode("LocationOfApprehension").InnerText
            If Not LocationOfApprehension Is String.Empty Then
                .Item(12).Value = LocationOfApprehension
            End If

            Dim xmlApprehension As XmlElement = xmlTheftInfo.SelectSingleNode("TimeOfApprehension")
            Dim DateOfApprehension As String = xmlApprehension.SelectSingleNode("Date").InnerText
            Dim TimeOfApprehension As String = xmlApprehension.SelectSingleNode("Time").InnerText
            TimeOfApprehension = CheckTimeFormat(TimeOfApprehension)
            If Not DateOfApprehension Is String.Empty And Not TimeOfApprehension Is String.Empty Then
                Dim DateAndTimeOfApprehension As Object = DateOfApprehension + " " + TimeOfApprehension
                Dim dtTimeOfApprehension As Date = Date.Parse(DateAndTimeOfApprehension)
                .Item(13).Value = dtTimeOfApprehension
            End If

            Dim LocationFirstObserved As String
            LocationFirstObserved = xmlTheftInfo.SelectSingleNode("LocationFirstObserved").InnerText
            If Not LocationFirstObserved Is String.Empty Then
                .Item(14).Value = LocationFirstObserved
            End If

            Dim xmlFirstObserved As XmlElement = xmlTheftInfo.SelectSingleNode("TimeFirstObserved")
            Dim DateFirstObserved As String = xmlFirstObserved.SelectSingleNode("Date").InnerText
            Dim TimeFirstObserved As String = xmlFirstObserved.SelectSingleNode("Time").InnerText
            TimeFirstObserved = CheckTimeFormat(TimeFirstObserved)
            If Not DateFirstObserved Is String.Empty And Not TimeFirstObserved Is String.Empty Then
                Dim DateAndTimeFirstObserved As Object = DateFirstObserved + " " + TimeFirstObserved
                Dim dtTimeFirstObserved As Date = Date.Parse(DateAndTimeFirstObserved)
                .Item(15).Value = dtTimeFirstObserved
            End If

            Dim IsRetailTheft As String
            IsRetailTheft = xmlTheftInfo.SelectSingleNode("IsRetailTheft").InnerText
            If IsRetailTheft = "True" Then
                .Item(16).Value = True
            Else
                .Item(16).Value = False
            End If
        End With

        Try
            Sqlconnection1.Open()
            cmdTheftInfoReportUpdate.ExecuteNonQuery()
            Sqlconnection1.Close()
        Finally
            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try

    End Sub

    Private Sub SyncReportIncidentXml(ByVal xmlReportMainInfo As XmlElement)

        Dim xmlReportIncidents As XmlElement = xmlReportMainInfo.SelectSingleNode("CaseMainInfo/ReportIncidents")
        Dim ListOfAllIncidents As XmlNodeList = xmlReportIncidents.SelectNodes("Incident")

        Dim Count1 As Object = ListOfAllIncidents.Count
        Dim index1 As Integer
        For index1 = 0 To Count1 - 1
            Dim xmlIncident As xmlElement = CType(ListOfAllIncidents(index1), XmlElement)
            Dim IsUpdatedDB As String = xmlIncident.GetAttribute("IsUpdatedDB")
            Dim IsDeleted As String = xmlIncident.GetAttribute("IsDeleted")
            If IsUpdatedDB = "False" Then
                InsertReportIncidentXml(xmlIncident, xmlReportMainInfo)
            End If
            If IsDeleted = "True" Then
                DeleteReportIncidentXml(xmlIncident, xmlReportMainInfo)
            End If



        Next


    End Sub

    Private Sub InsertReportIncidentXml(ByVal xmlIncident As XmlElement, ByVal xmlReportMainInfo As XmlElement)

        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        Dim cmdReportIncidentInsert As SqlCommand = New SqlCommand
        cmdReportIncidentInsert.CommandText = "dbo.[ReportIncidentInsert]"
        cmdReportIncidentInsert.CommandType = CommandType.StoredProcedure
        cmdReportIncidentInsert.Connection = Sqlconnection1

        cmdReportIncidentInsert.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        cmdReportIncidentInsert.Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))
        cmdReportIncidentInsert.Parameters.Add(New SqlParameter("@fk_IncidentType", SqlDbType.Int, 4))
        cmdReportIncidentInsert.Parameters.Add(New SqlParameter("@IsAttempted", SqlDbType.Bit))

        Dim fk_CaseIncident As String
        Dim IsAttempted As String
        Dim NewItemId As String
        With cmdReportIncidentInsert.Parameters
            .Item(0).Value = CInt(xmlReportMainInfo.GetAttribute("RecorderId"))
            .Item(1).Value = New Guid(xmlReportMainInfo.GetAttribute("ReportId"))
            fk_CaseIncident = xmlIncident.GetAttribute("Id")
            If fk_CaseIncident <> "-1" Then
                .Item(2).Value = CInt(fk_CaseIncident)
            End If
            IsAttempted = xmlIncident.SelectSingleNode("IsAttempted").InnerText


            If IsAttempted = "True" Then
                .Item(3).Value = True

            Else
                .Item(3).Value = False
            End If

        End With

        Try
            Sqlconnection1.Open()

            NewItemId = cmdReportIncidentInsert.ExecuteScalar.ToString

            xmlIncident.SetAttribute("IsUpdatedDB", "True")
            Sqlconnection1.Close()
        Finally
            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try


    End Sub

    Private Sub DeleteReportIncidentXml(ByVal xmlIncident As XmlElement, ByVal xmlReportMainInfo As XmlElement)

        Dim cmdReportIncidentDelete As SqlCommand = New SqlCommand
        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        cmdReportIncidentDelete.CommandText = "dbo.[ReportIncidentDelete]"
        cmdReportIncidentDelete.CommandType = CommandType.StoredProcedure
        cmdReportIncidentDelete.Connection = Sqlconnection1

        cmdReportIncidentDelete.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        cmdReportIncidentDelete.Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))
        cmdReportIncidentDelete.Parameters.Add(New SqlParameter("@fk_IncidentType", SqlDbType.Int, 4))

        With cmdReportIncidentDelete.Parameters
            .Item(0).Value = CInt(xmlReportMainInfo.GetAttribute("RecorderId"))
            .Item(1).Value = New Guid(xmlReportMainInfo.GetAttribute("ReportId"))
            .Item(2).Value = CInt(xmlIncident.GetAttribute("Id"))

        End With

        Try
            Sqlconnection1.Open()
            cmdReportIncidentDelete.ExecuteNonQuery()
            Sqlconnection1.Close()
        Finally
            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try


    End Sub


    Private Sub SyncReportCostXml(ByVal xmlReportMainInfo As XmlElement)

        Dim xmlIncidentCost As XmlElement = xmlReportMainInfo.SelectSingleNode("CaseMainInfo/IncidentCost")
        Dim ListOfAllItems As XmlNodeList = xmlIncidentCost.SelectNodes("CostItem")

        Dim Count1 As Object = ListOfAllItems.Count
        Dim index1 As Integer
        For index1 = 0 To Count1 - 1
            Dim xmlCostItem As xmlElement = CType(ListOfAllItems(index1), XmlElement)

            Dim IsUpdatedDB As String = xmlCostItem.GetAttribute("IsUpdatedDB")
            Dim IsDeleted As String = xmlCostItem.GetAttribute("IsDeleted")
            If IsUpdatedDB = "False" Then
                InsertReportCostXml(xmlCostItem, xmlReportMainInfo)
            End If
            If IsDeleted = "True" Then
                DeleteReportCostXml(xmlCostItem, xmlReportMainInfo)
            End If

        Next

    End Sub


    Private Sub InsertReportCostXml(ByVal xmlCostItem As XmlElement, ByVal xmlReportMainInfo As XmlElement)

        Dim cmdIncidentCostInsert As SqlCommand = New SqlCommand
        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        cmdIncidentCostInsert.CommandText = "dbo.[IncidentCostInsert]"
        cmdIncidentCostInsert.CommandType = CommandType.StoredProcedure
        cmdIncidentCostInsert.Connection = Sqlconnection1

        cmdIncidentCostInsert.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        cmdIncidentCostInsert.Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))
        cmdIncidentCostInsert.Parameters.Add(New SqlParameter("@fk_IncidentCostItem", SqlDbType.Int, 4))
        cmdIncidentCostInsert.Parameters.Add(New SqlParameter("@ItemCost", SqlDbType.VarChar, 20))

        Dim ItemCost As String
        Dim NewItemId As String
        With cmdIncidentCostInsert.Parameters
            .Item(0).Value = CInt(xmlReportMainInfo.GetAttribute("RecorderId"))
            .Item(1).Value = New Guid(xmlReportMainInfo.GetAttribute("ReportId"))
            Dim xmlItem As XmlElement = xmlCostItem.SelectSingleNode("Item")
            Dim fk_CaseIncidentCostItem As String
            fk_CaseIncidentCostItem = xmlItem.GetAttribute("Id")
            If fk_CaseIncidentCostItem <> "-1" Then
                .Item(2).Value = CInt(fk_CaseIncidentCostItem)
            End If

            ItemCost = xmlCostItem.SelectSingleNode("Cost").InnerText
            If Not ItemCost Is String.Empty Then
                .Item(3).Value = ItemCost
            End If

        End With

        Try
            Sqlconnection1.Open()
            NewItemId = cmdIncidentCostInsert.ExecuteScalar.ToString
            xmlCostItem.SetAttribute("IsUpdatedDB", "True")
            xmlCostItem.SetAttribute("Id", NewItemId)
            Sqlconnection1.Close()
        Finally
            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try

    End Sub

    Private Sub DeleteReportCostXml(ByVal xmlCostItem As XmlElement, ByVal xmlReportMainInfo As XmlElement)

        Dim cmdIncidentCostDelete As SqlCommand = New SqlCommand
        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        cmdIncidentCostDelete.CommandText = "dbo.[IncidentCostDelete]"
        cmdIncidentCostDelete.CommandType = CommandType.StoredProcedure
        cmdIncidentCostDelete.Connection = Sqlconnection1

        cmdIncidentCostDelete.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        cmdIncidentCostDelete.Parameters.Add(New SqlParameter("@pk_IncidentCost", SqlDbType.Int, 4))

        With cmdIncidentCostDelete.Parameters
            .Item(0).Value = CInt(xmlReportMainInfo.GetAttribute("RecorderId"))
            .Item(1).Value = CInt(xmlCostItem.GetAttribute("Id"))

        End With

        Try
            Sqlconnection1.Open()
            cmdIncidentCostDelete.ExecuteNonQuery()
            Sqlconnection1.Close()
        Finally
            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try

    End Sub

    Private Sub SyncHateCrimeXml(ByVal xmlReportMainInfo As XmlElement)

        Dim xmlHateCrimeIncidents As XmlElement = xmlReportMainInfo.SelectSingleNode("CaseMainInfo/HateCrimeIncidents")
        Dim ListOfAllHateCrimeIncidents As XmlNodeList = xmlHateCrimeIncidents.SelectNodes("HateCrimeIncident")

        Dim Count1 As Object = ListOfAllHateCrimeIncidents.Count
        Dim index1 As Integer
        For index1 = 0 To Count1 - 1
            Dim xmlHateCrimeIncident As xmlElement = CType(ListOfAllHateCrimeIncidents(index1), XmlElement)

            Dim IsUpdatedDB As String = xmlHateCrimeIncident.GetAttribute("IsUpdatedDB")
            Dim IsDeleted As String = xmlHateCrimeIncident.GetAttribute("IsDeleted")

            If IsUpdatedDB = "False" Then
                InsertHateCrimeXml(xmlHateCrimeIncident, xmlReportMainInfo)
            End If

            If IsDeleted = "True" Then
                DeleteHateCrimeXml(xmlHateCrimeIncident, xmlReportMainInfo)
            End If


        Next


    End Sub

    Private Sub InsertHateCrimeXml(ByVal xmlHateCrimeIncident As XmlElement, ByVal xmlReportMainInfo As XmlElement)

        Dim cmdReportHateCrimeInsert As SqlCommand = New SqlCommand
        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        cmdReportHateCrimeInsert.CommandText = "dbo.[ReportHateCrimeInsert]"
        cmdReportHateCrimeInsert.CommandType = CommandType.StoredProcedure
        cmdReportHateCrimeInsert.Connection = Sqlconnection1

        cmdReportHateCrimeInsert.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        cmdReportHateCrimeInsert.Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))
        cmdReportHateCrimeInsert.Parameters.Add(New SqlParameter("@fk_HateCrimeType", SqlDbType.Int, 4))


        With cmdReportHateCrimeInsert.Parameters

            .Item(0).Value = CInt(xmlReportMainInfo.GetAttribute("RecorderId"))
            .Item(1).Value = New Guid(xmlReportMainInfo.GetAttribute("ReportId"))
            .Item(2).Value = CInt(xmlHateCrimeIncident.GetAttribute("Id"))

        End With


        Try
            Sqlconnection1.Open()
            cmdReportHateCrimeInsert.ExecuteNonQuery()
            Sqlconnection1.Close()
        Finally
            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try


    End Sub

    Private Sub DeleteHateCrimeXml(ByVal xmlHateCrimeIncident As XmlElement, ByVal xmlReportMainInfo As XmlElement)

        Dim cmdReportHateCrimeDelete As SqlCommand = New SqlCommand
        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        cmdReportHateCrimeDelete.CommandText = "dbo.[ReportHateCrimeDelete]"
        cmdReportHateCrimeDelete.CommandType = CommandType.StoredProcedure
        cmdReportHateCrimeDelete.Connection = Sqlconnection1

        cmdReportHateCrimeDelete.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        cmdReportHateCrimeDelete.Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))
        cmdReportHateCrimeDelete.Parameters.Add(New SqlParameter("@fk_HateCrimeType", SqlDbType.Int, 4))

        With cmdReportHateCrimeDelete.Parameters
            .Item(0).Value = CInt(xmlReportMainInfo.GetAttribute("RecorderId"))
            .Item(1).Value = New Guid(xmlReportMainInfo.GetAttribute("ReportId"))
            .Item(2).Value = CInt(xmlHateCrimeIncident.GetAttribute("Id"))

        End With

        Try
            Sqlconnection1.Open()
            cmdReportHateCrimeDelete.ExecuteNonQuery()
            Sqlconnection1.Close()
        Finally
            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try


    End Sub

    Private Sub SyncInjuredPerson(ByVal xmlReport As XmlElement)

        Dim xmlReportMainInfo As XmlElement = xmlReport.SelectSingleNode("ReportMainInfo")
        Dim xmlInjuredPersons1 As XmlElement = xmlReportMainInfo.SelectSingleNode("InjuryInfo/InjuredPersons")
        Dim ListOfAllInjuredPersons As XmlNodeList = xmlInjuredPersons1.SelectNodes("InjuredPerson")

        Dim Count1 As Object = ListOfAllInjuredPersons.Count
        Dim index1 As Integer
        For index1 = 0 To Count1 - 1
            Dim xmlInjuredPerson As xmlElement = CType(ListOfAllInjuredPersons(index1), XmlElement)

            Dim IsUpdatedDB As String = xmlInjuredPerson.GetAttribute("IsUpdatedDB")
            Dim IsDeleted As String = xmlInjuredPerson.GetAttribute("IsDeleted")

            If IsUpdatedDB = "False" Then
                InsertInjuredPersonXml(xmlInjuredPerson, xmlReport)
            End If

        Next

    End Sub

    Private Sub InsertInjuredPersonXml(ByVal xmlInjuredPerson As XmlElement, ByVal xmlReport As XmlElement)

        Dim xmlReportMainInfo As XmlElement = xmlReport.SelectSingleNode("ReportMainInfo")
        Dim cmdEntityAdditionalInfoUpdate As SqlCommand = New SqlCommand
        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        cmdEntityAdditionalInfoUpdate.CommandText = "dbo.[EntityAdditionalInfoUpdate]"
        cmdEntityAdditionalInfoUpdate.CommandType = CommandType.StoredProcedure
        cmdEntityAdditionalInfoUpdate.Connection = Sqlconnection1

        cmdEntityAdditionalInfoUpdate.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        cmdEntityAdditionalInfoUpdate.Parameters.Add(New SqlParameter("@pk_Entity", SqlDbType.Int, 4))
        cmdEntityAdditionalInfoUpdate.Parameters.Add(New SqlParameter("@IsInjured", SqlDbType.Bit, 1))


        With cmdEntityAdditionalInfoUpdate.Parameters
            .Item(0).Value = CInt(xmlReportMainInfo.GetAttribute("RecorderId"))

            Dim pk_Entity As String
            pk_Entity = xmlInjuredPerson.GetAttribute("Id")
            If pk_Entity <> "-1" Then

                Dim xmlInjuredPerson1 As XmlElement = xmlReport.SelectSingleNode("Contacts/Contact[@entityId ='" & pk_Entity & "']")
                If Not (xmlInjuredPerson1 Is Nothing) Then
                    Dim Isnewcontact As String
                    Isnewcontact = xmlInjuredPerson1.GetAttribute("IsNewContact")
                    If Isnewcontact = "True" Then
                        Dim NewentityId As String
                        NewentityId = xmlInjuredPerson1.GetAttribute("NewentityId")
                        If Not NewentityId Is Nothing Then
                            pk_Entity = NewentityId
                        End If
                    End If
                End If

                .Item(1).Value = CInt(pk_Entity)
            End If
            .Item(2).Value = 1


        End With

        Try
            Sqlconnection1.Open()
            cmdEntityAdditionalInfoUpdate.ExecuteNonQuery()
            Sqlconnection1.Close()
        Finally
            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try


    End Sub

    Private Sub SyncOfficeWitness(ByVal xmlReportMainInfo As XmlElement)

        Dim xmlOfficeWitnesses As XmlElement = xmlReportMainInfo.SelectSingleNode("TheftInfo/OfficeWitnesses")
        Dim ListOfAllOfficeWitnesses As XmlNodeList = xmlOfficeWitnesses.SelectNodes("OfficeWitness")


        Dim Count1 As Object = ListOfAllOfficeWitnesses.Count
        Dim index1 As Integer
        For index1 = 0 To Count1 - 1
            Dim xmlOfficeWitness As xmlElement = CType(ListOfAllOfficeWitnesses(index1), XmlElement)

            Dim IsUpdatedDB As String = xmlOfficeWitness.GetAttribute("IsUpdatedDB")
            Dim IsDeleted As String = xmlOfficeWitness.GetAttribute("IsDeleted")

            If IsUpdatedDB = "False" Then
                InsertOfficeWitnessXml(xmlOfficeWitness, xmlReportMainInfo)
            End If

            If IsDeleted = "True" Then
                DeleteOfficeWitnessXml(xmlOfficeWitness, xmlReportMainInfo)
            End If


        Next

    End Sub

    Private Sub InsertOfficeWitnessXml(ByVal xmlOfficeWitness As XmlElement, ByVal xmlReportMainInfo As XmlElement)

        Dim cmdReportTheftObserverdInsert As SqlCommand = New SqlCommand
        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        cmdReportTheftObserverdInsert.CommandText = "dbo.[ReportTheftObserverInsert]"
        cmdReportTheftObserverdInsert.CommandType = CommandType.StoredProcedure
        cmdReportTheftObserverdInsert.Connection = Sqlconnection1

        cmdReportTheftObserverdInsert.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        cmdReportTheftObserverdInsert.Parameters.Add(New SqlParameter("@fk_Officer", SqlDbType.Int, 4))
        cmdReportTheftObserverdInsert.Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))

        Dim fk_User As Integer = CInt(xmlReportMainInfo.GetAttribute("RecorderId"))
        Dim fk_Officer As Integer = CInt(xmlOfficeWitness.GetAttribute("Id"))

        Dim Guid As New System.Guid(xmlReportMainInfo.GetAttribute("ReportId"))

        cmdReportTheftObserverdInsert.Parameters.Item(0).Value = fk_User
        cmdReportTheftObserverdInsert.Parameters.Item(1).Value = fk_Officer
        cmdReportTheftObserverdInsert.Parameters.Item(2).Value = Guid

        Try
            Sqlconnection1.Open()
            cmdReportTheftObserverdInsert.ExecuteNonQuery()
            Sqlconnection1.Close()
        Finally
            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try

    End Sub

End Class
