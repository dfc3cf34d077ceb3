Option Strict Off
Option Explicit On

Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports System.Web.UI
Imports Telerik.WebControls
Imports System.Web.UI.WebControls
Imports System.Xml
Imports System.Data.SqlClient

Partial Public Class SyncOfflineXml
    Inherits System.Web.UI.Page

    Private Sub InsertExternalAgencyXml(ByVal xmlExternalAgencyInfo As XmlElement, ByVal xmlReportMainInfo As XmlElement)
        Dim InsertCmd As New SqlClient.SqlCommand
        Dim RetValue As String
        InsertCmd.CommandType = CommandType.StoredProcedure
        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        InsertCmd.Connection = Sqlconnection1
        InsertCmd.CommandText = "dbo.[reportagencyinsert]"

        'Variables used for the population of the working table
        InsertCmd.Parameters.Add(New SqlClient.SqlParameter("@fk_user", SqlDbType.Int, 4))
        InsertCmd.Parameters.Add(New SqlClient.SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))
        InsertCmd.Parameters.Add(New SqlClient.SqlParameter("@fk_Agency", SqlDbType.Int, 4))
        InsertCmd.Parameters.Add(New SqlClient.SqlParameter("@SpecificInfo", SqlDbType.VarChar, 100))
        InsertCmd.Parameters.Add(New SqlClient.SqlParameter("@CaseNumber", SqlDbType.VarChar, 50))
        InsertCmd.Parameters.Add(New SqlClient.SqlParameter("@Note", SqlDbType.VarChar, 500))
        InsertCmd.Parameters.Add(New SqlClient.SqlParameter("@ContactId", SqlDbType.VarChar, 20))
        InsertCmd.Parameters.Add(New SqlClient.SqlParameter("@ContactName", SqlDbType.VarChar, 50))
        InsertCmd.Parameters.Add(New SqlClient.SqlParameter("@ContactTime", SqlDbType.SmallDateTime, 4))
        InsertCmd.Parameters.Add(New SqlClient.SqlParameter("@ArrivalTime", SqlDbType.SmallDateTime, 4))
        InsertCmd.Parameters.Add(New SqlClient.SqlParameter("@ClearedTime", SqlDbType.SmallDateTime, 4))
        InsertCmd.Parameters(0).Value = CInt(xmlReportMainInfo.GetAttribute("RecorderId"))

        InsertCmd.Parameters(1).Value = New System.Guid(xmlReportMainInfo.GetAttribute("ReportId"))
        Dim xNode As XmlElement
        xNode = xmlExternalAgencyInfo.SelectSingleNode("ExternalAgency")
        Dim AgencyId = xNode.GetAttribute("Id")
        If Not (AgencyId = "-1") Then
            InsertCmd.Parameters(2).Value = CInt(AgencyId)
        End If
        Dim xSpecificInfo As String
        xSpecificInfo = xmlExternalAgencyInfo.SelectSingleNode("SpecificInformation").InnerText
        If xSpecificInfo IsNot String.Empty Then
            InsertCmd.Parameters(3).Value = xSpecificInfo
        End If
        Dim xCasenumber As String
        xCasenumber = xmlExternalAgencyInfo.SelectSingleNode("ReferencedExternalReportNumber").InnerText
        If xCasenumber IsNot String.Empty Then
            InsertCmd.Parameters(4).Value = xCasenumber
        End If
        Dim xNote As String
        xNote = xmlExternalAgencyInfo.SelectSingleNode("Note").InnerText
        If xNote IsNot String.Empty Then
            InsertCmd.Parameters(5).Value = xNote
        End If
        Dim BadgeNumber As String
        BadgeNumber = xmlExternalAgencyInfo.SelectSingleNode("BadgeNumber").InnerText
        If BadgeNumber IsNot String.Empty Then
            InsertCmd.Parameters("@ContactId").Value = BadgeNumber
        End If
        Dim xPersonContacted As String
        xPersonContacted = xmlExternalAgencyInfo.SelectSingleNode("PersonContacted").InnerText
        If xPersonContacted IsNot String.Empty Then
            InsertCmd.Parameters("@ContactName").Value = xPersonContacted
        End If
        Dim xContacted As XmlElement
        xContacted = xmlExternalAgencyInfo.SelectSingleNode("Contacted")
        Dim xContactedTime As String
        Dim xContactedDate As String
        xContactedDate = xContacted.SelectSingleNode("Date").InnerText
        xContactedTime = xContacted.SelectSingleNode("Time").InnerText
        xContactedTime = CheckTimeFormat(xContactedTime)
        If Not xContactedDate Is String.Empty And Not xContactedTime Is String.Empty Then
            Dim ContactedDateTime
            ContactedDateTime = xContactedDate & " " & xContactedTime
            Dim xContactedDateTime As DateTime = DateTime.Parse(ContactedDateTime)
            InsertCmd.Parameters("@ContactTime").Value = xContactedDateTime
        End If
        Dim xArrived As XmlElement
        xArrived = xmlExternalAgencyInfo.SelectSingleNode("Arrived")
        Dim xArrivedDate As String
        Dim xArrivedTime As String
        xArrivedDate = xArrived.SelectSingleNode("Date").InnerText
        xArrivedTime = xArrived.SelectSingleNode("Time").InnerText
        xArrivedTime = CheckTimeFormat(xArrivedTime)
        If Not xArrivedDate Is String.Empty And Not xArrivedTime Is String.Empty Then
            Dim ArrivedDateTime
            ArrivedDateTime = xArrivedDate & " " & xArrivedTime
            Dim xArrivedDateTime As DateTime = DateTime.Parse(ArrivedDateTime)
            InsertCmd.Parameters("@ArrivalTime").Value = xArrivedDateTime
        End If
        Dim xCleared As XmlElement
        xCleared = xmlExternalAgencyInfo.SelectSingleNode("Cleared")
        Dim xClearedDate As String
        Dim xClearedTime As String
        xClearedDate = xCleared.SelectSingleNode("Date").InnerText
        xClearedTime = xCleared.SelectSingleNode("Time").InnerText
        xClearedTime = CheckTimeFormat(xClearedTime)
        If Not xClearedDate Is String.Empty And Not xClearedTime Is String.Empty Then
            Dim ClearedDateTime
            ClearedDateTime = xClearedDate & " " & xClearedTime
            Dim xClearedDateTime As DateTime = DateTime.Parse(ClearedDateTime)
            InsertCmd.Parameters("@ClearedTime").Value = xClearedDateTime
        End If
        Try
            Sqlconnection1.Open()
            RetValue = InsertCmd.ExecuteScalar().ToString()
            xmlExternalAgencyInfo.SetAttribute("Id", RetValue)
            xmlExternalAgencyInfo.SetAttribute("IsUpdatedDB", "True")
            Sqlconnection1.Close()
        Finally
            If Sqlconnection1.State = Data.ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try
    End Sub
    Private Sub UpdateExternalAgencyXml(ByVal xmlExternalAgencyInfo As XmlElement, ByVal xmlReportMainInfo As XmlElement)
        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        Dim UpdateCmd As New SqlClient.SqlCommand
        UpdateCmd.Connection = Sqlconnection1
        UpdateCmd.CommandText = "dbo.[ReportAgencyUpdate]"
        UpdateCmd.CommandType = CommandType.StoredProcedure
        'Variables used for the population of the working table
        UpdateCmd.Parameters.Add(New SqlClient.SqlParameter("@pk_ReportAgency", SqlDbType.Int, 4))
        UpdateCmd.Parameters.Add(New SqlClient.SqlParameter("@fk_User", SqlDbType.Int, 4))
        UpdateCmd.Parameters.Add(New SqlClient.SqlParameter("@fk_Agency", SqlDbType.Int, 4))
        UpdateCmd.Parameters.Add(New SqlClient.SqlParameter("@SpecificInfo", SqlDbType.VarChar, 100))
        UpdateCmd.Parameters.Add(New SqlClient.SqlParameter("@CaseNumber", SqlDbType.VarChar, 50))
        UpdateCmd.Parameters.Add(New SqlClient.SqlParameter("@Note", SqlDbType.VarChar, 500))
        UpdateCmd.Parameters.Add(New SqlClient.SqlParameter("@ContactId", SqlDbType.VarChar, 50))
        UpdateCmd.Parameters.Add(New SqlClient.SqlParameter("@ContactName", SqlDbType.VarChar, 50))
        UpdateCmd.Parameters.Add(New SqlClient.SqlParameter("@ContactTime", SqlDbType.SmallDateTime, 4))
        UpdateCmd.Parameters.Add(New SqlClient.SqlParameter("@ArrivalTime", SqlDbType.SmallDateTime, 4))
        UpdateCmd.Parameters.Add(New SqlClient.SqlParameter("@ClearedTime", SqlDbType.SmallDateTime, 4))
        UpdateCmd.Parameters(0).Value = CInt(xmlExternalAgencyInfo.GetAttribute("Id"))
        UpdateCmd.Parameters(1).Value = CInt(xmlReportMainInfo.GetAttribute("RecorderId"))
        Dim xNode As XmlElement
        xNode = xmlExternalAgencyInfo.SelectSingleNode("ExternalAgency")
        Dim AgencyId = xNode.GetAttribute("Id")
        If Not (AgencyId = "-1") Then
            UpdateCmd.Parameters(2).Value = CInt(AgencyId)
        End If
        Dim xSpecificInfo As String
        xSpecificInfo = xmlExternalAgencyInfo.SelectSingleNode("SpecificInformation").InnerText
        If xSpecificInfo IsNot String.Empty Then
            UpdateCmd.Parameters(3).Value = xSpecificInfo
        End If
        Dim xCaseNumber As String
        xCaseNumber = xmlExternalAgencyInfo.SelectSingleNode("ReferencedExternalReportNumber").InnerText
        If xCaseNumber IsNot String.Empty Then
            UpdateCmd.Parameters(4).Value = xCaseNumber
        End If
        Dim xNote As String
        xNote = xmlExternalAgencyInfo.SelectSingleNode("Note").InnerText
        If xNote IsNot String.Empty Then
            UpdateCmd.Parameters(5).Value = xNote
        End If
        Dim BadgeNumber As String
        BadgeNumber = xmlExternalAgencyInfo.SelectSingleNode("BadgeNumber").InnerText
        If BadgeNumber IsNot String.Empty Then
            UpdateCmd.Parameters("@ContactId").Value = BadgeNumber
        End If
        Dim xPersonContacted As String
        xPersonContacted = xmlExternalAgencyInfo.SelectSingleNode("PersonContacted").InnerText
        If xPersonContacted IsNot String.Empty Then
            UpdateCmd.Parameters("@ContactName").Value = xPersonContacted
        End If
        Dim xContacted As XmlElement
        xContacted = xmlExternalAgencyInfo.SelectSingleNode("Contacted")
        Dim xContactedTime As String
        Dim xContactedDate As String
        xContactedDate = xContacted.SelectSingleNode("Date").InnerText
        xContactedTime = xContacted.SelectSingleNode("Time").InnerText
        xContactedTime = CheckTimeFormat(xContactedTime)
        If Not xContactedDate Is String.Empty And Not xContactedTime Is String.Empty Then
            Dim ContactedDateTime
            ContactedDateTime = xContactedDate & " " & xContactedTime
            Dim xContactedDateTime As DateTime = DateTime.Parse(ContactedDateTime)
            UpdateCmd.Parameters("@ContactTime").Value = xContactedDateTime
        End If
        Dim xArrived As XmlElement
        xArrived = xmlExternalAgencyInfo.SelectSingleNode("Arrived")
        Dim xArrivedDate As String
        Dim xArrivedTime As String
        xArrivedDate = xArrived.SelectSingleNode("Date").InnerText
        xArrivedTime = xArrived.SelectSingleNode("Time").InnerText
        xArrivedTime = CheckTimeFormat(xArrivedTime)
        If Not xArrivedDate Is String.Empty And Not xArrivedTime Is String.Empty Then
            Dim ArrivedDateTime
            ArrivedDateTime = xArrivedDate & " " & xArrivedTime
            Dim xArrivedDateTime As DateTime = DateTime.Parse(ArrivedDateTime)
            UpdateCmd.Parameters("@ArrivalTime").Value = xArrivedDateTime
        End If
        Dim xCleared As XmlElement
        xCleared = xmlExternalAgencyInfo.SelectSingleNode("Cleared")
        Dim xClearedDate As String
        Dim xClearedTime As String
        xClearedDate = xCleared.SelectSingleNode("Date").InnerText
        xClearedTime = xCleared.SelectSingleNode("Time").InnerText
        xClearedTime = CheckTimeFormat(xClearedTime)
        If Not xClearedDate Is String.Empty And Not xClearedTime Is String.Empty Then
            Dim ClearedDateTime
            ClearedDateTime = xClearedDate & " " & xClearedTime
            Dim xClearedDateTime As DateTime = DateTime.Parse(ClearedDateTime)
            UpdateCmd.Parameters("@ClearedTime").Value = xClearedDateTime
        End If
        Try
            Sqlconnection1.Open()
            UpdateCmd.ExecuteNonQuery()
            Sqlconnection1.Close()
        Finally
            If Sqlconnection1.State = Data.ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try
    End Sub
    Private Sub DeleteExternalAgencyXml(ByVal xmlExternalAgencyInfo As XmlElement, ByVal xmlReportMainInfo As XmlElement)
        Dim DeleteCmd As New SqlClient.SqlCommand()
        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        DeleteCmd.Connection = Sqlconnection1
        DeleteCmd.CommandText = "dbo.[ReportAgencyDelete]"
        DeleteCmd.CommandType = CommandType.StoredProcedure
        DeleteCmd.Parameters.Add(New SqlClient.SqlParameter("@fk_user", SqlDbType.Int, 4))
        DeleteCmd.Parameters.Add(New SqlClient.SqlParameter("@fk_reportagency", SqlDbType.Int, 4))
        DeleteCmd.Parameters(0).Value = CInt(xmlReportMainInfo.GetAttribute("RecorderId"))
        DeleteCmd.Parameters(1).Value = CInt(xmlExternalAgencyInfo.GetAttribute("Id"))
        Try
            Sqlconnection1.Open()
            DeleteCmd.ExecuteNonQuery()
            Sqlconnection1.Close()
        Finally
            If Sqlconnection1.State = Data.ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try
    End Sub

    Private Sub SyncCleryDataXml(ByVal xmlReport As XmlElement)
        Dim xmlReportMainInfo As XmlElement
        xmlReportMainInfo = xmlReport.SelectSingleNode("ReportMainInfo")
        Dim xmlClerydata As XmlElement
        Dim xmlClerydataId As String
        xmlClerydata = xmlReport.SelectSingleNode("Clerydata")
        xmlClerydataId = xmlClerydata.GetAttribute("Id")
        If xmlClerydataId Is String.Empty Then
            InsertCleryXml(xmlClerydata, xmlReportMainInfo)
        End If
        UpdateCleryxml(xmlClerydata, xmlReportMainInfo) 'Update clery incident
        UpdateReportCleryXml(xmlClerydata, xmlReportMainInfo) 'Update report clery info

        'Sync Clery offenders
        SyncCleryOffenderXml(xmlClerydata, xmlReportMainInfo)

        'Sync Clery offences
        SyncCleryCrimeXml(xmlClerydata, xmlReportMainInfo)

    End Sub
    Private Sub InsertCleryXml(ByVal xmlClerydata As XmlElement, ByVal xmlReportMainInfo As XmlElement)
        Dim InsertCmd As New SqlClient.SqlCommand
        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        With InsertCmd
            .Connection = Sqlconnection1
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ReportCleryIncidentInsert"
            Dim RetValue As String
            'Variables used for the population of the working table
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

            .Parameters(0).Value = CInt(xmlReportMainInfo.GetAttribute("RecorderId"))
            .Parameters(1).Value = New System.Guid(xmlReportMainInfo.GetAttribute("ReportId"))
            Dim xRace As String
            xRace = xmlClerydata.SelectSingleNode("Race").InnerText
            If xRace = "True" Then
                .Parameters(2).Value = True
            Else
                .Parameters(2).Value = False
            End If
            Dim xSexualOrientation As String
            xSexualOrientation = xmlClerydata.SelectSingleNode("SexualOrientation").InnerText
            If xSexualOrientation = "True" Then
                .Parameters(3).Value = True
            Else
                .Parameters(3).Value = False
            End If
            Dim xGender As String
            xGender = xmlClerydata.SelectSingleNode("Gender").InnerText
            If xGender = "True" Then
                .Parameters(4).Value = True
            Else
                .Parameters(4).Value = False
            End If
            Dim xEthinicity As String
            xEthinicity = xmlClerydata.SelectSingleNode("Ethinicity").InnerText
            If xEthinicity = "True" Then
                .Parameters(5).Value = True
            Else
                .Parameters(5).Value = False
            End If
            Dim xReligion As String
            xReligion = xmlClerydata.SelectSingleNode("Religion").InnerText
            If xReligion = "True" Then
                .Parameters(6).Value = True
            Else
                .Parameters(6).Value = False
            End If
            Dim xDisability As String
            xDisability = xmlClerydata.SelectSingleNode("Disability").InnerText
            If xDisability = "True" Then
                .Parameters(7).Value = True
            Else
                .Parameters(7).Value = False
            End If

            Dim xmlLocationData As XmlElement
            xmlLocationData = xmlClerydata.SelectSingleNode("LocationData")
            Dim xmlLocationDataId = xmlLocationData.GetAttribute("Id")
            If Not (xmlLocationDataId = "-1") Then
                .Parameters(9).Value = CInt(xmlLocationDataId)
            End If
            Dim xIsStudentHousing As String
            xIsStudentHousing = xmlClerydata.SelectSingleNode("IsStudentHousing").InnerText
            If xIsStudentHousing = "True" Then
                .Parameters(8).Value = True
            Else
                .Parameters(8).Value = False
            End If
            Dim xOther As String
            xOther = xmlClerydata.SelectSingleNode("Other").InnerText
            If xOther = "True" Then
                .Parameters(10).Value = True
            Else
                .Parameters(10).Value = False
            End If

            Try
                Sqlconnection1.Open()
                RetValue = .ExecuteScalar().ToString()
                xmlClerydata.SetAttribute("Id", RetValue)
            Finally
                If Sqlconnection1.State = Data.ConnectionState.Open Then
                    Sqlconnection1.Close()
                End If
            End Try
        End With
    End Sub
    Private Sub UpdateCleryxml(ByVal xmlClerydata As XmlElement, ByVal xmlReportMainInfo As XmlElement)
        Dim UpdateCmd As New SqlClient.SqlCommand
        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        With UpdateCmd
            .Connection = Sqlconnection1
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ReportCleryIncidentUpdate"
            'Variables used for the population of the working table
            .Parameters.Add("@fk_User", SqlDbType.Int, 4)
            .Parameters.Add("@fk_Report", SqlDbType.UniqueIdentifier, 16)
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
            .Parameters(0).Value = CInt(xmlReportMainInfo.GetAttribute("RecorderId"))
            .Parameters(1).Value = New System.Guid(xmlReportMainInfo.GetAttribute("ReportId"))
            .Parameters(2).Value = CInt(xmlClerydata.GetAttribute("Id"))
            Dim xRace As String
            xRace = xmlClerydata.SelectSingleNode("Race").InnerText
            If xRace = "True" Then
                .Parameters(3).Value = True
            Else
                .Parameters(3).Value = False
            End If
            Dim xSexualOrientation As String
            xSexualOrientation = xmlClerydata.SelectSingleNode("SexualOrientation").InnerText
            If xSexualOrientation = "True" Then
                .Parameters(4).Value = True
            Else
                .Parameters(4).Value = False
            End If
            Dim xGender As String
            xGender = xmlClerydata.SelectSingleNode("Gender").InnerText
            If xGender = "True" Then
                .Parameters(5).Value = True
            Else
                .Parameters(5).Value = False
            End If
            Dim xEthinicity As String
            xEthinicity = xmlClerydata.SelectSingleNode("Ethinicity").InnerText
            If xEthinicity = "True" Then
                .Parameters(6).Value = True
            Else
                .Parameters(6).Value = False
            End If
            Dim xReligion As String
            xReligion = xmlClerydata.SelectSingleNode("Religion").InnerText
            If xReligion = "True" Then
                .Parameters(7).Value = True
            Else
                .Parameters(7).Value = False
            End If
            Dim xDisability As String
            xDisability = xmlClerydata.SelectSingleNode("Disability").InnerText
            If xDisability = "True" Then
                .Parameters(8).Value = True
            Else
                .Parameters(8).Value = False
            End If
            Dim xmlLocationData As XmlElement
            xmlLocationData = xmlClerydata.SelectSingleNode("LocationData")
            Dim xmlLocationDataId = xmlLocationData.GetAttribute("Id")
            If Not (xmlLocationDataId = "-1") Then
                .Parameters(10).Value = CInt(xmlLocationDataId)
            End If
            Dim xIsStudentHousing As String
            xIsStudentHousing = xmlClerydata.SelectSingleNode("IsStudentHousing").InnerText
            If xIsStudentHousing = "True" Then
                .Parameters(9).Value = True
            Else
                .Parameters(9).Value = False
            End If
            Dim xOther As String
            xOther = xmlClerydata.SelectSingleNode("Other").InnerText
            If xOther = "True" Then
                .Parameters(11).Value = True
            Else
                .Parameters(11).Value = False
            End If

            Try
                Sqlconnection1.Open()
                .ExecuteNonQuery()
            Finally
                If Sqlconnection1.State = Data.ConnectionState.Open Then
                    Sqlconnection1.Close()
                End If
            End Try
        End With
    End Sub
    Private Sub UpdateReportCleryXml(ByVal xmlClerydata As XmlElement, ByVal xmlReportMainInfo As XmlElement)
        Dim UpdateCmd As New SqlClient.SqlCommand
        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        With UpdateCmd
            .Connection = Sqlconnection1
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ReportCleryUpdate"
            'Variables used for the population of the working table
            .Parameters.Add("@fk_User", SqlDbType.Int, 4)
            .Parameters.Add("@fk_Report", SqlDbType.UniqueIdentifier, 16)
            .Parameters.Add("@fk_CleryIncident", SqlDbType.Int, 4)
            .Parameters.Add("@IsCleryReviewed", SqlDbType.Bit, 1)
            .Parameters(0).Value = CInt(xmlReportMainInfo.GetAttribute("RecorderId"))
            .Parameters(1).Value = New System.Guid(xmlReportMainInfo.GetAttribute("ReportId"))
            .Parameters(2).Value = CInt(xmlClerydata.GetAttribute("Id"))
            Dim xMark As String
            xMark = xmlClerydata.SelectSingleNode("MarkCleryInformation").InnerText()
            If xMark = "True" Then
                .Parameters(3).Value = True
            Else
                .Parameters(3).Value = False
            End If
            Try
                Sqlconnection1.Open()
                .ExecuteNonQuery()
                Sqlconnection1.Close()
            Finally
                If Sqlconnection1.State = Data.ConnectionState.Open Then
                    Sqlconnection1.Close()
                End If
            End Try
        End With
    End Sub
    Private Sub SyncCleryOffenderXml(ByVal xmlClerydata As XmlElement, ByVal xmlReportMainInfo As XmlElement)
        Dim xOffenderList As XmlElement
        Dim xOffenderNodes As XmlNodeList
        Dim xOffenderNode As XmlElement
        Dim xOffenderCount As Object
        Dim i As Integer
        xOffenderList = xmlClerydata.SelectSingleNode("OffenderList")
        xOffenderNodes = xOffenderList.SelectNodes("Person")
        xOffenderCount = xOffenderNodes.Count()
        'First make all previous cleryoffenders inactive 
        DeleteCleryOffenderXml(xmlClerydata, xmlReportMainInfo)
        For i = 0 To CInt(xOffenderCount - 1)
            xOffenderNode = xOffenderNodes(i)
            Dim xIsDeleted As String
            xIsDeleted = xOffenderNode.GetAttribute("IsDeleted")
            If xIsDeleted = "False" Then
                InsertCleryOffenderXml(xOffenderNode, xmlClerydata, xmlReportMainInfo)
            End If
        Next
    End Sub


End Class
