Imports Zenmerel.Framework
Imports ZenmerelExtensibility
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports Microsoft.VisualBasic
Imports System
Imports System.Web
Imports System.Data
Imports System.Data.SqlClient
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Xml
Imports System.Xml.XPath
Imports System.Xml.Xsl
Imports System.Security.Permissions
Imports System.Security.Principal
Imports System.Globalization
Imports ActiveReports.Document
Imports ActiveReports.Web

Partial Public Class ReportSync
    Inherits System.Web.UI.Page

#Region "UpdateCitationReport"

    Private Sub UpdateCitationReportXml(ByVal xmlReportMainInfo As System.Xml.XmlElement)
        Dim xmlCitationMainInfo As System.Xml.XmlElement = xmlReportMainInfo.SelectSingleNode("CitationMainInfo")
        Dim cmd As New System.Data.SqlClient.SqlCommand()

        cmd.CommandText = "dbo.[CitationReportUpdate]"
        cmd.CommandType = CommandType.StoredProcedure
        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        cmd.Connection = Sqlconnection1


        cmd.Parameters.Clear()

        cmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fk_User", System.Data.SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@pk_Report", SqlDbType.UniqueIdentifier, 16))
        cmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@ActivityTime", System.Data.SqlDbType.DateTime, 8))
        cmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fk_Status", System.Data.SqlDbType.Int, 4))
        cmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fk_Location", System.Data.SqlDbType.Int, 4))
        cmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@StreetNumber", System.Data.SqlDbType.VarChar, 20))
        cmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fk_Direction", System.Data.SqlDbType.Int, 4))
        cmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@street", System.Data.SqlDbType.VarChar, 50))
        cmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fk_StreetType", System.Data.SqlDbType.Int, 4))
        cmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Apartment", System.Data.SqlDbType.VarChar, 20))
        cmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@ReferenceNumber", System.Data.SqlDbType.VarChar, 20))
        cmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fk_Statute", System.Data.SqlDbType.Int, 4))
        cmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fk_disposition", System.Data.SqlDbType.Int, 4))
        cmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@DueDate", System.Data.SqlDbType.DateTime, 8))
        cmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@IsWarning", System.Data.SqlDbType.Bit, 1))
        cmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@FineAmount", System.Data.SqlDbType.Money, 8))
        cmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@PermitNumber", System.Data.SqlDbType.VarChar, 50))
        cmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@RecordDate", System.Data.SqlDbType.DateTime, 8))
        cmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fk_TrafficStop", System.Data.SqlDbType.UniqueIdentifier, 4))


        Dim streetNumber, street, strAppartment As String
        Dim StreetTypeId, DirectionId As Object

        Dim strCitationDate, strCitattionTime As String
        Dim strCitationNumber As String

        Dim xmlCitationDisposition As XmlElement
        Dim strDispositionId As String

        Dim xmlLocation As XmlElement
        Dim strLocationId As String

        Dim xmlCitationOccured As XmlElement
        Dim strPaymentDueDate As String
        Dim xmlDirection As XmlElement
        Dim xmlStreetType As XmlElement
        Dim xmlSpecificLocation As XmlElement
        Dim xmlIsWarning As XmlElement
        Dim strWarning As String
        Dim strPermitNo As String

        Dim strOfficerId As String
        Dim xmlOfficer As XmlElement



        Dim culture As System.Globalization.CultureInfo
        Dim culturestr As String
        Dim reportdate As DateTime

        If Not (xmlReportMainInfo.GetAttribute("RecordDate") Is Nothing Or xmlReportMainInfo.GetAttribute("RecordDate") = "") Then
            If Me.Page.Application("DateFormatOverride") <> Nothing And Me.Page.Application("DateFormatOverride") <> "" Then
                culture = New System.Globalization.CultureInfo("en-US")
                System.Threading.Thread.CurrentThread.CurrentCulture = culture
                System.Threading.Thread.CurrentThread.CurrentUICulture = culture

                reportdate = Convert.ToDateTime(xmlReportMainInfo.GetAttribute("RecordDate"))
                If Me.Page.Application("DateFormatOverride").ToString = "d/M/yyyy" Then
                    culturestr = "en-AU"
                ElseIf Me.Page.Application("DateFormatOverride").ToString = "M/d/yyyy" Or Me.Page.Application("DateFormatOverride").ToString = "yyyy/MM/dd" Or Me.Page.Application("DateFormatOverride").ToString = "yyyy/M/d" Then
                    culturestr = "en-US"
                End If

                culture = New System.Globalization.CultureInfo(culturestr)
                System.Threading.Thread.CurrentThread.CurrentCulture = culture
                System.Threading.Thread.CurrentThread.CurrentUICulture = culture

                cmd.Parameters("@RecordDate").Value = Convert.ToDateTime(reportdate.ToString(Me.Page.Application("DateFormatOverride")))
            Else
                cmd.Parameters("@RecordDate").Value = Date.Parse(xmlReportMainInfo.GetAttribute("RecordDate"))
            End If
        End If

        xmlOfficer = xmlCitationMainInfo.SelectSingleNode("Officer")
        strOfficerId = xmlOfficer.GetAttribute("Id")

        If Not strOfficerId Is String.Empty Then
            cmd.Parameters(0).Value = CInt(strOfficerId)
        Else
            cmd.Parameters(0).Value = CInt(xmlReportMainInfo.GetAttribute("RecorderId"))
        End If

        cmd.Parameters(1).Value = New Guid(xmlReportMainInfo.GetAttribute("ReportId"))


        xmlCitationOccured = xmlCitationMainInfo.SelectSingleNode("CitationOccured")

        strCitationDate = xmlCitationOccured.SelectSingleNode("Date").InnerText
        strCitattionTime = xmlCitationOccured.SelectSingleNode("Time").InnerText
        strCitattionTime = CheckTimeFormat(strCitattionTime)

        If (Not strCitationDate Is String.Empty) And (Not strCitattionTime Is String.Empty) Then
            Dim dateTimeString As Object = strCitationDate & " " & strCitattionTime
            Dim activityDateTime As DateTime = DateTime.Parse(dateTimeString)
            cmd.Parameters(2).Value = activityDateTime
        End If

        ' grab status of the report 
        If xmlReportMainInfo.GetAttribute("ReportStatus") <> "" Then
            cmd.Parameters(3).Value = CInt(xmlReportMainInfo.GetAttribute("ReportStatus"))
        End If


        xmlLocation = xmlCitationMainInfo.SelectSingleNode("Location")
        strLocationId = xmlLocation.GetAttribute("Id")

        If strLocationId <> "-1" And strLocationId <> "" Then
            cmd.Parameters(4).Value = CInt(strLocationId)
        End If


        xmlSpecificLocation = xmlCitationMainInfo.SelectSingleNode("SpecificLocation")
        street = xmlSpecificLocation.SelectSingleNode("StreetName").InnerText
        streetNumber = xmlSpecificLocation.SelectSingleNode("StreetNumber").InnerText

        xmlDirection = xmlSpecificLocation.SelectSingleNode("Direction")
        DirectionId = xmlDirection.GetAttribute("Id")

        xmlStreetType = xmlSpecificLocation.SelectSingleNode("StreetType")
        StreetTypeId = xmlStreetType.GetAttribute("Id")

        strAppartment = xmlSpecificLocation.SelectSingleNode("Appartment").InnerText


        If street IsNot String.Empty Then
            cmd.Parameters(7).Value = street
        End If


        If streetNumber IsNot String.Empty Then
            cmd.Parameters(5).Value = streetNumber
        End If


        If DirectionId <> "-1" And DirectionId <> "" Then
            cmd.Parameters(6).Value = CInt(DirectionId)
        End If


        If StreetTypeId <> "-1" And StreetTypeId <> "" Then
            cmd.Parameters(8).Value = CInt(StreetTypeId)
        End If

        If strAppartment IsNot String.Empty Then
            cmd.Parameters(9).Value = strAppartment
        End If


        strCitationNumber = xmlCitationMainInfo.SelectSingleNode("CitationNumber").InnerText

        If strCitationNumber IsNot String.Empty Then
            cmd.Parameters(10).Value = strCitationNumber
        End If

        xmlCitationDisposition = xmlCitationMainInfo.SelectSingleNode("CitationDisposition")
        strDispositionId = xmlCitationDisposition.GetAttribute("Id")

        If strDispositionId <> "-1" And strDispositionId <> "" Then
            cmd.Parameters(12).Value = CInt(strDispositionId)
        End If

        strPaymentDueDate = xmlCitationMainInfo.SelectSingleNode("PaymentDueDate").InnerText
        If strPaymentDueDate IsNot String.Empty Then
            cmd.Parameters(13).Value = Date.Parse(strPaymentDueDate)
        End If


        xmlIsWarning = xmlCitationMainInfo.SelectSingleNode("Violation")
        strWarning = xmlIsWarning.GetAttribute("HasWarning")
        If strWarning = "True" Then
            cmd.Parameters(14).Value = True
        Else
            cmd.Parameters(14).Value = False
        End If


        strPermitNo = xmlCitationMainInfo.SelectSingleNode("PermitNumber").InnerText
        If strPermitNo IsNot String.Empty Then
            cmd.Parameters("@PermitNumber").Value = strPermitNo
        Else
            cmd.Parameters("@PermitNumber").Value = System.DBNull.Value
        End If


        cmd.Parameters("@fk_TrafficStop").Value = System.DBNull.Value

        'update the report
        Try
            Sqlconnection1.Open()
            cmd.ExecuteNonQuery()
            Sqlconnection1.Close()
        Finally
            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try

    End Sub
#End Region
#Region "UpdateReports"
    Private Sub SyncActivityReportMainXml(ByVal xmlReport As System.Xml.XmlElement)
        Dim xmlReportMainInfo As System.Xml.XmlElement
        xmlReportMainInfo = xmlReport.SelectSingleNode("ReportMainInfo")

        Call UpdateActivityReportXml(xmlReportMainInfo)

    End Sub

    Private Sub UpdateActivityReportXml(ByVal xmlReportMainInfo As XmlElement)
        Dim xmlActivityMainInfo As XmlElement = xmlReportMainInfo.SelectSingleNode("ActivityMainInfo")
        Dim cmd As New System.Data.SqlClient.SqlCommand()

        cmd.CommandText = "dbo.[ActivityReportUpdate]"
        cmd.CommandType = CommandType.StoredProcedure
        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        cmd.Connection = Sqlconnection1


        cmd.Parameters.Clear()

        cmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fk_User", System.Data.SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@pk_Report", SqlDbType.UniqueIdentifier, 16))
        cmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@ActivityTime", System.Data.SqlDbType.DateTime, 8))
        cmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fk_Status", System.Data.SqlDbType.Int, 4))
        cmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fk_Location", System.Data.SqlDbType.Int, 4))
        cmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@StreetNumber", System.Data.SqlDbType.VarChar, 20))
        cmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fk_Direction", System.Data.SqlDbType.Int, 4))
        cmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Street", System.Data.SqlDbType.VarChar, 50))
        cmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fk_StreetType", System.Data.SqlDbType.Int, 4))
        cmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Apartment", System.Data.SqlDbType.VarChar, 20))
        cmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@ReferenceNumber", System.Data.SqlDbType.VarChar, 20))
        cmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fk_ActivityType", System.Data.SqlDbType.Int, 4))
        cmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fk_Disposition", System.Data.SqlDbType.Int, 4))
        cmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@RecordDate", System.Data.SqlDbType.DateTime, 8))

        Dim xmlDirection As XmlElement
        Dim xmlStreetType As XmlElement
        Dim xmlSpecificLocation As XmlElement
        Dim streetNumber, street, strAppartment As String
        Dim StreetTypeId, DirectionId As Object

        Dim strActivityDate, strActivityTime As String
        Dim strCaseNumber As String

        Dim xmlDisposition As XmlElement
        Dim strDispositionId As Object

        Dim xmlLocation As XmlElement
        Dim strLocationId As String

        Dim xmlActivityOccured As XmlElement
        Dim xmlActivityType As XmlElement
        Dim activityTypeId As Object

        cmd.Parameters(0).Value = CInt(xmlReportMainInfo.GetAttribute("RecorderId"))
        cmd.Parameters(1).Value = New Guid(xmlReportMainInfo.GetAttribute("ReportId"))


        xmlActivityOccured = xmlActivityMainInfo.SelectSingleNode("ActivityOccurred")
        strActivityDate = xmlActivityOccured.SelectSingleNode("Date").InnerText
        strActivityTime = xmlActivityOccured.SelectSingleNode("Time").InnerText
        strActivityTime = CheckTimeFormat(strActivityTime)

        If (Not strActivityDate Is String.Empty) And (Not strActivityTime Is String.Empty) Then
            Dim dateTimeString As Object = strActivityDate & " " & strActivityTime
            Dim activityDateTime As DateTime = DateTime.Parse(dateTimeString)
            cmd.Parameters(2).Value = activityDateTime
        End If

        ' grab status of the report 
        If xmlReportMainInfo.GetAttribute("ReportStatus") <> "" Then
            cmd.Parameters(3).Value = CInt(xmlReportMainInfo.GetAttribute("ReportStatus"))
        End If


        xmlLocation = xmlActivityMainInfo.SelectSingleNode("Location")
        strLocationId = xmlLocation.GetAttribute("Id")

        If strLocationId <> "-1" And strLocationId <> "" Then
            cmd.Parameters(4).Value = CInt(strLocationId)
        End If


        xmlSpecificLocation = xmlActivityMainInfo.SelectSingleNode("SpecificLocation")
        street = xmlSpecificLocation.SelectSingleNode("StreetName").InnerText
        streetNumber = xmlSpecificLocation.SelectSingleNode("StreetNumber").InnerText

        xmlDirection = xmlSpecificLocation.SelectSingleNode("Direction")
        DirectionId = xmlDirection.GetAttribute("Id")

        xmlStreetType = xmlSpecificLocation.SelectSingleNode("StreetType")
        StreetTypeId = xmlStreetType.GetAttribute("Id")

        strAppartment = xmlSpecificLocation.SelectSingleNode("Appartment").InnerText


        If street IsNot String.Empty Then
            cmd.Parameters(7).Value = street
        End If


        If streetNumber IsNot String.Empty Then
            cmd.Parameters(5).Value = streetNumber
        End If


        If DirectionId <> "-1" And DirectionId <> "" Then
            cmd.Parameters(6).Value = CInt(DirectionId)
        End If


        If StreetTypeId <> "-1" And StreetTypeId <> "" Then
            cmd.Parameters(8).Value = CInt(StreetTypeId)
        End If

        If strAppartment IsNot String.Empty Then
            cmd.Parameters(9).Value = strAppartment
        End If


        xmlActivityType = xmlActivityMainInfo.SelectSingleNode("ActivityType")
        activityTypeId = xmlActivityType.GetAttribute("Id")

        If activityTypeId <> "-1" And activityTypeId <> "" Then
            cmd.Parameters(11).Value = CInt(activityTypeId)
        End If


        xmlDisposition = xmlActivityMainInfo.SelectSingleNode("ReportDisposition")
        strDispositionId = xmlDisposition.GetAttribute("Id")

        If strDispositionId <> "-1" And strDispositionId <> "" Then
            cmd.Parameters(12).Value = CInt(strDispositionId)
        End If


        strCaseNumber = xmlActivityMainInfo.SelectSingleNode("CaseNumber").InnerText

        If strCaseNumber IsNot String.Empty Then
            cmd.Parameters(10).Value = strCaseNumber
        End If


        Dim culture As System.Globalization.CultureInfo
        Dim culturestr As String
        Dim reportdate As DateTime
        If Not (xmlReportMainInfo.GetAttribute("RecordDate") Is Nothing Or xmlReportMainInfo.GetAttribute("RecordDate") = "") Then
            If Me.Page.Application("DateFormatOverride") <> Nothing And Me.Page.Application("DateFormatOverride") <> "" Then
                culture = New System.Globalization.CultureInfo("en-US")
                System.Threading.Thread.CurrentThread.CurrentCulture = culture
                System.Threading.Thread.CurrentThread.CurrentUICulture = culture

                reportdate = Convert.ToDateTime(xmlReportMainInfo.GetAttribute("RecordDate"))
                If Me.Page.Application("DateFormatOverride").ToString = "d/M/yyyy" Then
                    culturestr = "en-AU"
                ElseIf Me.Page.Application("DateFormatOverride").ToString = "M/d/yyyy" Or Me.Page.Application("DateFormatOverride").ToString = "yyyy/MM/dd" Or Me.Page.Application("DateFormatOverride").ToString = "yyyy/M/d" Then
                    culturestr = "en-US"
                End If

                culture = New System.Globalization.CultureInfo(culturestr)
                System.Threading.Thread.CurrentThread.CurrentCulture = culture
                System.Threading.Thread.CurrentThread.CurrentUICulture = culture

                cmd.Parameters("@RecordDate").Value = Convert.ToDateTime(reportdate.ToString(Me.Page.Application("DateFormatOverride")))
            Else
                cmd.Parameters("@RecordDate").Value = Date.Parse(xmlReportMainInfo.GetAttribute("RecordDate"))
            End If
        End If

        'update the report
        Try
            Sqlconnection1.Open()
            cmd.ExecuteNonQuery()
            Sqlconnection1.Close()
        Finally
            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try

    End Sub
#End Region
End Class
