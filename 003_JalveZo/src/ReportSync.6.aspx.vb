Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Web.UI
Imports System.Web.HttpServerUtility
Imports System.Web
Imports System.Web.HttpApplication
Imports System.Data.OleDb
Imports System.Web.UI.WebControls
Imports Telerik.Web.UI
Imports System.Xml
Imports System.Math

Partial Public Class ReportSync
    Inherits System.Web.UI.Page

    Private Sub SyncTheftInfoXml(ByVal xmlReport As XmlElement)
        Dim xmlReportMainInfo As XmlElement
        Dim xmlTheftInfo As XmlElement
        Dim SqlcomInsUpd As SqlCommand

        xmlReportMainInfo = xmlReport.SelectSingleNode("ReportMainInfo")
        xmlTheftInfo = xmlReportMainInfo.SelectSingleNode("TheftInfo")

        Sqlconnection1.ConnectionString = Application("SQLConnectionString")

        SqlcomInsUpd = New SqlCommand

        SqlcomInsUpd.CommandText = "dbo.[TheftInfoReportUpdate]"
        SqlcomInsUpd.CommandType = CommandType.StoredProcedure
        SqlcomInsUpd.Connection = Sqlconnection1

        SqlcomInsUpd.Parameters.Clear()

        SqlcomInsUpd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        SqlcomInsUpd.Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))
        SqlcomInsUpd.Parameters.Add(New SqlParameter("@fk_ApprehendedBy", SqlDbType.Int, 4))
        SqlcomInsUpd.Parameters.Add(New SqlParameter("@TimeSubjectEnteredOffice", SqlDbType.DateTime))
        SqlcomInsUpd.Parameters.Add(New SqlParameter("@TimeSubjectLeftOffice", SqlDbType.DateTime))
        SqlcomInsUpd.Parameters.Add(New SqlParameter("@MoneyOnPerson", SqlDbType.Money, 4))
        SqlcomInsUpd.Parameters.Add(New SqlParameter("@fk_Subject", SqlDbType.Int, 4))
        SqlcomInsUpd.Parameters.Add(New SqlParameter("@PoliceCaseNumber", SqlDbType.VarChar, 30))
        SqlcomInsUpd.Parameters.Add(New SqlParameter("@StolenItemDescription", SqlDbType.VarChar, 100))
        SqlcomInsUpd.Parameters.Add(New SqlParameter("@StolenItemValue", SqlDbType.Money, 4))
        SqlcomInsUpd.Parameters.Add(New SqlParameter("@LocationOfConcealment", SqlDbType.VarChar, 100))
        SqlcomInsUpd.Parameters.Add(New SqlParameter("@TimeOfConcealment", SqlDbType.DateTime))
        SqlcomInsUpd.Parameters.Add(New SqlParameter("@LocationOfApprehension", SqlDbType.VarChar, 100))
        SqlcomInsUpd.Parameters.Add(New SqlParameter("@TimeOfApprehension", SqlDbType.DateTime))
        SqlcomInsUpd.Parameters.Add(New SqlParameter("@LocationFirstObserved", SqlDbType.VarChar, 100))
        SqlcomInsUpd.Parameters.Add(New SqlParameter("@TimeFirstObserved", SqlDbType.DateTime))
        SqlcomInsUpd.Parameters.Add(New SqlParameter("@IsRetailTheft", SqlDbType.Bit))

        With SqlcomInsUpd.Parameters
            .Item(0).Value = CInt(xmlReportMainInfo.GetAttribute("RecorderId"))
            .Item(1).Value = New Guid(xmlReportMainInfo.GetAttribute("ReportId"))

            Dim xmlApprehendedBy As XmlElement
            Dim xmlTimeSubjectEnteredOffice As XmlElement
            Dim xmlTimeSubjectLeftOffice As XmlElement
            Dim xmlMoneyOnPerson As XmlElement
            Dim xmlSubject As XmlElement
            Dim xmlPoliceCaseNumber As XmlElement
            Dim xmlStolenItemDescription As XmlElement
            Dim xmlStolenItemValue As XmlElement
            Dim xmlLocationOfConcealment As XmlElement
            Dim xmlTimeOfConcealment As XmlElement
            Dim xmlLocationOfApprehension As XmlElement
            Dim xmlTimeOfApprehension As XmlElement
            Dim xmlLocationFirstObserved As XmlElement
            Dim xmlTimeFirstObserved As XmlElement
            Dim xmlIsRetailTheft As XmlElement

            Dim strApprehendedById As String
            Dim strTimeSubjectEnteredOffice As String
            Dim strTimeSubjectLeftOffice As String
            Dim strMoneyOnPerson As String
            Dim strSubjectId As String
            Dim strPoliceCaseNumber As String
            Dim strStolenItemDescription As String
            Dim strStolenItemValue As String
            Dim strLocationOfConcealment As String
            Dim strTimeOfConcealmentDate As String
            Dim strTimeOfConcealmentTime As String
            Dim strLocationOfApprehension As String
            Dim strTimeOfApprehensionDate As String
            Dim strTimeOfApprehensionTime As String
            Dim strLocationFirstObserved As String
            Dim strTimeFirstObservedDate As String
            Dim strTimeFirstObservedTime As String
            Dim strIsRetailTheft As String

            xmlApprehendedBy = xmlTheftInfo.SelectSingleNode("ApprehendedBy")
            strApprehendedById = xmlApprehendedBy.GetAttribute("Id")
            If strApprehendedById <> "-1" Then
                'entity added but not in db yet
                Dim xmlNewServedent As XmlElement
                Dim strNewServedentId As String
                xmlNewServedent = xmlReport.SelectSingleNode("Contacts/Contact[@entityId ='" & strApprehendedById & "']")

                If Not xmlNewServedent Is Nothing Then
                    If xmlNewServedent.GetAttribute("IsNewContact") = "True" Then
                        strNewServedentId = xmlNewServedent.GetAttribute("NewentityId") 'get the ID After Insertion
                        If Not strNewServedentId Is Nothing Then
                            strApprehendedById = strNewServedentId
                        End If
                    End If
                End If

                .Item(2).Value = CInt(strApprehendedById)
            End If

            xmlTimeSubjectEnteredOffice = xmlTheftInfo.SelectSingleNode("TimeSubjectEnteredOffice")
            strTimeSubjectEnteredOffice = xmlTimeSubjectEnteredOffice.InnerText
            strTimeSubjectEnteredOffice = CheckTimeFormat(strTimeSubjectEnteredOffice)
            If strTimeSubjectEnteredOffice IsNot String.Empty Then
                Dim dTimeSubjectEnteredOffice As DateTime
                dTimeSubjectEnteredOffice = Date.Parse(strTimeSubjectEnteredOffice)
                .Item(3).Value = dTimeSubjectEnteredOffice
            End If


            xmlTimeSubjectLeftOffice = xmlTheftInfo.SelectSingleNode("TimeSubjectLeftOffice")
            strTimeSubjectLeftOffice = xmlTimeSubjectLeftOffice.InnerText
            strTimeSubjectLeftOffice = CheckTimeFormat(strTimeSubjectLeftOffice)
            If strTimeSubjectLeftOffice IsNot String.Empty Then
                Dim dTimeSubjectLeftOffice As DateTime
                dTimeSubjectLeftOffice = Date.Parse(strTimeSubjectLeftOffice)
                .Item(4).Value = dTimeSubjectLeftOffice
            End If


            xmlMoneyOnPerson = xmlTheftInfo.SelectSingleNode("MoneyOnPerson")
            strMoneyOnPerson = xmlMoneyOnPerson.InnerText
            If strMoneyOnPerson IsNot String.Empty Then
                .Item(5).Value = CDec(strMoneyOnPerson)
            End If

            xmlSubject = xmlTheftInfo.SelectSingleNode("Subject")
            strSubjectId = xmlSubject.GetAttribute("Id")
            If strSubjectId <> "-1" Then
                'entity added but not in db yet
                Dim xmlNewServedent As XmlElement
                Dim strNewServedentId As String
                xmlNewServedent = xmlReport.SelectSingleNode("Contacts/Contact[@entityId ='" & strSubjectId & "']")
                If Not xmlNewServedent Is Nothing Then
                    If xmlNewServedent.GetAttribute("IsNewContact") = "True" Then
                        strNewServedentId = xmlNewServedent.GetAttribute("NewentityId") 'get the ID After Insertion
                        If Not strNewServedentId Is Nothing Then
                            strSubjectId = strNewServedentId
                        End If
                    End If
                End If
                .Item(6).Value = CInt(strSubjectId)
            End If

            xmlPoliceCaseNumber = xmlTheftInfo.SelectSingleNode("PoliceCaseNumber")
            strPoliceCaseNumber = xmlPoliceCaseNumber.InnerText
            If strPoliceCaseNumber IsNot String.Empty Then
                .Item(7).Value = strPoliceCaseNumber
            End If

            xmlStolenItemDescription = xmlTheftInfo.SelectSingleNode("StolenItemDescription")
            strStolenItemDescription = xmlStolenItemDescription.InnerText
            If strStolenItemDescription IsNot String.Empty Then
                .Item(8).Value = strStolenItemDescription
            End If

            xmlStolenItemValue = xmlTheftInfo.SelectSingleNode("StolenItemValue")
            strStolenItemValue = xmlStolenItemValue.InnerText
            If strStolenItemValue IsNot String.Empty Then
                .Item(9).Value = CDec(strStolenItemValue)
            End If

            xmlLocationOfConcealment = xmlTheftInfo.SelectSingleNode("LocationOfConcealment")
            strLocationOfConcealment = xmlLocationOfConcealment.InnerText
            If strLocationOfConcealment IsNot String.Empty Then
                .Item(10).Value = strLocationOfConcealment
            End If


            xmlTimeOfConcealment = xmlTheftInfo.SelectSingleNode("TimeOfConcealment")
            strTimeOfConcealmentDate = xmlTimeOfConcealment.SelectSingleNode("Date").InnerText
            strTimeOfConcealmentTime = xmlTimeOfConcealment.SelectSingleNode("Time").InnerText
            strTimeOfConcealmentTime = CheckTimeFormat(strTimeOfConcealmentTime)
            If Not strTimeOfConcealmentDate Is String.Empty And Not strTimeOfConcealmentTime Is String.Empty Then
                Dim dTimeOfConcealment As DateTime
                Dim dTimeOfConcealmentString As Object
                dTimeOfConcealmentString = strTimeOfConcealmentDate & " " & strTimeOfConcealmentTime
                dTimeOfConcealment = Date.Parse(dTimeOfConcealmentString)
                .Item(11).Value = dTimeOfConcealment
            End If

            xmlLocationOfApprehension = xmlTheftInfo.SelectSingleNode("LocationOfApprehension")
            strLocationOfApprehension = xmlLocationOfApprehension.InnerText
            If strLocationOfApprehension IsNot String.Empty Then
                .Item(12).Value = strLocationOfApprehension
            End If

            xmlTimeOfApprehension = xmlTheftInfo.SelectSingleNode("TimeOfApprehension")
            strTimeOfApprehensionDate = xmlTimeOfApprehension.SelectSingleNode("Date").InnerText
            strTimeOfApprehensionTime = xmlTimeOfApprehension.SelectSingleNode("Time").InnerText
            strTimeOfApprehensionTime = CheckTimeFormat(strTimeOfApprehensionTime)
            If Not strTimeOfApprehensionDate Is String.Empty And Not strTimeOfApprehensionTime Is String.Empty Then
                Dim dTimeOfApprehension As DateTime
                Dim dTimeOfApprehensionString As Object
                dTimeOfApprehensionString = strTimeOfApprehensionDate & " " & strTimeOfApprehensionTime
                dTimeOfApprehension = Date.Parse(dTimeOfApprehensionString)
                .Item(13).Value = dTimeOfApprehension
            End If

            xmlLocationFirstObserved = xmlTheftInfo.SelectSingleNode("LocationFirstObserved")
            strLocationFirstObserved = xmlLocationFirstObserved.InnerText
            If strLocationFirstObserved IsNot String.Empty Then
                .Item(14).Value = strLocationFirstObserved
            End If

            xmlTimeFirstObserved = xmlTheftInfo.SelectSingleNode("TimeFirstObserved")
            strTimeFirstObservedDate = xmlTimeFirstObserved.SelectSingleNode("Date").InnerText
            strTimeFirstObservedTime = xmlTimeFirstObserved.SelectSingleNode("Time").InnerText
            strTimeFirstObservedTime = CheckTimeFormat(strTimeFirstObservedTime)
            If Not strTimeFirstObservedDate Is String.Empty And Not strTimeFirstObservedTime Is String.Empty Then
                Dim dTimeFirstObserved As DateTime
                Dim dTimeFirstObservedString As Object
                dTimeFirstObservedString = strTimeFirstObservedDate & " " & strTimeFirstObservedTime
                dTimeFirstObserved = Date.Parse(dTimeFirstObservedString)
                .Item(15).Value = dTimeFirstObserved
            End If

            xmlIsRetailTheft = xmlTheftInfo.SelectSingleNode("IsRetailTheft")
            strIsRetailTheft = xmlIsRetailTheft.InnerText
            If strIsRetailTheft = "True" Then
                .Item(16).Value = True
            Else
                .Item(16).Value = False
            End If

        End With
        Try
            Sqlconnection1.Open()
            SqlcomInsUpd.ExecuteNonQuery()
            Sqlconnection1.Close()
        Finally
            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try

    End Sub

    Private Sub SyncReportIncidentXml(ByVal xmlReportMainInfo As XmlElement)
        Dim xmlCaseMainInfo As XmlElement 'root node
        Dim xmlReportIncident As XmlElement
        Dim xmlReportIncidentList As XmlNodeList
        Dim strIsUpdatedDB As String
        Dim strIsDeleted As String
        Dim i As Integer
        Dim iIncidentCount

        xmlCaseMainInfo = xmlReportMainInfo.SelectSingleNode("CaseMainInfo/ReportIncidents")
        xmlReportIncidentList = xmlCaseMainInfo.SelectNodes("Incident")
        iIncidentCount = xmlReportIncidentList.Count

        For i = 0 To iIncidentCount - 1
            xmlReportIncident = xmlReportIncidentList.Item(i)

            strIsUpdatedDB = xmlReportIncident.GetAttribute("IsUpdatedDB")
            strIsDeleted = xmlReportIncident.GetAttribute("IsDeleted")

            If strIsUpdatedDB = "False" Then
                InsertReportIncidentXml(xmlReportIncident, xmlReportMainInfo)
            End If

            If strIsDeleted = "True" Then
                DeleteReportIncidentXml(xmlReportIncident, xmlReportMainInfo)
            End If

        Next

    End Sub
    Private Sub InsertReportIncidentXml(ByVal xmlIncident As XmlElement, ByVal xmlReportMainInfo As XmlElement)
        Dim insertcmd As SqlClient.SqlCommand
        Dim strReturnValue As String
        Dim strIncidentId As String
        Dim strIsAttempted As String
        Dim xml_IsAttempted As XmlElement

        Sqlconnection1.ConnectionString = Application("SQLConnectionString")

        insertcmd = New SqlClient.SqlCommand

        insertcmd.CommandText = "dbo.[ReportIncidentInsert]"
        insertcmd.CommandType = CommandType.StoredProcedure
        insertcmd.Connection = Sqlconnection1

        insertcmd.Parameters.Clear()

        insertcmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        insertcmd.Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))
        insertcmd.Parameters.Add(New SqlParameter("@fk_IncidentType", SqlDbType.Int, 4))
        insertcmd.Parameters.Add(New SqlParameter("@IsAttempted", SqlDbType.Bit))

        insertcmd.Parameters(0).Value = CInt(xmlReportMainInfo.GetAttribute("RecorderId"))
        insertcmd.Parameters(1).Value = New Guid(xmlReportMainInfo.GetAttribute("ReportId"))

        strIncidentId = xmlIncident.GetAttribute("Id")
        If strIncidentId <> "-1" And strIncidentId <> "" Then
            insertcmd.Parameters(2).Value = CInt(strIncidentId)
        End If

        xml_IsAttempted = xmlIncident.SelectSingleNode("IsAttempted")
        strIsAttempted = xml_IsAttempted.InnerText
        If strIsAttempted = "True" Then
            insertcmd.Parameters(3).Value = True
        Else
            insertcmd.Parameters(3).Value = False
        End If


        Try
            Sqlconnection1.Open()
            strReturnValue = insertcmd.ExecuteScalar.ToString
            xmlIncident.SetAttribute("IsUpdatedDB", "True")
            Sqlconnection1.Close()

        Finally
            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try

    End Sub
    Private Sub DeleteReportIncidentXml(ByVal xmlIncident As XmlElement, ByVal xmlReportMainInfo As XmlElement)
        Dim deletecmd As SqlCommand

        deletecmd = New SqlCommand
        Sqlconnection1.ConnectionString = Application("SQLConnectionString")

        deletecmd.CommandText = "dbo.[ReportIncidentDelete]"
        deletecmd.CommandType = CommandType.StoredProcedure
        deletecmd.Connection = Sqlconnection1

        deletecmd.Parameters.Clear()

        deletecmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        deletecmd.Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))
        deletecmd.Parameters.Add(New SqlParameter("@fk_IncidentType", SqlDbType.Int, 4))

        deletecmd.Parameters(0).Value = CInt(xmlReportMainInfo.GetAttribute("RecorderId"))
        deletecmd.Parameters(1).Value = New Guid(xmlReportMainInfo.GetAttribute("ReportId"))
        deletecmd.Parameters(2).Value = CInt(xmlIncident.GetAttribute("Id"))

        Try
            Sqlconnection1.Open()
            deletecmd.ExecuteNonQuery()
            Sqlconnection1.Close()
        Finally
            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try

    End Sub

    Private Sub SyncReportCostXml(ByVal xmlReportMainInfo As XmlElement)
        Dim xmlCaseMainInfo As XmlElement 'root node
        Dim xmlCostItem As XmlElement
        Dim xmlCostItemList As XmlNodeList
        Dim strIsUpdatedDB As String
        Dim strIsDeleted As String
        Dim i As Integer
        Dim iCount

        xmlCaseMainInfo = xmlReportMainInfo.SelectSingleNode("CaseMainInfo/IncidentCost")
        xmlCostItemList = xmlCaseMainInfo.SelectNodes("CostItem")
        iCount = xmlCostItemList.Count

        For i = 0 To iCount - 1
            xmlCostItem = xmlCostItemList.Item(i)

            strIsUpdatedDB = xmlCostItem.GetAttribute("IsUpdatedDB")
            strIsDeleted = xmlCostItem.GetAttribute("IsDeleted")

            If strIsUpdatedDB = "False" Then
                InsertReportCostXml(xmlCostItem, xmlReportMainInfo)
            End If

            If strIsDeleted = "True" Then
                DeleteReportCostXml(xmlCostItem, xmlReportMainInfo)
            End If

        Next

    End Sub
    Private Sub InsertReportCostXml(ByVal xmlCostItem As XmlElement, ByVal xmlReportMainInfo As XmlElement)
        Dim insertcmd As SqlClient.SqlCommand
        Dim strReturnValue As String
        Dim xmlCostCodeItem As XmlElement
        Dim strCostCodeItemId As String
        Dim strItemAmount As String

        insertcmd = New SqlClient.SqlCommand
        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        insertcmd.CommandText = "dbo.[IncidentCostInsert]"
        insertcmd.CommandType = CommandType.StoredProcedure
        insertcmd.Connection = Sqlconnection1

        insertcmd.Parameters.Clear()

        insertcmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        insertcmd.Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))
        insertcmd.Parameters.Add(New SqlParameter("@fk_IncidentCostItem", SqlDbType.Int, 4))
        insertcmd.Parameters.Add(New SqlParameter("@ItemCost", SqlDbType.VarChar, 20))

        insertcmd.Parameters(0).Value = CInt(xmlReportMainInfo.GetAttribute("RecorderId"))
        insertcmd.Parameters(1).Value = New Guid(xmlReportMainInfo.GetAttribute("ReportId"))
        xmlCostCodeItem = xmlCostItem.SelectSingleNode("Item")
        strCostCodeItemId = xmlCostCodeItem.GetAttribute("Id")
        If strCostCodeItemId <> "-1" And strCostCodeItemId <> "" Then
            insertcmd.Parameters(2).Value = CInt(strCostCodeItemId)
        End If

        strItemAmount = xmlCostItem.SelectSingleNode("Cost").InnerText
        If strItemAmount IsNot String.Empty Then
            insertcmd.Parameters(3).Value = strItemAmount
        End If

        Try
            Sqlconnection1.Open()
            strReturnValue = insertcmd.ExecuteScalar.ToString
            xmlCostItem.SetAttribute("IsUpdatedDB", "True")

            xmlCostItem.SetAttribute("Id", strReturnValue)
            Sqlconnection1.Close()

        Finally
            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try

    End Sub
    Private Sub DeleteReportCostXml(ByVal xmlCostItem As XmlElement, ByVal xmlReportMainInfo As XmlElement)
        Dim deletecmd As SqlCommand

        deletecmd = New SqlCommand
        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        deletecmd.CommandText = "dbo.[IncidentCostDelete]"
        deletecmd.CommandType = CommandType.StoredProcedure
        deletecmd.Connection = Sqlconnection1

        deletecmd.Parameters.Clear()

        deletecmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        deletecmd.Parameters.Add(New SqlParameter("@pk_IncidentCost", SqlDbType.Int, 4))

        deletecmd.Parameters(0).Value = CInt(xmlReportMainInfo.GetAttribute("RecorderId"))

        deletecmd.Parameters(1).Value = CInt(xmlCostItem.GetAttribute("Id"))

        Try
            Sqlconnection1.Open()
            deletecmd.ExecuteNonQuery()
            Sqlconnection1.Close()

        Finally
            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try

    End Sub


    Private Sub SyncHateCrimeXml(ByVal xmlReportMainInfo As XmlElement)
        Dim xmlCaseMainInfo As XmlElement 'root node
        Dim xmlReportHateCrimeIncident As XmlElement
        Dim xmlReportHateCrimeList As XmlNodeList
        Dim strIsUpdatedDB As String
        Dim strIsDeleted As String
        Dim i As Integer
        Dim iHateCount

        xmlCaseMainInfo = xmlReportMainInfo.SelectSingleNode("CaseMainInfo/HateCrimeIncidents")
        xmlReportHateCrimeList = xmlCaseMainInfo.SelectNodes("HateCrimeIncident")
        iHateCount = xmlReportHateCrimeList.Count

        For i = 0 To iHateCount - 1
            xmlReportHateCrimeIncident = xmlReportHateCrimeList.Item(i)

            strIsUpdatedDB = xmlReportHateCrimeIncident.GetAttribute("IsUpdatedDB")
            strIsDeleted = xmlReportHateCrimeIncident.GetAttribute("IsDeleted")

            If strIsUpdatedDB = "False" Then
                InsertHateCrimeXml(xmlReportHateCrimeIncident, xmlReportMainInfo)
            End If

            If strIsDeleted = "True" Then
                DeleteHateCrimeXml(xmlReportHateCrimeIncident, xmlReportMainInfo)
            End If
        Next

    End Sub
    Private Sub InsertHateCrimeXml(ByVal xmlHateCrimeIncident As XmlElement, ByVal xmlReportMainInfo As XmlElement)
        Dim insertcmd As SqlClient.SqlCommand

        insertcmd = New SqlClient.SqlCommand
        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        insertcmd.CommandText = "dbo.[ReportHateCrimeInsert]"
        insertcmd.CommandType = CommandType.StoredProcedure
        insertcmd.Connection = Sqlconnection1

        insertcmd.Parameters.Clear()

        insertcmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        insertcmd.Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))
        insertcmd.Parameters.Add(New SqlParameter("@fk_HateCrimeType", SqlDbType.Int, 4))


        insertcmd.Parameters(0).Value = CInt(xmlReportMainInfo.GetAttribute("RecorderId"))
        insertcmd.Parameters(1).Value = New Guid(xmlReportMainInfo.GetAttribute("ReportId"))
        insertcmd.Parameters(2).Value = CInt(xmlHateCrimeIncident.GetAttribute("Id"))

        Try
            Sqlconnection1.Open()
            insertcmd.ExecuteNonQuery()
            Sqlconnection1.Close()

        Finally
            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try

    End Sub
    Private Sub DeleteHateCrimeXml(ByVal xmlHateCrimeIncident As XmlElement, ByVal xmlReportMainInfo As XmlElement)
        Dim deletecmd As SqlCommand

        deletecmd = New SqlCommand
        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        deletecmd.CommandText = "dbo.[ReportHateCrimeDelete]"
        deletecmd.CommandType = CommandType.StoredProcedure
        deletecmd.Connection = Sqlconnection1

        deletecmd.Parameters.Clear()

        deletecmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        deletecmd.Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))
        deletecmd.Parameters.Add(New SqlParameter("@fk_HateCrimeType", SqlDbType.Int, 4))

        deletecmd.Parameters(0).Value = CInt(xmlReportMainInfo.GetAttribute("RecorderId"))
        deletecmd.Parameters(1).Value = New Guid(xmlReportMainInfo.GetAttribute("ReportId"))
        deletecmd.Parameters(2).Value = CInt(xmlHateCrimeIncident.GetAttribute("Id"))

        Try
            Sqlconnection1.Open()
            deletecmd.ExecuteNonQuery()
            Sqlconnection1.Close()
        Finally
            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try
    End Sub

    Private Sub SyncInjuredPerson(ByVal xmlReport As XmlElement)
        Dim xmlReportMainInfo As XmlElement
        Dim xmlInjuredPersons As XmlElement 'root node
        Dim xmlInjuredPerson As XmlElement
        Dim xmlInjuredPersonList As XmlNodeList
        Dim strIsUpdatedDB As String
        Dim strIsDeleted As String
        Dim i As Integer
        Dim iNumber

        xmlReportMainInfo = xmlReport.SelectSingleNode("ReportMainInfo")
        xmlInjuredPersons = xmlReportMainInfo.SelectSingleNode("InjuryInfo/InjuredPersons")
        xmlInjuredPersonList = xmlInjuredPersons.SelectNodes("InjuredPerson")
        iNumber = xmlInjuredPersonList.Count

        For i = 0 To iNumber - 1
            xmlInjuredPerson = xmlInjuredPersonList.Item(i)
            strIsUpdatedDB = xmlInjuredPerson.GetAttribute("IsUpdatedDB")
            strIsDeleted = xmlInjuredPerson.GetAttribute("IsDeleted")


            If strIsUpdatedDB = "False" Then
                InsertInjuredPersonXml(xmlInjuredPerson, xmlReport)
            End If

        Next

    End Sub
    Private Sub InsertInjuredPersonXml(ByVal xmlInjuredPerson As XmlElement, ByVal xmlReport As XmlElement)
        Dim xmlReportMainInfo As XmlElement
        Dim strInjuredPersonId As String
        Dim insertcmd As SqlClient.SqlCommand

        xmlReportMainInfo = xmlReport.SelectSingleNode("ReportMainInfo")

        insertcmd = New SqlClient.SqlCommand
        insertcmd.Parameters.Clear()
        Sqlconnection1.ConnectionString = Application("SQLConnectionString")

        insertcmd.CommandText = "dbo.[EntityAdditionalInfoUpdate]"
        insertcmd.CommandType = CommandType.StoredProcedure
        insertcmd.Connection = Sqlconnection1

        insertcmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        insertcmd.Parameters.Add(New SqlParameter("@pk_Entity", SqlDbType.Int, 4))
        insertcmd.Parameters.Add(New SqlParameter("@IsInjured", SqlDbType.Bit, 1))

        insertcmd.Parameters(0).Value = CInt(xmlReportMainInfo.GetAttribute("RecorderId"))

        strInjuredPersonId = xmlInjuredPerson.GetAttribute("Id")
        If strInjuredPersonId <> "-1" Then
            'entity added but not in db yet
            Dim xmlNewServedent As XmlElement
            Dim strNewServedentId As String
            xmlNewServedent = xmlReport.SelectSingleNode("Contacts/Contact[@entityId ='" & strInjuredPersonId & "']")
            If Not xmlNewServedent Is Nothing Then
                If xmlNewServedent.GetAttribute("IsNewContact") = "True" Then
                    strNewServedentId = xmlNewServedent.GetAttribute("NewentityId") 'get the ID After Insertion
                    If Not strNewServedentId Is Nothing Then
                        strInjuredPersonId = strNewServedentId
                    End If
                End If
            End If
            insertcmd.Parameters(1).Value = CInt(strInjuredPersonId)
        End If

        insertcmd.Parameters(2).Value = 1

        Try
            Sqlconnection1.Open()
            insertcmd.ExecuteNonQuery()
            Sqlconnection1.Close()
        Finally
            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try
    End Sub
    Private Sub SyncOfficeWitness(ByVal xmlReportMainInfo As XmlElement)
        Dim xmlOfficeWitnesses As XmlElement 'root node
        Dim xmlWitness As XmlElement
        Dim xmlWitnessList As XmlNodeList
        Dim strIsUpdatedDB As String
        Dim strIsDeleted As String
        Dim i As Integer
        Dim iWitnessCount

        xmlOfficeWitnesses = xmlReportMainInfo.SelectSingleNode("TheftInfo/OfficeWitnesses")
        xmlWitnessList = xmlOfficeWitnesses.SelectNodes("OfficeWitness")
        iWitnessCount = xmlWitnessList.Count

        For i = 0 To iWitnessCount - 1
            xmlWitness = xmlWitnessList.Item(i)

            strIsUpdatedDB = xmlWitness.GetAttribute("IsUpdatedDB")

            strIsDeleted = xmlWitness.GetAttribute("IsDeleted")

            If strIsUpdatedDB = "False" Then
                InsertOfficeWitnessXml(xmlWitness, xmlReportMainInfo)
            End If

            If strIsDeleted = "True" Then
                DeleteOfficeWitnessXml(xmlWitness, xmlReportMainInfo)
            End If
        Next
    End Sub

End Class
