Imports System.Data
Imports System.Data.SqlClient
Imports System.Xml
Imports ZENMERELExtensibility
Imports Zenmerel.Exchange.Server
Imports Zenmerel.Exchange.Types
Imports System.IO
Imports JalveZo.ReportPackage
Imports System.Threading
Imports System.Globalization
Imports JalveZo.util
Imports ActiveReportsWeb
Imports ActiveReportsWeb.WebDesigner
Imports Zenmerel.Framework
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports Microsoft.VisualBasic
Imports System
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Xml.XPath
Imports System.Xml.Xsl
Imports System.Security.Permissions
Imports System.Security.Principal
Imports ActiveReports.Document
Imports ActiveReports.Web
Imports Telerik.Web.UI
Imports CuteWebUI
Imports System.Drawing
Imports Infragistics.WebUI.UltraWebTree
Imports Microsoft
Imports log4net
Imports log4net.Appender
Imports log4net.Repository
Imports log4net.Layout
Imports log4net.Config
Imports CrystalDecisions.CrystalReports
Imports CrystalDecisions.ReportSource
Imports Telerik.WebControls
Imports System.Web.HttpServerUtility
Imports System.Math
Imports ZENMEREL.Extensibility
Imports System.Web.Services
Imports System.Web.Script.Serialization
Imports System.Web.Script.Services
Imports System.Net.Mime.MediaTypeNames
Imports System.Data.OleDb
Imports System.IO.Compression
Imports itextsharp.xmp
Imports System.Data.Common
Imports System.Drawing.Imaging
Imports System.Security
Imports System.Web.HttpApplication
Imports System.Web.HttpContext
Imports System.IO.Stream
Imports System.Web.UI.Page
Imports System.Object
Imports System.Configuration.ConfigurationSettings
Imports ZENMEREL.GlobalFunctions
Imports ZENMEREL.Resources
Imports System.Web.Mail
Imports System.Configuration
Imports System.Web.SessionState
Imports System.Web.UI.WebControls.WebControl
Imports System.Web.UI.WebControls.CheckBoxList
Imports System.Web.UI.WebControls.DataGrid
Imports System.Web.UI.WebControls.DropDownList
Imports System.Data.SqlTypes
Imports System.Drawing.Color


Partial Class ReportSync
    Inherits System.Web.UI.Page
    Private Sqlconnection1 As New SqlConnection
    Protected WithEvents Button2 As System.Web.UI.WebControls.Button
    Protected WithEvents btnDeleteModule As System.Web.UI.WebControls.Button
    Protected WithEvents Button1 As System.Web.UI.WebControls.Button
    Protected WithEvents btnModuleDelete As System.Web.UI.WebControls.Button
    Protected WithEvents imgLoading As System.Web.UI.WebControls.Image
    Protected WithEvents hdnFilesToDeleteList As System.Web.UI.WebControls.HiddenField
    Protected WithEvents hdnModuleFilesToDeleteList As System.Web.UI.WebControls.HiddenField


    Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim dateCulture As System.Globalization.CultureInfo
        Dim sDateFormat As String

        If Page.Application("DateFormatOverride") <> Nothing And Page.Application("DateFormatOverride") <> "" Then
            If Page.Application("DateFormatOverride").ToString = "d/M/yyyy" Then
                sDateFormat = "en-AU"
            ElseIf Page.Application("DateFormatOverride").ToString = "M/d/yyyy" Or Page.Application("DateFormatOverride").ToString = "yyyy/MM/dd" Or Page.Application("DateFormatOverride").ToString = "yyyy/M/d" Then
                sDateFormat = "en-US"
            End If

            dateCulture = New System.Globalization.CultureInfo(sDateFormat)
            System.Threading.Thread.CurrentThread.CurrentCulture = dateCulture
            System.Threading.Thread.CurrentThread.CurrentUICulture = dateCulture
        End If

    End Sub

    Public Sub LoadAppSkinStyleSheet()
        Dim cssLink As System.Web.UI.HtmlControls.HtmlLink = FindControl("Style1")
        cssLink.Href = Request.ApplicationPath + "/Skins/" & System.Web.HttpContext.Current.Session("skinname") & "/AppStyle.css"
    End Sub

    Protected Sub Submit(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim networkPath As String = ZENMERELGlobals.GetNetworkPath()

        If hdnFilesToDeleteList.Value IsNot String.Empty Then
            Dim sFileNameList As String = hdnFilesToDeleteList.Value

            For Each sFilePath As String In sFileNameList.Split(","c)
                If sFilePath IsNot String.Empty Then
                    Using streamReader As New StreamReader(ResolveNetworkFile(networkPath, sFilePath))
                        Dim xmlReportContent As String = streamReader.ReadToEnd()
                        SyncReportXml(xmlReportContent)
                    End Using
                End If
            Next
        End If

        If hdnModuleFilesToDeleteList.Value IsNot String.Empty Then
            Dim sFileNameList As String = hdnModuleFilesToDeleteList.Value

            For Each sFilePath As String In sFileNameList.Split(","c)
                If sFilePath IsNot String.Empty Then
                    Using streamReader As New StreamReader(ResolveNetworkFile(networkPath, sFilePath))
                        Dim xmlReportContent As String = streamReader.ReadToEnd()
                        SyncModuleXml(xmlReportContent)
                    End Using
                End If
            Next
        End If

    End Sub

    Private Function ResolveNetworkFile(ByVal networkPath As String, ByVal sFilePath As String) As String
        Dim baseFolder As String = networkPath
        If String.IsNullOrEmpty(baseFolder) Then baseFolder = "."
        Dim baseFull As String = Path.GetFullPath(baseFolder)
        If Not (baseFolder.EndsWith(Path.DirectorySeparatorChar.ToString()) Or baseFolder.EndsWith(Path.AltDirectorySeparatorChar.ToString())) Then
            Dim parentFolder As String = Path.GetDirectoryName(baseFull)
            If parentFolder IsNot Nothing Then baseFull = parentFolder
        End If
        baseFull = baseFull.TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar) + Path.DirectorySeparatorChar
        Dim fullPath As String = Path.GetFullPath(networkPath + sFilePath)
        If Not fullPath.StartsWith(baseFull, StringComparison.OrdinalIgnoreCase) Then
            Throw New UnauthorizedAccessException("The file is outside the network folder.")
        End If
        Return fullPath
    End Function


    Private Sub SyncReportXml(ByVal strXml As String)

        Dim xmlDoc As New XmlDocument
        xmlDoc.LoadXml(strXml)
        Dim xmlRoot As XmlElement = xmlDoc.DocumentElement
        Dim xmlReportMainInfo As XmlElement = xmlRoot.SelectSingleNode("/Report/ReportMainInfo")
        Dim xmlReport As XmlElement = xmlRoot.SelectSingleNode("/Report")
        Dim iReportType As String = xmlReportMainInfo.GetAttribute("ReportType")


        Dim strIsNewReport As String = xmlReportMainInfo.GetAttribute("IsNewReport")
        If strIsNewReport = "True" Then
            InsertReportXml(xmlReportMainInfo)
        End If


        Select Case iReportType
            Case "103"
                SyncContactsXml(xmlReport)
                SyncCaseReportMainXml(xmlReport)
                SyncAlarmInfoXml(xmlReport)
                SyncDamageInfoXml(xmlReport)
                SyncFireInfoXml(xmlReport)
                SyncInjuryInfoXml(xmlReport)
                SyncTheftInfoXml(xmlReport)
                SyncAnimalXml(xmlReport)
                SyncVehiclesXml(xmlReport)
                SyncPropertyXml(xmlReport)
                SyncExternalAgencyXml(xmlReport)
                SyncCleryDataXml(xmlReport)
                SyncCustomFieldXml(xmlReport)
                SyncNarrativeXml(xmlReport)
                SyncDigitalMediaXml(xmlReport)
            Case "111"
                SyncContactsXml(xmlReport)
                SyncCitationMainXml(xmlReport)
                SyncAnimalXml(xmlReport)
                SyncVehiclesXml(xmlReport)
                SyncPropertyXml(xmlReport)
                SyncExternalAgencyXml(xmlReport)
                SyncNarrativeXml(xmlReport)
                SyncDigitalMediaXml(xmlReport)
            Case "104"
                SyncContactsXml(xmlReport)
                SyncActivityReportMainXml(xmlReport)
                SyncAnimalXml(xmlReport)
                SyncVehiclesXml(xmlReport)
                SyncPropertyXml(xmlReport)
                SyncExternalAgencyXml(xmlReport)
                SyncNarrativeXml(xmlReport)
                SyncDigitalMediaXml(xmlReport)
        End Select

        ' Set the IsFinished Flag once the finish button has been pressed.
        Dim IsFinished As Object = xmlReportMainInfo.GetAttribute("IsFinished")
        If IsFinished = "True" Then
            OfflineFinishReport(xmlReportMainInfo)
        End If

        Dim IsDeleted As Object = xmlReportMainInfo.GetAttribute("IsDeleted")
        If IsDeleted = "True" Then
            OfflineDeleteReport(xmlReportMainInfo)
        End If

    End Sub

    Private Sub InsertReportXml(ByVal xmlReportMainInfo As XmlElement)

        Dim ts As New SqlCommand
        Dim sRefrenceNumber As String
        Sqlconnection1.ConnectionString = CType(Application("SQLConnectionString"), String)
        Dim newReportId As Guid = Guid.NewGuid()

        ts.CommandText = "dbo.[ReportNew]"
        ts.CommandType = CommandType.StoredProcedure
        ts.Connection = Sqlconnection1
        ts.Parameters.Clear()
        ts.Parameters.Add(New SqlParameter(("@RETURN_VALUE"), SqlDbType.Int, 4, ParameterDirection.ReturnValue, False, 0, 0, "", DataRowVersion.Current, Nothing))
        ts.Parameters.Add(New SqlParameter("@fk_User", System.Data.SqlDbType.Int, 4))
        ts.Parameters.Add(New SqlParameter("@pk_Report", System.Data.SqlDbType.UniqueIdentifier, 16))
        ts.Parameters.Add(New SqlParameter("@fk_ReportType", System.Data.SqlDbType.Int, 4))
        ts.Parameters.Add(New SqlParameter("@fk_Group", System.Data.SqlDbType.Int, 4))
        ts.Parameters.Add(New SqlParameter("@ReferenceNumber", System.Data.SqlDbType.VarChar, 50))


        If xmlReportMainInfo.GetAttribute("RecorderId") = "" Then
            ts.Parameters(1).Value = CInt(Session("userguid"))
        Else
            ts.Parameters(1).Value = CInt(xmlReportMainInfo.GetAttribute("RecorderId"))
        End If


        ts.Parameters(2).Value = newReportId
        ts.Parameters(3).Value = CInt(xmlReportMainInfo.GetAttribute("ReportType"))
        ts.Parameters(4).Value = CInt(xmlReportMainInfo.GetAttribute("GroupId"))

        Dim recordDate As DateTime

        If Not (xmlReportMainInfo.GetAttribute("RecordDate") Is Nothing Or xmlReportMainInfo.GetAttribute("RecordDate") = "") Then

            If Page.Application("DateFormatOverride") <> Nothing And Page.Application("DateFormatOverride") <> "" Then
                Dim originalDateCulture As System.Globalization.CultureInfo
                Dim g As New CultureInfo("en-US")
                Thread.CurrentThread.CurrentCulture = g
                Thread.CurrentThread.CurrentUICulture = g
                Dim originalDate As DateTime = Convert.ToDateTime(xmlReportMainInfo.GetAttribute("RecordDate"))

                Dim sDateFormat As String
                If Page.Application("DateFormatOverride").ToString = "d/M/yyyy" Then
                    sDateFormat = "en-AU"
                ElseIf Page.Application("DateFormatOverride").ToString = "M/d/yyyy" Or Page.Application("DateFormatOverride").ToString = "yyyy/MM/dd" Or Page.Application("DateFormatOverride").ToString = "yyyy/M/d" Then
                    sDateFormat = "en-US"
                End If

                originalDateCulture = New System.Globalization.CultureInfo(sDateFormat)
                System.Threading.Thread.CurrentThread.CurrentCulture = originalDateCulture
                System.Threading.Thread.CurrentThread.CurrentUICulture = originalDateCulture

                recordDate = Convert.ToDateTime(originalDate.ToString(Page.Application("DateFormatOverride")))
            Else
                recordDate = DateTime.Parse(xmlReportMainInfo.GetAttribute("RecordDate"))
            End If

        End If

        sRefrenceNumber = ZenmerelReportData.GetNewReportReferenceNumber(CInt(xmlReportMainInfo.GetAttribute("GroupId")), Sqlconnection1, recordDate)
        ts.Parameters(5).Value = sRefrenceNumber

        Dim caseNumberNode As XmlElement = xmlReportMainInfo.SelectSingleNode("CaseMainInfo/CaseNumber")
        If caseNumberNode IsNot Nothing Then
            caseNumberNode.InnerText = sRefrenceNumber

        End If

        xmlReportMainInfo.SetAttribute("ReportId", newReportId.ToString())

        Try
            Sqlconnection1.Open()
            ts.ExecuteNonQuery()
            Sqlconnection1.Close()
        Finally

            If Sqlconnection1.State = ConnectionState.Open Then Sqlconnection1.Close()
        End Try

    End Sub

    Private Sub SyncCaseReportMainXml(ByVal xmlReport As XmlElement)
        Dim xmlReportMainInfo As XmlElement = xmlReport.SelectSingleNode("ReportMainInfo")
        ' A file that an item screen started (PropertySingleOffline) holds the report's items without its main section.
        If xmlReportMainInfo.SelectSingleNode("CaseMainInfo") Is Nothing Then Exit Sub
        UpdateCaseReportXml(xmlReportMainInfo)
        SyncReportIncidentXml(xmlReportMainInfo)
        SyncReportCostXml(xmlReportMainInfo)
        SyncHateCrimeXml(xmlReportMainInfo)
        SyncInjuredPerson(xmlReport)
    End Sub


#Region "Extension / VCS / CAD Sync"

    Private Sub UpdateCaseReportXml(ByVal xmlReportMainInfo As XmlElement)
        Dim sqlcmdUpdate As New SqlClient.SqlCommand

        sqlcmdUpdate.CommandText = "dbo.[CaseReportUpdate]"
        sqlcmdUpdate.CommandType = CommandType.StoredProcedure
        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        sqlcmdUpdate.Connection = Sqlconnection1
        sqlcmdUpdate.Parameters.Clear()
        sqlcmdUpdate.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        sqlcmdUpdate.Parameters.Add(New SqlParameter("@pk_Report", SqlDbType.UniqueIdentifier, 16))
        sqlcmdUpdate.Parameters.Add(New SqlParameter("@TimeReported", SqlDbType.DateTime))
        sqlcmdUpdate.Parameters.Add(New SqlParameter("@OccurredAfterTime", SqlDbType.DateTime))
        sqlcmdUpdate.Parameters.Add(New SqlParameter("@OccurredBeforeTime", SqlDbType.DateTime))
        sqlcmdUpdate.Parameters.Add(New SqlParameter("@fk_disposition", SqlDbType.Int, 4))
        sqlcmdUpdate.Parameters.Add(New SqlParameter("@fk_Status", SqlDbType.Int, 4))
        sqlcmdUpdate.Parameters.Add(New SqlParameter("@fk_Location", SqlDbType.Int, 4))
        sqlcmdUpdate.Parameters.Add(New SqlParameter("@StreetNumber", SqlDbType.VarChar, 20))
        sqlcmdUpdate.Parameters.Add(New SqlParameter("@fk_Direction", SqlDbType.Int, 4))
        sqlcmdUpdate.Parameters.Add(New SqlParameter("@street", SqlDbType.VarChar, 50))
        sqlcmdUpdate.Parameters.Add(New SqlParameter("@fk_StreetType", SqlDbType.Int, 4))
        sqlcmdUpdate.Parameters.Add(New SqlParameter("@Apartment", SqlDbType.VarChar, 20))
        sqlcmdUpdate.Parameters.Add(New SqlParameter("@IsDomesticViolence", SqlDbType.Bit))
        sqlcmdUpdate.Parameters.Add(New SqlParameter("@IsConfidential", SqlDbType.Bit))
        sqlcmdUpdate.Parameters.Add(New SqlParameter("@IsJuvenile", SqlDbType.Bit))
        sqlcmdUpdate.Parameters.Add(New SqlParameter("@ReferenceNumber", SqlDbType.VarChar, 20))
        sqlcmdUpdate.Parameters.Add(New SqlParameter("@fk_UcrDispositionCode", SqlDbType.Int, 4))
        sqlcmdUpdate.Parameters.Add(New SqlParameter("@fk_UcrExceptionalClearCode", SqlDbType.Int, 4))
        sqlcmdUpdate.Parameters.Add(New SqlParameter("@fk_UcrIncidentCode", SqlDbType.Int, 4))
        sqlcmdUpdate.Parameters.Add(New SqlParameter("@Synopsis", SqlDbType.VarChar, 500))
        sqlcmdUpdate.Parameters.Add(New SqlParameter("@IsAlarmRelated", SqlDbType.Bit))
        sqlcmdUpdate.Parameters.Add(New SqlParameter("@IsDamageRelated", SqlDbType.Bit))
        sqlcmdUpdate.Parameters.Add(New SqlParameter("@IsFireRelated", SqlDbType.Bit))
        sqlcmdUpdate.Parameters.Add(New SqlParameter("@IsInjuryRelated", SqlDbType.Bit))
        sqlcmdUpdate.Parameters.Add(New SqlParameter("@IsTheftRelated", SqlDbType.Bit))
        sqlcmdUpdate.Parameters.Add(New SqlParameter("@fk_SupervisorOnDuty", SqlDbType.Int, 4))
        sqlcmdUpdate.Parameters.Add(New SqlParameter("@IsSupervisorNotified", SqlDbType.Bit))
        sqlcmdUpdate.Parameters.Add(New SqlParameter("@IsHateCrime", SqlDbType.Bit))
        sqlcmdUpdate.Parameters.Add(New SqlParameter("@RecordDate", SqlDbType.DateTime, 8))
        sqlcmdUpdate.Parameters.Add(New SqlParameter("@Recorder", SqlDbType.Int, 4))
        sqlcmdUpdate.Parameters.Add(New SqlParameter("@Prefix", SqlDbType.Text, 50))
        sqlcmdUpdate.Parameters.Add(New SqlParameter("@Reference", SqlDbType.Text, 50))

        Dim occurredBetweenStartTime As String
        Dim occurredBetweenEndTime As String
        Dim directionLocation As Object
        Dim streetType As Object
        Dim appartmentNumber As String
        Dim streetNumber As String
        Dim streetName As String
        Dim reportRecorderId As String
        Dim isConfidential As String
        Dim isJuvenileRelated As String
        Dim isDomainesticViolenceRelated As String
        Dim casenumber As String
        Dim exceptionalyClearedType As Object
        Dim ucrrelatedCode As Object
        Dim ucrDisposition As Object
        Dim isSuperVisorNotified As String
        Dim isHateCrimeRelated As String
        Dim supervisorOnDuty As String
        Dim xmlReportRecorder As XmlElement
        Dim xmlUcrDisposition As XmlElement
        Dim xmlUcrRelatedCode As XmlElement
        Dim XmlIsConfidential As XmlElement
        Dim xmlIsJuvenileRelated As XmlElement
        Dim xmlIsDomainesticViolence As XmlElement
        Dim xmlSupervisorOnDuty As XmlElement
        Dim xmlExceptionallyClearedType As XmlElement
        Dim xmlIncidentOccuredBetween As XmlElement
        Dim xmlSpecificLocation As XmlElement
        Dim XmlIsHateCrimeRelated As XmlElement
        Dim xmlIsSupervisiorNotified As XmlElement
        Dim xmlIsAlarmRelated As XmlElement
        Dim xmlIsDamageRelated As XmlElement
        Dim xmlIsFireRelated As XmlElement
        Dim xmlisInjuryRelated As XmlElement
        Dim xmlIsTheftRelated As XmlElement
        Dim xmlSynopsis As XmlElement
        Dim xmlCaseNumber As XmlElement
        Dim xmlIncidentDiscoveredAt As XmlElement
        Dim xmlDisposition As XmlElement
        Dim xmlLocation As XmlElement
        Dim xmlStreetType As XmlElement
        Dim xmlDirectionType As XmlElement
        Dim incidentDiscoveredDate As String
        Dim incidentDiscoveredTime As String
        Dim occurredBetweenStartDate As String
        Dim occurredBetweenEndDate As String
        Dim dispositionId As String
        Dim locationId As String
        Dim applyCulture As String
        Dim cultEn As Globalization.CultureInfo

        With sqlcmdUpdate.Parameters

            xmlReportRecorder = xmlReportMainInfo.SelectSingleNode("CaseMainInfo/ReportRecorder")
            reportRecorderId = xmlReportRecorder.GetAttribute("Id")

            If Not reportRecorderId = "-1" And Not reportRecorderId = "" Then
                .Item("@Recorder").Value = CInt(reportRecorderId)
            End If


            If Not (xmlReportMainInfo.GetAttribute("RecordDate") Is Nothing Or xmlReportMainInfo.GetAttribute("RecordDate") = "") Then
                'CAD Sync
                If Page.Application("DateFormatOverride") <> Nothing And Page.Application("DateFormatOverride") <> "" Then
                    'Default culture
                    cultEn = New System.Globalization.CultureInfo("en-US")
                    System.Threading.Thread.CurrentThread.CurrentCulture = cultEn
                    System.Threading.Thread.CurrentThread.CurrentUICulture = cultEn

                    'Save String to Time
                    Dim dtm As DateTime = Convert.ToDateTime(xmlReportMainInfo.GetAttribute("RecordDate"))

                    'Applied format
                    If Page.Application("DateFormatOverride").ToString() = "d/M/yyyy" Then
                        applyCulture = "en-AU"
                    ElseIf (Page.Application("DateFormatOverride").ToString() = "M/d/yyyy" Or Page.Application("DateFormatOverride").ToString() = "yyyy/MM/dd" Or Page.Application("DateFormatOverride").ToString() = "yyyy/M/d") Then
                        applyCulture = "en-US"
                    End If

                    'Apply culture
                    Dim cult As New Globalization.CultureInfo(applyCulture)
                    System.Threading.Thread.CurrentThread.CurrentCulture = cult
                    System.Threading.Thread.CurrentThread.CurrentUICulture = cult

                    'Save Date
                    .Item("@RecordDate").Value = Convert.ToDateTime(dtm.ToString(Page.Application("DateFormatOverride")))

                Else
                    .Item("@RecordDate").Value = DateTime.Parse(xmlReportMainInfo.GetAttribute("RecordDate"))
                End If
            End If
            .Item(0).Value = CInt(xmlReportMainInfo.GetAttribute("RecorderId"))
            .Item(1).Value = New Guid(xmlReportMainInfo.GetAttribute("ReportId"))
            xmlIncidentDiscoveredAt = xmlReportMainInfo.SelectSingleNode("CaseMainInfo/IncidentDiscoveredAt")
            incidentDiscoveredDate = xmlIncidentDiscoveredAt.SelectSingleNode("Date").InnerText
            incidentDiscoveredTime = xmlIncidentDiscoveredAt.SelectSingleNode("Time").InnerText
            incidentDiscoveredTime = CheckTimeFormat(incidentDiscoveredTime)
            Dim incidentDatetime
            If (Not incidentDiscoveredDate Is String.Empty) And (Not incidentDiscoveredTime Is String.Empty) Then

                incidentDatetime = incidentDiscoveredDate + " " + incidentDiscoveredTime
                Dim dtmrecordtimebis As DateTime = (DateTime.Parse(incidentDatetime))

                .Item(2).Value = dtmrecordtimebis

            End If
            xmlIncidentOccuredBetween = xmlReportMainInfo.SelectSingleNode("CaseMainInfo/IncidentOccuredBetween")
            occurredBetweenStartDate = xmlIncidentOccuredBetween.SelectSingleNode("StartDate").InnerText
            occurredBetweenStartTime = xmlIncidentOccuredBetween.SelectSingleNode("StartTime").InnerText
            occurredBetweenStartTime = CheckTimeFormat(occurredBetweenStartTime)
            If (Not occurredBetweenStartDate Is String.Empty) And (Not occurredBetweenStartTime Is String.Empty) Then
                Dim startOccurredBetween = occurredBetweenStartDate + " " + occurredBetweenStartTime

                Dim dtmBaseTimebis As DateTime = (DateTime.Parse(startOccurredBetween))

                .Item(3).Value = dtmBaseTimebis

            End If
            occurredBetweenEndDate = xmlIncidentOccuredBetween.SelectSingleNode("EndDate").InnerText
            occurredBetweenEndTime = xmlIncidentOccuredBetween.SelectSingleNode("EndTime").InnerText
            occurredBetweenEndTime = CheckTimeFormat(occurredBetweenEndTime)
            If Not (occurredBetweenEndDate Is String.Empty) And Not (occurredBetweenEndTime Is String.Empty) Then
                Dim endOccurredBetween = occurredBetweenEndDate + " " + occurredBetweenEndTime

                Dim dtmBaseTimebis11 As DateTime = (DateTime.Parse(endOccurredBetween))

                .Item(4).Value = dtmBaseTimebis11

            End If
            xmlDisposition = xmlReportMainInfo.SelectSingleNode("CaseMainInfo/Disposition")
            dispositionId = xmlDisposition.GetAttribute("Id")
            If Not dispositionId = "-1" And Not dispositionId = "" Then
                .Item(5).Value = CInt(dispositionId)
            End If
            .Item(6).Value = CInt(xmlReportMainInfo.GetAttribute("ReportStatus"))
            xmlLocation = xmlReportMainInfo.SelectSingleNode("CaseMainInfo/Location")
            locationId = xmlLocation.GetAttribute("Id")
            If locationId = "-1" Or locationId = "" Then
                .Item("@fk_location").Value = DBNull.Value
            Else
                .Item("@fk_Location").Value = CInt(locationId)
            End If
            .Item(8).Value = DBNull.Value
            .Item(9).Value = DBNull.Value
            xmlSpecificLocation = xmlReportMainInfo.SelectSingleNode("CaseMainInfo/SpecificLocation")
            streetName = xmlSpecificLocation.SelectSingleNode("StreetName").InnerText
            streetNumber = xmlSpecificLocation.SelectSingleNode("StreetNumber").InnerText
            xmlDirectionType = xmlSpecificLocation.SelectSingleNode("Direction")
            directionLocation = xmlDirectionType.GetAttribute("Id")
            xmlStreetType = xmlSpecificLocation.SelectSingleNode("StreetType")
            streetType = xmlStreetType.GetAttribute("Id")
            appartmentNumber = xmlSpecificLocation.SelectSingleNode("Appartment").InnerText
            If Not streetName Is String.Empty Then
                .Item("@street").Value = streetName
            End If
            If Not streetNumber Is String.Empty Then
                .Item("@StreetNumber").Value = streetNumber
            End If
            If Not directionLocation = "-1" And Not directionLocation = "" Then
                .Item("@fk_Direction").Value = CInt(directionLocation)
            End If
            If Not streetType = "-1" And Not streetType = "" Then
                .Item("@fk_StreetType").Value = CInt(streetType)
            End If
            If Not appartmentNumber Is String.Empty Then
                .Item("@Apartment").Value = appartmentNumber
            End If
            XmlIsConfidential = xmlReportMainInfo.SelectSingleNode("CaseMainInfo/IsConfidential")
            xmlIsJuvenileRelated = xmlReportMainInfo.SelectSingleNode("CaseMainInfo/IsJuvenileRelated")
            xmlIsDomainesticViolence = xmlReportMainInfo.SelectSingleNode("CaseMainInfo/IsDomesticViolenceRelated")
            xmlCaseNumber = xmlReportMainInfo.SelectSingleNode("CaseMainInfo/CaseNumber")
            isConfidential = XmlIsConfidential.InnerText
            isJuvenileRelated = xmlIsJuvenileRelated.InnerText
            isDomainesticViolenceRelated = xmlIsDomainesticViolence.InnerText
            casenumber = xmlCaseNumber.InnerText
            If isConfidential = "True" Then : .Item(14).Value = True
            Else : .Item(14).Value = False
            End If
            If isJuvenileRelated = "True" Then : .Item(15).Value = True
            Else : .Item(15).Value = False
            End If

            If isDomainesticViolenceRelated = "True" Then
                .Item(13).Value = True
            Else
                .Item(13).Value = False
            End If
            If Not casenumber Is String.Empty Then
                .Item(16).Value = casenumber
            End If

            xmlUcrRelatedCode = xmlReportMainInfo.SelectSingleNode("CaseMainInfo/UCRInformation/UCRRelatedCode")
            ucrrelatedCode = xmlUcrRelatedCode.GetAttribute("Id")
            xmlUcrDisposition = xmlReportMainInfo.SelectSingleNode("CaseMainInfo/UCRInformation/UCRDisposition")
            ucrDisposition = xmlUcrDisposition.GetAttribute("Id")
            xmlExceptionallyClearedType = xmlReportMainInfo.SelectSingleNode("CaseMainInfo/UCRInformation/ExceptionallyClearedType")
            exceptionalyClearedType = xmlExceptionallyClearedType.GetAttribute("Id")

            If Not ucrDisposition = "-1" And Not ucrDisposition = "" Then
                .Item(17).Value = CInt(ucrDisposition)
            End If

            If Not exceptionalyClearedType = "-1" And Not exceptionalyClearedType = "" Then
                .Item(18).Value = CInt(exceptionalyClearedType)
            End If

            If Not ucrrelatedCode = "-1" And Not ucrrelatedCode = "" Then
                .Item(19).Value = CInt(ucrrelatedCode)
            End If
            xmlSynopsis = xmlReportMainInfo.SelectSingleNode("CaseMainInfo/Synopsis")
            xmlIsAlarmRelated = xmlReportMainInfo.SelectSingleNode("AlarmInfo")
            xmlIsDamageRelated = xmlReportMainInfo.SelectSingleNode("DamageInfo")
            xmlIsFireRelated = xmlReportMainInfo.SelectSingleNode("FireInfo")
            xmlisInjuryRelated = xmlReportMainInfo.SelectSingleNode("InjuryInfo")
            xmlIsTheftRelated = xmlReportMainInfo.SelectSingleNode("TheftInfo")

            Dim synopsisCase As String
            Dim hasAlarmInfo As String
            Dim hasDamageInfo As String
            Dim hasFireInfo As String
            Dim hasInjuryInfo As String
            Dim hasTheftInfo As String

            hasAlarmInfo = xmlIsAlarmRelated.GetAttribute("HasAlarmInfo")
            hasDamageInfo = xmlIsDamageRelated.GetAttribute("HasDamageInfo")
            hasFireInfo = xmlIsFireRelated.GetAttribute("HasFireInfo")
            hasInjuryInfo = xmlisInjuryRelated.GetAttribute("HasInjuryInfo")
            hasTheftInfo = xmlIsTheftRelated.GetAttribute("HasTheftInfo")
            synopsisCase = xmlSynopsis.InnerText
            If Not synopsisCase Is String.Empty Then
                .Item(20).Value = synopsisCase
            End If
            If hasAlarmInfo = "True" Then : .Item(21).Value = True
            Else : .Item(21).Value = False
            End If
            If hasDamageInfo = "True" Then : .Item(22).Value = True
            Else : .Item(22).Value = False
            End If
            If hasFireInfo = "True" Then : .Item(23).Value = True
            Else : .Item(23).Value = False
            End If
            If hasInjuryInfo = "True" Then : .Item(24).Value = True
            Else : .Item(24).Value = False
            End If
            If hasTheftInfo = "True" Then : .Item(25).Value = True
            Else : .Item(25).Value = False
            End If
            xmlIsSupervisiorNotified = xmlReportMainInfo.SelectSingleNode("CaseMainInfo/IsSupervisiorNotified")
            isSuperVisorNotified = xmlIsSupervisiorNotified.GetAttribute("Id")
            xmlSupervisorOnDuty = xmlReportMainInfo.SelectSingleNode("CaseMainInfo/SupervisorOnDuty")
            supervisorOnDuty = xmlSupervisorOnDuty.GetAttribute("Id")
            If Not supervisorOnDuty = "-1" And Not supervisorOnDuty = "" Then
                .Item(26).Value = CInt(supervisorOnDuty)
            End If
            If Not isSuperVisorNotified = "-1" And Not isSuperVisorNotified = "" Then
                .Item(27).Value = CInt(isSuperVisorNotified)
            End If

            XmlIsHateCrimeRelated = xmlReportMainInfo.SelectSingleNode("CaseMainInfo/HateCrimeIncidents")
            isHateCrimeRelated = XmlIsHateCrimeRelated.GetAttribute("IsHateCrimeRelated")
            If isHateCrimeRelated = "True" Then : .Item(28).Value = True
            Else : .Item(28).Value = False
            End If
            .Item("@Reference").Value = xmlReportMainInfo.SelectSingleNode("CaseMainInfo/Reference").InnerText
            .Item("@Prefix").Value = xmlReportMainInfo.SelectSingleNode("CaseMainInfo/Prefix").InnerText
        End With
        Try
            Sqlconnection1.Open()
            sqlcmdUpdate.ExecuteNonQuery()
            Sqlconnection1.Close()
        Finally

            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try
    End Sub


    Private Sub SyncCitationMainXml(ByVal xmlReport As XmlElement)
        Dim paid As String
        Dim unPaid As String
        Dim cancel As String
        Dim reportGuid As Guid
        Dim xmlReportMainInfo As XmlElement
        xmlReportMainInfo = xmlReport.SelectSingleNode("ReportMainInfo")
        ' A file that an item screen started (PropertySingleOffline) holds the report's items without its main section.
        If xmlReportMainInfo.SelectSingleNode("CitationMainInfo") Is Nothing Then Exit Sub
        paid = CType(xmlReportMainInfo.SelectSingleNode("//CitationMainInfo"), XmlElement).GetAttribute("paid")
        unPaid = CType(xmlReportMainInfo.SelectSingleNode("//CitationMainInfo"), XmlElement).GetAttribute("unpaid")
        cancel = CType(xmlReportMainInfo.SelectSingleNode("//CitationMainInfo"), XmlElement).GetAttribute("cancel")
        reportGuid = New Guid(xmlReportMainInfo.GetAttribute("ReportId"))
        UpdateCitationReportXml(xmlReportMainInfo)
        AddViolationsFromXml(xmlReportMainInfo)
        If paid = "True" Then
            SetCitationPaid(reportGuid)
        End If
        If unPaid = "True" Then
            SetCitationUnPaid(reportGuid)
        End If
        If cancel = "True" Then
            SetCitationCancel(reportGuid)
        End If
    End Sub

    Private Sub SetCitationPaid(ByVal ReportId)
        Dim sqlcmd As New Data.SqlClient.SqlCommand
        sqlcmd.Parameters.Clear()
        sqlcmd.CommandText = "dbo.[CitationPaid]"
        sqlcmd.CommandType = CommandType.StoredProcedure
        sqlcmd.Connection = Sqlconnection1

        sqlcmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        sqlcmd.Parameters.Add(New SqlParameter("@pk_Report", SqlDbType.UniqueIdentifier, 16))
        sqlcmd.Parameters(0).Value = Session("userguid")
        sqlcmd.Parameters(1).Value = ReportId
        Try
            Sqlconnection1.Open()
            sqlcmd.ExecuteNonQuery()
            Sqlconnection1.Close()
        Finally

            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try
    End Sub

    Private Sub SetCitationUnPaid(ByVal ReportId)
        Dim sqlcmd As New Data.SqlClient.SqlCommand
        sqlcmd.CommandText = "dbo.[CitationUnPaid]"
        sqlcmd.CommandType = CommandType.StoredProcedure
        sqlcmd.Connection = Sqlconnection1

        sqlcmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        sqlcmd.Parameters.Add(New SqlParameter("@pk_Report", SqlDbType.UniqueIdentifier, 16))
        sqlcmd.Parameters(0).Value = Session("userguid")
        sqlcmd.Parameters(1).Value = ReportId
        Try
            Sqlconnection1.Open()
            sqlcmd.ExecuteNonQuery()
            Sqlconnection1.Close()
        Finally

            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try
    End Sub

    Private Sub SetCitationCancel(ByVal ReportId)
        Dim sqlcmd As New Data.SqlClient.SqlCommand
        sqlcmd.CommandText = "dbo.[CitationCancel]"
        sqlcmd.CommandType = CommandType.StoredProcedure
        sqlcmd.Connection = Sqlconnection1

        sqlcmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        sqlcmd.Parameters.Add(New SqlParameter("@pk_Report", SqlDbType.UniqueIdentifier, 16))
        sqlcmd.Parameters(0).Value = Session("userguid")
        sqlcmd.Parameters(1).Value = ReportId
        Try
            Sqlconnection1.Open()
            sqlcmd.ExecuteNonQuery()
            Sqlconnection1.Close()
        Finally

            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try
    End Sub

    Private Sub AddViolationsFromXml(ByVal xmlReportMainInfo As XmlElement)
        Dim xmlCitationMainInfo As XmlElement
        Dim xmlViolations As XmlElement

        Dim xmlOfficer As XmlElement
        Dim officer As String
        Dim violation As XmlElement

        Dim sqlcmd As New SqlCommand
        xmlCitationMainInfo = xmlReportMainInfo.SelectSingleNode("CitationMainInfo")
        xmlViolations = xmlReportMainInfo.SelectSingleNode("CitationMainInfo/Violation")

        sqlcmd.CommandText = "dbo.[ReportViolationInsert]"
        sqlcmd.CommandType = CommandType.StoredProcedure
        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        sqlcmd.Connection = Sqlconnection1
        sqlcmd.Parameters.Clear()
        sqlcmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        sqlcmd.Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))
        sqlcmd.Parameters.Add(New SqlParameter("@fk_Violation", SqlDbType.Int, 4))
        sqlcmd.Parameters.Add(New SqlParameter("@FineAmount", SqlDbType.Money, 8))
        xmlOfficer = xmlCitationMainInfo.SelectSingleNode("Officer")
        officer = xmlOfficer.GetAttribute("Id")

        If officer Is String.Empty Then
            sqlcmd.Parameters(0).Value = CInt(xmlReportMainInfo.GetAttribute("RecorderId"))
        Else
            sqlcmd.Parameters(0).Value = CInt(officer)
        End If
        sqlcmd.Parameters(1).Value = New Guid(xmlReportMainInfo.GetAttribute("ReportId"))

        Try
            Sqlconnection1.Open()
            If xmlViolations.HasChildNodes Then
                For Each violation In xmlViolations.ChildNodes
                    If violation.Attributes("IsDeleted").Value = "False" Then
                        sqlcmd.Parameters(2).Value = CInt(violation.GetAttribute("Id"))
                        If Not violation.SelectSingleNode("FineAmount").InnerText = "" Then
                            sqlcmd.Parameters(3).Value = CInt(violation.SelectSingleNode("FineAmount").InnerText)
                        End If
                        sqlcmd.ExecuteNonQuery()
                    End If
                Next
            End If
            Sqlconnection1.Close()
        Finally

            If Sqlconnection1.State = ConnectionState.Open Then

                Sqlconnection1.Close()
            End If
        End Try

    End Sub


#End Region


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
        ' A file that an item screen started (PropertySingleOffline) holds the report's items without its main section.
        If xmlReportMainInfo.SelectSingleNode("ActivityMainInfo") Is Nothing Then Exit Sub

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

#Region "task 8283"
    Private Sub SyncAlarmInfoXml(ByVal xmlReport As Xml.XmlElement)

        Dim xmlReportMainInfo As Xml.XmlElement
        xmlReportMainInfo = xmlReport.SelectSingleNode("ReportMainInfo")

        Dim xmlAlarmInfo, xmlAlarmStarter, xmlAlarmType As Xml.XmlElement
        Dim xmlKeyholdersName, xmlKeyholderIdType As Xml.XmlElement
        Dim xmlOfficerArriveTime, xmlKeyholderArrivedTime, xmlKeyholderDepartureTime As Xml.XmlElement

        Dim sFalseAlarm, sAlarmLocation, sAlarmTrigger, strIDNumberInfo As String
        Dim keyholderDateArrived As String
        Dim keyholderDepartTime As String
        Dim keyholderTimeArrived As String
        Dim keyholderDateDeparted As String
        Dim officerDateArrived As String
        Dim officerTimeArrived As String
        Dim doValue As Object


        xmlAlarmInfo = xmlReportMainInfo.SelectSingleNode("AlarmInfo")
        If xmlAlarmInfo Is Nothing Then Exit Sub

        Dim cmd As New SqlCommand
        cmd.CommandText = "dbo.[AlarmInfoReportUpdate]"
        cmd.CommandType = CommandType.StoredProcedure
        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        cmd.Connection = Sqlconnection1
        cmd.Parameters.Clear()
        cmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))
        cmd.Parameters.Add(New SqlParameter("@AlarmTrigger", SqlDbType.VarChar, 200))
        cmd.Parameters.Add(New SqlParameter("@AlarmLocation", SqlDbType.VarChar, 200))
        cmd.Parameters.Add(New SqlParameter("@fk_AlarmType", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@fk_AlarmStarter", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@fk_Keyholder", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@KeyholderArrivalTime", SqlDbType.SmallDateTime))
        cmd.Parameters.Add(New SqlParameter("@KeyholderLeftTime", SqlDbType.SmallDateTime))
        cmd.Parameters.Add(New SqlParameter("@OfficerArrivalTime", SqlDbType.SmallDateTime))
        cmd.Parameters.Add(New SqlParameter("@fk_KeyholderIdType", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@KeyholderId", SqlDbType.VarChar, 100))
        cmd.Parameters.Add(New SqlParameter("@FalseAlarm", SqlDbType.Bit, 1))

        With cmd.Parameters
            ' Report info
            .Item(0).Value = CType(xmlReportMainInfo.GetAttribute("RecorderId"), Integer)
            .Item(1).Value = New Guid(xmlReportMainInfo.GetAttribute("ReportId"))
            ' Alarm info
            ' Alarm trigger
            sAlarmTrigger = xmlAlarmInfo.SelectSingleNode("AlarmTrigger").InnerText
            .Item(2).Value = sAlarmTrigger
            ' Alarm location
            sAlarmLocation = xmlAlarmInfo.SelectSingleNode("AlarmLocation").InnerText
            .Item(3).Value = sAlarmLocation
            ' False Alarm Trigger
            sFalseAlarm = xmlAlarmInfo.SelectSingleNode("FalseAlarm").InnerText
            If sFalseAlarm = "True" Then
                cmd.Parameters("@FalseAlarm").Value = True
            Else
                cmd.Parameters("@FalseAlarm").Value = False
            End If
            ' Alarm type
            xmlAlarmType = xmlAlarmInfo.SelectSingleNode("AlarmType")
            doValue = xmlAlarmType.GetAttribute("Id")
            If Not doValue = "-1" And Not doValue = "" Then
                .Item(4).Value = CType(doValue, Integer)
            End If
            ' Alarm Starter
            xmlAlarmStarter = xmlAlarmInfo.SelectSingleNode("AlarmStarter")
            doValue = xmlAlarmStarter.GetAttribute("Id")
            If Not doValue = "-1" Then

                Dim strentityId = xmlAlarmStarter.GetAttribute("Id")
                Dim xmlcEl As Xml.XmlElement = xmlReport.SelectSingleNode("Contacts/Contact[@entityId ='" + strentityId + "']")
                If Not xmlcEl Is Nothing Then
                    If xmlcEl.GetAttribute("IsNewContact") = "True" Then
                        Dim strNewentityId As String = xmlcEl.GetAttribute("NewentityId")
                        If Not strNewentityId Is Nothing Then
                            doValue = strNewentityId
                        End If
                    End If
                End If

                If Not doValue = "" Then
                    .Item(5).Value = CType(doValue, Integer)
                End If
            End If
            ' Keyholder Info
            '=====================
            ' Keyholder
            xmlKeyholdersName = xmlAlarmInfo.SelectSingleNode("KeyholdersName")
            doValue = xmlKeyholdersName.GetAttribute("Id")
            If Not doValue = "-1" Then

                Dim strentityId = xmlKeyholdersName.GetAttribute("Id")
                Dim xmlcEl As Xml.XmlElement = xmlReport.SelectSingleNode("Contacts/Contact[@entityId ='" + strentityId + "']")
                If Not xmlcEl Is Nothing Then
                    If xmlcEl.GetAttribute("IsNewContact") = "True" Then
                        Dim strNewentityId As String = xmlcEl.GetAttribute("NewentityId")
                        If Not strNewentityId Is Nothing Then
                            doValue = strNewentityId
                        End If
                    End If
                End If

                If Not doValue = "" Then
                    .Item(6).Value = CType(doValue, Integer)
                End If
            End If
            ' Keyholder arrival time and departuretime
            xmlKeyholderArrivedTime = xmlAlarmInfo.SelectSingleNode("KeyholderArrivedTime")
            keyholderDateArrived = xmlKeyholderArrivedTime.SelectSingleNode("Date").InnerText
            keyholderTimeArrived = xmlKeyholderArrivedTime.SelectSingleNode("Time").InnerText
            keyholderTimeArrived = CheckTimeFormat(keyholderTimeArrived)
            If Not keyholderDateArrived Is String.Empty And Not keyholderTimeArrived Is String.Empty Then
                Dim arrivaltimeKeyHolder = keyholderDateArrived + " " + keyholderTimeArrived
                Dim dateArrivedKeyHolder = Date.Parse(arrivaltimeKeyHolder)
                .Item(7).Value = dateArrivedKeyHolder
            End If

            xmlKeyholderDepartureTime = xmlAlarmInfo.SelectSingleNode("KeyholderDepartureTime")
            keyholderDateDeparted = xmlKeyholderDepartureTime.SelectSingleNode("Date").InnerText
            keyholderDepartTime = xmlKeyholderDepartureTime.SelectSingleNode("Time").InnerText
            keyholderDepartTime = CheckTimeFormat(keyholderDepartTime)
            If Not keyholderDateDeparted Is String.Empty And Not keyholderDepartTime Is String.Empty Then
                Dim departTimeKeyHolder = keyholderDateDeparted + " " + keyholderDepartTime
                Dim dateDepartedKeyHolder = Date.Parse(departTimeKeyHolder)
                .Item(8).Value = dateDepartedKeyHolder
            End If

            ' Police Officer/ MPDC arrival time
            xmlOfficerArriveTime = xmlAlarmInfo.SelectSingleNode("OfficerArrivedTime")
            officerDateArrived = xmlOfficerArriveTime.SelectSingleNode("Date").InnerText
            officerTimeArrived = xmlOfficerArriveTime.SelectSingleNode("Time").InnerText
            officerTimeArrived = CheckTimeFormat(officerTimeArrived)
            If Not officerDateArrived Is String.Empty And Not officerTimeArrived Is String.Empty Then
                Dim arrivaltimeOfficer = officerDateArrived + " " + officerTimeArrived
                Dim dateArrivedOfficer = Date.Parse(arrivaltimeOfficer)
                .Item(9).Value = dateArrivedOfficer
            End If
            ' Keyhodler Id
            xmlKeyholderIdType = xmlAlarmInfo.SelectSingleNode("KeyholderIdType")
            doValue = xmlKeyholderIdType.GetAttribute("Id")
            If Not doValue = "-1" And Not doValue = "" Then
                .Item(10).Value = CType(doValue, Integer)
            End If
            ' Id Info display
            strIDNumberInfo = xmlAlarmInfo.SelectSingleNode("IDNumberInfo").InnerText
            .Item(11).Value = strIDNumberInfo

        End With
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

    Private Sub SyncDamageInfoXml(ByVal xmlReport As Xml.XmlElement)

        Dim xmlReportMainInfo As Xml.XmlElement
        xmlReportMainInfo = xmlReport.SelectSingleNode("ReportMainInfo")
        Dim xmlDamageInfo, xmlDamageReponsibeName, xmlWasDamageOnPurpose As Xml.XmlElement
        Dim strDamageLocation, strDamagedItems, strEstDamageAmount, strSourceOfDamage As String
        xmlDamageInfo = xmlReportMainInfo.SelectSingleNode("DamageInfo")
        If xmlDamageInfo Is Nothing Then Exit Sub
        Dim cmd As New SqlCommand
        cmd.CommandText = "dbo.[DamageInfoReportUpdate]"
        cmd.CommandType = CommandType.StoredProcedure
        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        cmd.Connection = Sqlconnection1
        cmd.Parameters.Clear()
        cmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))
        cmd.Parameters.Add(New SqlParameter("@DamageLocation", SqlDbType.VarChar, 100))
        cmd.Parameters.Add(New SqlParameter("@DamagedItems", SqlDbType.VarChar, 100))
        cmd.Parameters.Add(New SqlParameter("@EstDamageAmount", SqlDbType.Money, 4))
        cmd.Parameters.Add(New SqlParameter("@SourceOfDamage", SqlDbType.VarChar, 100))
        cmd.Parameters.Add(New SqlParameter("@fk_PersonResponsible", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@WasDamageOnPurpose", SqlDbType.Bit))
        With cmd.Parameters
            ' Report info
            .Item(0).Value = CType(xmlReportMainInfo.GetAttribute("RecorderId"), Integer)
            .Item(1).Value = New Guid(xmlReportMainInfo.GetAttribute("ReportId"))
            ' Damage Info
            strDamageLocation = xmlDamageInfo.SelectSingleNode("DamageLocation").InnerText
            If strDamageLocation IsNot String.Empty Then
                .Item(2).Value = strDamageLocation
            End If
            strDamagedItems = xmlDamageInfo.SelectSingleNode("DamagedItems").InnerText
            If strDamagedItems IsNot String.Empty Then
                .Item(3).Value = strDamagedItems
            End If
            strEstDamageAmount = xmlDamageInfo.SelectSingleNode("EstDamageAmount").InnerText
            If strEstDamageAmount IsNot String.Empty Then
                .Item(4).Value = CType(strEstDamageAmount, Decimal)
            End If
            strSourceOfDamage = xmlDamageInfo.SelectSingleNode("SourceOfDamage").InnerText
            If strSourceOfDamage IsNot String.Empty Then
                .Item(5).Value = strSourceOfDamage
            End If
            'Damage Reponsible info (contact)
            xmlDamageReponsibeName = xmlDamageInfo.SelectSingleNode("PersonResponsible")
            Dim doValue As Object = xmlDamageReponsibeName.GetAttribute("Id")
            If Not doValue = "-1" Then
                Dim strentityId = xmlDamageReponsibeName.GetAttribute("Id")
                Dim xmlcEl As Xml.XmlElement = xmlReport.SelectSingleNode("Contacts/Contact[@entityId ='" + strentityId + "']")
                If Not xmlcEl Is Nothing Then
                    If xmlcEl.GetAttribute("IsNewContact") = "True" Then
                        Dim strNewentityId As String = xmlcEl.GetAttribute("NewentityId")
                        If Not strNewentityId Is Nothing Then
                            doValue = strNewentityId
                        End If
                    End If
                End If

                If Not doValue = "" Then
                    .Item(6).Value = CType(doValue, Integer)
                End If
            End If
            '' Damage info - was damage on purpose
            xmlWasDamageOnPurpose = xmlDamageInfo.SelectSingleNode("WasDamageOnPurpose")
            doValue = xmlWasDamageOnPurpose.GetAttribute("Id")
            If Not doValue = "-1" And Not doValue = "" Then
                .Item(7).Value = CType(doValue, Integer)
            End If
        End With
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

#Region "Sync Report Category Info"

#Region "Sync Fire INfo"
    Private Sub SyncFireInfoXml(ByVal xmlReport As XmlElement)

        Dim xmlOutFireInfoNode, xmlOutStructureTypeNode As XmlElement

        Dim SyncFireInfoSprocCmd As System.Data.SqlClient.SqlCommand
        Dim ReportId As Guid

        'Get the xml Code Element nodes
        Dim xmlOutReportMainInfoNode As XmlElement = xmlReport.SelectSingleNode("ReportMainInfo")
        xmlOutFireInfoNode = xmlOutReportMainInfoNode.SelectSingleNode("FireInfo")
        If xmlOutFireInfoNode Is Nothing Then Exit Sub
        SyncFireInfoSprocCmd = New SqlClient.SqlCommand

        'Set SyncFireInfoSprocCmd properties
        SyncFireInfoSprocCmd.CommandText = "dbo.[FireInfoReportUpdate]"
        SyncFireInfoSprocCmd.CommandType = Data.CommandType.StoredProcedure
        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        SyncFireInfoSprocCmd.Connection = Sqlconnection1

        'Clear Sprocs parameter collection
        SyncFireInfoSprocCmd.Parameters.Clear()

        'Add the Sproc parameters
        SyncFireInfoSprocCmd.Parameters.Add(New SqlClient.SqlParameter("@fk_User", SqlDbType.Int, 4))
        SyncFireInfoSprocCmd.Parameters.Add(New SqlClient.SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))
        SyncFireInfoSprocCmd.Parameters.Add(New SqlClient.SqlParameter("@IgnitionLocation", SqlDbType.VarChar, 200))
        SyncFireInfoSprocCmd.Parameters.Add(New SqlClient.SqlParameter("@IgnitionSource", SqlDbType.VarChar, 200))
        SyncFireInfoSprocCmd.Parameters.Add(New SqlClient.SqlParameter("@fk_StructureType", SqlDbType.Int, 4))
        SyncFireInfoSprocCmd.Parameters.Add(New SqlClient.SqlParameter("@TimeFireControlled", SqlDbType.DateTime))
        SyncFireInfoSprocCmd.Parameters.Add(New SqlClient.SqlParameter("@TimeFireDeptArrived", SqlDbType.DateTime))
        SyncFireInfoSprocCmd.Parameters.Add(New SqlClient.SqlParameter("@TimeAllClear", SqlDbType.DateTime))
        SyncFireInfoSprocCmd.Parameters.Add(New SqlClient.SqlParameter("@EstDamageAmount", SqlDbType.Money, 4))
        SyncFireInfoSprocCmd.Parameters.Add(New SqlClient.SqlParameter("@WasFireOutOnArrival", SqlDbType.Bit))
        SyncFireInfoSprocCmd.Parameters.Add(New SqlClient.SqlParameter("@DamagedPropertyDesc", SqlDbType.VarChar, 100))
        SyncFireInfoSprocCmd.Parameters.Add(New SqlClient.SqlParameter("@fk_PersonStartedFire", SqlDbType.Int, 4))
        SyncFireInfoSprocCmd.Parameters.Add(New SqlClient.SqlParameter("@IsArsonSuspected", SqlDbType.Bit))
        SyncFireInfoSprocCmd.Parameters.Add(New SqlClient.SqlParameter("@fk_AlarmNature", SqlDbType.Int, 4))
        SyncFireInfoSprocCmd.Parameters.Add(New SqlClient.SqlParameter("@fk_AlarmMethod", SqlDbType.Int, 4))
        SyncFireInfoSprocCmd.Parameters.Add(New SqlClient.SqlParameter("@fk_PersonReported", SqlDbType.Int, 4))
        SyncFireInfoSprocCmd.Parameters.Add(New SqlClient.SqlParameter("@AlarmPoint", SqlDbType.VarChar, 100))
        SyncFireInfoSprocCmd.Parameters.Add(New SqlClient.SqlParameter("@WasFireDeptNotified", SqlDbType.Bit))
        SyncFireInfoSprocCmd.Parameters.Add(New SqlClient.SqlParameter("@WasSecurityDeptNotified", SqlDbType.Bit))
        SyncFireInfoSprocCmd.Parameters.Add(New SqlClient.SqlParameter("@WasMaintenanceNotified", SqlDbType.Bit))
        SyncFireInfoSprocCmd.Parameters.Add(New SqlClient.SqlParameter("@WasAnyoneInjured", SqlDbType.Bit))
        SyncFireInfoSprocCmd.Parameters.Add(New SqlClient.SqlParameter("@DamagedItems", SqlDbType.VarChar, 100))
        SyncFireInfoSprocCmd.Parameters.Add(New SqlClient.SqlParameter("@ItemRepairRequestNeeded", SqlDbType.Bit))
        SyncFireInfoSprocCmd.Parameters.Add(New SqlClient.SqlParameter("@ItemRepairSubmitDate", SqlDbType.DateTime))
        SyncFireInfoSprocCmd.Parameters.Add(New SqlClient.SqlParameter("@SmokeSource", SqlDbType.VarChar, 100))
        SyncFireInfoSprocCmd.Parameters.Add(New SqlClient.SqlParameter("@FireExtinguishedBy", SqlDbType.VarChar, 100))
        SyncFireInfoSprocCmd.Parameters.Add(New SqlClient.SqlParameter("@WasFireExtUsed", SqlDbType.Bit))
        SyncFireInfoSprocCmd.Parameters.Add(New SqlClient.SqlParameter("@fk_FireExtType", SqlDbType.Int, 4))
        SyncFireInfoSprocCmd.Parameters.Add(New SqlClient.SqlParameter("@WasFireExtCorrectType", SqlDbType.Bit))
        SyncFireInfoSprocCmd.Parameters.Add(New SqlClient.SqlParameter("@WasFireExtReplaced", SqlDbType.Bit))
        SyncFireInfoSprocCmd.Parameters.Add(New SqlClient.SqlParameter("@FireExtLocation", SqlDbType.VarChar, 100))
        SyncFireInfoSprocCmd.Parameters.Add(New SqlClient.SqlParameter("@WasFirePreventable", SqlDbType.Bit))
        SyncFireInfoSprocCmd.Parameters.Add(New SqlClient.SqlParameter("@HowWasFirePreventable", SqlDbType.VarChar, 100))

        '*********************
        'ADSYNC Inserts
        Dim TxmlContactNode As XmlElement
        Dim strxPath As String
        Dim IsNewContactEntity As String
        Dim NewContactID As String
        '*********************

        '--------------------------------------------------------------------------------------
        'Update the paramter value of the SPROC
        'Add Xml nodes to the Sproc paramter collection
        With SyncFireInfoSprocCmd.Parameters

            'fk_User - get and convert to integer the RecorderId attribute from the Xml
            .Item(0).Value = CInt(xmlOutReportMainInfoNode.GetAttribute("RecorderId"))

            'fk_Report - Type Guid
            ReportId = New Guid(xmlOutReportMainInfoNode.GetAttribute("ReportId"))
            .Item(1).Value = ReportId

            'IgnitionLocation
            Dim tempIgnitionLocation As String
            tempIgnitionLocation = xmlOutFireInfoNode.SelectSingleNode("IgnitionLocation").InnerText
            If tempIgnitionLocation IsNot String.Empty Then
                .Item(2).Value = tempIgnitionLocation
            End If

            'IgnitionSource
            Dim tempIgnitionSource As String
            tempIgnitionSource = xmlOutFireInfoNode.SelectSingleNode("IgnitionSource").InnerText
            If tempIgnitionSource IsNot String.Empty Then
                .Item(3).Value = tempIgnitionSource
            End If

            'StructureType - on the xml in the attribute
            Dim tempfk_StructureType As Object
            xmlOutStructureTypeNode = xmlOutFireInfoNode.SelectSingleNode("StructureType")
            tempfk_StructureType = xmlOutStructureTypeNode.GetAttribute("Id")
            If Not (tempfk_StructureType = "-1") And Not (tempfk_StructureType = "") Then
                .Item(4).Value = CInt(tempfk_StructureType)
            End If

            'TimeFireControlled
            Dim TxmlOutTimeFireControlledNode As XmlElement
            Dim TxmlTimeFireControlledDate As String
            Dim TxmlTimeFireControlledTime As String
            Dim tempobject2 As Object
            Dim tempDateTimeFireControlled As DateTime

            TxmlOutTimeFireControlledNode = xmlOutFireInfoNode.SelectSingleNode("TimeFireControlled")
            TxmlTimeFireControlledDate = TxmlOutTimeFireControlledNode.SelectSingleNode("Date").InnerText
            TxmlTimeFireControlledTime = TxmlOutTimeFireControlledNode.SelectSingleNode("Time").InnerText
            TxmlTimeFireControlledTime = CheckTimeFormat(TxmlTimeFireControlledTime)

            If TxmlTimeFireControlledDate IsNot String.Empty And TxmlTimeFireControlledTime IsNot String.Empty Then
                tempobject2 = TxmlTimeFireControlledDate + " " + TxmlTimeFireControlledTime
                tempDateTimeFireControlled = DateTime.Parse(tempobject2)
                .Item(5).Value = tempDateTimeFireControlled
            End If

            'TimeFireDeptArrived
            Dim TxmlOutTimeFireDeptArrivedNode As XmlElement
            Dim TxmlTimeFireDeptArrivedDate As String
            Dim TxmlTimeFireDeptArrivedTime As String
            Dim tempobject3 As Object
            Dim tempDateTimeFireDeptArrived As DateTime

            TxmlOutTimeFireDeptArrivedNode = xmlOutFireInfoNode.SelectSingleNode("TimeFireDeptArrived")
            TxmlTimeFireDeptArrivedDate = TxmlOutTimeFireDeptArrivedNode.SelectSingleNode("Date").InnerText
            TxmlTimeFireDeptArrivedTime = TxmlOutTimeFireDeptArrivedNode.SelectSingleNode("Time").InnerText
            TxmlTimeFireDeptArrivedTime = CheckTimeFormat(TxmlTimeFireDeptArrivedTime)

            If TxmlTimeFireDeptArrivedDate IsNot String.Empty And TxmlTimeFireDeptArrivedTime IsNot String.Empty Then
                tempobject3 = TxmlTimeFireDeptArrivedDate + " " + TxmlTimeFireDeptArrivedTime
                tempDateTimeFireDeptArrived = DateTime.Parse(tempobject3)
                .Item(6).Value = tempDateTimeFireDeptArrived
            End If

            'TimeAllClear
            Dim TxmlTimeAllClear As String
            TxmlTimeAllClear = xmlOutFireInfoNode.SelectSingleNode("AllClear").InnerText
            TxmlTimeAllClear = CheckTimeFormat(TxmlTimeAllClear)
            If TxmlTimeAllClear IsNot String.Empty Then
                .Item(7).Value = DateTime.Parse(TxmlTimeAllClear)
            End If

            'EstDamageAmount - must convert from string text in xml to numeric
            Dim tempEstDamageAmount As String
            tempEstDamageAmount = xmlOutFireInfoNode.SelectSingleNode("EstDamageAmount").InnerText
            If tempEstDamageAmount IsNot String.Empty Then
                .Item(8).Value = CDec(tempEstDamageAmount)
            End If

            'WasFireOutOnArrival - boolean
            Dim tempWasFireOutOnArrival As String
            tempWasFireOutOnArrival = xmlOutFireInfoNode.SelectSingleNode("WasFireOutOnArrival").InnerText
            If tempWasFireOutOnArrival = "True" Then
                .Item(9).Value = True
            Else
                .Item(9).Value = False
            End If

            'DamagedPropertyDesc
            Dim tempDamagedPropertyDesc As String
            tempDamagedPropertyDesc = xmlOutFireInfoNode.SelectSingleNode("DamagedPropertyDesc").InnerText
            If tempDamagedPropertyDesc IsNot String.Empty Then
                .Item(21).Value = tempDamagedPropertyDesc
            End If

            'PersonStartedFire
            Dim TxmlOutPersonStartedFireNode As XmlElement
            Dim tempfk_PersonStartedFire As Object
            TxmlOutPersonStartedFireNode = xmlOutFireInfoNode.SelectSingleNode("PersonStartedFire")
            tempfk_PersonStartedFire = TxmlOutPersonStartedFireNode.GetAttribute("Id")

            If tempfk_PersonStartedFire <> "-1" Then

                '*********************************************
                'ADSYNC
                strxPath = "Contacts/Contact[@entityId ='" + tempfk_PersonStartedFire + "']"
                TxmlContactNode = xmlReport.SelectSingleNode(strxPath)

                If Not TxmlContactNode Is Nothing Then

                    IsNewContactEntity = TxmlContactNode.GetAttribute("IsNewContact")
                    If IsNewContactEntity = "True" Then

                        'Set NewContactId
                        NewContactID = TxmlContactNode.GetAttribute("NewentityId")
                        If Not NewContactID Is Nothing Then
                            tempfk_PersonStartedFire = NewContactID
                        End If

                    End If
                End If
                '*********************************************

                If tempfk_PersonStartedFire <> "" Then
                    .Item(11).Value = CInt(tempfk_PersonStartedFire)
                End If
            End If

            'IsArsonSuspected
            Dim TxmlOutIsArsonSuspectedNode As XmlElement
            TxmlOutIsArsonSuspectedNode = xmlOutFireInfoNode.SelectSingleNode("IsArsonSuspected")
            Dim tempIsArsonSuspected As Object
            tempIsArsonSuspected = TxmlOutIsArsonSuspectedNode.GetAttribute("Id")
            If Not (tempIsArsonSuspected = "-1") And Not (tempIsArsonSuspected = "") Then
                .Item(12).Value = CInt(tempIsArsonSuspected)
            End If

            'AlarmNature
            Dim TxmlOutAlarmNatureNode As XmlElement
            Dim tempfk_AlarmNature As Object
            TxmlOutAlarmNatureNode = xmlOutFireInfoNode.SelectSingleNode("AlarmNature")
            tempfk_AlarmNature = TxmlOutAlarmNatureNode.GetAttribute("Id")
            If Not (tempfk_AlarmNature = "-1") And Not (tempfk_AlarmNature = "") Then
                .Item(13).Value = CInt(tempfk_AlarmNature)
            End If

            'AlarmMethod
            Dim TxmlOutAlarmMethodNode As XmlElement
            Dim tempfk_AlarmMethod As Object
            TxmlOutAlarmMethodNode = xmlOutFireInfoNode.SelectSingleNode("AlarmMethod")
            tempfk_AlarmMethod = TxmlOutAlarmMethodNode.GetAttribute("Id")
            If Not (tempfk_AlarmMethod = "-1") And Not (tempfk_AlarmMethod = "") Then
                .Item(14).Value = CInt(tempfk_AlarmMethod)
            End If

            'PersonReported
            Dim TxmlOutPersonReportedNode As XmlElement
            Dim tempfk_PersonReported As Object
            TxmlOutPersonReportedNode = xmlOutFireInfoNode.SelectSingleNode("PersonReported")
            tempfk_PersonReported = TxmlOutPersonReportedNode.GetAttribute("Id")

            If tempfk_PersonReported <> "-1" Then

                '*********************************************
                'ADSYNC
                strxPath = "Contacts/Contact[@entityId ='" + tempfk_PersonReported + "']"
                TxmlContactNode = xmlReport.SelectSingleNode(strxPath)

                If Not TxmlContactNode Is Nothing Then

                    IsNewContactEntity = TxmlContactNode.GetAttribute("IsNewContact")
                    If IsNewContactEntity = "True" Then

                        'Set NewContactId
                        NewContactID = TxmlContactNode.GetAttribute("NewentityId")
                        If Not NewContactID Is Nothing Then
                            tempfk_PersonReported = NewContactID
                        End If

                    End If
                End If
                '*********************************************

                .Item(15).Value = CInt(tempfk_PersonReported)
            End If

            'AlarmPoint 
            Dim tempAlarmPoint As String
            tempAlarmPoint = xmlOutFireInfoNode.SelectSingleNode("AlarmPoint").InnerText
            If tempAlarmPoint IsNot String.Empty Then
                .Item(16).Value = tempAlarmPoint
            End If

            'WasFireDeptNotified - boolean
            Dim tempWasFireDeptNotified As String
            tempWasFireDeptNotified = xmlOutFireInfoNode.SelectSingleNode("WasFireDeptNotified").InnerText
            If tempWasFireDeptNotified = "True" Then
                .Item(17).Value = True
            Else
                .Item(17).Value = False
            End If

            'WasSecurityDeptNotified - boolean
            Dim tempWasSecurityDeptNotified As String
            tempWasSecurityDeptNotified = xmlOutFireInfoNode.SelectSingleNode("WasSecurityDeptNotified").InnerText
            If tempWasSecurityDeptNotified = "True" Then
                .Item(18).Value = True
            Else
                .Item(18).Value = False
            End If

            'WasMaintenanceNotified - boolean
            Dim tempWasMaintenanceNotified As String
            tempWasMaintenanceNotified = xmlOutFireInfoNode.SelectSingleNode("WasMaintenanceNotified").InnerText
            If tempWasMaintenanceNotified = "True" Then
                .Item(19).Value = True
            Else
                .Item(19).Value = False
            End If

            'WasAnyoneInjured
            Dim TxmlOutWasAnyoneInjuredNode As XmlElement
            Dim tempWasAnyoneInjured As Object
            TxmlOutWasAnyoneInjuredNode = xmlOutFireInfoNode.SelectSingleNode("WasAnyoneInjured")
            tempWasAnyoneInjured = TxmlOutWasAnyoneInjuredNode.GetAttribute("Id")
            If Not (tempWasAnyoneInjured = "-1") And Not (tempWasAnyoneInjured = "") Then
                .Item(20).Value = CInt(tempWasAnyoneInjured)
            End If

            'DamagedItems 
            Dim tempDamagedItems As String
            tempDamagedItems = xmlOutFireInfoNode.SelectSingleNode("DamagedItems").InnerText
            If tempDamagedItems IsNot String.Empty Then
                .Item(10).Value = tempDamagedItems
            End If

            'ItemRepairRequestNeeded  - ItemRepairRequestNeeded
            Dim tempItemRepairRequestNeeded As String
            tempItemRepairRequestNeeded = xmlOutFireInfoNode.SelectSingleNode("ItemRepairRequestNeeded").InnerText
            If tempItemRepairRequestNeeded = "True" Then
                .Item(22).Value = True
            Else
                .Item(22).Value = False
            End If

            'SubmitDate
            Dim TxmlOutSubmitDateNode As XmlElement
            Dim TxmlSubmitDate As String
            Dim TxmlSubmitTime As String
            Dim tempobject1 As Object
            Dim tempRepairSubmitDate As DateTime

            TxmlOutSubmitDateNode = xmlOutFireInfoNode.SelectSingleNode("SubmitDate")
            TxmlSubmitDate = TxmlOutSubmitDateNode.SelectSingleNode("Date").InnerText
            TxmlSubmitTime = TxmlOutSubmitDateNode.SelectSingleNode("Time").InnerText
            TxmlSubmitTime = CheckTimeFormat(TxmlSubmitTime)

            If TxmlSubmitDate IsNot String.Empty And TxmlSubmitTime IsNot String.Empty Then
                tempobject1 = TxmlSubmitDate + " " + TxmlSubmitTime
                tempRepairSubmitDate = DateTime.Parse(tempobject1)
                .Item(23).Value = tempRepairSubmitDate
            End If

            'SmokeSource  - SmokeSource
            Dim tempSmokeSource As String
            tempSmokeSource = xmlOutFireInfoNode.SelectSingleNode("SmokeSource").InnerText
            If tempSmokeSource IsNot String.Empty Then
                .Item(24).Value = tempSmokeSource
            End If

            'FireExtinguishedBy
            Dim tempFireExtinguishedBy As String
            tempFireExtinguishedBy = xmlOutFireInfoNode.SelectSingleNode("FireExtinguishedBy").InnerText
            If tempFireExtinguishedBy IsNot String.Empty Then
                .Item(25).Value = tempFireExtinguishedBy
            End If

            'WasFireExtUsed - boolean
            Dim tempWasFireExtUsed As String
            tempWasFireExtUsed = xmlOutFireInfoNode.SelectSingleNode("WasFireExtUsed").InnerText
            If tempWasFireExtUsed = "True" Then
                .Item(26).Value = True
            Else
                .Item(26).Value = False
            End If

            'FireExtType
            Dim TxmlOutFireExtDeviceNode As XmlElement
            Dim tempfk_FireExtType As Object
            TxmlOutFireExtDeviceNode = xmlOutFireInfoNode.SelectSingleNode("FireExtType")
            tempfk_FireExtType = TxmlOutFireExtDeviceNode.GetAttribute("Id")
            If Not (tempfk_FireExtType = "-1") And Not (tempfk_FireExtType = "") Then
                .Item(27).Value = CInt(tempfk_FireExtType)
            End If

            'WasFireExtCorrectType
            Dim TxmlOutWasFireExtCorrectTypeNode As XmlElement
            Dim tempWasFireExtCorrectType As Object
            TxmlOutWasFireExtCorrectTypeNode = xmlOutFireInfoNode.SelectSingleNode("WasFireExtCorrectType")
            tempWasFireExtCorrectType = TxmlOutWasFireExtCorrectTypeNode.GetAttribute("Id")
            If Not (tempWasFireExtCorrectType = "-1") And Not (tempWasFireExtCorrectType = "") Then
                .Item(28).Value = CInt(tempWasFireExtCorrectType)
            End If

            'WasFireExtReplaced
            Dim TxmlOutWasFireExtReplacedNode As XmlElement
            Dim tempWasFireExtReplaced As Object
            TxmlOutWasFireExtReplacedNode = xmlOutFireInfoNode.SelectSingleNode("WasFireExtReplaced")
            tempWasFireExtReplaced = TxmlOutWasFireExtReplacedNode.GetAttribute("Id")
            If Not (tempWasFireExtReplaced = "-1") And Not (tempWasFireExtReplaced = "") Then
                .Item(29).Value = CInt(tempWasFireExtReplaced)
            End If

            'FireExtLocation  - FireExtLocation
            Dim tempFireExtLocation As String
            tempFireExtLocation = xmlOutFireInfoNode.SelectSingleNode("FireExtLocation").InnerText
            If tempFireExtLocation IsNot String.Empty Then
                .Item(30).Value = tempFireExtLocation
            End If

            'WasFirePreventable - boolean
            Dim tempWasFirePreventable As String
            tempWasFirePreventable = xmlOutFireInfoNode.SelectSingleNode("WasFirePreventable").InnerText
            If tempWasFirePreventable = "True" Then
                .Item(31).Value = True
            Else
                .Item(31).Value = False
            End If

            'HowWasFirePreventable - HowFirePreventable
            Dim tempHowFirePreventable As String
            tempHowFirePreventable = xmlOutFireInfoNode.SelectSingleNode("HowWasFirePreventable").InnerText
            If tempHowFirePreventable IsNot String.Empty Then
                .Item(32).Value = tempHowFirePreventable
            End If

        End With


        'Execute SyncFireInfoSprocCmd
        Try
            Sqlconnection1.Open()
            SyncFireInfoSprocCmd.ExecuteNonQuery()
            Sqlconnection1.Close()
        Finally
            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try


    End Sub
#End Region

#Region "Sync Injury Info"
    Private Sub SyncInjuryInfoXml(ByVal xmlReport As XmlElement)

        Dim xmlOutInjuryInfoNode, xmlOutSurfaceTypeNode, xmlOutLightingNode, xmlOutWeatherNode, xmlOutFirstAidOfficerNode, xmlOutSceneOfficerNode, xmlOutWasOffenderInvolvedNode, xmlOutOffenderNode As XmlElement

        Dim SyncInjuryInfoSprocCmd As System.Data.SqlClient.SqlCommand
        Dim ReportId As Guid

        'Get the xml Code Element nodes
        Dim xmlOutReportMainInfoNode As XmlElement = xmlReport.SelectSingleNode("ReportMainInfo")
        xmlOutInjuryInfoNode = xmlOutReportMainInfoNode.SelectSingleNode("InjuryInfo")
        If xmlOutInjuryInfoNode Is Nothing Then Exit Sub
        SyncInjuryInfoSprocCmd = New SqlClient.SqlCommand

        'Set SyncInjuryInfoSprocCmd properties
        SyncInjuryInfoSprocCmd.CommandText = "dbo.[InjuryInfoReportUpdate]"
        SyncInjuryInfoSprocCmd.CommandType = Data.CommandType.StoredProcedure
        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        SyncInjuryInfoSprocCmd.Connection = Sqlconnection1

        'Clear Sprocs parameter collection
        SyncInjuryInfoSprocCmd.Parameters.Clear()

        'Add the Sproc parameters
        SyncInjuryInfoSprocCmd.Parameters.Add(New SqlClient.SqlParameter("@fk_User", SqlDbType.Int, 4))
        SyncInjuryInfoSprocCmd.Parameters.Add(New SqlClient.SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))
        SyncInjuryInfoSprocCmd.Parameters.Add(New SqlClient.SqlParameter("@fk_SurfaceType", SqlDbType.Int, 4))
        SyncInjuryInfoSprocCmd.Parameters.Add(New SqlClient.SqlParameter("@SurfaceCondition", SqlDbType.VarChar, 250))
        SyncInjuryInfoSprocCmd.Parameters.Add(New SqlClient.SqlParameter("@ForeignMaterial", SqlDbType.VarChar, 250))
        SyncInjuryInfoSprocCmd.Parameters.Add(New SqlClient.SqlParameter("@fk_Lighting", SqlDbType.Int, 4))
        SyncInjuryInfoSprocCmd.Parameters.Add(New SqlClient.SqlParameter("@fk_Weather", SqlDbType.Int, 4))
        SyncInjuryInfoSprocCmd.Parameters.Add(New SqlClient.SqlParameter("@Temperature", SqlDbType.Int, 4))
        SyncInjuryInfoSprocCmd.Parameters.Add(New SqlClient.SqlParameter("@ContributingFactors", SqlDbType.Text))
        SyncInjuryInfoSprocCmd.Parameters.Add(New SqlClient.SqlParameter("@fk_FirstAidOfficer", SqlDbType.Int, 4))
        SyncInjuryInfoSprocCmd.Parameters.Add(New SqlClient.SqlParameter("@fk_SceneOfficer", SqlDbType.Int, 4))
        SyncInjuryInfoSprocCmd.Parameters.Add(New SqlClient.SqlParameter("@WasWellLit", SqlDbType.Bit))
        SyncInjuryInfoSprocCmd.Parameters.Add(New SqlClient.SqlParameter("@WasOffenderInvolved", SqlDbType.Bit))
        SyncInjuryInfoSprocCmd.Parameters.Add(New SqlClient.SqlParameter("@fk_Offender", SqlDbType.Int, 4))
        SyncInjuryInfoSprocCmd.Parameters.Add(New SqlClient.SqlParameter("@SurfaceDamage", SqlDbType.VarChar, 250))
        SyncInjuryInfoSprocCmd.Parameters.Add(New SqlClient.SqlParameter("@LocationOfInjury", SqlDbType.VarChar, 100))
        SyncInjuryInfoSprocCmd.Parameters.Add(New SqlClient.SqlParameter("@WellLitExplanation", SqlDbType.VarChar, 100))
        SyncInjuryInfoSprocCmd.Parameters.Add(New SqlClient.SqlParameter("@FirstAidGiven", SqlDbType.Text))
        SyncInjuryInfoSprocCmd.Parameters.Add(New SqlClient.SqlParameter("@SceneNotExaminedExplain", SqlDbType.VarChar, 250))

        '*********************
        'ADSYNC Inserts
        Dim TxmlContactNode As XmlElement
        Dim strxPath As String
        Dim IsNewContactEntity As String
        Dim NewContactID As String
        '*********************

        '--------------------------------------------------------------------------------------
        'Update the paramter value of the SPROC
        'Add Xml nodes to the Sproc paramter collection
        With SyncInjuryInfoSprocCmd.Parameters

            'fk_User - get and convert to integer the RecorderId attribute from the Xml
            .Item(0).Value = CInt(xmlOutReportMainInfoNode.GetAttribute("RecorderId"))

            'fk_Report - Type Guid
            ReportId = New Guid(xmlOutReportMainInfoNode.GetAttribute("ReportId"))
            .Item(1).Value = ReportId

            'SurfaceType - on the xml in the attribute
            Dim tempfk_SurfaceType As String
            xmlOutSurfaceTypeNode = xmlOutInjuryInfoNode.SelectSingleNode("SurfaceType")
            tempfk_SurfaceType = xmlOutSurfaceTypeNode.GetAttribute("Id")
            If Not (tempfk_SurfaceType = "-1") And Not (tempfk_SurfaceType = "") Then
                .Item(2).Value = CInt(tempfk_SurfaceType)
            End If

            'SurfaceCondition - attribute in the sproc
            Dim tempSurfaceCondition As String
            tempSurfaceCondition = xmlOutInjuryInfoNode.SelectSingleNode("SurfaceCondition").InnerText
            If tempSurfaceCondition IsNot String.Empty Then
                .Item(3).Value = tempSurfaceCondition
            End If

            'ForeignMaterial
            Dim tempfk_ForeignMaterial As String
            tempfk_ForeignMaterial = xmlOutInjuryInfoNode.SelectSingleNode("ForeignMaterial").InnerText
            If tempfk_ForeignMaterial IsNot String.Empty Then
                .Item(4).Value = tempfk_ForeignMaterial
            End If

            'Lighting
            Dim tempfk_Lighting As String
            xmlOutLightingNode = xmlOutInjuryInfoNode.SelectSingleNode("Lighting")
            tempfk_Lighting = xmlOutLightingNode.GetAttribute("Id")
            If Not (tempfk_Lighting = "-1") And Not (tempfk_Lighting = "") Then
                .Item(5).Value = CInt(tempfk_Lighting)
            End If

            'Weather
            Dim tempfk_Weather As String
            xmlOutWeatherNode = xmlOutInjuryInfoNode.SelectSingleNode("Weather")
            tempfk_Weather = xmlOutWeatherNode.GetAttribute("Id")
            If Not (tempfk_Weather = "-1") And Not (tempfk_Weather = "") Then
                .Item(6).Value = CInt(tempfk_Weather)
            End If

            'Temperature
            Dim tempTemperature As String
            tempTemperature = xmlOutInjuryInfoNode.SelectSingleNode("Temperature").InnerText
            If tempTemperature IsNot String.Empty Then
                .Item(7).Value = tempTemperature
            End If

            'ContributingFactors
            Dim tempContributingFactors As String
            tempContributingFactors = xmlOutInjuryInfoNode.SelectSingleNode("ContributingFactors").InnerText
            If tempContributingFactors IsNot String.Empty Then
                .Item(8).Value = tempContributingFactors
            End If

            'FirstAidOfficer
            Dim tempFirstAidOfficer As String
            xmlOutFirstAidOfficerNode = xmlOutInjuryInfoNode.SelectSingleNode("FirstAidOfficer")
            tempFirstAidOfficer = xmlOutFirstAidOfficerNode.GetAttribute("Id")
            If Not (tempFirstAidOfficer = "-1") And Not (tempFirstAidOfficer = "") Then
                .Item(9).Value = CInt(tempFirstAidOfficer)
            End If

            'SceneOfficer
            Dim tempSceneOfficer As String
            xmlOutSceneOfficerNode = xmlOutInjuryInfoNode.SelectSingleNode("SceneOfficer")
            tempSceneOfficer = xmlOutSceneOfficerNode.GetAttribute("Id")
            If Not (tempSceneOfficer = "-1") And Not (tempSceneOfficer = "") Then
                .Item(10).Value = CInt(tempSceneOfficer)
            End If

            'WasWellLit
            Dim tempWasWellLit As String
            tempWasWellLit = xmlOutInjuryInfoNode.SelectSingleNode("WasWellLit").InnerText
            If tempWasWellLit = "True" Then
                .Item(11).Value = True
            Else
                .Item(11).Value = False
            End If

            'WasOffenderInvolved
            Dim tempWasOffenderInvolved As String
            xmlOutWasOffenderInvolvedNode = xmlOutInjuryInfoNode.SelectSingleNode("WasOffenderInvolved")
            tempWasOffenderInvolved = xmlOutWasOffenderInvolvedNode.GetAttribute("Id")
            If Not (tempWasOffenderInvolved = "-1") And Not (tempWasOffenderInvolved = "") Then
                .Item(12).Value = CInt(tempWasOffenderInvolved)
            End If

            'Offender 
            Dim tempfk_Offender As String
            xmlOutOffenderNode = xmlOutInjuryInfoNode.SelectSingleNode("Offender")
            tempfk_Offender = xmlOutOffenderNode.GetAttribute("Id")

            If tempfk_Offender <> "-1" Then

                '*********************************************
                'ADSYNC
                strxPath = "Contacts/Contact[@entityId ='" & tempfk_Offender & "']"
                TxmlContactNode = xmlReport.SelectSingleNode(strxPath)

                If Not TxmlContactNode Is Nothing Then

                    IsNewContactEntity = TxmlContactNode.GetAttribute("IsNewContact")
                    If IsNewContactEntity = "True" Then

                        'Set NewContactId
                        NewContactID = TxmlContactNode.GetAttribute("NewentityId")
                        If Not NewContactID Is Nothing Then
                            tempfk_Offender = NewContactID
                        End If

                    End If
                End If
                '*********************************************

                .Item(13).Value = CInt(tempfk_Offender)
            End If

            'SurfaceDamage 
            Dim tempSurfaceDamage As String
            tempSurfaceDamage = xmlOutInjuryInfoNode.SelectSingleNode("SurfaceDamage").InnerText
            If tempSurfaceDamage IsNot String.Empty Then
                .Item(14).Value = tempSurfaceDamage
            End If

            'LocationOfInjury 
            Dim tempLocationOfInjury As String
            tempLocationOfInjury = xmlOutInjuryInfoNode.SelectSingleNode("LocationOfInjury").InnerText
            If tempLocationOfInjury IsNot String.Empty Then
                .Item(15).Value = tempLocationOfInjury
            End If

            'WellLitExplanation  
            Dim tempWellLitExplanation As String
            tempWellLitExplanation = xmlOutInjuryInfoNode.SelectSingleNode("WellLitExplanation").InnerText
            If tempWellLitExplanation IsNot String.Empty Then
                .Item(16).Value = tempWellLitExplanation
            End If

            'FirstAidGiven  - FirstAidGiven
            Dim tempFirstAidGiven As String
            tempFirstAidGiven = xmlOutInjuryInfoNode.SelectSingleNode("FirstAidGiven").InnerText
            If tempFirstAidGiven IsNot String.Empty Then
                .Item(17).Value = tempFirstAidGiven
            End If

            'SceneNotExaminedExplain - SceneNotExaminedExplain
            Dim tempSceneNotExaminedExplanation As String
            tempSceneNotExaminedExplanation = xmlOutInjuryInfoNode.SelectSingleNode("SceneNotExaminedExplain").InnerText
            If tempSceneNotExaminedExplanation IsNot String.Empty Then
                .Item(18).Value = tempSceneNotExaminedExplanation
            End If

        End With

        'Execute SyncInjuryInfoSprocCmd
        Try
            Sqlconnection1.Open()
            SyncInjuryInfoSprocCmd.ExecuteNonQuery()
            Sqlconnection1.Close()
        Finally
            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try

    End Sub
#End Region

#End Region


    Private Sub SyncTheftInfoXml(ByVal xmlReport As XmlElement)
        Dim xmlReportMainInfo As XmlElement
        Dim xmlTheftInfo As XmlElement
        Dim SqlcomInsUpd As SqlCommand

        xmlReportMainInfo = xmlReport.SelectSingleNode("ReportMainInfo")
        xmlTheftInfo = xmlReportMainInfo.SelectSingleNode("TheftInfo")
        If xmlTheftInfo Is Nothing Then Exit Sub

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


#Region "Declaration"

#End Region
#Region "OfficeWitness"

    Private Sub InsertOfficeWitnessXml(ByVal xmlOfficeWitness As XmlElement, ByVal xmlReportMainInfo As XmlElement)
        Dim ReportId As Guid
        Dim RecorderId, OfficerWitnessID As Integer

        Dim oWitnessCommand As New SqlCommand()

        Sqlconnection1.ConnectionString = Application("SQLConnectionString")

        With oWitnessCommand
            .CommandText = "dbo.[ReportTheftObserverInsert]"
            .Parameters.Clear()
            .CommandType = Data.CommandType.StoredProcedure
            .Connection = Sqlconnection1
            .Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@fk_Officer", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))

            RecorderId = CType(xmlReportMainInfo.GetAttribute("RecorderId"), Integer)
            OfficerWitnessID = CType(xmlOfficeWitness.GetAttribute("Id"), Integer)
            ReportId = New Guid(xmlReportMainInfo.GetAttribute("ReportId"))
            .Parameters(0).Value = RecorderId
            .Parameters(1).Value = OfficerWitnessID
            .Parameters(2).Value = ReportId

            Try
                Sqlconnection1.Open()
                .ExecuteNonQuery()
                Sqlconnection1.Close()
            Finally
                If Sqlconnection1.State = ConnectionState.Open Then Sqlconnection1.Close()

            End Try
        End With
    End Sub

    Private Sub DeleteOfficeWitnessXml(ByVal xmlOfficeWitness As XmlElement, ByVal xmlReportMainInfo As XmlElement)
        Dim reportId As New Guid(xmlReportMainInfo.GetAttribute("ReportId"))
        Dim oWitnessDeleteComm As New SqlCommand()

        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        With oWitnessDeleteComm
            .CommandText = "dbo.[ReportTheftObserverDelete]"
            .Parameters.Clear()
            .CommandType = Data.CommandType.StoredProcedure
            .Connection = Sqlconnection1
            .Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@fk_Officer", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))
            .Parameters(0).Value = CType(xmlReportMainInfo.GetAttribute("RecorderId"), Integer)
            .Parameters(1).Value = CType(xmlOfficeWitness.GetAttribute("Id"), Integer)
            .Parameters(2).Value = reportId

            Try
                Sqlconnection1.Open()
                .ExecuteNonQuery()
                Sqlconnection1.Close()
            Finally
                If Sqlconnection1.State = ConnectionState.Open Then Sqlconnection1.Close()
            End Try
        End With
    End Sub

#End Region

#Region " Animal"

    Private Sub SyncAnimalXml(ByVal xmlReport As XmlElement)
        Dim counter, countAnimal As Integer
        Dim xmlAnimal As XmlElement
        Dim ReportMainInfo, xmlAnimals As XmlElement
        Dim xmlAnimalList As XmlNodeList

        xmlAnimals = xmlReport.SelectSingleNode("Animals")
        ReportMainInfo = xmlReport.SelectSingleNode("ReportMainInfo")

        xmlAnimalList = xmlAnimals.SelectNodes("Animal")
        countAnimal = xmlAnimalList.Count
        Dim id, IsNewAnimal, IsDelete As String
        For counter = 0 To countAnimal - 1
            xmlAnimal = xmlAnimalList(counter)
            id = xmlAnimal.GetAttribute("Id")
            IsNewAnimal = xmlAnimal.GetAttribute("IsNewAnimal")
            IsDelete = xmlAnimal.GetAttribute("IsDeleted")
            If IsNewAnimal = "True" Then
                InsertAnimalXml(xmlAnimal, xmlReport)
            End If
            UpdateAnimalXml(xmlAnimal, xmlReport)
            If IsDelete = "True" Then
                DeleteAnimalXml(xmlAnimal, ReportMainInfo)
            End If
            SyncCautionsXml(xmlAnimal, ReportMainInfo)
        Next

    End Sub

    Private Sub InsertAnimalXml(ByVal xmlAnimal As XmlElement, ByVal xmlReport As XmlElement)
        Dim oAnimalCommand As SqlCommand
        Dim xmlReportMainInfo As XmlElement
        xmlReportMainInfo = xmlReport.SelectSingleNode("ReportMainInfo")

        oAnimalCommand = New SqlCommand()

        Sqlconnection1.ConnectionString = Application("SQLConnectionString")

        oAnimalCommand.Parameters.Clear()
        Dim HasOffense, AnimalTypeId, AnimalBreedId, AnimalHairColorId, SexId, AlteredId, ChipProviderName, ChipNumber, HairLengthId, TicketNo, OffenseOnTicket, Name, Tattoo, Tag As String
        Dim OwnerId As Object

        Dim SQLdate, SQLTime As String
        Dim TicketDateTime As Date
        Dim DateTime As Object

        With oAnimalCommand
            .Connection = Sqlconnection1
            .CommandType = System.Data.CommandType.StoredProcedure
            .CommandText = "AnimalInsert"

            Try

                .Parameters.Add("@Recorder", SqlDbType.Int)
                .Parameters.Add("@IsInactive", SqlDbType.Bit)
                .Parameters.Add("@ReportId", SqlDbType.UniqueIdentifier)

                .Parameters.Add("@AnimalType", SqlDbType.Int)
                .Parameters.Add("@AnimalBreed", SqlDbType.Int)
                .Parameters.Add("@Sex", SqlDbType.Int)
                .Parameters.Add("@Altered", SqlDbType.Int)
                .Parameters.Add("@Name", SqlDbType.VarChar, 128)
                .Parameters.Add("@Tag", SqlDbType.VarChar, 128)
                .Parameters.Add("@Tattoo", SqlDbType.VarChar, 100)

                .Parameters.Add("@HasChipProvidor", SqlDbType.Int)
                .Parameters.Add("@ChipProvidorName", SqlDbType.VarChar, 100)
                .Parameters.Add("@ChipNumber", SqlDbType.VarChar, 30)

                .Parameters.Add("@HairLength", SqlDbType.Int)
                .Parameters.Add("@AnimalHairColor", SqlDbType.Int)
                .Parameters.Add("@Offence", SqlDbType.Int)
                .Parameters.Add("@TicketNumber", SqlDbType.VarChar, 30)
                .Parameters.Add("@TicketOffense", SqlDbType.VarChar, 100)
                .Parameters.Add("@TicketDateTime", SqlDbType.SmallDateTime)

                .Parameters.Add("@Owner", SqlDbType.Int)

                .Parameters(0).Value = CType(xmlReportMainInfo.GetAttribute("RecorderId"), Integer)
                .Parameters(1).Value = 0
                .Parameters(2).Value = New Guid(xmlReportMainInfo.GetAttribute("ReportId"))
                Dim xmlAnimaTypeElmt As XmlElement = xmlAnimal.SelectSingleNode("AnimalType")

                AnimalTypeId = xmlAnimaTypeElmt.GetAttribute("Id")
                If AnimalTypeId <> "-1" And AnimalTypeId <> "" Then .Parameters(3).Value = CType(AnimalTypeId, Integer)

                Dim xmlAnimaBreedElmt As XmlElement = xmlAnimal.SelectSingleNode("AnimalBreed")
                AnimalBreedId = xmlAnimaBreedElmt.GetAttribute("Id")
                If AnimalBreedId <> "-1" And AnimalBreedId <> "" Then .Parameters(4).Value = CType(AnimalBreedId, Integer)

                Dim xmlSexElmt As XmlElement = xmlAnimal.SelectSingleNode("Sex")

                SexId = xmlSexElmt.GetAttribute("Id")
                If SexId <> "-1" And SexId <> "" Then .Parameters(5).Value = CType(SexId, Integer)


                Dim xmlAltered As XmlElement = xmlAnimal.SelectSingleNode("Altered")
                AlteredId = xmlAltered.GetAttribute("Id")
                If AlteredId <> "-1" And AlteredId <> "" Then .Parameters(6).Value = CType(AlteredId, Integer)

                Name = xmlAnimal.SelectSingleNode("Name").InnerText
                If Name IsNot String.Empty Then .Parameters(7).Value = Name

                Tag = xmlAnimal.SelectSingleNode("Tag").InnerText
                If Tag IsNot String.Empty Then .Parameters(8).Value = Tag

                Tattoo = xmlAnimal.SelectSingleNode("Tattoo").InnerText
                If Tattoo IsNot String.Empty Then .Parameters(9).Value = Tattoo

                Dim xmlChipProvider As XmlElement = xmlAnimal.SelectSingleNode("HasChipProvider")
                HasOffense = xmlChipProvider.GetAttribute("Id")
                If HasOffense <> "-1" And HasOffense <> "" Then .Parameters(10).Value = CType(HasOffense, Integer)

                ChipProviderName = xmlAnimal.SelectSingleNode("ChipProviderName").InnerText
                If ChipProviderName IsNot String.Empty Then .Parameters(11).Value = ChipProviderName

                ChipNumber = xmlAnimal.SelectSingleNode("ChipNumber").InnerText
                If ChipNumber IsNot String.Empty Then .Parameters(12).Value = ChipNumber

                Dim xmlHairLength As XmlElement = xmlAnimal.SelectSingleNode("HairLength")
                HairLengthId = xmlHairLength.GetAttribute("Id")
                If HairLengthId <> "-1" And HairLengthId <> "" Then .Parameters(13).Value = CType(HairLengthId, Integer)

                Dim xmlAnimalHairColor As XmlElement = xmlAnimal.SelectSingleNode("AnimalHairColor")
                AnimalHairColorId = xmlAnimalHairColor.GetAttribute("Id")
                If AnimalHairColorId <> "-1" And AnimalHairColorId <> "" Then .Parameters(14).Value = CType(AnimalHairColorId, Integer)

                Dim xmlHasOffense As XmlElement = xmlAnimal.SelectSingleNode("HasOffense")
                HasOffense = xmlHasOffense.GetAttribute("Id")
                If HasOffense <> "-1" And HasOffense <> "" Then .Parameters(15).Value = CType(HasOffense, Integer)

                TicketNo = xmlAnimal.SelectSingleNode("TicketNumber").InnerText
                If TicketNo IsNot String.Empty Then .Parameters(16).Value = TicketNo

                OffenseOnTicket = xmlAnimal.SelectSingleNode("TicketOffense").InnerText
                If OffenseOnTicket IsNot String.Empty Then .Parameters(17).Value = OffenseOnTicket

                Dim xmlTicketDateTime As XmlElement = xmlAnimal.SelectSingleNode("TicketDateTime")
                SQLdate = xmlTicketDateTime.SelectSingleNode("Date").InnerText
                SQLTime = xmlTicketDateTime.SelectSingleNode("Time").InnerText

                SQLTime = CheckTimeFormat(SQLTime)

                If SQLdate IsNot String.Empty And SQLTime IsNot String.Empty Then
                    DateTime = SQLdate & " " & SQLTime
                    TicketDateTime = Date.Parse(DateTime)
                    .Parameters(18).Value = TicketDateTime
                End If

                Dim xmlOwner As XmlElement = xmlAnimal.SelectSingleNode("Owner")
                OwnerId = xmlOwner.GetAttribute("Id")
                If Not OwnerId = "-1" And Not OwnerId = "" Then
                    Dim xmlContact As XmlElement
                    xmlContact = FindContactByEntityId(xmlReport, CStr(OwnerId))
                    If Not xmlContact Is Nothing Then
                        If xmlContact.GetAttribute("IsNewContact") = "True" Then
                            Dim newId As String
                            newId = xmlContact.GetAttribute("NewentityId")
                            If Not newId Is Nothing Then
                                OwnerId = newId
                            End If
                        End If
                    End If
                    .Parameters(19).Value = CType(OwnerId, Integer)
                End If

                Sqlconnection1.Open()
                Dim newAnimalId As String
                newAnimalId = .ExecuteScalar
                xmlAnimal.SetAttribute("NewId", newAnimalId)
                Sqlconnection1.Close()
            Finally
                If Sqlconnection1.State = ConnectionState.Open Then Sqlconnection1.Close()
            End Try

        End With

    End Sub

    Private Sub UpdateAnimalXml(ByVal xmlAnimal As XmlElement, ByVal xmlReport As XmlElement)
        Dim HasOffense, AnimalTypeId, AnimalBreedId, AnimalHairColorId, SexId, AlteredId, ChipProviderName, ChipNumber, HairLengthId, TicketNo, OffenseOnTicket, Name, Tattoo, Tag As String
        Dim OwnerId As Object
        Dim IsNewAnimal, SQLdate, SQLTime As String
        Dim TicketDateTime As Date
        Dim oAnimalUpdateCommand As SqlCommand
        Dim xmlReportMainInfo, xmlTicketDateTime, xmlOwner, xmlHasOffense, xmlAnimaTypeElmt, xmlAnimaBreedElmt, xmlSexElmt, xmlAltered, xmlChipProvider As XmlElement
        Dim xmlAnimalHairColor, xmlHairLength As XmlElement
        Dim DateTime As Object

        xmlReportMainInfo = xmlReport.SelectSingleNode("ReportMainInfo")
        oAnimalUpdateCommand = New SqlCommand()

        Sqlconnection1.ConnectionString = Application("SQLConnectionString")

        oAnimalUpdateCommand.Parameters.Clear()

        With oAnimalUpdateCommand


            .Connection = Sqlconnection1
            .CommandType = System.Data.CommandType.StoredProcedure
            .CommandText = "AnimalUpdate"

            Try

                .Parameters.Add("@Recorder", SqlDbType.Int)
                .Parameters.Add("@IsInactive", SqlDbType.Bit)
                .Parameters.Add("@ReportId", SqlDbType.UniqueIdentifier)

                .Parameters.Add("@AnimalType", SqlDbType.Int)
                .Parameters.Add("@AnimalBreed", SqlDbType.Int)
                .Parameters.Add("@Sex", SqlDbType.Int)
                .Parameters.Add("@Altered", SqlDbType.Int)
                .Parameters.Add("@Name", SqlDbType.VarChar, 128)
                .Parameters.Add("@Tag", SqlDbType.VarChar, 128)
                .Parameters.Add("@Tattoo", SqlDbType.VarChar, 100)

                .Parameters.Add("@HasChipProvidor", SqlDbType.Int)
                .Parameters.Add("@ChipProvidorName", SqlDbType.VarChar, 100)
                .Parameters.Add("@ChipNumber", SqlDbType.VarChar, 30)

                .Parameters.Add("@HairLength", SqlDbType.Int)
                .Parameters.Add("@AnimalHairColor", SqlDbType.Int)
                .Parameters.Add("@Offence", SqlDbType.Int)
                .Parameters.Add("@TicketNumber", SqlDbType.VarChar, 30)
                .Parameters.Add("@TicketOffense", SqlDbType.VarChar, 100)
                .Parameters.Add("@TicketDateTime", SqlDbType.SmallDateTime)

                .Parameters.Add("@Owner", SqlDbType.Int)

                .Parameters.Add("@AnimalId", SqlDbType.Int)


                .Parameters(0).Value = CType(xmlReportMainInfo.GetAttribute("RecorderId"), Integer)
                .Parameters(1).Value = 0
                .Parameters(2).Value = New Guid(xmlReportMainInfo.GetAttribute("ReportId"))

                xmlAnimaTypeElmt = xmlAnimal.SelectSingleNode("AnimalType")

                AnimalTypeId = xmlAnimaTypeElmt.GetAttribute("Id")
                If AnimalTypeId <> "-1" And AnimalTypeId <> "" Then .Parameters(3).Value = CType(AnimalTypeId, Integer)

                xmlAnimaBreedElmt = xmlAnimal.SelectSingleNode("AnimalBreed")

                AnimalBreedId = xmlAnimaBreedElmt.GetAttribute("Id")
                If AnimalBreedId <> "-1" And AnimalBreedId <> "" Then .Parameters(4).Value = CType(AnimalBreedId, Integer)

                xmlSexElmt = xmlAnimal.SelectSingleNode("Sex")

                SexId = xmlSexElmt.GetAttribute("Id")
                If SexId <> "-1" And SexId <> "" Then .Parameters(5).Value = CType(SexId, Integer)

                xmlAltered = xmlAnimal.SelectSingleNode("Altered")

                AlteredId = xmlAltered.GetAttribute("Id")
                If AlteredId <> "-1" And AlteredId <> "" Then .Parameters(6).Value = CType(AlteredId, Integer)

                Name = xmlAnimal.SelectSingleNode("Name").InnerText
                If Name IsNot String.Empty Then .Parameters(7).Value = Name

                Tag = xmlAnimal.SelectSingleNode("Tag").InnerText
                If Tag IsNot String.Empty Then .Parameters(8).Value = Tag

                Tattoo = xmlAnimal.SelectSingleNode("Tattoo").InnerText
                If Tattoo IsNot String.Empty Then .Parameters(9).Value = Tattoo

                xmlChipProvider = xmlAnimal.SelectSingleNode("HasChipProvider")
                HasOffense = xmlChipProvider.GetAttribute("Id")
                If HasOffense <> "-1" And HasOffense <> "" Then .Parameters(10).Value = CType(HasOffense, Integer)

                ChipProviderName = xmlAnimal.SelectSingleNode("ChipProviderName").InnerText
                If ChipProviderName IsNot String.Empty Then .Parameters(11).Value = ChipProviderName

                ChipNumber = xmlAnimal.SelectSingleNode("ChipNumber").InnerText
                If ChipNumber IsNot String.Empty Then .Parameters(12).Value = ChipNumber

                xmlHairLength = xmlAnimal.SelectSingleNode("HairLength")
                HairLengthId = xmlHairLength.GetAttribute("Id")
                If HairLengthId <> "-1" And HairLengthId <> "" Then .Parameters(13).Value = CType(HairLengthId, Integer)

                xmlAnimalHairColor = xmlAnimal.SelectSingleNode("AnimalHairColor")
                AnimalHairColorId = xmlAnimalHairColor.GetAttribute("Id")
                If AnimalHairColorId <> "-1" And AnimalHairColorId <> "" Then .Parameters(14).Value = CType(AnimalHairColorId, Integer)

                xmlHasOffense = xmlAnimal.SelectSingleNode("HasOffense")
                HasOffense = xmlHasOffense.GetAttribute("Id")
                If HasOffense <> "-1" And HasOffense <> "" Then .Parameters(15).Value = CType(HasOffense, Integer)

                TicketNo = xmlAnimal.SelectSingleNode("TicketNumber").InnerText
                If TicketNo IsNot String.Empty Then .Parameters(16).Value = TicketNo

                OffenseOnTicket = xmlAnimal.SelectSingleNode("TicketOffense").InnerText
                If OffenseOnTicket IsNot String.Empty Then .Parameters(17).Value = OffenseOnTicket

                xmlTicketDateTime = xmlAnimal.SelectSingleNode("TicketDateTime")

                SQLdate = xmlTicketDateTime.SelectSingleNode("Date").InnerText
                SQLTime = xmlTicketDateTime.SelectSingleNode("Time").InnerText

                SQLTime = CheckTimeFormat(SQLTime)

                If SQLdate IsNot String.Empty And SQLTime IsNot String.Empty Then
                    DateTime = SQLdate & " " & SQLTime
                    TicketDateTime = Date.Parse(DateTime)
                    .Parameters(18).Value = TicketDateTime
                End If


                xmlOwner = xmlAnimal.SelectSingleNode("Owner")

                OwnerId = xmlOwner.GetAttribute("Id")
                If Not OwnerId = "-1" And Not OwnerId = "" Then
                    Dim xmlContact As XmlElement
                    xmlContact = FindContactByEntityId(xmlReport, CStr(OwnerId))
                    If Not xmlContact Is Nothing Then
                        If xmlContact.GetAttribute("IsNewContact") = "True" Then
                            Dim newId As String
                            newId = xmlContact.GetAttribute("NewentityId")
                            If Not newId Is Nothing Then
                                OwnerId = newId
                            End If
                        End If
                    End If
                    .Parameters(19).Value = CType(OwnerId, Integer)
                End If

                IsNewAnimal = xmlAnimal.GetAttribute("IsNewAnimal")
                If IsNewAnimal = "True" Then
                    .Parameters(20).Value = CType(xmlAnimal.GetAttribute("NewId"), Integer)
                Else
                    .Parameters(20).Value = CType(xmlAnimal.GetAttribute("Id"), Integer)
                End If

                Sqlconnection1.Open()
                .ExecuteNonQuery()
                Sqlconnection1.Close()
            Finally
                If Sqlconnection1.State = ConnectionState.Open Then Sqlconnection1.Close()
            End Try
        End With

    End Sub

    Private Sub DeleteAnimalXml(ByVal xmlAnimal As XmlElement, ByVal xmlReportMainInfo As XmlElement)
        Dim oAnimalDeleteCommand As New SqlCommand()
        Dim IsNewAnimal As String

        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        With oAnimalDeleteCommand
            .CommandText = "dbo.[AnimalDelete]"
            .CommandType = Data.CommandType.StoredProcedure
            .Connection = Sqlconnection1
            .Parameters.Clear()
            .Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@pk_Animal", SqlDbType.Int, 4))

            .Parameters(0).Value = CType(xmlReportMainInfo.GetAttribute("RecorderId"), Integer)
            IsNewAnimal = xmlAnimal.GetAttribute("IsNewAnimal")
            If IsNewAnimal = "True" Then
                .Parameters(1).Value = Integer.Parse(xmlAnimal.GetAttribute("NewId"))
            Else
                .Parameters(1).Value = Integer.Parse(xmlAnimal.GetAttribute("Id"))
            End If


            Try
                Sqlconnection1.Open()
                .ExecuteNonQuery()
                Sqlconnection1.Close()
            Finally
                If Sqlconnection1.State = ConnectionState.Open Then Sqlconnection1.Close()
            End Try
        End With
    End Sub

    Private Function FindContactByEntityId(ByVal xmlReport As XmlElement, ByVal entityId As String) As XmlElement
        For Each xmlContactNode As XmlNode In xmlReport.SelectNodes("Contacts/Contact")
            Dim xmlContactElmt As XmlElement = TryCast(xmlContactNode, XmlElement)
            If xmlContactElmt IsNot Nothing AndAlso xmlContactElmt.GetAttribute("entityId") = entityId Then
                Return xmlContactElmt
            End If
        Next
        Return Nothing
    End Function

#End Region

#Region " Cautions "

    Private Sub SyncCautionsXml(ByVal xmlAnimal As XmlElement, ByVal xmlReportMainInfo As XmlElement)
        Dim counter, countCaution As Integer
        Dim xmlCaution As XmlElement

        Dim xmlCautions As XmlElement
        Dim xmlCautionList As XmlNodeList

        xmlCautions = xmlAnimal.SelectSingleNode("Cautions")

        xmlCautionList = xmlCautions.SelectNodes("Caution")
        countCaution = xmlCautionList.Count
        Dim id, IsInserted, IsDelete As String

        For counter = 0 To countCaution - 1
            xmlCaution = xmlCautionList(counter)
            id = xmlCaution.GetAttribute("Id")
            IsInserted = xmlCaution.GetAttribute("IsUpdatedDB")
            IsDelete = xmlCaution.GetAttribute("IsDeleted")
            If IsInserted = "False" Then
                InsertCautions(xmlCaution, xmlAnimal, xmlReportMainInfo)
            End If

            If IsDelete = "True" Then
                DeleteCautions(xmlCaution)
            End If
        Next
    End Sub

#End Region


    Private Sub InsertCautions(ByVal xmlCaution As System.Xml.XmlElement, ByVal xmlAnimal As System.Xml.XmlElement, ByVal xmlReportMainInfo As System.Xml.XmlElement)
        Dim cmd As New SqlClient.SqlCommand()
        Dim CautionId As String
        Dim IsNewAnimal As String
        Dim Description As String
        cmd.Parameters.Clear()
        Sqlconnection1.ConnectionString = Application.Item("SQLConnectionString")

        With cmd
            .Connection = Sqlconnection1
            .CommandType = CommandType.StoredProcedure
            .CommandText = "AnimalCautionInsert"
            Try
                .Parameters.Add("@Recorder", SqlDbType.Int)
                .Parameters.Add("@AnimalId", SqlDbType.Int)
                .Parameters.Add("@Note", SqlDbType.VarChar, 200)

                .Parameters.Item(0).Value = CType(xmlReportMainInfo.GetAttribute("RecorderId"), Integer)
                IsNewAnimal = xmlAnimal.GetAttribute("IsNewAnimal")
                If IsNewAnimal = "True" Then
                    .Parameters.Item(1).Value = CType(xmlAnimal.GetAttribute("NewId"), Integer)
                Else
                    .Parameters.Item(1).Value = CType(xmlAnimal.GetAttribute("Id"), Integer)
                End If
                Description = xmlCaution.InnerText
                If Description IsNot String.Empty Then
                    .Parameters.Item(2).Value = Description
                End If


                Sqlconnection1.Open()
                CautionId = .ExecuteScalar
                xmlCaution.SetAttribute("Id", CautionId)
                xmlCaution.SetAttribute("IsUpdatedDB", "True")
                Sqlconnection1.Close()
            Finally
                If Sqlconnection1.State = ConnectionState.Open Then
                    Sqlconnection1.Close()
                End If
            End Try
        End With
    End Sub
    Private Sub DeleteCautions(ByVal xmlCaution As System.Xml.XmlElement)
        Dim cmd As New SqlClient.SqlCommand()

        Sqlconnection1.ConnectionString = Application.Item("SQLConnectionString")
        cmd.Parameters.Clear()

        With cmd
            .Connection = Sqlconnection1
            .CommandType = CommandType.StoredProcedure
            .CommandText = "AnimalCautionDelete"
            Try
                .Parameters.Add("@AnimalUseCautionId", SqlDbType.Int)
                .Parameters.Item(0).Value = CType(xmlCaution.GetAttribute("Id"), Integer)
                Sqlconnection1.Open()
                .ExecuteNonQuery()
                Sqlconnection1.Close()
            Finally
                If Sqlconnection1.State = ConnectionState.Open Then
                    Sqlconnection1.Close()
                End If
            End Try
        End With
    End Sub
    Private Sub SyncVehiclesXml(ByVal xmlReport As System.Xml.XmlElement)
        Dim xmlVehicles As System.Xml.XmlElement
        Dim xmlReportMainInfo As System.Xml.XmlElement
        Dim xmlVehicle As System.Xml.XmlElement
        Dim VehicleNodes As System.Xml.XmlNodeList
        Dim VehiclesCount
        Dim i As Integer
        Dim VehicleId As String
        Dim IsNewVehicle As String
        Dim IsDeleted As String

        xmlVehicles = xmlReport.SelectSingleNode("Vehicles")
        xmlReportMainInfo = xmlReport.SelectSingleNode("ReportMainInfo")
        VehicleNodes = xmlVehicles.SelectNodes("Vehicle")
        VehiclesCount = VehicleNodes.Count

        For i = 0 To VehiclesCount - 1
            xmlVehicle = CType(VehicleNodes(i), System.Xml.XmlElement)
            VehicleId = xmlVehicle.GetAttribute("Id")
            IsNewVehicle = xmlVehicle.GetAttribute("IsNewVehicle")
            IsDeleted = xmlVehicle.GetAttribute("IsDeleted")

            If IsNewVehicle = "True" Then
                InsertVehicleXml(xmlVehicle, xmlReport)
            End If
            UpdateVehicleXml(xmlVehicle, xmlReport)
            If IsDeleted = "True" Then
                DeleteVehicleXml(xmlVehicle, xmlReportMainInfo)
            End If
        Next i
    End Sub
    Private Sub InsertVehicleXml(ByVal xmlVehicle As System.Xml.XmlElement, ByVal xmlReport As System.Xml.XmlElement)
        Dim cmd As SqlClient.SqlCommand
        Dim NewVehicleId As Integer
        Dim xmlReportMainInfo As System.Xml.XmlElement
        xmlReportMainInfo = xmlReport.SelectSingleNode("ReportMainInfo")
        cmd = New SqlClient.SqlCommand()
        cmd.CommandText = "dbo.[VehicleInsert]"
        cmd.Parameters.Clear()
        cmd.CommandType = CommandType.StoredProcedure
        Dim Plate As String
        Dim PlateState As String
        Dim PlateExpiration As String
        Dim VIN As String
        Dim PlateTypeVehicle As Object
        Dim VehicleYear As String
        Dim VehicleStyle As Object
        Dim VehicleMake As Object
        Dim VehicleColor As Object
        Dim VehicleModel As String
        Dim IsVehicleTowed As String
        Dim Note As String
        Dim TowCompanyAddress As String
        Dim TowCompany As String
        Dim TowTruckLicensePlate As String
        Dim TowDriverName As String
        Dim TowNote As String
        Dim VehicleOwner As Object
        Dim PlateType As System.Xml.XmlElement
        Dim VehicleType As System.Xml.XmlElement
        Dim VehicleColorXml As System.Xml.XmlElement
        Dim VehicleOwnerXml As System.Xml.XmlElement
        Dim VehicleMakeXml As System.Xml.XmlElement
        Dim MyCultureInfo As System.Globalization.CultureInfo
        Dim ci As System.Globalization.CultureInfo
        Dim USCulture As String
        Dim tempRecordDate As DateTime
        Dim xmlNewpk_Contact As XmlElement
        Dim NewentityId As String


        Sqlconnection1.ConnectionString = Application.Item("SQLConnectionString")
        cmd.Connection = Sqlconnection1

        cmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fk_User", System.Data.SqlDbType.Int, 4))
        cmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fk_Report", System.Data.SqlDbType.UniqueIdentifier, 16))
        cmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fk_PlateType", System.Data.SqlDbType.Int, 4))
        cmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Plate", System.Data.SqlDbType.VarChar, 50))
        cmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@PlateState", System.Data.SqlDbType.VarChar, 50))
        cmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@PlateExpiration", System.Data.SqlDbType.Int, 4))
        cmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@VIN", System.Data.SqlDbType.VarChar, 50))
        cmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@VehicleYear", System.Data.SqlDbType.Int, 4))
        cmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fk_VehicleStyle", System.Data.SqlDbType.Int, 4))
        cmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fk_VehicleMake", System.Data.SqlDbType.Int, 4))
        cmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fk_VehicleColor", System.Data.SqlDbType.Int, 4))
        cmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Model", System.Data.SqlDbType.VarChar, 50))
        cmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@IsVehicleTowed", System.Data.SqlDbType.Bit, 1))
        cmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Note", System.Data.SqlDbType.VarChar, 500))
        cmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Address", System.Data.SqlDbType.VarChar, 100))
        cmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@towTruckCompany", System.Data.SqlDbType.VarChar, 50))
        cmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@TowTruckPlate", System.Data.SqlDbType.VarChar, 50))
        cmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@TowTruckDriver", System.Data.SqlDbType.VarChar, 50))
        cmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@towNote", System.Data.SqlDbType.VarChar, 500))
        cmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@pk_Vehicle", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.Output, False, 0, 0, "", System.Data.DataRowVersion.Current, Nothing))
        cmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fk_Entity", System.Data.SqlDbType.Int, 4))
        cmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@RecordDate", System.Data.SqlDbType.SmallDateTime, 8))
        cmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Ins_Comp", System.Data.SqlDbType.VarChar, 255))
        cmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Ins_Pol_Num", System.Data.SqlDbType.VarChar, 50))
        cmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@ExpirationDate", System.Data.SqlDbType.DateTime))


        If (Not (xmlReportMainInfo.GetAttribute("RecordDate") Is Nothing Or xmlReportMainInfo.GetAttribute("RecordDate") = "")) Then
            If Page.Application("DateFormatOverride") <> Nothing And Page.Application("DateFormatOverride") <> "" Then

                ci = New CultureInfo("en-US")

                System.Threading.Thread.CurrentThread.CurrentCulture = ci
                System.Threading.Thread.CurrentThread.CurrentUICulture = ci

                tempRecordDate = Convert.ToDateTime(xmlReportMainInfo.GetAttribute("RecordDate"))
                If Page.Application("DateFormatOverride").ToString() = "d/M/yyyy" Then
                    USCulture = "en-AU"

                ElseIf Page.Application("DateFormatOverride").ToString() = "M/d/yyyy" Or Page.Application("DateFormatOverride").ToString() = "yyyy/MM/dd" Or Page.Application("DateFormatOverride").ToString() = "yyyy/M/d" Then

                    USCulture = "en-US"
                End If

                MyCultureInfo = New CultureInfo(USCulture)

                System.Threading.Thread.CurrentThread.CurrentCulture = MyCultureInfo
                System.Threading.Thread.CurrentThread.CurrentUICulture = MyCultureInfo

                cmd.Parameters("@RecordDate").Value = Convert.ToDateTime(tempRecordDate.ToString(Page.Application("DateFormatOverride")))
            Else

                cmd.Parameters("@RecordDate").Value = Date.Parse(xmlReportMainInfo.GetAttribute("RecordDate"))
            End If
        End If

        cmd.Parameters(0).Value = CType(xmlReportMainInfo.GetAttribute("RecorderId"), Integer)
        cmd.Parameters(1).Value = New System.Guid(xmlReportMainInfo.GetAttribute("ReportId"))
        PlateType = CType(xmlVehicle.SelectSingleNode("PlateType"), System.Xml.XmlElement)
        PlateTypeVehicle = PlateType.GetAttribute("Id")
        If Not PlateTypeVehicle = "-1" And Not PlateTypeVehicle = "" Then
            cmd.Parameters(2).Value = CType(PlateTypeVehicle, Integer)
        End If
        Plate = xmlVehicle.SelectSingleNode("PlateNumber").InnerText
        If Plate IsNot String.Empty Then
            cmd.Parameters(3).Value = Plate
        End If
        PlateState = xmlVehicle.SelectSingleNode("PlateState").InnerText
        If PlateState IsNot String.Empty Then
            cmd.Parameters(4).Value = PlateState
        End If
        PlateExpiration = xmlVehicle.SelectSingleNode("PlateExpiration").InnerText
        If PlateExpiration IsNot String.Empty Then
            cmd.Parameters(5).Value = Integer.Parse(PlateExpiration)
        End If
        VIN = xmlVehicle.SelectSingleNode("VIN").InnerText
        If VIN IsNot String.Empty Then
            cmd.Parameters(6).Value = VIN
        End If
        VehicleYear = xmlVehicle.SelectSingleNode("Year").InnerText
        If VehicleYear IsNot String.Empty Then
            cmd.Parameters(7).Value = Integer.Parse(VehicleYear)
        End If
        VehicleType = CType(xmlVehicle.SelectSingleNode("VehicleStyle"), System.Xml.XmlElement)
        VehicleStyle = VehicleType.GetAttribute("Id")
        If Not VehicleStyle = "-1" And Not VehicleStyle = "" Then
            cmd.Parameters(8).Value = CType(VehicleStyle, Integer)
        End If
        VehicleMakeXml = CType(xmlVehicle.SelectSingleNode("VehicleMake"), System.Xml.XmlElement)
        VehicleMake = VehicleMakeXml.GetAttribute("Id")
        If Not VehicleMake = "-1" And Not VehicleMake = "" Then
            cmd.Parameters(9).Value = CType(VehicleMake, Integer)
        End If
        VehicleColorXml = CType(xmlVehicle.SelectSingleNode("VehicleColor"), System.Xml.XmlElement)
        VehicleColor = VehicleColorXml.GetAttribute("Id")
        If Not VehicleColor = "-1" And Not VehicleColor = "" Then
            cmd.Parameters(10).Value = CType(VehicleColor, Integer)
        End If
        VehicleModel = xmlVehicle.SelectSingleNode("VehicleModel").InnerText
        If VehicleModel IsNot String.Empty Then
            cmd.Parameters(11).Value = VehicleModel
        End If
        IsVehicleTowed = xmlVehicle.SelectSingleNode("IsVehicleTowed").InnerText
        If IsVehicleTowed = "True" Then
            cmd.Parameters(12).Value = CType(True, Boolean)
        Else
            cmd.Parameters(12).Value = CType(False, Boolean)
        End If
        Note = xmlVehicle.SelectSingleNode("Note").InnerText
        If Note IsNot String.Empty Then
            cmd.Parameters(13).Value = Note
        End If
        TowCompanyAddress = xmlVehicle.SelectSingleNode("TowCompanyAddress").InnerText
        If TowCompanyAddress IsNot String.Empty Then
            cmd.Parameters(14).Value = TowCompanyAddress
        End If
        TowCompany = xmlVehicle.SelectSingleNode("TowCompany").InnerText
        If TowCompany IsNot String.Empty Then
            cmd.Parameters(15).Value = TowCompany
        End If
        TowTruckLicensePlate = xmlVehicle.SelectSingleNode("TowTruckLicensePlate").InnerText
        If TowTruckLicensePlate IsNot String.Empty Then
            cmd.Parameters(16).Value = TowTruckLicensePlate
        End If
        TowDriverName = xmlVehicle.SelectSingleNode("TowDriverName").InnerText
        If TowDriverName IsNot String.Empty Then
            cmd.Parameters(17).Value = TowDriverName
        End If
        TowNote = xmlVehicle.SelectSingleNode("TowNote").InnerText
        If TowNote IsNot String.Empty Then
            cmd.Parameters(18).Value = TowNote
        End If
        VehicleOwnerXml = CType(xmlVehicle.SelectSingleNode("VehicleOwner"), System.Xml.XmlElement)
        VehicleOwner = VehicleOwnerXml.GetAttribute("Id")
        If Not VehicleOwner = "-1" And Not VehicleOwner = "" Then
            xmlNewpk_Contact = Nothing
            For Each contactNode As XmlNode In xmlReport.SelectNodes("Contacts/Contact")
                Dim contactElement As XmlElement = TryCast(contactNode, XmlElement)
                If contactElement IsNot Nothing AndAlso contactElement.HasAttribute("entityId") AndAlso contactElement.GetAttribute("entityId") = CStr(VehicleOwner) Then
                    xmlNewpk_Contact = contactElement
                    Exit For
                End If
            Next
            If xmlNewpk_Contact IsNot Nothing AndAlso xmlNewpk_Contact.GetAttribute("IsNewContact") = "True" Then
                NewentityId = xmlNewpk_Contact.GetAttribute("NewentityId")
                If NewentityId IsNot Nothing Then
                    VehicleOwner = NewentityId
                End If
            End If

            cmd.Parameters(20).Value = CType(VehicleOwner, Integer)

        End If




        cmd.Parameters("@Ins_Comp").Value = xmlVehicle.SelectSingleNode("InsuranceCompany").InnerText

        cmd.Parameters("@Ins_Pol_Num").Value = xmlVehicle.SelectSingleNode("InsurancePolicyNumber").InnerText
        If Not (xmlVehicle.SelectSingleNode("ExpirationDate") Is Nothing OrElse xmlVehicle.SelectSingleNode("ExpirationDate").InnerText.Trim() = "") Then
            cmd.Parameters("@ExpirationDate").Value = xmlVehicle.SelectSingleNode("ExpirationDate").InnerText
        End If

        Try
            Sqlconnection1.Open()
            cmd.ExecuteNonQuery()
            NewVehicleId = DirectCast(cmd.Parameters.Item("@pk_Vehicle").Value, Integer)
            Sqlconnection1.Close()
        Finally
            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try

        xmlVehicle.SetAttribute("NewId", NewVehicleId.ToString)
    End Sub


#Region "Update, Insert, and Delete for each entity"
    'Vehicle update
    Private Sub UpdateVehicleXml(ByVal xmlVehicle As System.Xml.XmlElement, ByVal xmlReport As System.Xml.XmlElement)
        Dim xmlreportMaininfo As System.Xml.XmlElement = CType(xmlReport.SelectSingleNode("ReportMainInfo"), System.Xml.XmlElement)
        Dim cmd As SqlCommand 'for stored procedure execution
        cmd = New SqlCommand
        cmd.CommandText = "dbo.[VehicleUpdate]"
        cmd.Parameters.Clear()
        cmd.CommandType = CommandType.StoredProcedure
        Sqlconnection1.ConnectionString = CStr(Application("SQLConnectionString"))
        cmd.Connection = Sqlconnection1

        'var declaration
        Dim IsDamaged As String, IsNewVehicle As String, IsVehicleTowed As String, Note As String, PlateExpiration As String, PlateNumber As String, PlateState As String
        Dim PlateType As Object
        Dim Damage As String, TowtruckCompanyName As String, TowCompanyAddress As String, TowtruckDriverName As String, TowNote As String, TowtruckLicensePlate As String
        Dim VehicleColor As Object, VehicleMake As Object 'used for xml attribute search
        Dim VehicleModel As String
        Dim VehicleOwner As Object, VehicleStyle As Object
        Dim Vin As String, Year As String
        Dim xmlvehiclePlateType As XmlElement, xmlVehicleColor As XmlElement, xmlVehicleMake As XmlElement, xmlVehicleOwner As XmlElement, xmlVehicleStyle As XmlElement
        'Select Vehicle owner xml element
        Dim xmlVehicleOwnerContact As System.Xml.XmlElement
        'IF new contact id is not null go to that id.
        Dim xmlNewVehicleOwnerID As String

        With cmd
            .Parameters.Add(New SqlParameter("@pk_Vehicle", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@fk_PlateType", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@Plate", SqlDbType.VarChar, 50))
            .Parameters.Add(New SqlParameter("@PlateState", SqlDbType.VarChar, 50))
            .Parameters.Add(New SqlParameter("@VIN", SqlDbType.VarChar, 50))
            .Parameters.Add(New SqlParameter("@PlateExpiration", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@VehicleYear", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@fk_VehicleStyle", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@fk_VehicleMake", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@fk_VehicleColor", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@Model", SqlDbType.VarChar, 50))
            .Parameters.Add(New SqlParameter("@IsVehicleTowed", SqlDbType.Bit, 1))
            .Parameters.Add(New SqlParameter("@Note", SqlDbType.VarChar, 500))
            .Parameters.Add(New SqlParameter("@Address", SqlDbType.VarChar, 100))
            .Parameters.Add(New SqlParameter("@towTruckCompany", SqlDbType.VarChar, 50))
            .Parameters.Add(New SqlParameter("@TowTruckPlate", SqlDbType.VarChar, 50))
            .Parameters.Add(New SqlParameter("@TowTruckDriver", SqlDbType.VarChar, 50))
            .Parameters.Add(New SqlParameter("@towNote", SqlDbType.VarChar, 500))
            .Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@fk_Entity", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@IsDamaged", SqlDbType.Bit, 1))
            .Parameters.Add(New SqlParameter("@Damage", SqlDbType.VarChar, 500))

            'New fields 
            .Parameters.Add(New SqlParameter("@Ins_Comp", SqlDbType.VarChar, 255))
            .Parameters.Add(New SqlParameter("@Ins_Pol_Num", SqlDbType.VarChar, 50))
            .Parameters.Add(New SqlParameter("@ExpirationDate", SqlDbType.DateTime))

            'Here is where we will assign the local server values to the parameters
            With .Parameters
                'a new vehicle is updated through its newly generated id
                IsNewVehicle = xmlVehicle.GetAttribute("IsNewVehicle")

                If IsNewVehicle = "True" Then
                    .Item(0).Value = Integer.Parse(xmlVehicle.GetAttribute("NewId"))
                Else
                    .Item(0).Value = Integer.Parse(xmlVehicle.GetAttribute("Id"))
                End If

                xmlvehiclePlateType = CType(xmlVehicle.SelectSingleNode("PlateType"), System.Xml.XmlElement)
                PlateType = xmlvehiclePlateType.GetAttribute("Id")
                If Not (PlateType = "-1") And Not (PlateType = "") Then
                    .Item(1).Value = CInt(PlateType)
                End If

                PlateNumber = xmlVehicle.SelectSingleNode("PlateNumber").InnerText
                'If the string is empty do not encode it
                If PlateNumber IsNot String.Empty Then
                    .Item(2).Value = PlateNumber
                End If

                PlateState = xmlVehicle.SelectSingleNode("PlateState").InnerText
                If PlateState IsNot String.Empty Then
                    .Item(3).Value = PlateState
                End If

                PlateExpiration = xmlVehicle.SelectSingleNode("PlateExpiration").InnerText
                If PlateExpiration IsNot String.Empty Then
                    .Item(5).Value = Integer.Parse(PlateExpiration)
                End If

                VIN = xmlVehicle.SelectSingleNode("VIN").InnerText
                If VIN IsNot String.Empty Then
                    .Item(4).Value = VIN
                End If

                Year = xmlVehicle.SelectSingleNode("Year").InnerText
                If Year IsNot String.Empty Then
                    .Item(6).Value = Integer.Parse(Year)
                End If

                xmlVehicleStyle = CType(xmlVehicle.SelectSingleNode("VehicleStyle"), System.Xml.XmlElement)
                VehicleStyle = xmlVehicleStyle.GetAttribute("Id")
                If Not (VehicleStyle = "-1") And Not (VehicleStyle = "") Then
                    .Item(7).Value = CInt(VehicleStyle)
                End If

                xmlVehicleMake = CType(xmlVehicle.SelectSingleNode("VehicleMake"), System.Xml.XmlElement)
                VehicleMake = xmlVehicleMake.GetAttribute("Id")
                'if value is different from -1 and empty field 
                If Not (VehicleMake = "-1") And Not (VehicleMake = "") Then
                    'then encode
                    .Item(8).Value = CInt(VehicleMake)
                End If

                xmlVehicleColor = CType(xmlVehicle.SelectSingleNode("VehicleColor"), System.Xml.XmlElement)
                VehicleColor = xmlVehicleColor.GetAttribute("Id")
                If Not (VehicleColor = "-1") And Not (VehicleColor = "") Then
                    .Item(9).Value = CInt(VehicleColor)
                End If

                VehicleModel = xmlVehicle.SelectSingleNode("VehicleModel").InnerText
                If VehicleModel IsNot String.Empty Then
                    .Item(10).Value = VehicleModel
                End If

                IsVehicleTowed = xmlVehicle.SelectSingleNode("IsVehicleTowed").InnerText
                If IsVehicleTowed = "True" Then
                    .Item(11).Value = True
                Else
                    .Item(11).Value = False
                End If

                Note = xmlVehicle.SelectSingleNode("Note").InnerText
                If Note IsNot String.Empty Then
                    .Item(12).Value = Note
                End If

                TowCompanyAddress = xmlVehicle.SelectSingleNode("TowCompanyAddress").InnerText
                If TowCompanyAddress IsNot String.Empty Then
                    .Item(13).Value = TowCompanyAddress
                End If

                TowtruckCompanyName = xmlVehicle.SelectSingleNode("TowCompany").InnerText
                If TowtruckCompanyName IsNot String.Empty Then
                    .Item(14).Value = TowtruckCompanyName
                End If

                TowtruckLicensePlate = xmlVehicle.SelectSingleNode("TowTruckLicensePlate").InnerText
                If TowtruckLicensePlate IsNot String.Empty Then
                    .Item(15).Value = TowtruckLicensePlate
                End If

                'TowTruckDriver
                TowtruckDriverName = xmlVehicle.SelectSingleNode("TowDriverName").InnerText
                If TowtruckDriverName IsNot String.Empty Then
                    .Item(16).Value = TowtruckDriverName
                End If

                TowNote = xmlVehicle.SelectSingleNode("TowNote").InnerText
                If TowNote IsNot String.Empty Then
                    .Item(17).Value = TowNote
                End If

                'fk_User
                .Item(18).Value = CInt(xmlreportMaininfo.GetAttribute("RecorderId"))
                'fk_Entity
                xmlVehicleOwner = CType(xmlVehicle.SelectSingleNode("VehicleOwner"), System.Xml.XmlElement)
                VehicleOwner = xmlVehicleOwner.GetAttribute("Id")

                If Not (VehicleOwner = "-1") And Not (VehicleOwner = "") Then
                    xmlVehicleOwnerContact = CType(xmlReport.SelectSingleNode("Contacts/Contact[@entityId ='" + VehicleOwner + "']"), System.Xml.XmlElement)
                    If Not (xmlVehicleOwnerContact Is Nothing) Then

                        'If IsNewContact = true
                        If (xmlVehicleOwnerContact.GetAttribute("IsNewContact") = "True") Then
                            'encode it with the value of the entity's new id
                            xmlNewVehicleOwnerID = xmlVehicleOwnerContact.GetAttribute("NewentityId")
                            If Not (xmlNewVehicleOwnerID Is Nothing) Then
                                VehicleOwner = xmlNewVehicleOwnerID
                            End If
                        End If

                    End If

                    'encode 
                    .Item(19).Value = CInt(VehicleOwner)
                End If

                IsDamaged = xmlVehicle.SelectSingleNode("IsDamage").InnerText
                If IsDamaged = "True" Then
                    .Item(20).Value = True
                Else
                    .Item(20).Value = False
                End If

                Damage = xmlVehicle.SelectSingleNode("SpecificDamage").InnerText
                If Damage IsNot String.Empty Then
                    .Item(21).Value = Damage
                End If

                'Ins_Comp
                .Item("@Ins_Comp").Value = xmlVehicle.SelectSingleNode("InsuranceCompany").InnerText

                .Item("@Ins_Pol_Num").Value = xmlVehicle.SelectSingleNode("InsurancePolicyNumber").InnerText

                'An empty expiration date is not encoded
                If xmlVehicle.SelectSingleNode("ExpirationDate") Is Nothing = True OrElse xmlVehicle.SelectSingleNode("ExpirationDate").InnerText.Trim = "" Then
                Else
                    .Item("@ExpirationDate").Value = xmlVehicle.SelectSingleNode("ExpirationDate").InnerText
                End If

            End With
            'Try to update the xml table values  in the database
            Try
                'open the database connection
                Sqlconnection1.Open()
                'The Execute statement runs the stored procedure
                cmd.ExecuteNonQuery()
                'close connection 
                Sqlconnection1.Close()
            Finally
                If Sqlconnection1.State = ConnectionState.Open Then Sqlconnection1.Close()
            End Try
        End With
    End Sub
    Private Sub DeleteVehicleXml(ByVal xmlVehicle As System.Xml.XmlElement, ByVal xmlReportMainInfo As System.Xml.XmlElement)


        Dim cmd As SqlCommand 'for stored procedure execution
        cmd = New SqlCommand
        cmd.CommandText = "dbo.[VehicleDelete]"
        cmd.Parameters.Clear()
        cmd.CommandType = CommandType.StoredProcedure
        Sqlconnection1.ConnectionString = CStr(Application("SQLConnectionString"))
        cmd.Connection = Sqlconnection1
        cmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@pk_Vehicle", SqlDbType.Int, 4))

        'maps the xml values to the database entry parameters
        With cmd.Parameters
            'KEY
            .Item(0).Value = CInt(xmlReportMainInfo.GetAttribute("RecorderId"))

            Dim IsNewVehicle As String
            IsNewVehicle = xmlVehicle.GetAttribute("IsNewVehicle")
            If IsNewVehicle = "True" Then
                .Item(1).Value = Integer.Parse(xmlVehicle.GetAttribute("NewId"))
            Else
                .Item(1).Value = Integer.Parse(xmlVehicle.GetAttribute("Id"))
            End If

        End With

        'Try to delete the vehicle in the database
        Try
            'open the database connection
            Sqlconnection1.Open()
            'The Execute statement runs the stored procedure
            cmd.ExecuteNonQuery()
            'close connection 
            Sqlconnection1.Close()
        Finally
            If Sqlconnection1.State = ConnectionState.Open Then Sqlconnection1.Close()
        End Try
    End Sub
    Private Sub SyncPropertyXml(ByVal xmlReport As System.Xml.XmlElement)


        'for every property in the local report list 
        Dim xmlReportLocalPropertyList As System.Xml.XmlElement = CType(xmlReport.SelectSingleNode("Properties"), System.Xml.XmlElement)
        Dim xmlReportRemoteProperty As System.Xml.XmlElement
        Dim xmlReportLocalPropertyNodes As System.Xml.XmlNodeList 'for counting available elements of property
        Dim xmlReportdates As System.Xml.XmlElement = CType(xmlReport.SelectSingleNode("ReportMainInfo"), System.Xml.XmlElement)
        Dim LocalPropertyCount As Object

        'Local report property list nodes
        xmlReportLocalPropertyNodes = xmlReportLocalPropertyList.SelectNodes("Property")

        'Count local property list
        LocalPropertyCount = xmlReportLocalPropertyNodes.Count

        'go through every property of the list
        Dim x As Integer
        For x = 0 To CInt(LocalPropertyCount - 1)
            'One property from the list
            xmlReportRemoteProperty = CType(xmlReportLocalPropertyNodes.Item(x), System.Xml.XmlElement)
            'Variables for the property attributes
            Dim PropertyId As String, IsNewProperty As String, IsDeleted As String
            PropertyId = xmlReportRemoteProperty.GetAttribute("Id")
            IsNewProperty = xmlReportRemoteProperty.GetAttribute("IsNewProperty")
            IsDeleted = xmlReportRemoteProperty.GetAttribute("IsDeleted")
            'If property is new
            If IsNewProperty = "True" Then
                'go insert the new property
                InsertPropertyXml(xmlReportRemoteProperty, xmlReport)
            End If

            'We go to update anyhow. The reason why we insert it first is because 
            'we use the new id to update it 
            UpdatePropertyXml(xmlReportRemoteProperty, xmlReport)
            'If Property is deleted 
            If IsDeleted = "True" Then
                'delete property 
                DeletePropertyXml(xmlReportRemoteProperty, xmlReportdates)
            End If
        Next
    End Sub

    Private Sub InsertPropertyXml(ByVal xmlProperty As System.Xml.XmlElement, ByVal xmlReport As System.Xml.XmlElement)
        Dim xmlReportMainInfo As System.Xml.XmlElement = CType(xmlReport.SelectSingleNode("ReportMainInfo"), System.Xml.XmlElement)
        Dim cmd As SqlCommand 'for stored procedure execution
        cmd = New SqlCommand
        cmd.CommandText = "dbo.[PropertyInsert]"
        cmd.Parameters.Clear()
        cmd.CommandType = CommandType.StoredProcedure
        Sqlconnection1.ConnectionString = CStr(Application("SQLConnectionString"))
        cmd.Connection = Sqlconnection1
        'var declaration
        Dim ApproximateSize As String, ApproximateValue As String, BarcodeNumber As String, Brand As String, IsPropertyOnHand As String, Model As String, Note As String, PropertyOwner As String
        Dim PropertyCategory As Object
        Dim PropertyDescription As String, PropertyDisposition As String, PropertyLocation As String, PropertyType As String, Quantity As String, RecoveredDate As String, RecoveredValue As String, SerialNumber As String, PropertyTurnedInBy As String, PropertyUCR As String
        Dim xmlPropertyCategory As XmlElement, xmlPropertyType As XmlElement, xmlPropertyDisposition As XmlElement, xmlPropertyOwner As XmlElement, xmlPropertyLocation As XmlElement, xmlPropertyUCR As XmlElement, xmlPropertyTurnedInBy As XmlElement
        Dim xmlPropertyOwnerContact As XmlElement
        Dim xmlNewPropertyOwnerId As String
        Dim xmlPropertyTurnedInByContact As XmlElement
        Dim xmlNewPropertyTurnedInById As String

        'remember to also update delete and select statements when changing parameters of insert
        cmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))
        cmd.Parameters.Add(New SqlParameter("@fk_PropertyCategory", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@Description", SqlDbType.VarChar, 200))
        cmd.Parameters.Add(New SqlParameter("@Brand", SqlDbType.VarChar, 50))
        cmd.Parameters.Add(New SqlParameter("@Model", SqlDbType.VarChar, 50))
        cmd.Parameters.Add(New SqlParameter("@UPC", SqlDbType.VarChar, 50))
        cmd.Parameters.Add(New SqlParameter("@SerialNumber", SqlDbType.VarChar, 50))
        cmd.Parameters.Add(New SqlParameter("@Size", SqlDbType.VarChar, 50))
        cmd.Parameters.Add(New SqlParameter("@Value", SqlDbType.Decimal, 9))
        cmd.Parameters.Add(New SqlParameter("@Quantity", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@Note", SqlDbType.VarChar, 500))
        cmd.Parameters.Add(New SqlParameter("@fk_Disposition", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@fk_PropertyType", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@fk_entity", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@IsPropertyOnHand", SqlDbType.Bit, 1))
        cmd.Parameters.Add(New SqlParameter("@fk_PropertyLocation", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@fk_UCRPropertyCode", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@RecordDate", SqlDbType.SmallDateTime, 8))
        cmd.Parameters.Add(New SqlParameter("@RecoveredBy", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@RecoveredValue", SqlDbType.Decimal, 9))
        cmd.Parameters.Add(New SqlParameter("@RecoveredDate", SqlDbType.SmallDateTime, 4))
        cmd.Parameters.Add(New SqlParameter("@ReferenceNo", SqlDbType.VarChar, 50))

        With cmd.Parameters
            'if the record date is not blank or empty...
            If Not (xmlReportMainInfo.GetAttribute("RecordDate") Is Nothing Or xmlReportMainInfo.GetAttribute("RecordDate") = "") Then

                'If the format of the DateTime can be found in the application settings
                If Me.Page.Application.Item("DateFormatOverride") <> Nothing And Me.Page.Application.Item("DateFormatOverride") <> "" Then

                    Dim uiCultureInfo1 As New CultureInfo("en-US")
                    Thread.CurrentThread.CurrentCulture = uiCultureInfo1
                    Thread.CurrentThread.CurrentUICulture = uiCultureInfo1

                    Dim recDate As DateTime = Convert.ToDateTime(xmlReportMainInfo.GetAttribute("RecordDate"))

                    Dim language As String
                    If Me.Page.Application.Item("DateFormatOverride").ToString = "d/M/yyyy" Then
                        language = "en-AU"
                    ElseIf Me.Page.Application.Item("DateFormatOverride").ToString = "M/d/yyyy" Or Me.Page.Application.Item("DateFormatOverride").ToString = "yyyy/MM/dd" Or Me.Page.Application.Item("DateFormatOverride").ToString = "yyyy/M/d" Then
                        language = "en-US"
                    End If
                    Dim uiCultureInfo As New System.Globalization.CultureInfo(language)
                    System.Threading.Thread.CurrentThread.CurrentCulture = uiCultureInfo
                    System.Threading.Thread.CurrentThread.CurrentUICulture = uiCultureInfo
                    .Item("@RecordDate").Value = Convert.ToDateTime(recDate.ToString(Me.Page.Application.Item("DateFormatOverride")))

                Else
                    .Item("@RecordDate").Value = Date.Parse(xmlReportMainInfo.GetAttribute("RecordDate"))

                End If
            End If
            'fk_user
            .Item(0).Value = CInt(xmlReportMainInfo.GetAttribute("RecorderId"))
            Dim uniqueID1 As New Guid(xmlReportMainInfo.GetAttribute("ReportId"))

            .Item(1).Value = uniqueID1

            'PropertyCategory xml element 
            xmlPropertyCategory = CType(xmlProperty.SelectSingleNode("PropertyCategory"), System.Xml.XmlElement)
            PropertyCategory = xmlPropertyCategory.GetAttribute("Id")

            'if id is different from -1 or blank...
            If Not (PropertyCategory = "-1") And Not (PropertyCategory = "") Then
                .Item(2).Value = CInt(PropertyCategory)
            End If
            PropertyDescription = xmlProperty.SelectSingleNode("PropertyDescription").InnerText
            If PropertyDescription IsNot String.Empty Then
                .Item(3).Value = PropertyDescription
            End If
            Brand = xmlProperty.SelectSingleNode("Brand").InnerText
            If Brand IsNot String.Empty Then
                .Item(4).Value = Brand
            End If
            Model = xmlProperty.SelectSingleNode("Model").InnerText
            If Model IsNot String.Empty Then
                .Item(5).Value = Model
            End If
            BarcodeNumber = xmlProperty.SelectSingleNode("BarcodeNumber").InnerText
            If BarcodeNumber IsNot String.Empty Then
                .Item(6).Value = BarcodeNumber
            End If

            SerialNumber = xmlProperty.SelectSingleNode("SerialNumber").InnerText
            If SerialNumber IsNot String.Empty Then
                .Item(7).Value = SerialNumber
            End If
            ApproximateSize = xmlProperty.SelectSingleNode("ApproximateSize").InnerText
            If ApproximateSize IsNot String.Empty Then
                .Item(8).Value = ApproximateSize
            End If
            ApproximateValue = xmlProperty.SelectSingleNode("ApproximateValue").InnerText
            If ApproximateValue IsNot String.Empty Then
                .Item(9).Value = Decimal.Parse(ApproximateValue)
            End If
            Quantity = xmlProperty.SelectSingleNode("Quantity").InnerText
            If Quantity IsNot String.Empty Then
                .Item(10).Value = Integer.Parse(Quantity)
            End If
            Note = xmlProperty.SelectSingleNode("Note").InnerText
            If Note IsNot String.Empty Then
                .Item(11).Value = Note
            End If

            ''For property disposition
            xmlPropertyDisposition = CType(xmlProperty.SelectSingleNode("PropertyDisposition"), System.Xml.XmlElement)
            PropertyDisposition = xmlPropertyDisposition.GetAttribute("Id")

            If Not (PropertyDisposition = "-1") And Not (PropertyDisposition = "") Then
                .Item(12).Value = CInt(PropertyDisposition)
            End If

            ''for type
            xmlPropertyType = CType(xmlProperty.SelectSingleNode("PropertyType"), System.Xml.XmlElement)
            PropertyType = xmlPropertyType.GetAttribute("Id")

            If Not (PropertyType = "-1") And Not (PropertyType = "") Then
                .Item(13).Value = CInt(PropertyType)
            End If


            ''for owner
            xmlPropertyOwner = CType(xmlProperty.SelectSingleNode("Owner"), System.Xml.XmlElement)
            PropertyOwner = xmlPropertyOwner.GetAttribute("Id")
            If Not (PropertyOwner = "-1") And Not (PropertyOwner = "") Then
                xmlPropertyOwnerContact = CType(xmlReport.SelectSingleNode("Contacts/Contact[@entityId ='" & PropertyOwner & "']"), System.Xml.XmlElement)

                If Not (xmlPropertyOwnerContact Is Nothing) Then

                    'If IsNewContact = true
                    If (xmlPropertyOwnerContact.GetAttribute("IsNewContact") = "True") Then
                        'encode it with the value of the entity's new id
                        xmlNewPropertyOwnerId = xmlPropertyOwnerContact.GetAttribute("NewentityId")
                        If Not (xmlNewPropertyOwnerId Is Nothing) Then
                            PropertyOwner = xmlNewPropertyOwnerId
                        End If
                    End If

                End If

                'encode 

                .Item(14).Value = CInt(PropertyOwner)
            End If


            ''for property on hand
            IsPropertyOnHand = xmlProperty.SelectSingleNode("IsPropertyOnHand").InnerText

            If (IsPropertyOnHand = "True") Then
                .Item(15).Value = True
            Else
                .Item(15).Value = False
            End If


            'for Location 
            xmlPropertyLocation = CType(xmlProperty.SelectSingleNode("PropertyLocation"), System.Xml.XmlElement)
            PropertyLocation = xmlPropertyLocation.GetAttribute("Id")

            If Not (PropertyLocation = "-1") And Not (PropertyLocation = "") Then
                .Item(16).Value = CInt(PropertyLocation)
            End If

            ''for UCR
            xmlPropertyUCR = CType(xmlProperty.SelectSingleNode("UCR"), System.Xml.XmlElement)
            PropertyUCR = xmlPropertyUCR.GetAttribute("Id")

            If Not (PropertyUCR = "-1") And Not (PropertyUCR = "") Then
                .Item(17).Value = CInt(PropertyUCR)
            End If


            'for Turned in by
            xmlPropertyTurnedInBy = CType(xmlProperty.SelectSingleNode("TurnedInBy"), System.Xml.XmlElement)
            PropertyTurnedInBy = xmlPropertyTurnedInBy.GetAttribute("Id")

            'If the value of id is not empty and is different from -1
            If Not (PropertyTurnedInBy = "-1") And Not (PropertyTurnedInBy = "") Then

                xmlPropertyTurnedInByContact = CType(xmlReport.SelectSingleNode("Contacts/Contact[@entityId ='" & PropertyTurnedInBy & "']"), System.Xml.XmlElement)

                If Not (xmlPropertyTurnedInByContact Is Nothing) Then
                    'If IsNewContact = true
                    If (xmlPropertyTurnedInByContact.GetAttribute("IsNewContact") = "True") Then
                        'encode it with the value of the entity's new id
                        xmlNewPropertyTurnedInById = xmlPropertyTurnedInByContact.GetAttribute("NewentityId")
                        'If it is not nothing then we are going to assign the new id value to the old variable
                        If Not (xmlNewPropertyTurnedInById Is Nothing) Then
                            PropertyTurnedInBy = xmlNewPropertyTurnedInById

                        End If
                    End If

                End If


                'encode 

                .Item("@RecoveredBy").Value = CInt(PropertyTurnedInBy)

            End If

            ''for value recovered 
            RecoveredValue = xmlProperty.SelectSingleNode("RecoveredValue").InnerText
            If RecoveredValue IsNot String.Empty Then
                .Item("@RecoveredValue").Value = Decimal.Parse(RecoveredValue)
            End If


            'for date recovered
            RecoveredDate = xmlProperty.SelectSingleNode("RecoveredDate").InnerText
            If RecoveredDate IsNot String.Empty Then
                .Item("@RecoveredDate").Value = Date.Parse(RecoveredDate)
            End If

            'for reference no
            .Item("@ReferenceNo").Value = xmlProperty.SelectSingleNode("PropertyReferenceNumber").InnerText

        End With

        Try
            Dim ReturnedPropertyId As Integer
            Sqlconnection1.Open()
            ReturnedPropertyId = CInt(cmd.ExecuteScalar)
            'UPDATE XML WITH THE NEW PROPERTY ID
            xmlProperty.SetAttribute("NewId", ReturnedPropertyId.ToString)
            Sqlconnection1.Close()
        Finally
            If Sqlconnection1.State = ConnectionState.Open Then Sqlconnection1.Close()
        End Try
    End Sub

#End Region


    Private Sub UpdatePropertyXml(ByVal xmlProperty As XmlElement, ByVal xmlReport As XmlElement)
        Dim XmlReportMainInfo As System.Xml.XmlElement
        XmlReportMainInfo = xmlReport.SelectSingleNode("ReportMainInfo")
        Dim command As New SqlClient.SqlCommand
        command.CommandText = "dbo.[PropertyUpdate]"
        command.Parameters.Clear()
        command.CommandType = Data.CommandType.StoredProcedure
        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        command.Connection = Sqlconnection1

        command.Parameters.Add(New SqlClient.SqlParameter("@fk_User", System.Data.SqlDbType.Int, 4))
        command.Parameters.Add(New SqlClient.SqlParameter("@pk_Property", System.Data.SqlDbType.Int, 4))
        command.Parameters.Add(New SqlClient.SqlParameter("@fk_PropertyCategory", System.Data.SqlDbType.Int, 4))
        command.Parameters.Add(New SqlClient.SqlParameter("@Description", System.Data.SqlDbType.VarChar, 200))
        command.Parameters.Add(New SqlClient.SqlParameter("@Brand", System.Data.SqlDbType.VarChar, 50))
        command.Parameters.Add(New SqlClient.SqlParameter("@Model", System.Data.SqlDbType.VarChar, 50))
        command.Parameters.Add(New SqlClient.SqlParameter("@UPC", System.Data.SqlDbType.VarChar, 50))
        command.Parameters.Add(New SqlClient.SqlParameter("@SerialNumber", System.Data.SqlDbType.VarChar, 50))
        command.Parameters.Add(New SqlClient.SqlParameter("@Size", System.Data.SqlDbType.VarChar, 50))
        command.Parameters.Add(New SqlClient.SqlParameter("@Value", System.Data.SqlDbType.Decimal, 9))
        command.Parameters.Add(New SqlClient.SqlParameter("@Quantity", System.Data.SqlDbType.Int, 4))
        command.Parameters.Add(New SqlClient.SqlParameter("@Note", System.Data.SqlDbType.VarChar, 500))
        command.Parameters.Add(New SqlClient.SqlParameter("@fk_Disposition", System.Data.SqlDbType.Int, 4))
        command.Parameters.Add(New SqlClient.SqlParameter("@fk_PropertyType", System.Data.SqlDbType.Int, 4))
        command.Parameters.Add(New SqlClient.SqlParameter("@fk_entity", System.Data.SqlDbType.Int, 4))
        command.Parameters.Add(New SqlClient.SqlParameter("@IsPropertyOnHand", System.Data.SqlDbType.Bit, 1))
        command.Parameters.Add(New SqlClient.SqlParameter("@fk_PropertyLocation", System.Data.SqlDbType.Int, 4))
        command.Parameters.Add(New SqlClient.SqlParameter("@fk_UCRPropertyCode", System.Data.SqlDbType.Int, 4))
        command.Parameters.Add(New SqlClient.SqlParameter("@IsDamaged", System.Data.SqlDbType.Bit, 1))
        command.Parameters.Add(New SqlClient.SqlParameter("@Damage", System.Data.SqlDbType.VarChar, 500))
        command.Parameters.Add(New SqlClient.SqlParameter("@RecoveredBy", System.Data.SqlDbType.Int, 4))
        command.Parameters.Add(New SqlClient.SqlParameter("@RecoveredValue", System.Data.SqlDbType.Decimal, 9))
        command.Parameters.Add(New SqlClient.SqlParameter("@RecoveredDate", System.Data.SqlDbType.SmallDateTime, 4))
        command.Parameters.Add(New SqlClient.SqlParameter("@ReferenceNo", System.Data.SqlDbType.VarChar, 50))

        Dim ApproximateSize, ApproximateValue, propertyBrand, PropertyModel, BarcodeNumber, PropertyNotes, IsPropertyOnHand, IsDamaged As String
        Dim SerialNumber, PropertyDescription, Quantity, RecoveredDate, RecoveredValue, RecoveredBy, SpecificDamage As String
        Dim PropertyCategoryId, PropertyTypeId, PropertyDispositionId, PropertyLocationId, UCRCodeId As Object
        Dim OwnerId As String
        Dim PropertyCategory, PropertyLocation, PropertyDisposition, PropertyType, ownerObject, UCRCodeObject As System.Xml.XmlElement
        Dim NewOwnerId As String
        Dim xmlOwnerNode As System.Xml.XmlElement

        With command.Parameters
            .Item(0).Value = CInt(XmlReportMainInfo.GetAttribute("RecorderId"))
            ' Who updated information

            'check if it is new property
            Dim IsNewProperty As String = xmlProperty.GetAttribute("IsNewProperty")
            If IsNewProperty = "True" Then
                .Item(1).Value = Integer.Parse(xmlProperty.GetAttribute("NewId"))
            Else
                .Item(1).Value = Integer.Parse(xmlProperty.GetAttribute("Id"))
            End If

            PropertyCategory = xmlProperty.SelectSingleNode("PropertyCategory")
            PropertyCategoryId = PropertyCategory.GetAttribute("Id")
            If PropertyCategoryId <> "-1" And PropertyCategoryId <> "" Then ' PropertyCategoryID
                .Item(2).Value = CInt(PropertyCategoryId)
            End If

            PropertyDescription = xmlProperty.SelectSingleNode("PropertyDescription").InnerText
            If PropertyDescription <> Nothing Then
                .Item(3).Value = PropertyDescription
            End If
            propertyBrand = xmlProperty.SelectSingleNode("Brand").InnerText
            If propertyBrand <> Nothing Then
                .Item(4).Value = propertyBrand
            End If
            PropertyModel = xmlProperty.SelectSingleNode("Model").InnerText
            If PropertyModel <> Nothing Then
                .Item(5).Value = PropertyModel
            End If
            BarcodeNumber = xmlProperty.SelectSingleNode("BarcodeNumber").InnerText
            If BarcodeNumber <> Nothing Then
                .Item(6).Value = BarcodeNumber
            End If
            SerialNumber = xmlProperty.SelectSingleNode("SerialNumber").InnerText
            If SerialNumber <> Nothing Then
                .Item(7).Value = SerialNumber
            End If
            ApproximateSize = xmlProperty.SelectSingleNode("ApproximateSize").InnerText
            If ApproximateSize <> Nothing Then
                .Item(8).Value = ApproximateSize
            End If
            ApproximateValue = xmlProperty.SelectSingleNode("ApproximateValue").InnerText
            If ApproximateValue <> Nothing Then
                .Item(9).Value = Decimal.Parse(ApproximateValue)
            End If
            Quantity = xmlProperty.SelectSingleNode("Quantity").InnerText
            If Quantity <> Nothing Then
                .Item(10).Value = Integer.Parse(Quantity)
            End If
            PropertyNotes = xmlProperty.SelectSingleNode("Note").InnerText
            If PropertyNotes <> Nothing Then
                .Item(11).Value = PropertyNotes
            End If
            PropertyDisposition = xmlProperty.SelectSingleNode("PropertyDisposition")
            PropertyDispositionId = PropertyDisposition.GetAttribute("Id")
            If PropertyDispositionId <> "-1" And PropertyDispositionId <> "" Then 'DispositionID
                .Item(12).Value = CInt(PropertyDispositionId)
            End If
            PropertyType = xmlProperty.SelectSingleNode("PropertyType")
            PropertyTypeId = PropertyType.GetAttribute("Id")
            If PropertyTypeId <> "-1" And PropertyTypeId <> "" Then 'PropertyTypeID
                .Item(13).Value = CInt(PropertyTypeId)
            End If
            ownerObject = xmlProperty.SelectSingleNode("Owner")
            OwnerId = ownerObject.GetAttribute("Id")
            If OwnerId <> "-1" And OwnerId <> "" Then 'OwnerId
                xmlOwnerNode = xmlReport.SelectSingleNode("Contacts/Contact[@entityId ='" & OwnerId & "']")
                If Not xmlOwnerNode Is Nothing Then
                    If xmlOwnerNode.GetAttribute("IsNewContact") = "True" Then ' Entity has been added to DB
                        NewOwnerId = xmlOwnerNode.GetAttribute("NewentityId")
                        If Not NewOwnerId Is Nothing Then
                            OwnerId = NewOwnerId
                        End If
                    End If
                End If
                .Item(14).Value = CInt(OwnerId)
            End If
            IsPropertyOnHand = xmlProperty.SelectSingleNode("IsPropertyOnHand").InnerText
            If IsPropertyOnHand = "True" Then
                .Item(15).Value = True
            Else
                .Item(15).Value = False
            End If
            PropertyLocation = xmlProperty.SelectSingleNode("PropertyLocation")
            PropertyLocationId = PropertyLocation.GetAttribute("Id")
            If PropertyLocationId <> "-1" And PropertyLocationId <> "" Then ' Property Location
                .Item(16).Value = CInt(PropertyLocationId)
            End If
            UCRCodeObject = xmlProperty.SelectSingleNode("UCR")
            UCRCodeId = UCRCodeObject.GetAttribute("Id")
            If UCRCodeId <> "-1" And UCRCodeId <> "" Then 'UCRCode
                .Item(17).Value = CInt(UCRCodeId)
            End If
            IsDamaged = xmlProperty.SelectSingleNode("IsDamaged").InnerText

            If IsDamaged = "True" Then
                .Item("@IsDamaged").Value = True
            Else
                .Item("@IsDamaged").Value = False
            End If
            SpecificDamage = xmlProperty.SelectSingleNode("SpecificDamage").InnerText
            If SpecificDamage <> Nothing Then
                .Item("@Damage").Value = SpecificDamage
            Else
                .Item("@Damage").Value = DBNull.Value
            End If
            Dim TurnedInBy As System.Xml.XmlElement
            TurnedInBy = xmlProperty.SelectSingleNode("TurnedInBy")
            Dim TurnedInById As String = TurnedInBy.GetAttribute("Id")
            If TurnedInById <> "-1" And TurnedInById <> "" Then ' Turned in by
                Dim xmlTurnedInByNode As System.Xml.XmlElement = xmlReport.SelectSingleNode("Contacts/Contact[@entityId ='" & TurnedInById & "']")
                If Not xmlTurnedInByNode Is Nothing Then
                    If xmlTurnedInByNode.GetAttribute("IsNewContact") = "True" Then ' Entity has been added to DB
                        Dim NewTurnedInById As String = xmlTurnedInByNode.GetAttribute("NewentityId")
                        If Not NewTurnedInById Is Nothing Then
                            TurnedInById = NewTurnedInById
                        End If
                    End If
                End If
                .Item("@RecoveredBy").Value = CInt(TurnedInById)
            End If
            RecoveredValue = xmlProperty.SelectSingleNode("RecoveredValue").InnerText
            If RecoveredValue <> Nothing Then
                .Item("@RecoveredValue").Value = Decimal.Parse(RecoveredValue)
            End If
            RecoveredDate = xmlProperty.SelectSingleNode("RecoveredDate").InnerText
            If RecoveredDate <> Nothing Then
                .Item("@RecoveredDate").Value = Date.Parse(RecoveredDate)
            End If
            .Item("@ReferenceNo").Value = xmlProperty.SelectSingleNode("PropertyReferenceNumber").InnerText
        End With
        Try
            Sqlconnection1.Open()
            command.ExecuteNonQuery()
            Sqlconnection1.Close()
        Finally
            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try
    End Sub
    Private Sub DeletePropertyXml(ByVal xmlProperty As XmlElement, ByVal xmlReportMainInfo As XmlElement)
        Dim command As New System.Data.SqlClient.SqlCommand
        command.CommandText = "dbo.[PropertyDelete]"
        command.Parameters.Clear()
        command.CommandType = Data.CommandType.StoredProcedure
        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        command.Connection = Sqlconnection1
        command.Parameters.Add(New SqlClient.SqlParameter("@fk_User", SqlDbType.Int, 4))
        command.Parameters.Add(New SqlClient.SqlParameter("@pk_Property", SqlDbType.Int, 4))
        Dim IsNewProperty As String
        With command.Parameters
            .Item(0).Value = CInt(xmlReportMainInfo.GetAttribute("RecorderId"))  ' Recorder
            ' Check if the property has been add to DB
            IsNewProperty = xmlProperty.GetAttribute("IsNewProperty")
            If IsNewProperty = "True" Then
                ' Property has been inserted into DB
                .Item(1).Value = Integer.Parse(xmlProperty.GetAttribute("NewId"))
            Else
                ' Property has not been inserted into DB
                .Item(1).Value = Integer.Parse(xmlProperty.GetAttribute("Id"))
            End If
        End With
        Try
            Sqlconnection1.Open()
            command.ExecuteNonQuery()
            Sqlconnection1.Close()
        Finally
            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try
    End Sub
    Private Sub SyncExternalAgencyXml(ByVal xmlReport As XmlElement)
        'Update the information related to agencies in xml to database
        Dim i As Integer
        Dim xmlExternalAgencyInfo As System.Xml.XmlElement
        Dim xmlAllExternalAgencyInfo As System.Xml.XmlNodeList

        Dim xmlAllExternalAgencyInfosNode As System.Xml.XmlElement = xmlReport.SelectSingleNode("ExternalAgencyInformations")
        Dim xmlReportMainInfo As System.Xml.XmlElement = xmlReport.SelectSingleNode("ReportMainInfo")
        xmlAllExternalAgencyInfo = xmlAllExternalAgencyInfosNode.SelectNodes("ExternalAgencyInfo")

        Dim TotalNodeNumber As Object = xmlAllExternalAgencyInfo.Count
        With xmlAllExternalAgencyInfo
            For i = 0 To TotalNodeNumber - 1
                Dim IsInsertedToDB, IsDeleted As String
                xmlExternalAgencyInfo = xmlAllExternalAgencyInfo(i)
                ' Check if the Agency attributes have been added to DB

                IsInsertedToDB = xmlExternalAgencyInfo.GetAttribute("IsUpdatedDB")

                ' Check if the Agency has been deleted

                IsDeleted = xmlExternalAgencyInfo.GetAttribute("IsDeleted")
                If IsInsertedToDB = "False" Then
                    ' Need to insert to DB first
                    InsertExternalAgencyXml(xmlExternalAgencyInfo, xmlReportMainInfo)

                End If
                ' Update the agency information
                UpdateExternalAgencyXml(xmlExternalAgencyInfo, xmlReportMainInfo)

                If IsDeleted = "True" Then
                    ' Delete it from Database
                    DeleteExternalAgencyXml(xmlExternalAgencyInfo, xmlReportMainInfo)
                End If
            Next
        End With
    End Sub
    Private Sub InsertExternalAgencyXml(ByVal xmlExternalAgencyInfo As System.Xml.XmlElement, ByVal xmlReportMainInfo As System.Xml.XmlElement)
        Dim command As New System.Data.SqlClient.SqlCommand
        command.CommandType = Data.CommandType.StoredProcedure
        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        command.Connection = Sqlconnection1
        command.Parameters.Clear()
        command.CommandText = "dbo.[reportagencyinsert]"
        command.Parameters.Add(New SqlClient.SqlParameter("@fk_user", System.Data.SqlDbType.Int, 4))
        command.Parameters.Add(New SqlClient.SqlParameter("@fk_Report", System.Data.SqlDbType.UniqueIdentifier, 16))
        command.Parameters.Add(New SqlClient.SqlParameter("@fk_Agency", System.Data.SqlDbType.Int, 4))
        command.Parameters.Add(New SqlClient.SqlParameter("@SpecificInfo", System.Data.SqlDbType.VarChar, 100))
        command.Parameters.Add(New SqlClient.SqlParameter("@CaseNumber", System.Data.SqlDbType.VarChar, 50))
        command.Parameters.Add(New SqlClient.SqlParameter("@Note", System.Data.SqlDbType.VarChar, 500))
        command.Parameters.Add(New SqlClient.SqlParameter("@ContactId", System.Data.SqlDbType.VarChar, 20))
        command.Parameters.Add(New SqlClient.SqlParameter("@ContactName", System.Data.SqlDbType.VarChar, 50))
        command.Parameters.Add(New SqlClient.SqlParameter("@ContactTime", System.Data.SqlDbType.SmallDateTime, 4))
        command.Parameters.Add(New SqlClient.SqlParameter("@ArrivalTime", System.Data.SqlDbType.SmallDateTime, 4))
        command.Parameters.Add(New SqlClient.SqlParameter("@ClearedTime", System.Data.SqlDbType.SmallDateTime, 4))
        With command.Parameters
            .Item(0).Value = CInt(xmlReportMainInfo.GetAttribute("RecorderId")) 'fk_User

            .Item(1).Value = New Guid(xmlReportMainInfo.GetAttribute("ReportId"))  'Report ID

            Dim ExternalAgency As System.Xml.XmlElement = xmlExternalAgencyInfo.SelectSingleNode("ExternalAgency")
            Dim ExternalAgencyId As Object = ExternalAgency.GetAttribute("Id")

            If Not (ExternalAgencyId = "" Or ExternalAgencyId = "-1") Then  ' External Agency 
                .Item(2).Value = CInt(ExternalAgencyId)
            End If

            If Not xmlExternalAgencyInfo.SelectSingleNode("SpecificInformation") Is Nothing Then
                Dim SpecificInfo As String = xmlExternalAgencyInfo.SelectSingleNode("SpecificInformation").InnerText
                If SpecificInfo <> Nothing Then 'Item 3
                    .Item(3).Value = SpecificInfo
                End If
            End If
            Dim CaseNumber As String = xmlExternalAgencyInfo.SelectSingleNode("ReferencedExternalReportNumber").InnerText
            If CaseNumber <> Nothing Then 'Item4
                .Item(4).Value = CaseNumber
            End If
            Dim Note As String = xmlExternalAgencyInfo.SelectSingleNode("Note").InnerText
            If Note <> Nothing Then
                .Item(5).Value = Note
            End If

            Dim ContactId = xmlExternalAgencyInfo.SelectSingleNode("BadgeNumber").InnerText

            If ContactId <> Nothing Then
                .Item("@ContactId").Value = ContactId
            End If

            Dim ContactName = xmlExternalAgencyInfo.SelectSingleNode("PersonContacted").InnerText
            If ContactName <> Nothing Then
                .Item("@ContactName").Value = ContactName
            End If

            Dim ContactedDate, ContactedTime, ArrivedDate, ArrivedTime, ClearedDate, ClearedTime As String
            Dim Contacted, Arrived, Cleared As System.Xml.XmlElement

            Contacted = xmlExternalAgencyInfo.SelectSingleNode("Contacted")
            ContactedDate = Contacted.SelectSingleNode("Date").InnerText
            ContactedTime = Contacted.SelectSingleNode("Time").InnerText
            ContactedTime = CheckTimeFormat(ContactedTime)
            If ContactedDate <> Nothing And ContactedTime <> Nothing Then
                Dim sContacted = ContactedDate & " " & ContactedTime ' "08/07/2009 21:00:00"
                Dim dtContacted As Date
                dtContacted = Date.Parse(sContacted)
                .Item("@ContactTime").Value = dtContacted
            End If

            Arrived = xmlExternalAgencyInfo.SelectSingleNode("Arrived")
            ArrivedDate = Arrived.SelectSingleNode("Date").InnerText
            ArrivedTime = Arrived.SelectSingleNode("Time").InnerText
            ArrivedTime = CheckTimeFormat(ArrivedTime)

            If ArrivedDate <> Nothing And ArrivedTime <> Nothing Then
                Dim sArrived = ArrivedDate & " " & ArrivedTime
                Dim dtArrived As Date

                dtArrived = Date.Parse(sArrived)

                .Item("@ArrivalTime").Value = dtArrived

            End If

            Cleared = xmlExternalAgencyInfo.SelectSingleNode("Cleared")
            ClearedDate = Cleared.SelectSingleNode("Date").InnerText
            ClearedTime = Cleared.SelectSingleNode("Time").InnerText
            ClearedTime = CheckTimeFormat(ClearedTime)
            If ClearedDate <> Nothing And ClearedTime <> Nothing Then
                Dim sCleared = ClearedDate & " " & ClearedTime
                Dim dtCleared As Date

                dtCleared = Date.Parse(sCleared)

                .Item("@ClearedTime").Value = dtCleared

            End If

        End With
        Try
            Dim ReportAgencyId As String

            Sqlconnection1.Open()

            ReportAgencyId = command.ExecuteScalar().ToString
            ' Update the Id and if of value to identify
            xmlExternalAgencyInfo.SetAttribute("Id", ReportAgencyId)
            xmlExternalAgencyInfo.SetAttribute("IsUpdatedDB", "True")

            Sqlconnection1.Close()
        Finally
            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try
    End Sub

    Private Sub UpdateExternalAgencyXml(ByVal xmlExternalAgencyInfo As System.Xml.XmlElement, ByVal xmlReportMainInfo As System.Xml.XmlElement)
        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        Dim command As New SqlClient.SqlCommand
        command.Connection = Sqlconnection1
        command.CommandText = "dbo.[ReportAgencyUpdate]"
        command.Parameters.Clear()
        command.CommandType = Data.CommandType.StoredProcedure

        command.Parameters.Add(New SqlClient.SqlParameter("@pk_ReportAgency", System.Data.SqlDbType.Int, 4))
        command.Parameters.Add(New SqlClient.SqlParameter("@fk_User", System.Data.SqlDbType.Int, 4))
        command.Parameters.Add(New SqlClient.SqlParameter("@fk_Agency", System.Data.SqlDbType.Int, 4))
        command.Parameters.Add(New SqlClient.SqlParameter("@SpecificInfo", System.Data.SqlDbType.VarChar, 100))
        command.Parameters.Add(New SqlClient.SqlParameter("@CaseNumber", System.Data.SqlDbType.VarChar, 50))
        command.Parameters.Add(New SqlClient.SqlParameter("@Note", System.Data.SqlDbType.VarChar, 500))
        command.Parameters.Add(New SqlClient.SqlParameter("@ContactId", System.Data.SqlDbType.VarChar, 50))
        command.Parameters.Add(New SqlClient.SqlParameter("@ContactName", System.Data.SqlDbType.VarChar, 50))
        command.Parameters.Add(New SqlClient.SqlParameter("@ContactTime", System.Data.SqlDbType.SmallDateTime, 4))
        command.Parameters.Add(New SqlClient.SqlParameter("@ArrivalTime", System.Data.SqlDbType.SmallDateTime, 4))
        command.Parameters.Add(New SqlClient.SqlParameter("@ClearedTime", System.Data.SqlDbType.SmallDateTime, 4))

        command.Parameters.Item(0).Value = CInt(xmlExternalAgencyInfo.GetAttribute("Id"))
        command.Parameters.Item(1).Value = CInt(xmlReportMainInfo.GetAttribute("RecorderId"))    'fk_User

        Dim ExternalAgencyInfo As System.Xml.XmlElement
        Dim ExternalAgency As System.Xml.XmlElement
        Dim ExternalAgencyId As Object
        ExternalAgencyInfo = xmlExternalAgencyInfo
        ExternalAgency = ExternalAgencyInfo.SelectSingleNode("ExternalAgency")
        ExternalAgencyId = ExternalAgency.GetAttribute("Id")

        If ExternalAgencyId <> "-1" And ExternalAgencyId <> "" Then  ' External Agency 
            command.Parameters.Item(2).Value = CInt(ExternalAgencyId)
        End If

        Dim SpecificInfo, AgencyCaseNumber, ExternalAgencyNote As String
        Dim ContactId, AgencyContactName As String

        SpecificInfo = xmlExternalAgencyInfo.SelectSingleNode("SpecificInformation").InnerText
        If SpecificInfo <> Nothing Then 'Item 3
            command.Parameters.Item(3).Value = SpecificInfo
        End If
        AgencyCaseNumber = xmlExternalAgencyInfo.SelectSingleNode("ReferencedExternalReportNumber").InnerText
        If AgencyCaseNumber <> Nothing Then 'Item 4
            command.Parameters.Item(4).Value = AgencyCaseNumber
        End If
        ExternalAgencyNote = xmlExternalAgencyInfo.SelectSingleNode("Note").InnerText
        If ExternalAgencyNote <> Nothing Then 'Item 5
            command.Parameters.Item(5).Value = ExternalAgencyNote
        End If
        ContactId = xmlExternalAgencyInfo.SelectSingleNode("BadgeNumber").InnerText
        If ContactId <> Nothing Then 'Item 6
            command.Parameters.Item("@ContactId").Value = ContactId
        End If
        AgencyContactName = xmlExternalAgencyInfo.SelectSingleNode("PersonContacted").InnerText 'Item 7
        If AgencyContactName <> Nothing Then
            command.Parameters.Item("@ContactName").Value = AgencyContactName
        End If
        Dim Contacted As System.Xml.XmlElement = xmlExternalAgencyInfo.SelectSingleNode("Contacted")

        Dim ContacetedDate, ContactedTime As String
        ContacetedDate = Contacted.SelectSingleNode("Date").InnerText
        ContactedTime = Contacted.SelectSingleNode("Time").InnerText
        ContactedTime = CheckTimeFormat(ContactedTime)
        If ContacetedDate <> Nothing And ContactedTime <> Nothing Then
            Dim sContancted As String = ContacetedDate & " " & ContactedTime

            Dim dtContacted As Date = Date.Parse(sContancted)

            command.Parameters.Item("@ContactTime").Value = dtContacted
        End If

        Dim Arrived As System.Xml.XmlElement
        Dim ArrivedDate, ArrivedTime As String

        Arrived = xmlExternalAgencyInfo.SelectSingleNode("Arrived")
        ArrivedDate = Arrived.SelectSingleNode("Date").InnerText
        ArrivedTime = Arrived.SelectSingleNode("Time").InnerText
        ArrivedTime = CheckTimeFormat(ArrivedTime)
        If ArrivedDate <> Nothing And ArrivedTime <> Nothing Then
            Dim sArrived As String = ArrivedDate & " " & ArrivedTime

            Dim dtArrived As Date = Date.Parse(sArrived)

            command.Parameters.Item("@ArrivalTime").Value = dtArrived

        End If
        Dim Cleared As System.Xml.XmlElement
        Dim ClearedDate, ClearedTime As String

        Cleared = xmlExternalAgencyInfo.SelectSingleNode("Cleared")
        ClearedDate = Cleared.SelectSingleNode("Date").InnerText
        ClearedTime = Cleared.SelectSingleNode("Time").InnerText
        ClearedTime = CheckTimeFormat(ClearedTime)

        If ClearedDate <> Nothing And ClearedTime <> Nothing Then
            Dim sCleared As String = ClearedDate & " " & ClearedTime

            Dim dtCleared As Date = Date.Parse(sCleared)

            command.Parameters.Item("@ClearedTime").Value = dtCleared

        End If
        Try
            Sqlconnection1.Open()

            command.ExecuteNonQuery()
            Sqlconnection1.Close()
        Finally
            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try
    End Sub
    Private Sub DeleteExternalAgencyXml(ByVal xmlExternalAgencyInfo As System.Xml.XmlElement, ByVal xmlReportMainInfo As System.Xml.XmlElement)
        Dim command As New SqlClient.SqlCommand
        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        command.Connection = Sqlconnection1
        command.CommandText = "dbo.[ReportAgencyDelete]"
        command.Parameters.Clear()
        command.CommandType = Data.CommandType.StoredProcedure

        command.Parameters.Add(New SqlClient.SqlParameter("@fk_user", System.Data.SqlDbType.Int, 4))
        command.Parameters.Add(New SqlClient.SqlParameter("@fk_reportagency", System.Data.SqlDbType.Int, 4))

        command.Parameters.Item(0).Value = CInt(xmlReportMainInfo.GetAttribute("RecorderId"))
        command.Parameters.Item(1).Value = CInt(xmlExternalAgencyInfo.GetAttribute("Id"))
        Try
            Sqlconnection1.Open()
            command.ExecuteNonQuery()
            Sqlconnection1.Close()
        Finally
            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try

    End Sub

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
        ' A file without the section (PropertySingleOffline's) has nothing to sync here.
        If xmlCleryData Is Nothing Then Exit Sub

        ' A Clerydata element with no children skips every step, including the report update
        ' below.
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
            If (Not xmlClerydata.GetAttribute("Id") = "-1") And _
               (Not xmlClerydata.GetAttribute("Id") = "") Then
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


#Region "Update Report Info"

#Region "Injury Info"
    Private Sub SyncInjuryXml(ByVal xmlInjuryInfo As XmlElement, ByVal xmlContact As XmlElement, ByVal xmlReportMainInfo As XmlElement)
#Region "Instential variables"
        Dim sqlCmd = New SqlCommand
        Dim sSuspectIsNew As String
        '========Victim Injuries Xml Node Variables ======================
        Dim sGlasses As String
        Dim sPackages As String
        Dim sNoOfPackages As String
        Dim sShoeType As String
        Dim sHeelType As String
        Dim sInjuryType As String
        Dim sWasFamilyFriendNotified As String
        Dim sSlurredSpeech As String
        Dim sStaggeredGait As String
        Dim sOdor As String
        Dim sEye As String
        Dim sPhysicalDevice As String
        Dim sWasOffered As String
        Dim sWasReferred As String
        Dim sRefusReason As String
        Dim sContact As String
        Dim sHeelHeight As String
        Dim sTransported As String
        Dim sTransportedto As String
        Dim sTransportTime As String
        Dim sTransportedAgency As String
        Dim sUnitNum As String
        Dim sSpouseName As String
        Dim sDescription As String
        Dim sRefused As String
        Dim sStatus As String
#End Region
        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        sqlCmd.CommandText = "dbo.[EntityInjuryUpdate]"
        sqlCmd.Parameters.Clear()
        sqlCmd.CommandType = CommandType.StoredProcedure
        sqlCmd.Connection = Sqlconnection1

        '========== Add Common Input Parameters ==============
        '====================================================
        sqlCmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        sqlCmd.Parameters.Add(New SqlParameter("@fk_Entity", SqlDbType.Int, 4))
        sqlCmd.Parameters.Add(New SqlParameter("@IsWearingGlasses", SqlDbType.Bit, 1))
        sqlCmd.Parameters.Add(New SqlParameter("@IsCarryingPackages", SqlDbType.Bit, 1))
        sqlCmd.Parameters.Add(New SqlParameter("@NumberOfPackages", SqlDbType.Int, 4))
        sqlCmd.Parameters.Add(New SqlParameter("@ShoeType", SqlDbType.VarChar, 50))
        sqlCmd.Parameters.Add(New SqlParameter("@HeelType", SqlDbType.VarChar, 50))
        sqlCmd.Parameters.Add(New SqlParameter("@fk_InjuryType", SqlDbType.Int, 4))
        sqlCmd.Parameters.Add(New SqlParameter("@WasFamilyFriendNotified", SqlDbType.Bit, 1))
        sqlCmd.Parameters.Add(New SqlParameter("@HasSlurredSpeech", SqlDbType.Bit, 1))
        sqlCmd.Parameters.Add(New SqlParameter("@HasStaggeredGait", SqlDbType.Bit, 1))
        sqlCmd.Parameters.Add(New SqlParameter("@HasOdorOfAlcohol", SqlDbType.Bit, 1))
        sqlCmd.Parameters.Add(New SqlParameter("@HasBloodshotEyes", SqlDbType.Bit, 1))
        sqlCmd.Parameters.Add(New SqlParameter("@fk_PhysicalDevice", SqlDbType.Int, 4))
        sqlCmd.Parameters.Add(New SqlParameter("@WasMedicalOffered", SqlDbType.Bit, 1))
        sqlCmd.Parameters.Add(New SqlParameter("@WasPhysicianReferred", SqlDbType.Bit, 1))
        sqlCmd.Parameters.Add(New SqlParameter("@NoReferralReason", SqlDbType.VarChar, 250))
        sqlCmd.Parameters.Add(New SqlParameter("@IsWearingContacts", SqlDbType.Bit, 1))
        sqlCmd.Parameters.Add(New SqlParameter("@HeelHeight", SqlDbType.VarChar, 10))
        sqlCmd.Parameters.Add(New SqlParameter("@WasTakenToHospital", SqlDbType.Bit, 1))
        sqlCmd.Parameters.Add(New SqlParameter("@fk_Hospital", SqlDbType.Int, 4))
        sqlCmd.Parameters.Add(New SqlParameter("@TransportTime", SqlDbType.DateTime, 8))
        sqlCmd.Parameters.Add(New SqlParameter("@fk_TransportingAgency", SqlDbType.Int, 4))
        sqlCmd.Parameters.Add(New SqlParameter("@TransportingUnitNumber", SqlDbType.VarChar, 30))
        sqlCmd.Parameters.Add(New SqlParameter("@SpouseOrCompanionName", SqlDbType.VarChar, 50))
        sqlCmd.Parameters.Add(New SqlParameter("@InjuryDescription", SqlDbType.VarChar, 200))
        sqlCmd.Parameters.Add(New SqlParameter("@WasMedicalRefused", SqlDbType.Bit, 1))
        sqlCmd.Parameters.Add(New SqlParameter("@fk_InjuryStatus", SqlDbType.Int, 4))

        sqlCmd.Parameters(0).Value = CInt(xmlReportMainInfo.GetAttribute("RecorderId"))

        sSuspectIsNew = xmlContact.GetAttribute("IsNewContact")
        If sSuspectIsNew = "False" Then
            sqlCmd.Parameters(1).Value = CInt(xmlContact.GetAttribute("entityId"))
        Else
            sqlCmd.Parameters(1).Value = CInt(xmlContact.GetAttribute("NewentityId"))
        End If

        '============== Parse Victim Information =================
        '=========================================================
        Dim iWearingGlasses As XmlElement = xmlInjuryInfo.SelectSingleNode("WearingGlasses")
        sGlasses = iWearingGlasses.GetAttribute("Id")
        If Not sGlasses = "-1" Then
            sqlCmd.Parameters(2).Value = CInt(sGlasses)
        End If

        Dim iCarryingPackages As XmlElement = xmlInjuryInfo.SelectSingleNode("CarryingPackages")
        sPackages = iCarryingPackages.GetAttribute("Id")
        If Not sPackages = "-1" Then
            sqlCmd.Parameters(3).Value = CInt(sPackages)
        End If

        sNoOfPackages = xmlInjuryInfo.SelectSingleNode("NoOfPackages").InnerText
        If Not sNoOfPackages Is String.Empty Then
            sqlCmd.Parameters(4).Value = sNoOfPackages
        End If

        sShoeType = xmlInjuryInfo.SelectSingleNode("ShoeType").InnerText
        If Not sShoeType Is String.Empty Then
            sqlCmd.Parameters(5).Value = sShoeType
        End If
        sHeelType = xmlInjuryInfo.SelectSingleNode("HeelType").InnerText
        If Not sHeelType Is String.Empty Then
            sqlCmd.Parameters(6).Value = sHeelType
        End If
        Dim iInjuryType As XmlElement = xmlInjuryInfo.SelectSingleNode("InjuryType")
        sInjuryType = iInjuryType.GetAttribute("Id")
        If Not sInjuryType = "-1" Then
            sqlCmd.Parameters(7).Value = CInt(sInjuryType)
        End If
        Dim iWasFamilyFriendNotified As XmlElement = xmlInjuryInfo.SelectSingleNode("WasFamilyFriendNotified")
        sWasFamilyFriendNotified = iWasFamilyFriendNotified.GetAttribute("Id")
        If Not sWasFamilyFriendNotified = "-1" Then
            sqlCmd.Parameters(8).Value = CInt(sWasFamilyFriendNotified)
        End If
        sSlurredSpeech = xmlInjuryInfo.SelectSingleNode("CheckThoseThatApply/SlurredSpeech").InnerText
        If sSlurredSpeech = "True" Then
            sqlCmd.Parameters(9).Value = True
        Else
            sqlCmd.Parameters(9).Value = False
        End If
        sStaggeredGait = xmlInjuryInfo.SelectSingleNode("CheckThoseThatApply/StaggeredGait").InnerText
        If sStaggeredGait = "True" Then
            sqlCmd.Parameters(10).Value = True
        Else
            sqlCmd.Parameters(10).Value = False
        End If

        sOdor = xmlInjuryInfo.SelectSingleNode("CheckThoseThatApply/OdorOfAlcohol").InnerText
        If sOdor = "True" Then
            sqlCmd.Parameters(11).Value = True
        Else
            sqlCmd.Parameters(11).Value = False
        End If

        sEye = xmlInjuryInfo.SelectSingleNode("CheckThoseThatApply/BloodShotEyes").InnerText
        If sEye = "True" Then
            sqlCmd.Parameters(12).Value = True
        Else
            sqlCmd.Parameters(12).Value = False
        End If

        Dim iPhysicalDevice As XmlElement = xmlInjuryInfo.SelectSingleNode("PhysicalDevice")
        sPhysicalDevice = iPhysicalDevice.GetAttribute("Id")
        If Not sPhysicalDevice = "-1" Then
            sqlCmd.Parameters(13).Value = CInt(sPhysicalDevice)
        End If
        Dim iWasOffered As XmlElement = xmlInjuryInfo.SelectSingleNode("WasTreatmentOffered")
        sContact = iWasOffered.GetAttribute("Id")
        If Not sContact = "-1" Then
            sqlCmd.Parameters("@WasMedicalOffered").Value = CInt(sContact)
        End If
        Dim iWasReferred As XmlElement = xmlInjuryInfo.SelectSingleNode("PhysicianReferred")
        sWasReferred = iWasReferred.GetAttribute("Id")
        If Not sWasReferred = "-1" Then
            sqlCmd.Parameters("@WasPhysicianReferred").Value = CInt(sWasReferred)
        End If
        sRefusReason = xmlInjuryInfo.SelectSingleNode("ReferredReason").InnerText
        If Not sRefusReason Is String.Empty Then
            sqlCmd.Parameters("@NoReferralReason").Value = sRefusReason
        End If
        Dim iWearingContacts As XmlElement = xmlInjuryInfo.SelectSingleNode("WearingContacts")
        sWasOffered = iWearingContacts.GetAttribute("Id")
        If Not sWasOffered = "-1" Then
            sqlCmd.Parameters("@IsWearingContacts").Value = CInt(sWasOffered)
        End If
        sHeelHeight = xmlInjuryInfo.SelectSingleNode("HeelHeight").InnerText
        If Not sHeelHeight Is String.Empty Then
            sqlCmd.Parameters("@HeelHeight").Value = sHeelHeight
        End If
        Dim iTakenToHospital As XmlElement = xmlInjuryInfo.SelectSingleNode("TakenToHospital")
        sTransported = iTakenToHospital.GetAttribute("Id")
        If Not sTransported = "-1" Then
            sqlCmd.Parameters("@WasTakenToHospital").Value = CInt(sTransported)
        End If
        Dim iWhatHospital As XmlElement = xmlInjuryInfo.SelectSingleNode("WhatHospital")
        sTransportedto = iWhatHospital.GetAttribute("Id")
        If Not sTransportedto = "-1" Then
            sqlCmd.Parameters("@fk_Hospital").Value = CInt(sTransportedto)
        End If
        sTransportTime = xmlInjuryInfo.SelectSingleNode("TimeOfTransport").InnerText
        sTransportTime = CheckTimeFormat(sTransportTime)
        If Not sTransportTime Is String.Empty Then
            Dim oAdmitTime As Object = DateTime.Parse(sTransportTime)
            sqlCmd.Parameters("@TransportTime").Value = oAdmitTime
        End If
        Dim iTransportedAgency As XmlElement = xmlInjuryInfo.SelectSingleNode("TransportingAgency")
        sTransportedAgency = iTransportedAgency.GetAttribute("Id")
        If Not sTransportedAgency = "-1" Then
            sqlCmd.Parameters("@fk_TransportingAgency").Value = CInt(sTransportedAgency)
        End If
        sUnitNum = xmlInjuryInfo.SelectSingleNode("UnitNo").InnerText
        If Not sUnitNum Is String.Empty Then
            sqlCmd.Parameters("@TransportingUnitNumber").Value = sUnitNum
        End If
        sSpouseName = xmlInjuryInfo.SelectSingleNode("NameOfSpouseOrCompanion").InnerText
        If Not sSpouseName Is String.Empty Then
            sqlCmd.Parameters("@SpouseOrCompanionName").Value = sSpouseName
        End If
        sDescription = xmlInjuryInfo.SelectSingleNode("Description").InnerText
        If Not sDescription Is String.Empty Then
            sqlCmd.Parameters("@InjuryDescription").Value = sDescription
        End If
        Dim iRefused As XmlElement = xmlInjuryInfo.SelectSingleNode("Refused")
        sRefused = iRefused.GetAttribute("Id")
        If Not sRefused = "-1" Then
            sqlCmd.Parameters("@WasMedicalRefused").Value = CInt(sRefused)
        End If
        Dim iStatus As XmlElement = xmlInjuryInfo.SelectSingleNode("InjuryStatus")
        sStatus = iStatus.GetAttribute("Id")
        If Not sStatus = "-1" Then
            sqlCmd.Parameters("@fk_InjuryStatus").Value = CInt(sStatus)
        End If
        '=================== Execute Sqlcommand =================
        '========================================================

        Try
            Sqlconnection1.Open()
            sqlCmd.ExecuteNonQuery()
            Sqlconnection1.Close()
        Finally
            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try
        '=====================================================================================================================================================================
    End Sub

#End Region

#Region "Trespass Info"
    Private Sub SyncTressPasserXml(ByVal xmlTressPasserInfo As XmlElement, ByVal xmlContact As XmlElement, ByVal xmlReportMainInfo As XmlElement)
#Region "Instential variables"
        Dim sqlCmd = New SqlCommand
        '========Trespass Xml Node Variables ======================
        Dim sExpirationDate As String
        Dim sBarredFrom As String
        Dim sPoliceRefNum As String
        Dim sPrimaryPoliceOfficer As String
        Dim sReasonForBarring As String
        Dim sAdditionalComments As String
#End Region
        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        sqlCmd.Parameters.Clear()
        With sqlCmd
            .CommandText = "dbo.[EntityTrespassUpdate]"
            .CommandType = CommandType.StoredProcedure
            .Connection = Sqlconnection1
            '========== Add Common Input Parameters ==============
            '====================================================
            .Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@fk_Entity", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@ExpirationDate", SqlDbType.SmallDateTime, 4))
            .Parameters.Add(New SqlParameter("@BarredFrom", SqlDbType.VarChar, 50))
            .Parameters.Add(New SqlParameter("@PoliceRefNum", SqlDbType.VarChar, 50))
            .Parameters.Add(New SqlParameter("@PoliceOfficer", SqlDbType.VarChar, 50))
            .Parameters.Add(New SqlParameter("@Reason", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@Conditions", SqlDbType.VarChar, 200))
            .Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))

            .Parameters(0).Value = CInt(xmlReportMainInfo.GetAttribute("RecorderId"))
            Dim entityIsNew As String
            entityIsNew = xmlContact.GetAttribute("IsNewContact")
            If entityIsNew = "False" Then
                .Parameters(1).Value = CInt(xmlContact.GetAttribute("entityId"))
            Else
                .Parameters(1).Value = CInt(xmlContact.GetAttribute("NewentityId"))
            End If
        End With
        '============== Parse Trespass Information =================
        '=========================================================
        ' Change Expire date
        sExpirationDate = xmlTressPasserInfo.SelectSingleNode("ExpireDate").InnerText
        If Not sExpirationDate Is String.Empty Then
            Dim dateExpire As Object = DateTime.Parse(sExpirationDate)
            sqlCmd.Parameters(2).Value = dateExpire
        End If

        sqlCmd.Parameters(8).Value = New Guid(xmlReportMainInfo.GetAttribute("ReportId"))

        sBarredFrom = xmlTressPasserInfo.SelectSingleNode("BarredFrom").InnerText
        If Not sBarredFrom Is String.Empty Then
            sqlCmd.Parameters(3).Value = sBarredFrom
        End If
        sPoliceRefNum = xmlTressPasserInfo.SelectSingleNode("PoliceReferencedNo").InnerText
        If Not sPoliceRefNum Is String.Empty Then
            sqlCmd.Parameters(4).Value = sPoliceRefNum
        End If
        sPrimaryPoliceOfficer = xmlTressPasserInfo.SelectSingleNode("PrimaryPoliceOfficer").InnerText
        If Not sPrimaryPoliceOfficer Is String.Empty Then
            sqlCmd.Parameters(5).Value = sPrimaryPoliceOfficer
        End If
        Dim iReasonForBarring As XmlElement = xmlTressPasserInfo.SelectSingleNode("ReasonForBarring")
        sReasonForBarring = iReasonForBarring.GetAttribute("Id")
        If Not sReasonForBarring = "-1" Then
            sqlCmd.Parameters(6).Value = CInt(sReasonForBarring)
        End If
        sAdditionalComments = xmlTressPasserInfo.SelectSingleNode("AdditionalComments").InnerText
        If Not sAdditionalComments Is String.Empty Then
            sqlCmd.Parameters(7).Value = sAdditionalComments
        End If
        '=================== Execute Sqlcommand =================
        '========================================================

        Try
            Sqlconnection1.Open()
            sqlCmd.ExecuteNonQuery()
            Sqlconnection1.Close()
        Finally
            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try

        '=====================================================================================================================================================================
    End Sub

#End Region

#Region "Restraint Info"
    Private Sub SyncRestrainingXml(ByVal xmlRestrainingInfo As XmlElement, ByVal xmlContact As XmlElement, ByVal xmlReportMainInfo As XmlElement)
#Region "Instential variables"
        Dim sqlCmd = New SqlCommand
        '========Restraining Order Xml Node Variables ======================
        Dim sRestrainingConditions As String
        Dim sExpirationDate As String
        Dim sRestrainingOrderNo As String
        Dim sIssuingCourt As String
        Dim sRestrainingOrderIssued As String
        Dim sVictimNewOrReturning As String
#End Region
        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        sqlCmd.Parameters.Clear()
        With sqlCmd
            .CommandText = "dbo.[EntityRestrainUpdate]"
            .CommandType = CommandType.StoredProcedure
            .Connection = Sqlconnection1
            '========== Add Common Input Parameters ==============
            '====================================================
            .Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@fk_Entity", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@HasRestrainingOrder", SqlDbType.Bit, 1))
            .Parameters.Add(New SqlParameter("@IssuingCourt", SqlDbType.VarChar, 30))
            .Parameters.Add(New SqlParameter("@OrderNumber", SqlDbType.VarChar, 30))
            .Parameters.Add(New SqlParameter("@ExpirationDate", SqlDbType.SmallDateTime, 4))
            .Parameters.Add(New SqlParameter("@Conditions", SqlDbType.VarChar, 200))
            .Parameters.Add(New SqlParameter("@fk_Victim", SqlDbType.Int, 4))

            .Parameters(0).Value = CInt(xmlReportMainInfo.GetAttribute("RecorderId"))
            Dim entityIsNew As String
            entityIsNew = xmlContact.GetAttribute("IsNewContact")
            If entityIsNew = "False" Then
                .Parameters(1).Value = CInt(xmlContact.GetAttribute("entityId"))
            Else
                .Parameters(1).Value = CInt(xmlContact.GetAttribute("NewentityId"))
            End If
        End With
        '============== Parse Restraining Order Information =================
        '=========================================================
        Dim iRestrainingOrderIssued As XmlElement = xmlRestrainingInfo.SelectSingleNode("RestrainingOrderIssued")
        sRestrainingOrderIssued = iRestrainingOrderIssued.GetAttribute("Id")
        If Not sRestrainingOrderIssued = "-1" Then
            sqlCmd.Parameters(2).Value = CInt(sRestrainingOrderIssued)
        End If

        sIssuingCourt = xmlRestrainingInfo.SelectSingleNode("IssuingCourt").InnerText
        If Not sIssuingCourt Is String.Empty Then
            sqlCmd.Parameters(3).Value = sIssuingCourt
        End If
        '   restoring order num change

        sRestrainingOrderNo = xmlRestrainingInfo.SelectSingleNode("RestrainingOrderNo").InnerText
        If Not sRestrainingOrderNo Is String.Empty Then
            sqlCmd.Parameters(4).Value = sRestrainingOrderNo
        End If


        ' expiration date change
        sExpirationDate = xmlRestrainingInfo.SelectSingleNode("DateRestrainingExpire").InnerText
        If Not sExpirationDate Is String.Empty Then
            Dim dateExpire As Object = DateTime.Parse(sExpirationDate)
            sqlCmd.Parameters(5).Value = dateExpire

        End If


        sRestrainingConditions = xmlRestrainingInfo.SelectSingleNode("ConditionsOfRestainingOrder").InnerText
        If Not sRestrainingConditions Is String.Empty Then
            sqlCmd.Parameters(6).Value = sRestrainingConditions
        End If
        Dim Victim As XmlElement = xmlRestrainingInfo.SelectSingleNode("Victim")
        sVictimNewOrReturning = Victim.GetAttribute("Id")
        If Not sVictimNewOrReturning = "-1" Then
            sqlCmd.Parameters(7).Value = CInt(sVictimNewOrReturning)
        End If

        '=================== Execute Sqlcommand =================
        '========================================================

        Try
            Sqlconnection1.Open()
            sqlCmd.ExecuteNonQuery()
            Sqlconnection1.Close()
        Finally
            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try

        '=====================================================================================================================================================================
    End Sub

#End Region

#End Region

#Region "Update Suspect Info"

#Region "Phone Info"
    Private Sub SyncEntityPhoneXml(ByVal xmlPhones As XmlElement, ByVal xmlContact As XmlElement, ByVal xmlReportMainInfo As XmlElement)
        Dim i, countPhones As Integer
        Dim xmlPhone As XmlElement
        Dim phoneNodes As XmlNodeList = xmlPhones.SelectNodes("Phone")
        countPhones = phoneNodes.Count
        For i = 0 To countPhones - 1
            Dim isDeleted, isUpdatedDB As String
            xmlPhone = phoneNodes.Item(i)
            isUpdatedDB = xmlPhone.GetAttribute("IsUpdatedDB")
            isDeleted = xmlPhone.GetAttribute("IsDeleted")
            If isUpdatedDB = "False" Then
                Me.InsertPhoneXml(xmlPhone, xmlContact, xmlReportMainInfo)
            End If
            If isDeleted = "True" Then
                Me.DeleteEntityPhone(xmlPhone, xmlReportMainInfo)
            End If
        Next
    End Sub
    Private Sub SyncEntityAddressXml(ByVal xmlAddresses As XmlElement, ByVal xmlContact As XmlElement, ByVal xmlReportMainInfo As XmlElement)
        Dim i, countAddresses As Integer
        Dim xmlAddress As XmlElement
        Dim addressesNodes As XmlNodeList = xmlAddresses.SelectNodes("Address")
        countAddresses = addressesNodes.Count
        For i = 0 To countAddresses - 1
            Dim isDeleted, isUpdatedDB As String
            xmlAddress = addressesNodes.Item(i)
            isUpdatedDB = xmlAddress.GetAttribute("IsUpdatedDB")
            isDeleted = xmlAddress.GetAttribute("IsDeleted")
            If isUpdatedDB = "False" Then
                Me.InsertAddressXml(xmlAddress, xmlContact, xmlReportMainInfo)
            End If
            If isDeleted = "True" Then
                Me.DeleteAddressXml(xmlAddress, xmlReportMainInfo)
            End If
        Next
    End Sub

    Private Sub InsertPhoneXml(ByVal xmlPhone As XmlElement, ByVal xmlContact As XmlElement, ByVal xmlReportMainInfo As XmlElement)
        Dim sqlCmd = New SqlCommand
        Dim phoneId As String
        Dim phoneNumber, phoneExtension, telephonyType As String

        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        sqlCmd.Parameters.Clear()
        With sqlCmd
            .CommandText = "dbo.[EntityPhoneInsert]"
            .CommandType = CommandType.StoredProcedure
            .Connection = Sqlconnection1

            '========== Add Common Input Parameters for Stored procedure =============
            '========================================================================
            .Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@fk_Entity", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@fk_PhoneType", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@PhoneNumber", SqlDbType.VarChar, 20))
            .Parameters.Add(New SqlParameter("@Extension", SqlDbType.VarChar, 10))

            .Parameters(0).Value = CInt(xmlReportMainInfo.GetAttribute("RecorderId"))
            Dim entityIsNew As String
            entityIsNew = xmlContact.GetAttribute("IsNewContact")
            If entityIsNew = "False" Then
                .Parameters(1).Value = CInt(xmlContact.GetAttribute("entityId"))
            Else
                .Parameters(1).Value = CInt(xmlContact.GetAttribute("NewentityId"))
            End If
        End With

        Dim iTelephonyType As XmlElement = xmlPhone.SelectSingleNode("Type")
        telephonyType = iTelephonyType.GetAttribute("Id")
        If Not telephonyType = "-1" Then
            sqlCmd.Parameters(2).Value = CInt(telephonyType)
        End If
        phoneNumber = xmlPhone.SelectSingleNode("Number").InnerText
        If Not phoneNumber Is String.Empty Then
            sqlCmd.Parameters(3).Value = phoneNumber
        End If
        phoneExtension = xmlPhone.SelectSingleNode("Extension").InnerText
        If Not phoneExtension Is String.Empty Then
            sqlCmd.Parameters(4).Value = phoneExtension
        End If

        Try
            Sqlconnection1.Open()
            phoneId = sqlCmd.ExecuteScalar.ToString
            xmlPhone.SetAttribute("Id", phoneId)
            xmlPhone.SetAttribute("IsUpdatedDB", "True")
            Sqlconnection1.Close()
        Finally
            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try
    End Sub


    Private Sub DeleteEntityPhone(ByVal xmlPhone As XmlElement, ByVal xmlReportMainInfo As XmlElement)
        Dim sqlCmd As New SqlCommand
        sqlCmd.Parameters.Clear()
        With sqlCmd
            .CommandText = "dbo.[EntityPhoneDelete]"
            .CommandType = CommandType.StoredProcedure
            Sqlconnection1.ConnectionString = Application("SQLConnectionString")
            .Connection = Sqlconnection1
            .Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@pk_EntityPhone", SqlDbType.Int, 4))
            .Parameters(0).Value = CInt(xmlReportMainInfo.GetAttribute("RecorderId"))
            .Parameters(1).Value = CInt(xmlPhone.GetAttribute("Id"))
        End With

        Try
            Sqlconnection1.Open()
            sqlCmd.ExecuteNonQuery()
            Sqlconnection1.Close()
        Finally
            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try
    End Sub


#End Region

#End Region


#Region "SyncNewButton"
#Region "DistinguishingFeature"
    Private Sub SyncEntityDistinguishingFeature(ByVal xmlDistinguishingFeatures As XmlElement, _
                                                  ByVal xmlContact As XmlElement, _
                                                  ByVal xmlReportMainInfo As XmlElement)

        Dim xmlNoteList As XmlNodeList = xmlDistinguishingFeatures.SelectNodes("Feature")

        Dim count As Object = xmlNoteList.Count
        For i As Integer = 0 To count - 1
            Dim xmlFeature As XmlElement = CType(xmlNoteList(i), XmlElement)
            Dim isUpdatedDB As String = xmlFeature.GetAttribute("IsUpdatedDB")
            Dim isDeleted As String = xmlFeature.GetAttribute("IsDeleted")
            If isUpdatedDB = "False" Then '只处理没有保存过数据库的

                InsertEntityDistinguishingFeature(xmlFeature, xmlContact, xmlReportMainInfo)
            End If
            If isDeleted = "True" Then

                DeleteEntityDistinguishingFeature(xmlFeature, xmlReportMainInfo)

            End If
        Next
    End Sub
    Private Sub InsertEntityDistinguishingFeature(ByVal xmlFeature As XmlElement, _
                                                  ByVal xmlContact As XmlElement, _
                                                  ByVal xmlReportMainInfo As XmlElement)
        Dim strEntityDistinguisingFeaturesId As String
        Dim commEntityDistinguishingFeaturesInsert As SqlCommand = New SqlCommand()
        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        commEntityDistinguishingFeaturesInsert.Parameters.Clear()

        commEntityDistinguishingFeaturesInsert.CommandText = "dbo.[EntityDistinguishingFeaturesInsert]"
        commEntityDistinguishingFeaturesInsert.CommandType = CommandType.StoredProcedure
        commEntityDistinguishingFeaturesInsert.Connection = Sqlconnection1

        commEntityDistinguishingFeaturesInsert.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        commEntityDistinguishingFeaturesInsert.Parameters.Add(New SqlParameter("@fk_Entity", SqlDbType.Int, 4))
        commEntityDistinguishingFeaturesInsert.Parameters.Add(New SqlParameter("@fk_DistinguishingFeature", SqlDbType.Int, 4))
        commEntityDistinguishingFeaturesInsert.Parameters.Add(New SqlParameter("@Description", SqlDbType.VarChar, 200))

        commEntityDistinguishingFeaturesInsert.Parameters(0).Value = CInt(xmlReportMainInfo.GetAttribute("RecorderId"))

        Dim IsNewContact As String = xmlContact.GetAttribute("IsNewContact")

        If IsNewContact = "False" Then

            commEntityDistinguishingFeaturesInsert.Parameters(1).Value = CInt(xmlContact.GetAttribute("entityId"))
        Else

            commEntityDistinguishingFeaturesInsert.Parameters(1).Value = CInt(xmlContact.GetAttribute("NewentityId"))

        End If

        Dim xmlFeatureType As XmlElement = CType(xmlFeature.SelectSingleNode("FeatureType"), XmlElement)
        Dim FeatureTypeId As String = xmlFeatureType.GetAttribute("Id")
        If FeatureTypeId <> "-1" Then

            commEntityDistinguishingFeaturesInsert.Parameters(2).Value = CInt(FeatureTypeId)

        End If

        Dim strDescription As String = xmlFeature.SelectSingleNode("Description").InnerText
        If strDescription IsNot String.Empty Then

            commEntityDistinguishingFeaturesInsert.Parameters(3).Value = strDescription

        End If

        Try

            Sqlconnection1.Open()
            strEntityDistinguisingFeaturesId = commEntityDistinguishingFeaturesInsert.ExecuteScalar().ToString()
            xmlFeature.SetAttribute("Id", strEntityDistinguisingFeaturesId)
            xmlFeature.SetAttribute("IsUpdatedDB", "True")

            Sqlconnection1.Close()

        Finally

            If Sqlconnection1.State = ConnectionState.Open Then

                Sqlconnection1.Close()

            End If

        End Try

    End Sub
    Private Sub DeleteEntityDistinguishingFeature(ByVal xmlFeature As XmlElement, _
                                                  ByVal xmlReportMainInfo As XmlElement)
        Dim commEntityDistinguishingFeaturesDelete As SqlCommand = New SqlCommand()
        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        commEntityDistinguishingFeaturesDelete.CommandText = "dbo.[EntityDistinguishingFeaturesDelete]"
        commEntityDistinguishingFeaturesDelete.Parameters.Clear()
        commEntityDistinguishingFeaturesDelete.CommandType = CommandType.StoredProcedure
        commEntityDistinguishingFeaturesDelete.Connection = Sqlconnection1

        commEntityDistinguishingFeaturesDelete.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        commEntityDistinguishingFeaturesDelete.Parameters.Add(New SqlParameter("@pk_EntityDistinguishingFeatures", SqlDbType.Int, 4))

        commEntityDistinguishingFeaturesDelete.Parameters(0).Value = CInt(xmlReportMainInfo.GetAttribute("RecorderId"))
        commEntityDistinguishingFeaturesDelete.Parameters(1).Value = CInt(xmlFeature.GetAttribute("Id"))

        Try

            Sqlconnection1.Open()
            commEntityDistinguishingFeaturesDelete.ExecuteNonQuery()
            Sqlconnection1.Close()

        Finally

            If Sqlconnection1.State = ConnectionState.Open Then

                Sqlconnection1.Close()

            End If

        End Try

    End Sub
#End Region
#Region "KonwsAssociates"
    Private Sub SyncKnownAssociates(ByVal xmlKnownAssociates As XmlElement, _
                                    ByVal xmlContact As XmlElement, _
                                    ByVal xmlReportMainInfo As XmlElement)

        Dim xmlNoteList As XmlNodeList = xmlKnownAssociates.SelectNodes("Associate")
        Dim count As Object = xmlNoteList.Count
        For i As Integer = 0 To count - 1
            Dim xmlAssociate As XmlElement = CType(xmlNoteList(i), XmlElement)
            Dim isUpdatedDB As String = xmlAssociate.GetAttribute("IsUpdatedDB")
            Dim isDeleted As String = xmlAssociate.GetAttribute("IsDeleted")
            If isUpdatedDB = "False" Then '只处理没有保存过数据库的

                InsertKnownAssociates(xmlAssociate, xmlContact, xmlReportMainInfo)
            End If
            If isDeleted = "True" Then

                DeleteKnownAssociates(xmlAssociate, xmlReportMainInfo)

            End If
        Next
    End Sub
    Private Sub InsertKnownAssociates(ByVal xmlAssociate As XmlElement, _
                                       ByVal xmlContact As XmlElement, _
                                       ByVal xmlReportMainInfo As XmlElement)
        Dim strEntityKnownAssociateId As String
        Dim commEntityKnownAssociateInsert As SqlCommand = New SqlCommand()
        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        commEntityKnownAssociateInsert.CommandText = "dbo.[EntityKnownAssociateInsert]"
        commEntityKnownAssociateInsert.Parameters.Clear()
        commEntityKnownAssociateInsert.CommandType = CommandType.StoredProcedure
        commEntityKnownAssociateInsert.Connection = Sqlconnection1

        commEntityKnownAssociateInsert.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        commEntityKnownAssociateInsert.Parameters.Add(New SqlParameter("@fk_Entity", SqlDbType.Int, 4))
        commEntityKnownAssociateInsert.Parameters.Add(New SqlParameter("@fk_KnownAssociateType", SqlDbType.Int, 4))
        commEntityKnownAssociateInsert.Parameters.Add(New SqlParameter("@Associate", SqlDbType.VarChar, 200))

        commEntityKnownAssociateInsert.Parameters(0).Value = CInt(xmlReportMainInfo.GetAttribute("RecorderId"))

        Dim IsNewContact As String = xmlContact.GetAttribute("IsNewContact")

        If IsNewContact = "False" Then

            commEntityKnownAssociateInsert.Parameters(1).Value = CInt(xmlContact.GetAttribute("entityId"))
        Else

            commEntityKnownAssociateInsert.Parameters(1).Value = CInt(xmlContact.GetAttribute("NewentityId"))

        End If
        Dim relationtypeid As String
        Dim xmlRelationToContact As XmlElement = CType(xmlAssociate.SelectSingleNode("RelationToContact"), XmlElement)
        relationtypeid = xmlRelationToContact.GetAttribute("Id")
        If relationtypeid <> "-1" Then

            commEntityKnownAssociateInsert.Parameters(2).Value = CInt(relationtypeid)

        End If

        Dim strAssociateName As String = xmlAssociate.SelectSingleNode("AssociateName").InnerText
        If strAssociateName IsNot String.Empty Then

            commEntityKnownAssociateInsert.Parameters(3).Value = strAssociateName

        End If

        Try

            Sqlconnection1.Open()
            strEntityKnownAssociateId = commEntityKnownAssociateInsert.ExecuteScalar().ToString()
            xmlAssociate.SetAttribute("Id", strEntityKnownAssociateId)
            xmlAssociate.SetAttribute("IsUpdatedDB", "True")

            Sqlconnection1.Close()

        Finally

            If Sqlconnection1.State = ConnectionState.Open Then

                Sqlconnection1.Close()

            End If

        End Try

    End Sub
    Private Sub DeleteKnownAssociates(ByVal xmlAssociate As XmlElement, _
                                      ByVal xmlReportMainInfo As XmlElement)
        Dim commEntityKnownAssociateDelete As SqlCommand = New SqlCommand()
        commEntityKnownAssociateDelete.CommandText = "dbo.[EntityKnownAssociateDelete]"
        commEntityKnownAssociateDelete.Parameters.Clear()
        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        commEntityKnownAssociateDelete.CommandType = CommandType.StoredProcedure
        commEntityKnownAssociateDelete.Connection = Sqlconnection1

        commEntityKnownAssociateDelete.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        commEntityKnownAssociateDelete.Parameters.Add(New SqlParameter("@pk_EntityKnownAssociate", SqlDbType.Int, 4))

        commEntityKnownAssociateDelete.Parameters(0).Value = CInt(xmlReportMainInfo.GetAttribute("RecorderId"))
        commEntityKnownAssociateDelete.Parameters(1).Value = CInt(xmlAssociate.GetAttribute("Id"))

        Try

            Sqlconnection1.Open()
            commEntityKnownAssociateDelete.ExecuteNonQuery()
            Sqlconnection1.Close()
        Finally

            If Sqlconnection1.State = ConnectionState.Open Then

                Sqlconnection1.Close()

            End If

        End Try

    End Sub
#End Region
#Region "Cautions"
    Private Sub SyncEntityCautions(ByVal xmlCautions As XmlElement, _
                                   ByVal xmlContact As XmlElement, _
                                   ByVal xmlReportMainInfo As XmlElement)


        Dim xmlNoteList As XmlNodeList = xmlCautions.SelectNodes("Caution")
        Dim count As Object = xmlNoteList.Count
        For i As Integer = 0 To count - 1
            Dim xmlCaution As XmlElement = CType(xmlNoteList(i), XmlElement)
            Dim isUpdatedDB As String = xmlCaution.GetAttribute("IsUpdatedDB")
            Dim isDeleted As String = xmlCaution.GetAttribute("IsDeleted")
            If isUpdatedDB = "False" Then '只处理没有保存过数据库的

                InsertEntityCautions(xmlCaution, xmlContact, xmlReportMainInfo)
            End If
            If isDeleted = "True" Then

                DeleteEntityCautions(xmlCaution, xmlReportMainInfo)

            End If
        Next
    End Sub
    Private Sub InsertEntityCautions(ByVal xmlCaution As XmlElement, _
                                     ByVal xmlContact As XmlElement, _
                                     ByVal xmlReportMainInfo As XmlElement)
        Dim strEntityCautionId As String
        Dim commEntityCautionInsert As SqlCommand = New SqlCommand()
        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        commEntityCautionInsert.CommandText = "dbo.[EntityCautionInsert]"
        commEntityCautionInsert.Parameters.Clear()
        commEntityCautionInsert.CommandType = CommandType.StoredProcedure
        commEntityCautionInsert.Connection = Sqlconnection1

        commEntityCautionInsert.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        commEntityCautionInsert.Parameters.Add(New SqlParameter("@fk_Entity", SqlDbType.Int, 4))
        commEntityCautionInsert.Parameters.Add(New SqlParameter("@fk_CautionType", SqlDbType.Int, 4))
        commEntityCautionInsert.Parameters.Add(New SqlParameter("@Note", SqlDbType.VarChar, 200))

        commEntityCautionInsert.Parameters(0).Value = CInt(xmlReportMainInfo.GetAttribute("RecorderId"))

        Dim IsNewContact As String = xmlContact.GetAttribute("IsNewContact")

        If IsNewContact = "False" Then

            commEntityCautionInsert.Parameters(1).Value = CInt(xmlContact.GetAttribute("entityId"))
        Else

            commEntityCautionInsert.Parameters(1).Value = CInt(xmlContact.GetAttribute("NewentityId"))

        End If
        Dim cautiontypeid As String
        Dim xmlCautionType As XmlElement = CType(xmlCaution.SelectSingleNode("CautionType"), XmlElement)
        cautiontypeid = xmlCautionType.GetAttribute("Id")
        If cautiontypeid <> "-1" Then

            commEntityCautionInsert.Parameters(2).Value = CInt(cautiontypeid)

        End If

        Dim strNote As String = xmlCaution.SelectSingleNode("Note").InnerText
        If strNote IsNot String.Empty Then

            commEntityCautionInsert.Parameters(3).Value = strNote

        End If

        Try

            Sqlconnection1.Open()
            strEntityCautionId = commEntityCautionInsert.ExecuteScalar().ToString()
            xmlCaution.SetAttribute("Id", strEntityCautionId)
            xmlCaution.SetAttribute("IsUpdatedDB", "True")

            Sqlconnection1.Close()

        Finally

            If Sqlconnection1.State = ConnectionState.Open Then

                Sqlconnection1.Close()

            End If

        End Try

    End Sub
    Private Sub DeleteEntityCautions(ByVal xmlCaution As XmlElement, _
                                     ByVal xmlReportMainInfo As XmlElement)

        Dim commEntityCautionDelete As SqlCommand = New SqlCommand()
        commEntityCautionDelete.CommandText = "dbo.[EntityCautionDelete]"
        commEntityCautionDelete.Parameters.Clear()
        commEntityCautionDelete.CommandType = CommandType.StoredProcedure
        commEntityCautionDelete.Connection = Sqlconnection1

        commEntityCautionDelete.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        commEntityCautionDelete.Parameters.Add(New SqlParameter("@pk_EntityUseCaution", SqlDbType.Int, 4))

        commEntityCautionDelete.Parameters(0).Value = CInt(xmlReportMainInfo.GetAttribute("RecorderId"))
        commEntityCautionDelete.Parameters(1).Value = CInt(xmlCaution.GetAttribute("Id"))
        Try

            Sqlconnection1.Open()
            commEntityCautionDelete.ExecuteNonQuery()
            Sqlconnection1.Close()
        Finally

            If Sqlconnection1.State = ConnectionState.Open Then

                Sqlconnection1.Close()

            End If

        End Try

    End Sub
#End Region
#Region "NickName"
    Private Sub SyncEntityNickName(ByVal xmlNickNames As XmlElement, _
                                   ByVal xmlContact As XmlElement, _
                                   ByVal xmlReportMainInfo As XmlElement)

        Dim xmlNoteList As XmlNodeList = xmlNickNames.SelectNodes("NickName")
        Dim count As Object = xmlNoteList.Count
        For i As Integer = 0 To count - 1
            Dim xmlNickName As XmlElement = CType(xmlNoteList(i), XmlElement)
            Dim isUpdatedDB As String = xmlNickName.GetAttribute("IsUpdatedDB")
            Dim isDeleted As String = xmlNickName.GetAttribute("IsDeleted")
            If isUpdatedDB = "False" Then '只处理没有保存过数据库的

                InsertNickNames(xmlNickName, xmlContact, xmlReportMainInfo)
            End If
            If isDeleted = "True" Then

                DeleteNickName(xmlNickName, xmlReportMainInfo)

            End If
        Next
    End Sub
    Private Sub InsertNickNames(ByVal xmlNickName As XmlElement, _
                                ByVal xmlContact As XmlElement, _
                                ByVal xmlReportMainInfo As XmlElement)


        Dim strEntityNickNamesId As String
        Dim commEntityOtherNamesInsert As SqlCommand = New SqlCommand()
        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        commEntityOtherNamesInsert.CommandText = "dbo.[EntityOtherNamesInsert]"
        commEntityOtherNamesInsert.Parameters.Clear()
        commEntityOtherNamesInsert.CommandType = CommandType.StoredProcedure
        commEntityOtherNamesInsert.Connection = Sqlconnection1

        commEntityOtherNamesInsert.Parameters.Add(New SqlParameter("@fk_user", SqlDbType.Int, 4))
        commEntityOtherNamesInsert.Parameters.Add(New SqlParameter("@fk_Entity", SqlDbType.Int, 4))
        commEntityOtherNamesInsert.Parameters.Add(New SqlParameter("@fk_OtherNameType", SqlDbType.Int, 4))
        commEntityOtherNamesInsert.Parameters.Add(New SqlParameter("@Name", SqlDbType.VarChar, 50))

        commEntityOtherNamesInsert.Parameters(0).Value = CInt(xmlReportMainInfo.GetAttribute("RecorderId"))

        Dim IsNewContact As String = xmlContact.GetAttribute("IsNewContact")

        If IsNewContact = "False" Then

            commEntityOtherNamesInsert.Parameters(1).Value = CInt(xmlContact.GetAttribute("entityId"))
        Else

            commEntityOtherNamesInsert.Parameters(1).Value = CInt(xmlContact.GetAttribute("NewentityId"))

        End If

        Dim xmlNameType As XmlElement = CType(xmlNickName.SelectSingleNode("NameType"), XmlElement)
        Dim strNameTypeId As String = xmlNameType.GetAttribute("Id")
        If strNameTypeId <> "-1" Then

            commEntityOtherNamesInsert.Parameters(2).Value = CInt(strNameTypeId)

        End If

        Dim strName As String = xmlNickName.SelectSingleNode("Name").InnerText
        If strName IsNot String.Empty Then

            commEntityOtherNamesInsert.Parameters(3).Value = strName

        End If

        Try

            Sqlconnection1.Open()
            strEntityNickNamesId = commEntityOtherNamesInsert.ExecuteScalar().ToString()
            xmlNickName.SetAttribute("Id", strEntityNickNamesId)
            xmlNickName.SetAttribute("IsUpdatedDB", "True")

            Sqlconnection1.Close()

        Finally

            If Sqlconnection1.State = ConnectionState.Open Then

                Sqlconnection1.Close()

            End If

        End Try

    End Sub
    Private Sub DeleteNickName(ByVal xmlNickName As XmlElement, _
                               ByVal xmlReportMainInfo As XmlElement)

        Dim commEntityOtherNamesDelete As SqlCommand = New SqlCommand()
        commEntityOtherNamesDelete.Parameters.Clear()

        commEntityOtherNamesDelete.CommandText = "dbo.[EntityOtherNamesDelete]"
        commEntityOtherNamesDelete.CommandType = CommandType.StoredProcedure
        commEntityOtherNamesDelete.Connection = Sqlconnection1

        commEntityOtherNamesDelete.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        commEntityOtherNamesDelete.Parameters.Add(New SqlParameter("@pk_EntityOtherNames", SqlDbType.Int, 4))

        commEntityOtherNamesDelete.Parameters(0).Value = CInt(xmlReportMainInfo.GetAttribute("RecorderId"))
        commEntityOtherNamesDelete.Parameters(1).Value = CInt(xmlNickName.GetAttribute("Id"))

        Try

            Sqlconnection1.Open()
            commEntityOtherNamesDelete.ExecuteNonQuery()
            Sqlconnection1.Close()

        Finally

            If Sqlconnection1.State = ConnectionState.Open Then

                Sqlconnection1.Close()

            End If

        End Try

    End Sub
#End Region
#Region "IDNumber"
    Private Sub SyncEntityIdNumbers(ByVal xmlOtherIdNumbers As XmlElement, _
                                    ByVal xmlContact As XmlElement, _
                                    ByVal xmlReportMainInfo As XmlElement)

        Dim xmlNoteList As XmlNodeList = xmlOtherIdNumbers.SelectNodes("IdNumber")
        Dim count As Object = xmlNoteList.Count

        For i As Integer = 0 To count - 1
            Dim xmlIdNumber As XmlElement = CType(xmlNoteList(i), XmlElement)
            Dim isUpdatedDB As String = xmlIdNumber.GetAttribute("IsUpdatedDB")
            Dim isDeleted As String = xmlIdNumber.GetAttribute("IsDeleted")
            If isUpdatedDB = "False" Then '只处理没有保存过数据库的

                InsertIdNumbers(xmlIdNumber, xmlContact, xmlReportMainInfo)
            End If
            If isDeleted = "True" Then

                DeleteIdNumbers(xmlIdNumber, xmlReportMainInfo)

            End If
        Next

    End Sub
    Private Sub InsertIdNumbers(ByVal xmlIdNumber As XmlElement, _
                                ByVal xmlContact As XmlElement, _
                                ByVal xmlReportMainInfo As XmlElement)

        Dim strEntityOtherIDId As String
        Dim commEntityOtherIDInsert As SqlCommand = New SqlCommand()
        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        commEntityOtherIDInsert.CommandText = "dbo.[EntityOtherIDInsert]"
        commEntityOtherIDInsert.Parameters.Clear()
        commEntityOtherIDInsert.CommandType = CommandType.StoredProcedure
        commEntityOtherIDInsert.Connection = Sqlconnection1

        commEntityOtherIDInsert.Parameters.Add(New SqlParameter("@fk_user", SqlDbType.Int, 4))
        commEntityOtherIDInsert.Parameters.Add(New SqlParameter("@fk_Entity", SqlDbType.Int, 4))
        commEntityOtherIDInsert.Parameters.Add(New SqlParameter("@fk_IDNumberType", SqlDbType.Int, 4))
        commEntityOtherIDInsert.Parameters.Add(New SqlParameter("@Number", SqlDbType.VarChar, 50))

        commEntityOtherIDInsert.Parameters(0).Value = CInt(xmlReportMainInfo.GetAttribute("RecorderId"))

        Dim IsNewContact As String = xmlContact.GetAttribute("IsNewContact")

        If IsNewContact = "False" Then

            commEntityOtherIDInsert.Parameters(1).Value = CInt(xmlContact.GetAttribute("entityId"))
        Else

            commEntityOtherIDInsert.Parameters(1).Value = CInt(xmlContact.GetAttribute("NewentityId"))

        End If

        Dim xmlIdType As XmlElement = CType(xmlIdNumber.SelectSingleNode("IdType"), XmlElement)
        Dim strIdTypeId As String = xmlIdType.GetAttribute("Id")
        If strIdTypeId <> "-1" Then

            commEntityOtherIDInsert.Parameters(2).Value = CInt(strIdTypeId)

        End If

        Dim strNumber As String = xmlIdNumber.SelectSingleNode("Number").InnerText
        If strNumber IsNot String.Empty Then

            commEntityOtherIDInsert.Parameters(3).Value = strNumber

        End If
        Try

            Sqlconnection1.Open()
            strEntityOtherIDId = commEntityOtherIDInsert.ExecuteScalar().ToString()
            xmlIdNumber.SetAttribute("Id", strEntityOtherIDId)
            xmlIdNumber.SetAttribute("IsUpdatedDB", "True")

            Sqlconnection1.Close()

        Finally

            If Sqlconnection1.State = ConnectionState.Open Then

                Sqlconnection1.Close()

            End If

        End Try
    End Sub
    Private Sub DeleteIdNumbers(ByVal xmlIdNumber As XmlElement, _
                                ByVal xmlReportMainInfo As XmlElement)

        Dim commEntityOtherIDDelete As SqlCommand = New SqlCommand()
        commEntityOtherIDDelete.CommandText = "dbo.[EntityOtherIDDelete]"
        commEntityOtherIDDelete.Parameters.Clear()
        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        commEntityOtherIDDelete.CommandType = CommandType.StoredProcedure
        commEntityOtherIDDelete.Connection = Sqlconnection1

        commEntityOtherIDDelete.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        commEntityOtherIDDelete.Parameters.Add(New SqlParameter("@pk_EntityOtherID", SqlDbType.Int, 4))

        commEntityOtherIDDelete.Parameters(0).Value = CInt(xmlReportMainInfo.GetAttribute("RecorderId"))
        commEntityOtherIDDelete.Parameters(1).Value = CInt(xmlIdNumber.GetAttribute("Id"))

        Try

            Sqlconnection1.Open()
            commEntityOtherIDDelete.ExecuteNonQuery()
            Sqlconnection1.Close()

        Finally

            If Sqlconnection1.State = ConnectionState.Open Then

                Sqlconnection1.Close()

            End If

        End Try

    End Sub
#End Region
#End Region
#Region "UpdateExistingConttact"

    Private Sub SyncDigitalMediaXml(ByVal xmlReport As XmlElement)

        Dim xmlDigitalMedia As XmlElement

        xmlDigitalMedia = CType(xmlReport.SelectSingleNode("DigitalMedia"), XmlElement)

        If xmlDigitalMedia Is Nothing Then

        Else

            Dim xmlFileslist As XmlNodeList = xmlDigitalMedia.SelectNodes("Files")
            Dim count As Integer = xmlFileslist.Count

            For i As Integer = 0 To count - 1
                Dim xmlFiles As XmlElement = CType(xmlFileslist(i), XmlElement)
                Dim xmlFilelist As XmlNodeList = xmlFiles.SelectNodes("File")
                Dim filecount As Object = xmlFilelist.Count

                For j As Integer = 0 To filecount - 1

                    Dim xmlFile As XmlElement = CType(xmlFilelist(j), XmlElement)
                    Dim IsNew As String = xmlFile.GetAttribute("IsNew")
                    Dim isDeleted As String = xmlFile.GetAttribute("IsDeleted")
                    If IsNew = "True" Then

                        Call InsertDigitalMedia(xmlFile, xmlReport)

                    End If

                    Call UpdatedigitalMedia(xmlFile, xmlReport)

                    If isDeleted = "True" Then

                        Call DeleteDigitalMedia(xmlFile, xmlReport)

                    End If

                Next
            Next
        End If

    End Sub

#End Region



#Region "Delete Address"

    Private Sub DeleteAddressXml(ByVal xmlAddress As System.Xml.XmlElement, ByVal xmlReportMainInfo As System.Xml.XmlElement)
        Dim sqlcommand1 As New SqlClient.SqlCommand
        Dim intRowsAffected As Integer

        sqlcommand1.CommandText = "dbo.[EntityAddressDelete]"
        sqlcommand1.Parameters.Clear()
        sqlcommand1.CommandType = System.Data.CommandType.StoredProcedure

        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        sqlcommand1.Connection = Sqlconnection1

        sqlcommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@pk_EntityAddress", System.Data.SqlDbType.Int, 4))
        '-- populate parameter values --
        sqlcommand1.Parameters(0).Value = CInt(xmlAddress.GetAttribute("Id"))

        'We have finished converting XML into parameters:
        Try
            Sqlconnection1.Open()

            intRowsAffected = sqlcommand1.ExecuteNonQuery()

            Sqlconnection1.Close()

        Finally

            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If

        End Try

    End Sub

#End Region

#Region "Offline Delete Report"

    Private Sub OfflineDeleteReport(ByVal xmlReportMainInfo As System.Xml.XmlElement)
        Dim strReportType As String = xmlReportMainInfo.GetAttribute("ReportType")
        Dim strReportId As String = xmlReportMainInfo.GetAttribute("ReportId")

        'The report could contain Case info and/or Shift Info, so we need to delete both
        If strReportType = "103" Then   'CASE
            CaseReportDelete(strReportId)
        End If

        ReportMarkIssuedInError(strReportId)

    End Sub

    Public Sub CaseReportDelete(ByVal reportid As String)
        Dim Sqlconnection1 As New System.Data.SqlClient.SqlConnection(Page.Application("SQLConnectionString"))
        Dim SqlCommand1 As System.Data.SqlClient.SqlCommand

        SqlCommand1 = New System.Data.SqlClient.SqlCommand

        SqlCommand1.CommandText = "dbo.[CaseReportDelete]"
        SqlCommand1.CommandType = CommandType.StoredProcedure
        SqlCommand1.Connection = Sqlconnection1

        SqlCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fk_User", System.Data.SqlDbType.Int, 4))
        SqlCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fk_Report", System.Data.SqlDbType.UniqueIdentifier, 16))
        SqlCommand1.Parameters(0).Value = Page.Session.Item("userguid")
        SqlCommand1.Parameters(1).Value = New Guid(reportid)

        Try
            Sqlconnection1.Open()
            SqlCommand1.ExecuteNonQuery()
            Sqlconnection1.Close()
        Finally
            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try
    End Sub

    Public Sub ReportMarkIssuedInError(ByVal reportid As String)
        Dim Sqlconnection1 As New System.Data.SqlClient.SqlConnection(Page.Application("SQLConnectionString"))
        Dim SqlCommand1 As System.Data.SqlClient.SqlCommand

        SqlCommand1 = New System.Data.SqlClient.SqlCommand

        SqlCommand1.CommandText = "dbo.[ReportMarkIssuedInError]"
        SqlCommand1.CommandType = CommandType.StoredProcedure
        SqlCommand1.Connection = Sqlconnection1

        SqlCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fk_User", System.Data.SqlDbType.Int, 4))
        SqlCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@pk_Report", System.Data.SqlDbType.UniqueIdentifier, 16))
        SqlCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@RecordDate", System.Data.SqlDbType.SmallDateTime, 4))
        SqlCommand1.Parameters(0).Value = Page.Session.Item("userguid")
        SqlCommand1.Parameters(1).Value = New Guid(reportid)
        SqlCommand1.Parameters(2).Value = ZENMERELGlobals.GetClientDate()

        Try
            Sqlconnection1.Open()
            SqlCommand1.ExecuteNonQuery()
            Sqlconnection1.Close()
        Finally
            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try
    End Sub

#End Region

#Region "Sync Module XML"

    ' Decide which module we are syncing with the server, and fire off the correct methods to handle the sync
    Private Sub SyncModuleXml(ByVal strXml As String)
        Dim xmlDoc As New System.Xml.XmlDocument
        Dim xmlModuleElement As System.Xml.XmlElement
        Dim xmlModuleMainInfo As System.Xml.XmlElement
        Dim strModuleId As String
        Dim strIsNew As String
        Dim strIsDeleted As String
        Dim strModuleType As String
        Dim strReturnedStatus As String

        xmlDoc.LoadXml(strXml)

        xmlModuleElement = xmlDoc.DocumentElement
        xmlModuleMainInfo = xmlModuleElement.SelectSingleNode("/Module/ModuleMainInfo")
        strModuleType = xmlModuleMainInfo.GetAttribute("ModuleType")

        strIsNew = xmlModuleMainInfo.GetAttribute("IsNew")
        strIsDeleted = xmlModuleMainInfo.GetAttribute("IsDeleted")

        Select Case strModuleType
            Case "Daily Event"
                If strIsNew = "True" Then
                    InsertDailyEventSingle(xmlModuleMainInfo)
                Else
                    UpdateDailyEventSingle(xmlModuleMainInfo)
                End If
                If strIsDeleted = "True" Then
                    DailyEventDelete(xmlModuleMainInfo)
                End If

            Case "Shift Information Single"
                If strIsNew = "True" Then
                    InsertShiftInformationSingle(xmlModuleMainInfo)
                Else
                    UpdateShiftInformationSingle(xmlModuleMainInfo)
                End If
                If strIsDeleted = "True" Then
                    ShiftInformationDelete(xmlModuleMainInfo)
                End If

            Case Else   ' Assume a Shift info module
                If strIsNew = "True" Then
                    InsertShiftInformationGroup(xmlModuleMainInfo)
                Else
                    UpdateShiftInformationGroup(xmlModuleMainInfo)
                End If

        End Select

    End Sub

#End Region

#Region "Daily Event Single"

    Private Sub InsertDailyEventSingle(ByVal xmlModuleMainInfo As System.Xml.XmlElement)
        Dim sqlcommand1 As New SqlClient.SqlCommand
        Dim intRowsAffected As Integer
        Dim intNewIdentity As Integer = 0
        Dim strSqlanonymousflagId As String
        Dim dtDateTime As DateTime
        Dim strClientRecordDate As String = ""
        Dim xmlDailyEvent As System.Xml.XmlElement
        Dim strOfficerId As String
        Dim xmlDailyEventType As System.Xml.XmlElement
        Dim strDailyEventTypeId As String
        Dim xmlEventStart As System.Xml.XmlElement
        Dim strDate As String
        Dim strTime As String
        Dim xmlEventEnd As System.Xml.XmlElement
        Dim xmlLocationDetails As System.Xml.XmlElement
        Dim strLocationId As String
        Dim strDateName As String = ""
        Dim xmlSpecificLocation As System.Xml.XmlElement
        Dim strStreetName As String
        Dim strStreetNumber As String
        Dim xmlDirection As System.Xml.XmlElement
        Dim strDirectionId As Object
        Dim xmlStreetType As System.Xml.XmlElement
        Dim strStreetTypeId As Object
        Dim strAppartment As String
        Dim strNote As String
        Dim strReportId As String

        ' Add the parameters to the DailyEvent stored procedure
        sqlcommand1.CommandText = "dbo.[UserDailyEventInsert]"
        sqlcommand1.Parameters.Clear()
        sqlcommand1.CommandType = System.Data.CommandType.StoredProcedure

        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        sqlcommand1.Connection = Sqlconnection1

        sqlcommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fk_User", System.Data.SqlDbType.Int, 4))
        sqlcommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fk_Officer", System.Data.SqlDbType.Int, 4))
        sqlcommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fk_ActivityType", System.Data.SqlDbType.Int, 4))
        sqlcommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@EventStart", System.Data.SqlDbType.DateTime, 8))
        sqlcommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@EventEnd", System.Data.SqlDbType.DateTime, 8))
        sqlcommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fk_Location", System.Data.SqlDbType.Int, 4))
        sqlcommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@StreetNumber", System.Data.SqlDbType.VarChar, 20))
        sqlcommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fk_Direction", System.Data.SqlDbType.Int, 4))
        sqlcommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Street", System.Data.SqlDbType.VarChar, 100))
        sqlcommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fk_StreetType", System.Data.SqlDbType.Int, 4))
        sqlcommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Apartment", System.Data.SqlDbType.VarChar, 50))
        sqlcommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Note", System.Data.SqlDbType.VarChar, 6000))

        sqlcommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fk_group", System.Data.SqlDbType.Int, 4))
        sqlcommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@RecordDate", System.Data.SqlDbType.DateTime, 8))
        sqlcommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fk_Report", System.Data.SqlDbType.UniqueIdentifier))

        '-- populate parameter values --
        sqlcommand1.Parameters(0).Value = CInt(Session("userguid"))

        xmlDailyEvent = xmlModuleMainInfo.SelectSingleNode("DailyEventSingle")

        xmlLocationDetails = xmlDailyEvent.SelectSingleNode("Officer")
        strOfficerId = xmlLocationDetails.GetAttribute("Id")
        If strOfficerId <> "-1" Then
            sqlcommand1.Parameters(1).Value = CInt(strOfficerId)
        Else
            sqlcommand1.Parameters(1).Value = CInt(Session("userguid"))
        End If

        xmlDailyEventType = xmlDailyEvent.SelectSingleNode("DailyEventType")
        strDailyEventTypeId = xmlDailyEventType.GetAttribute("Id")
        sqlcommand1.Parameters(2).Value = CInt(strDailyEventTypeId)

        xmlEventStart = xmlDailyEvent.SelectSingleNode("EventStart")
        strDate = xmlEventStart.SelectSingleNode("Date").InnerText
        strTime = xmlEventStart.SelectSingleNode("Time").InnerText

        strTime = CheckTimeFormat(strTime)

        If Not strDate Is String.Empty And Not strTime Is String.Empty Then
            strDateName = strDate & " " & strTime
            dtDateTime = DateTime.Parse(strDateName)
            sqlcommand1.Parameters(3).Value = dtDateTime
        End If

        xmlEventEnd = xmlDailyEvent.SelectSingleNode("EventEnd")
        strDate = xmlEventEnd.SelectSingleNode("Date").InnerText
        strTime = xmlEventEnd.SelectSingleNode("Time").InnerText

        strTime = CheckTimeFormat(strTime)

        If Not strDate Is String.Empty And Not strTime Is String.Empty Then
            strDateName = strDate & " " & strTime
            dtDateTime = DateTime.Parse(strDateName)
            sqlcommand1.Parameters(4).Value = dtDateTime
        End If

        xmlLocationDetails = xmlDailyEvent.SelectSingleNode("Location")
        strLocationId = xmlLocationDetails.GetAttribute("Id")
        If Not strLocationId = "-1" And Not strLocationId = "" Then
            sqlcommand1.Parameters(5).Value = CInt(strLocationId)
        End If

        xmlSpecificLocation = xmlDailyEvent.SelectSingleNode("SpecificLocation")

        strStreetName = xmlSpecificLocation.SelectSingleNode("StreetName").InnerText

        strStreetNumber = xmlSpecificLocation.SelectSingleNode("StreetNumber").InnerText

        xmlDirection = xmlSpecificLocation.SelectSingleNode("Direction")
        strDirectionId = xmlDirection.GetAttribute("Id")

        xmlStreetType = xmlSpecificLocation.SelectSingleNode("StreetType")
        strStreetTypeId = xmlStreetType.GetAttribute("Id")

        strAppartment = xmlSpecificLocation.SelectSingleNode("Appartment").InnerText

        If Not strStreetName Is String.Empty Then
            sqlcommand1.Parameters(8).Value = strStreetName
        End If
        If Not strStreetNumber Is String.Empty Then
            sqlcommand1.Parameters(6).Value = strStreetNumber
        End If
        If Not strDirectionId = "-1" Then
            sqlcommand1.Parameters(7).Value = CInt(strDirectionId)
        End If
        If Not strStreetTypeId = "-1" Then
            sqlcommand1.Parameters(9).Value = CInt(strStreetTypeId)
        End If
        If Not strAppartment Is String.Empty Then
            sqlcommand1.Parameters(10).Value = strAppartment
        End If

        strNote = xmlDailyEvent.SelectSingleNode("Note").InnerText
        If Not strNote Is String.Empty Then
            sqlcommand1.Parameters(11).Value = strNote
        End If

        sqlcommand1.Parameters(12).Value = CInt(xmlModuleMainInfo.GetAttribute("GroupId"))

        'The Module (DailyEvent) in client can have the member ClientRecordDate 
        'which holds the record date the user enters in Record Date`s field
        strClientRecordDate = xmlModuleMainInfo.GetAttribute("ClientRecordDate")
        If Not strClientRecordDate Is String.Empty Then
            '******* to handle date formats Local, Client and server['EN-AU', 'en-US'] ***
            If Page.Application("DateFormatOverride") <> Nothing And Page.Application("DateFormatOverride") <> "" Then
                Dim strDecidedCultureName As String
                Dim dateDate As DateTime

                'Set current culture to en-US because media will be accecpted only in it and convert it to date
                Dim cusaCus As New System.Globalization.CultureInfo("en-US")
                System.Threading.Thread.CurrentThread.CurrentCulture = cusaCus
                System.Threading.Thread.CurrentThread.CurrentUICulture = cusaCus
                dateDate = Convert.ToDateTime(strClientRecordDate)

                'set current cultur to the right one according to the DateFormatOverride app key
                If Page.Application("DateFormatOverride").ToString = "d/M/yyyy" Then
                    strDecidedCultureName = "en-AU"
                ElseIf Page.Application("DateFormatOverride").ToString = "M/d/yyyy" Or Page.Application("DateFormatOverride").ToString = "yyyy/MM/dd" Or Page.Application("DateFormatOverride").ToString = "yyyy/M/d" Then
                    strDecidedCultureName = "en-US"
                End If
                Dim cus As New System.Globalization.CultureInfo(strDecidedCultureName)
                System.Threading.Thread.CurrentThread.CurrentCulture = cus
                System.Threading.Thread.CurrentThread.CurrentUICulture = cus

                dtDateTime = Convert.ToDateTime(dateDate.ToString(Page.Application("DateFormatOverride")))
            Else
                dtDateTime = DateTime.Parse(strClientRecordDate)
            End If

            sqlcommand1.Parameters(13).Value = dtDateTime
        Else
            sqlcommand1.Parameters(13).Value = ZENMERELGlobals.GetClientDate()
        End If

        strReportId = xmlDailyEvent.SelectSingleNode("ReportId").InnerText
        If Not strReportId Is String.Empty Then
            sqlcommand1.Parameters(14).Value = New Guid(strReportId)
        End If

        'We have finished converting XML into parameters:
        Try
            Sqlconnection1.Open()

            intNewIdentity = sqlcommand1.ExecuteScalar()

            'populate PK
            xmlModuleMainInfo.SetAttribute("Id", intNewIdentity)

            Sqlconnection1.Close()

        Finally

            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If

        End Try

    End Sub

    Private Sub UpdateDailyEventSingle(ByVal xmlModuleMainInfo As System.Xml.XmlElement)
        Dim sqlcommand1 As New SqlClient.SqlCommand
        Dim intRowsAffected As Integer
        Dim strSqlanonymousflagId As String
        Dim dtDateTime As DateTime
        Dim xmlDailyEvent As System.Xml.XmlElement
        Dim strOfficerId As String
        Dim xmlDailyEventType As System.Xml.XmlElement
        Dim strDailyEventTypeId As String
        Dim xmlEventStart As System.Xml.XmlElement
        Dim strDate As String
        Dim strTime As String
        Dim xmlEventEnd As System.Xml.XmlElement
        Dim xmlLocationDetails As System.Xml.XmlElement
        Dim strLocationId As String
        Dim strDateName As String = ""
        Dim xmlSpecificLocation As System.Xml.XmlElement
        Dim strStreetName As String
        Dim strStreetNumber As String
        Dim xmlDirection As System.Xml.XmlElement
        Dim strDirectionId As Object
        Dim xmlStreetType As System.Xml.XmlElement
        Dim strStreetTypeId As Object
        Dim strAppartment As String
        Dim strNote As String
        Dim strReportId As String

        ' Add the parameters to the DailyEvent stored procedure
        sqlcommand1.CommandText = "dbo.[UserDailyEventUpdate]"
        sqlcommand1.Parameters.Clear()
        sqlcommand1.CommandType = System.Data.CommandType.StoredProcedure

        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        sqlcommand1.Connection = Sqlconnection1

        sqlcommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fk_User", System.Data.SqlDbType.Int, 4))
        sqlcommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fk_Officer", System.Data.SqlDbType.Int, 4))
        sqlcommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@pk_UserDailyEvent", System.Data.SqlDbType.Int, 4))

        sqlcommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fk_ActivityType", System.Data.SqlDbType.Int, 4))
        sqlcommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@EventStart", System.Data.SqlDbType.DateTime, 8))
        sqlcommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@EventEnd", System.Data.SqlDbType.DateTime, 8))
        sqlcommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fk_Location", System.Data.SqlDbType.Int, 4))
        sqlcommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@StreetNumber", System.Data.SqlDbType.VarChar, 20))
        sqlcommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fk_Direction", System.Data.SqlDbType.Int, 4))
        sqlcommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Street", System.Data.SqlDbType.VarChar, 100))
        sqlcommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fk_StreetType", System.Data.SqlDbType.Int, 4))
        sqlcommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Apartment", System.Data.SqlDbType.VarChar, 50))
        sqlcommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Note", System.Data.SqlDbType.VarChar, 6000))

        sqlcommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fk_Report", System.Data.SqlDbType.UniqueIdentifier))

        '-- populate parameter values --
        sqlcommand1.Parameters(0).Value = CInt(Session("userguid"))

        xmlDailyEvent = xmlModuleMainInfo.SelectSingleNode("DailyEventSingle")

        xmlLocationDetails = xmlDailyEvent.SelectSingleNode("Officer")
        strOfficerId = xmlLocationDetails.GetAttribute("Id")
        If strOfficerId <> "-1" Then
            sqlcommand1.Parameters(1).Value = CInt(strOfficerId)
        Else
            sqlcommand1.Parameters(1).Value = CInt(Session("userguid"))
        End If

        strAppartment = xmlModuleMainInfo.GetAttribute("Id")
        If strAppartment <> "-1" Then
            sqlcommand1.Parameters(2).Value = CInt(strAppartment)
        End If

        xmlDailyEventType = xmlDailyEvent.SelectSingleNode("DailyEventType")
        strDailyEventTypeId = xmlDailyEventType.GetAttribute("Id")
        sqlcommand1.Parameters(3).Value = CInt(strDailyEventTypeId)

        xmlEventStart = xmlDailyEvent.SelectSingleNode("EventStart")
        strDate = xmlEventStart.SelectSingleNode("Date").InnerText
        strTime = xmlEventStart.SelectSingleNode("Time").InnerText

        strTime = CheckTimeFormat(strTime)

        If Not strDate Is String.Empty And Not strTime Is String.Empty Then
            strDateName = strDate & " " & strTime
            dtDateTime = DateTime.Parse(strDateName)
            sqlcommand1.Parameters(4).Value = dtDateTime
        End If

        xmlEventEnd = xmlDailyEvent.SelectSingleNode("EventEnd")
        strDate = xmlEventEnd.SelectSingleNode("Date").InnerText
        strTime = xmlEventEnd.SelectSingleNode("Time").InnerText
        strTime = CheckTimeFormat(strTime)

        If Not strDate Is String.Empty And Not strTime Is String.Empty Then
            strDateName = strDate & " " & strTime
            dtDateTime = DateTime.Parse(strDateName)
            sqlcommand1.Parameters(5).Value = dtDateTime
        End If

        xmlLocationDetails = xmlDailyEvent.SelectSingleNode("Location")
        strLocationId = xmlLocationDetails.GetAttribute("Id")
        If strLocationId <> "-1" Then
            sqlcommand1.Parameters(6).Value = CInt(strLocationId)
        End If

        xmlSpecificLocation = xmlDailyEvent.SelectSingleNode("SpecificLocation")

        strStreetName = xmlSpecificLocation.SelectSingleNode("StreetName").InnerText
        strStreetNumber = xmlSpecificLocation.SelectSingleNode("StreetNumber").InnerText

        xmlDirection = xmlSpecificLocation.SelectSingleNode("Direction")
        strDirectionId = xmlDirection.GetAttribute("Id")

        xmlStreetType = xmlSpecificLocation.SelectSingleNode("StreetType")
        strStreetTypeId = xmlStreetType.GetAttribute("Id")

        strAppartment = xmlSpecificLocation.SelectSingleNode("Appartment").InnerText

        If Not strStreetName Is String.Empty Then
            sqlcommand1.Parameters(9).Value = strStreetName
        End If
        If Not strStreetNumber Is String.Empty Then
            sqlcommand1.Parameters(7).Value = strStreetNumber
        End If
        If Not strDirectionId = "-1" Then
            sqlcommand1.Parameters(8).Value = CInt(strDirectionId)
        End If
        If Not strStreetTypeId = "-1" Then
            sqlcommand1.Parameters(10).Value = CInt(strStreetTypeId)
        End If

        If Not strAppartment Is String.Empty Then
            sqlcommand1.Parameters(11).Value = strAppartment
        End If

        strNote = xmlDailyEvent.SelectSingleNode("Note").InnerText
        If Not strNote Is String.Empty Then
            sqlcommand1.Parameters(12).Value = strNote
        End If

        strReportId = xmlDailyEvent.SelectSingleNode("ReportId").InnerText
        If Not strReportId Is String.Empty Then
            sqlcommand1.Parameters(13).Value = New Guid(strReportId)
        End If

        'We have finished converting XML into parameters:
        Try
            Sqlconnection1.Open()

            intRowsAffected = sqlcommand1.ExecuteNonQuery()

            Sqlconnection1.Close()

        Finally

            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If

        End Try

    End Sub

#End Region


#Region "Declarations"
#End Region
#Region "Shift information single"
    Private Sub InsertShiftInformationSingle(ByVal xmlModuleMainInfo As XmlElement)
        'Build SqlCommand
        Dim sqlcmd As New SqlCommand
        Me.Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        sqlcmd.CommandText = "dbo.[UserShiftInformationInsert]"
        sqlcmd.Parameters.Clear()
        sqlcmd.CommandType = CommandType.StoredProcedure
        sqlcmd.Connection = Me.Sqlconnection1
        sqlcmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        sqlcmd.Parameters.Add(New SqlParameter("@ShiftStart", SqlDbType.DateTime, 8))
        sqlcmd.Parameters.Add(New SqlParameter("@ShiftEnd", SqlDbType.DateTime, 8))
        sqlcmd.Parameters.Add(New SqlParameter("@Narrative", SqlDbType.VarChar, 2147483647))
        sqlcmd.Parameters.Add(New SqlParameter("@fk_group", SqlDbType.Int, 4))
        sqlcmd.Parameters.Add(New SqlParameter("@StartMiles", SqlDbType.Int, 4))
        sqlcmd.Parameters.Add(New SqlParameter("@EndMiles", SqlDbType.Int, 4))
        sqlcmd.Parameters.Add(New SqlParameter("@RecordDate", SqlDbType.DateTime, 8))
        Dim ShiftStart As DateTime
        Dim DateString As String
        Dim TimeString As String
        Dim Datetimestring As String

        Dim xmlShiftInformationSingle As XmlElement
        Dim xmlDateString As XmlElement
        With sqlcmd.Parameters
            .Item(0).Value = CInt(xmlModuleMainInfo.GetAttribute("RecorderId"))

            xmlShiftInformationSingle = xmlModuleMainInfo.SelectSingleNode("ShiftInformationSingle")

            xmlDateString = xmlShiftInformationSingle.SelectSingleNode("ShiftStart")
            DateString = xmlDateString.SelectSingleNode("Date").InnerText
            TimeString = xmlDateString.SelectSingleNode("Time").InnerText
            TimeString = CheckTimeFormat(TimeString)
            If Not DateString Is String.Empty And Not TimeString Is String.Empty Then
                Datetimestring = DateString & " " & TimeString
                ShiftStart = DateTime.Parse(Datetimestring)
                .Item(1).Value = ShiftStart
            End If

            Dim ShiftEnd As DateTime

            xmlDateString = xmlShiftInformationSingle.SelectSingleNode("ShiftEnd")
            DateString = xmlDateString.SelectSingleNode("Date").InnerText
            TimeString = xmlDateString.SelectSingleNode("Time").InnerText
            TimeString = CheckTimeFormat(TimeString)
            If Not DateString Is String.Empty And Not TimeString Is String.Empty Then
                Datetimestring = DateString & " " & TimeString
                ShiftEnd = DateTime.Parse(Datetimestring)
                .Item(2).Value = ShiftEnd
            End If
            .Item(3).Value = xmlShiftInformationSingle.SelectSingleNode("Narrative").InnerText
            .Item(4).Value = CInt(xmlModuleMainInfo.GetAttribute("GroupId"))
            'miles
            Dim StartingMiles As String
            Dim EndingMiles As String
            StartingMiles = xmlShiftInformationSingle.SelectSingleNode("StartingMiles").InnerText
            EndingMiles = xmlShiftInformationSingle.SelectSingleNode("EndingMiles").InnerText
            'only save miles if there values entered
            If StartingMiles IsNot String.Empty Then
                .Item(5).Value = CType(StartingMiles, Integer)
            End If
            If EndingMiles IsNot String.Empty Then
                .Item(6).Value = CType(EndingMiles, Integer)
            End If

            'Offline stuff
            Dim ClientRecordDate As String = xmlModuleMainInfo.GetAttribute("ClientRecordDate")
            Dim RecordDate As DateTime
            If Not ClientRecordDate Is String.Empty Then
                If Page.Application("DateFormatOverride") <> Nothing And Page.Application("DateFormatOverride") <> "" Then
                    Dim enUSculture = New CultureInfo("en-US")
                    Thread.CurrentThread.CurrentCulture = enUSculture
                    Thread.CurrentThread.CurrentUICulture = enUSculture

                    Dim parsedDate = Convert.ToDateTime(ClientRecordDate)
                    Dim cultureString As String
                    If Page.Application("DateFormatOverride").ToString = "d/M/yyyy" Then
                        cultureString = "en-AU"
                    ElseIf Page.Application("DateFormatOverride").ToString = "M/d/yyyy" Or Page.Application("DateFormatOverride").ToString = "yyyy/MM/dd" Or Page.Application("DateFormatOverride").ToString = "yyyy/M/d" Then
                        cultureString = "en-US"
                    End If
                    Dim localCulture = New CultureInfo(cultureString)
                    Thread.CurrentThread.CurrentCulture = localCulture
                    Thread.CurrentThread.CurrentUICulture = localCulture

                    RecordDate = Convert.ToDateTime(parsedDate.ToString(Page.Application("DateFormatOverride")))
                Else
                    RecordDate = DateTime.Parse(ClientRecordDate)
                End If
                .Item(7).Value = RecordDate
            Else
                .Item(7).Value = ZENMERELGlobals.GetClientDate()
            End If

        End With

        Dim ivalue As Integer
        Try
            Sqlconnection1.Open()
            ivalue = -1
            ivalue = sqlcmd.ExecuteScalar
            xmlModuleMainInfo.SetAttribute("Id", ivalue.ToString)
            Sqlconnection1.Close()
        Finally
            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try

        ClearShiftanswers(xmlModuleMainInfo)
        SaveShiftanswers(xmlModuleMainInfo)
    End Sub
    Private Sub UpdateShiftInformationSingle(ByVal xmlModuleMainInfo As XmlElement)
        'Build SqlCommand
        Dim sqlcmd As New SqlCommand
        sqlcmd.CommandText = "dbo.[UserShiftInformationUpdate]"
        sqlcmd.Parameters.Clear()
        sqlcmd.CommandType = CommandType.StoredProcedure
        Me.Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        sqlcmd.Connection = Me.Sqlconnection1
        sqlcmd.Parameters.Add(New SqlParameter("@fk_UserShiftInformation", SqlDbType.Int, 4))
        sqlcmd.Parameters.Add(New SqlParameter("@ShiftStart", SqlDbType.DateTime, 8))
        sqlcmd.Parameters.Add(New SqlParameter("@ShiftEnd", SqlDbType.DateTime, 8))
        sqlcmd.Parameters.Add(New SqlParameter("@Narrative", SqlDbType.VarChar, 2147483647))
        sqlcmd.Parameters.Add(New SqlParameter("@StartMiles", SqlDbType.Int, 4))
        sqlcmd.Parameters.Add(New SqlParameter("@EndMiles", SqlDbType.Int, 4))


        Dim ShiftStart As DateTime
        Dim DateString As String
        Dim TimeString As String
        Dim Datetimestring As String
        Dim Id As String
        With sqlcmd.Parameters
            Id = xmlModuleMainInfo.GetAttribute("Id")
            If Id <> "-1" Then
                .Item(0).Value = CInt(Id)
            End If

            Dim xmlShiftInformationSingle As XmlElement
            xmlShiftInformationSingle = xmlModuleMainInfo.SelectSingleNode("ShiftInformationSingle")

            Dim xmlDateString As XmlElement
            xmlDateString = xmlShiftInformationSingle.SelectSingleNode("ShiftStart")
            DateString = xmlDateString.SelectSingleNode("Date").InnerText
            TimeString = xmlDateString.SelectSingleNode("Time").InnerText
            TimeString = CheckTimeFormat(TimeString)
            If Not DateString Is String.Empty And Not TimeString Is String.Empty Then
                Datetimestring = DateString & " " & TimeString
                ShiftStart = DateTime.Parse(Datetimestring)
                .Item(1).Value = ShiftStart
            End If

            Dim ShiftEnd As DateTime
            xmlDateString = xmlShiftInformationSingle.SelectSingleNode("ShiftEnd")
            DateString = xmlDateString.SelectSingleNode("Date").InnerText
            TimeString = xmlDateString.SelectSingleNode("Time").InnerText
            TimeString = CheckTimeFormat(TimeString)
            If Not DateString Is String.Empty And Not TimeString Is String.Empty Then
                Datetimestring = DateString & " " & TimeString
                ShiftEnd = DateTime.Parse(Datetimestring)
                .Item(2).Value = ShiftEnd
            End If
            .Item(3).Value = xmlShiftInformationSingle.SelectSingleNode("Narrative").InnerText
            'miles
            Dim StartingMiles As String
            Dim EndingMiles As String
            StartingMiles = xmlShiftInformationSingle.SelectSingleNode("StartingMiles").InnerText
            EndingMiles = xmlShiftInformationSingle.SelectSingleNode("EndingMiles").InnerText
            'only save miles if there values entered
            If StartingMiles IsNot String.Empty Then
                .Item(4).Value = CType(StartingMiles, Integer)
            End If
            If EndingMiles IsNot String.Empty Then
                .Item(5).Value = CType(EndingMiles, Integer)
            End If
        End With

        Try
            Sqlconnection1.Open()
            'execute sp
            sqlcmd.ExecuteNonQuery()
            Sqlconnection1.Close()
        Finally
            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try
        ClearShiftanswers(xmlModuleMainInfo)
        SaveShiftanswers(xmlModuleMainInfo)
    End Sub
    Private Sub SaveShiftanswers(ByVal xmlModuleMainInfo As XmlElement)
        Dim questionid As Integer
        Dim xmlnode As XmlElement
        Dim Answer As String
        Dim xmlroot As XmlElement
        'get info from xml
        xmlroot = xmlModuleMainInfo.SelectSingleNode("ShiftInformationSingle/AdditionalInfo")

        'Build SqlCommand
        Dim sqlcmd As New SqlCommand

        Me.Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        sqlcmd.CommandText = "dbo.[ShiftQuestionsAndAnswersInsert]"
        sqlcmd.Parameters.Clear()
        sqlcmd.CommandType = CommandType.StoredProcedure
        sqlcmd.Connection = Me.Sqlconnection1
        sqlcmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        sqlcmd.Parameters.Add(New SqlParameter("@fk_UserShiftInformation", SqlDbType.Int, 4))
        sqlcmd.Parameters.Add(New SqlParameter("@fk_Question", SqlDbType.Int, 4))
        sqlcmd.Parameters.Add(New SqlParameter("@Answer", SqlDbType.VarChar, 100))

        Dim Id As String
        With sqlcmd.Parameters
            .Item(0).Value = CInt(xmlModuleMainInfo.GetAttribute("RecorderId"))
            Id = xmlModuleMainInfo.GetAttribute("Id")
            If Id <> "-1" Then
                .Item(1).Value = CInt(Id)
            End If
        End With
        Answer = String.Empty

        Try
            Sqlconnection1.Open()
            If xmlroot.HasChildNodes Then
                For Each xmlnode In xmlroot.ChildNodes
                    questionid = xmlnode.GetAttribute("QuestionId")
                    Answer = xmlnode.GetAttribute("Value")
                    If Answer <> String.Empty Then
                        sqlcmd.Parameters(2).Value = questionid
                        sqlcmd.Parameters(3).Value = Answer
                        'execute sp
                        sqlcmd.ExecuteNonQuery()
                    End If
                Next
            End If
            Sqlconnection1.Close()
        Finally
            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try

    End Sub
    Private Sub ClearShiftanswers(ByVal xmlModuleMainInfo As XmlElement)
        Dim Id As String
        Dim sqlcmd As New SqlCommand
        Me.Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        sqlcmd.CommandText = "dbo.[ShiftQuestionsAndAnswersClear]"
        sqlcmd.Parameters.Clear()
        sqlcmd.CommandType = CommandType.StoredProcedure
        sqlcmd.Connection = Me.Sqlconnection1
        sqlcmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        sqlcmd.Parameters.Add(New SqlParameter("@fk_UserShiftInformation", SqlDbType.Int, 4))
        With sqlcmd.Parameters
            .Item(0).Value = CInt(xmlModuleMainInfo.GetAttribute("RecorderId"))
            Id = xmlModuleMainInfo.GetAttribute("Id")
            If Id <> "-1" Then
                .Item(1).Value = CInt(Id)
            End If
        End With
        Try
            Sqlconnection1.Open()
            'execute sp
            sqlcmd.ExecuteNonQuery()
            Sqlconnection1.Close()
        Finally
            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try
    End Sub
#End Region
#Region "Shift information group"
    Private Sub InsertShiftInformationGroup(ByVal xmlModuleMainInfo As XmlElement)
        'Build SqlCommand
        Dim sqlcmd As New SqlCommand
        Me.Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        sqlcmd.CommandText = "dbo.[GroupShiftInformationInsert]"
        sqlcmd.Parameters.Clear()
        sqlcmd.CommandType = CommandType.StoredProcedure
        sqlcmd.Connection = Me.Sqlconnection1
        sqlcmd.Parameters.Add(New SqlParameter("@fk_user", SqlDbType.Int, 4))
        sqlcmd.Parameters.Add(New SqlParameter("@fk_Group", SqlDbType.Int, 4))
        sqlcmd.Parameters.Add(New SqlParameter("@ShiftStart", SqlDbType.DateTime, 8))
        sqlcmd.Parameters.Add(New SqlParameter("@Narrative", SqlDbType.VarChar, 2147483647))
        sqlcmd.Parameters.Add(New SqlParameter("@RecordDate", SqlDbType.DateTime, 8))

        Dim ShiftStart As DateTime
        Dim DateString As String
        Dim TimeString As String
        Dim Datetimestring As String
        With sqlcmd.Parameters
            .Item(0).Value = CInt(xmlModuleMainInfo.GetAttribute("RecorderId"))
            .Item(1).Value = CInt(xmlModuleMainInfo.GetAttribute("GroupId"))

            Dim xmlShiftInformationGroup As XmlElement
            xmlShiftInformationGroup = xmlModuleMainInfo.SelectSingleNode("ShiftInformationGroup")

            Dim xmlDateString As XmlElement
            xmlDateString = xmlShiftInformationGroup.SelectSingleNode("ShiftStart")
            DateString = xmlDateString.SelectSingleNode("Date").InnerText
            TimeString = xmlDateString.SelectSingleNode("Time").InnerText
            TimeString = CheckTimeFormat(TimeString)
            If Not DateString Is String.Empty And Not TimeString Is String.Empty Then
                Datetimestring = DateString & " " & TimeString
                ShiftStart = DateTime.Parse(Datetimestring)
                .Item(2).Value = ShiftStart
            End If
            .Item(3).Value = xmlShiftInformationGroup.SelectSingleNode("Narrative").InnerText

            'Offline stuff
            Dim ClientRecordDate As String = xmlModuleMainInfo.GetAttribute("ClientRecordDate")
            Dim RecordDate As DateTime
            If Not ClientRecordDate Is String.Empty Then
                If Page.Application("DateFormatOverride") <> Nothing And Page.Application("DateFormatOverride") <> "" Then
                    Dim enUSculture = New CultureInfo("en-US")
                    Thread.CurrentThread.CurrentCulture = enUSculture
                    Thread.CurrentThread.CurrentUICulture = enUSculture

                    Dim parsedDate = Convert.ToDateTime(ClientRecordDate)
                    Dim cultureString As String
                    If Page.Application("DateFormatOverride").ToString = "d/M/yyyy" Then
                        cultureString = "en-AU"
                    ElseIf Page.Application("DateFormatOverride").ToString = "M/d/yyyy" Or Page.Application("DateFormatOverride").ToString = "yyyy/MM/dd" Or Page.Application("DateFormatOverride").ToString = "yyyy/M/d" Then
                        cultureString = "en-US"
                    End If
                    Dim localCulture = New CultureInfo(cultureString)
                    Thread.CurrentThread.CurrentCulture = localCulture
                    Thread.CurrentThread.CurrentUICulture = localCulture

                    RecordDate = Convert.ToDateTime(parsedDate.ToString(Page.Application("DateFormatOverride")))
                Else
                    RecordDate = DateTime.Parse(ClientRecordDate)
                End If
                .Item(4).Value = RecordDate
            Else
                .Item(4).Value = ZENMERELGlobals.GetClientDate()
            End If

        End With
        Try
            Sqlconnection1.Open()
            'execute sp
            sqlcmd.ExecuteNonQuery()
            Sqlconnection1.Close()
        Finally
            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try
    End Sub
    Private Sub UpdateShiftInformationGroup(ByVal xmlModuleMainInfo As XmlElement)
        'Build SqlCommand
        Dim sqlcmd As New SqlCommand
        sqlcmd.CommandText = "dbo.[GroupShiftInformationUpdate]"
        sqlcmd.Parameters.Clear()
        sqlcmd.CommandType = CommandType.StoredProcedure
        sqlcmd.Connection = Me.Sqlconnection1
        Me.Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        sqlcmd.Parameters.Add(New SqlParameter("@fk_GroupShiftInformation", SqlDbType.Int, 4))
        sqlcmd.Parameters.Add(New SqlParameter("@ShiftStart", SqlDbType.DateTime, 8))
        sqlcmd.Parameters.Add(New SqlParameter("@Narrative", SqlDbType.VarChar, 2147483647))
        sqlcmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))

        Dim ShiftStart As DateTime
        Dim DateString As String
        Dim TimeString As String
        Dim Datetimestring As String
        Dim Id As String
        With sqlcmd.Parameters
            Id = xmlModuleMainInfo.GetAttribute("Id")
            If Id <> "-1" Then
                .Item(0).Value = CInt(Id)
            End If

            Dim xmlShiftInformationGroup As XmlElement
            xmlShiftInformationGroup = xmlModuleMainInfo.SelectSingleNode("ShiftInformationGroup")

            Dim xmlDateString As XmlElement
            xmlDateString = xmlShiftInformationGroup.SelectSingleNode("ShiftStart")
            DateString = xmlDateString.SelectSingleNode("Date").InnerText
            TimeString = xmlDateString.SelectSingleNode("Time").InnerText
            TimeString = CheckTimeFormat(TimeString)
            If Not DateString Is String.Empty And Not TimeString Is String.Empty Then
                Datetimestring = DateString & " " & TimeString
                ShiftStart = DateTime.Parse(Datetimestring)
                .Item(1).Value = ShiftStart
            End If
            .Item(2).Value = xmlShiftInformationGroup.SelectSingleNode("Narrative").InnerText
            .Item(3).Value = CInt(xmlModuleMainInfo.GetAttribute("RecorderId"))
        End With

        'execute sp
        Try
            Sqlconnection1.Open()
            sqlcmd.ExecuteNonQuery()
            Sqlconnection1.Close()
        Finally
            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try

    End Sub

#End Region
#Region "Daily Event"
    Private Sub DailyEventDelete(ByVal xmlModuleMainInfo As XmlElement)
        Dim sqlcmd As New SqlCommand
        Me.Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        sqlcmd.CommandText = "dbo.[UserDailyEventDelete]"
        sqlcmd.CommandType = CommandType.StoredProcedure
        sqlcmd.Connection = Me.Sqlconnection1
        sqlcmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        sqlcmd.Parameters.Add(New SqlParameter("@fk_UserDailyevent", SqlDbType.Int, 4))
        sqlcmd.Parameters(0).Value = Session("userguid")
        sqlcmd.Parameters(1).Value = xmlModuleMainInfo.GetAttribute("Id")
        Try
            Sqlconnection1.Open()
            sqlcmd.ExecuteNonQuery()
            Sqlconnection1.Close()
        Catch ex As Exception
        Finally
            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try
    End Sub
#End Region
#Region "Shift Information"
    Private Sub ShiftInformationDelete(ByVal xmlModuleMainInfo As XmlElement)
        Dim sqlcmd As New SqlCommand
        Me.Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        sqlcmd.CommandText = "dbo.[UserShiftInformationDelete]"
        sqlcmd.CommandType = CommandType.StoredProcedure
        sqlcmd.Connection = Me.Sqlconnection1
        sqlcmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        sqlcmd.Parameters.Add(New SqlParameter("@fk_UserShiftInformation", SqlDbType.Int, 4))
        sqlcmd.Parameters(0).Value = Session("userguid")
        sqlcmd.Parameters(1).Value = xmlModuleMainInfo.GetAttribute("Id")
        Try
            Sqlconnection1.Open()
            sqlcmd.ExecuteNonQuery()
            Sqlconnection1.Close()
        Catch ex As Exception
        Finally
            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try
    End Sub
#End Region
#Region "Report"
    Public Sub OfflineFinishReport(ByVal xmlReportMainInfo As XmlElement)
        Dim recorderid As Integer = Integer.Parse(xmlReportMainInfo.GetAttribute("RecorderId"))
        Dim groupid As Integer = Integer.Parse(xmlReportMainInfo.GetAttribute("GroupId"))
        Dim reportid As String = xmlReportMainInfo.GetAttribute("ReportId")
        Dim reporttype As Integer = Integer.Parse(xmlReportMainInfo.GetAttribute("ReportType"))
        Dim recorddate As String = xmlReportMainInfo.GetAttribute("RecordDate")

        Dim EmailReportsAfterWrittenEnable As String
        Dim MailServer As String
        Dim MailUserName As String
        Dim MailPassword As String
        Dim MailFrom As String
        EmailReportsAfterWrittenEnable = LoadSystemSetting("EmailReportsAfterWrittenEnable").ToUpper
        If EmailReportsAfterWrittenEnable = "TRUE" Then
            MailServer = LoadSystemSetting("MailServer")
            MailUserName = LoadSystemSetting("MailUserName")
            MailPassword = LoadSystemSetting("MailPassword")
            MailFrom = LoadSystemSetting("MailFrom")

            Dim ReportsFolder As String = Path.GetFullPath(Server.MapPath("~") & "\Data\Reports\")
            Dim FileNameToAttachPath As String
            FileNameToAttachPath = Path.GetFullPath(ReportsFolder & reportid & ".pdf")

            If EmailReportsAfterWrittenEnable = "TRUE" AndAlso FileNameToAttachPath.StartsWith(ReportsFolder, StringComparison.OrdinalIgnoreCase) Then
                GenerateReportPDFFile(recorderid, reportid)

                Dim Msg As New MailMessage

                Msg.To = GetIncidentEmailAddresses(True, reportid)
                If Not Msg.To = "" Then
                    Msg.From = MailFrom
                    Msg.Subject = "Enterprise Email PDF Report (Finished) " & DateTime.Now
                    SmtpMail.SmtpServer = MailServer
                    Msg.BodyFormat = MailFormat.Text
                    Msg.Body = ""
                    Msg.Attachments.Add(New System.Web.Mail.MailAttachment(FileNameToAttachPath))
                    Msg.Fields("http://schemas.microsoft.com/cdo/configuration/sendusername") = MailUserName
                    Msg.Fields("http://schemas.microsoft.com/cdo/configuration/sendpassword") = MailPassword
                    Msg.Fields("http://schemas.microsoft.com/cdo/configuration/smtpserverport") = LoadSystemSetting("MailPort")
                    Msg.Fields("http://schemas.microsoft.com/cdo/configuration/sendusing") = 2
                    Msg.Fields("http://schemas.microsoft.com/cdo/configuration/smtpauthenticate") = 1
                    Try
                        SmtpMail.Send(Msg)

                        File.Delete(FileNameToAttachPath)
                    Catch ex As Exception
                    End Try
                End If
            End If

        End If

        FinishReport(xmlReportMainInfo)
    End Sub

#End Region

    Private Function GetIncidentEmailAddresses(ByVal FinishAddresses As Boolean, ByVal reportID As String) As String
        Dim aEmailAddressReader As SqlClient.SqlDataReader
        Dim aConnection As New SqlConnection(CType(Application("SQLConnectionString"), String))
        Dim aCommand As New SqlCommand
        Dim aSqlException As System.Data.SqlClient.SqlException
        With aCommand
            .CommandText = "dbo.[ReportIncidentEmailAddressesGet]"
            .CommandType = CommandType.StoredProcedure
            .Connection = aConnection
            .Parameters.Add("@pk_Report", SqlDbType.UniqueIdentifier, 16)
            .Parameters.Add("@GetFinish", SqlDbType.Bit, 1)
            .Parameters(0).Value = New Guid(reportID)
            .Parameters(1).Value = IIf(FinishAddresses = True, 1, 0)
        End With
        Try
            aConnection.Open()
            aEmailAddressReader = aCommand.ExecuteReader(CommandBehavior.CloseConnection)
            aEmailAddressReader.Read()
            If aEmailAddressReader(0) IsNot DBNull.Value Then
                GetIncidentEmailAddresses = CStr(aEmailAddressReader(0))
            Else
                GetIncidentEmailAddresses = ""
            End If
            aEmailAddressReader.Close()
            aConnection.Close()
        Catch aSqlException
        Finally
            If aConnection.State <> ConnectionState.Closed Then
                aConnection.Close()
            End If
        End Try
    End Function

    Private Sub GenerateReportPDFFile(ByVal userguid As Integer, ByVal reportID As String)
        Dim aReport As New UberReport
        Dim pdfexport As New DataDynamics.ActiveReports.Export.Pdf.PdfExport
        With aReport
            .CONNECTIONSTRING = Application("SQLConnectionString")
            .SESSIONID = Session.SessionID
            .FK_USER = userguid
            .IncludeDigitalMedia = True
            .HideJuvenileContacts = True
            .IncludeSupplementalReports = True
            .pkReport = New Guid(reportID)
            .ServerMappedPath = Server.MapPath("~")
            .Run()
        End With
        Dim filepath As String = Server.MapPath("~") & "\Data\Reports"
        If Not Directory.Exists(filepath) Then
            Directory.CreateDirectory(filepath)
        End If
        Dim filename As String = filepath & "\" & reportID & ".pdf"
        pdfexport.Export(aReport.Document, filename)
    End Sub

    Private Function LoadSystemSetting(ByVal FieldText As String) As String
        Dim comm As New SqlCommand
        Dim GetData As String
        Dim aConnection As New SqlConnection(CType(Application("SQLConnectionString"), String))
        With comm
            .Connection = aConnection
            .CommandType = CommandType.StoredProcedure
            .CommandText = "DataGet"
            .Parameters.Add("@dataType", SqlDbType.VarChar, 50)
            aConnection.Open()
            .Parameters(0).Value = FieldText
            GetData = .ExecuteScalar.ToUpper
            aConnection.Close()
        End With
        Return GetData
    End Function

    Private Sub FinishReport(ByVal xmlReportMainInfo As XmlElement)
        Dim aUserId As Integer = Integer.Parse(xmlReportMainInfo.GetAttribute("RecorderId"))
        Dim aGroupId As Integer = Integer.Parse(xmlReportMainInfo.GetAttribute("GroupId"))
        Dim aReportId As String = xmlReportMainInfo.GetAttribute("ReportId")
        Dim aReportType As Integer = Integer.Parse(xmlReportMainInfo.GetAttribute("ReportType"))
        Dim aRecordDate As String = xmlReportMainInfo.GetAttribute("RecordDate")
        Dim currentlevel As Integer = GetReviewerLevel(aUserId, aGroupId)
        Dim canreview As Boolean = IsReportReviewEnabled(aReportType)
        Dim reviewlevels As Integer = ReportGetReviewLevelCount(aGroupId)
        If canreview Then
            If currentlevel > 0 Then
                If Not IsReportOnLastReviewlevel(aGroupId) And currentlevel < reviewlevels Then
                    'publish report
                    ReportPublish(aReportId, aUserId)
                    ' send message to reviewers
                    SendMessageToReviewers(currentlevel + 1, aUserId, aGroupId, aReportId)
                    'review report task
                    ReportInsertIntoReview(currentlevel + 1, aReportId)
                Else
                    ReportMarkCompleted(aReportId, aUserId, aRecordDate)
                End If
            Else
                If reviewlevels > 0 Then
                    ReportPublish(aReportId, aUserId)
                    ReportInsertIntoReview(1, aReportId)
                    SendMessageToReviewers(1, aUserId, aGroupId, aReportId)
                Else
                    ReportMarkCompleted(aReportId, aUserId, aRecordDate)
                End If
            End If
        Else
            ReportMarkCompleted(aReportId, aUserId, aRecordDate)
        End If
    End Sub

    Public Function GetReviewerLevel(ByVal fk_User As Integer, ByVal fk_Group As Integer) As Integer
        Dim comm As New SqlCommand
        Dim aConnection As New SqlConnection
        Dim aDataReader As SqlDataReader
        Dim alist As New ArrayList
        Dim reviewlevel As Integer = 0
        aConnection.ConnectionString = CType(Application("SQLConnectionString"), String)
        With comm
            .Connection = aConnection
            .CommandText = "dbo.[ReviewerGet]"
            .CommandType = CommandType.StoredProcedure
            .Parameters.Add("@fk_Group", SqlDbType.Int, 4)
            .Parameters.Add("@fk_user", SqlDbType.Int, 4)
            .Parameters(0).Value = fk_Group
            .Parameters(1).Value = fk_User
            aConnection.Open()
            aDataReader = .ExecuteReader
            If aDataReader.HasRows Then
                aDataReader.Read()
                reviewlevel = aDataReader(0)
            Else
                reviewlevel = 0
            End If
            aDataReader.Close()
            aConnection.Close()
        End With

        Return reviewlevel

    End Function

    Public Function IsReportReviewEnabled(ByVal reporttype As Integer) As Boolean

        Dim reportreviewedbols As Hashtable = GetReportIsReviewedList()
        Try
            If reportreviewedbols.Item(reporttype) IsNot Nothing Then
                Return CType(reportreviewedbols.Item(reporttype), Boolean)
            Else
                Return False
            End If
        Catch ex As Exception
            Err.Clear()
            Return False
        End Try
    End Function

    Public Function ReportGetReviewLevelCount(ByVal groupid As Integer) As Integer
        Dim aConnection As New SqlConnection
        Dim comm As SqlCommand
        Dim reviewlevels As Integer
        aConnection.ConnectionString = CType(Application("SQLConnectionString"), String)
        comm = New SqlCommand
        With comm
            .CommandText = "dbo.[ReviewGroupLevelCount]"
            .CommandType = CommandType.StoredProcedure
            .Connection = aConnection
            .Parameters.Add("@fk_Group", SqlDbType.Int, 4)
            .Parameters(0).Value = groupid
            aConnection.Open()
            reviewlevels = comm.ExecuteScalar()
            aConnection.Close()
        End With
        Return reviewlevels
    End Function

    Public Function IsReportOnLastReviewlevel(ByVal groupId As Integer) As Boolean
        Dim maxreviewlevel As Integer = ReportGetReviewLevelCount(groupId)

        If Me.ViewState("reviewlevel") >= maxreviewlevel Then
            Return True
        Else
            Return False
        End If

    End Function

    Private Sub ReportPublish(ByVal ReportID As String, ByVal userguid As Integer)
        Dim aConnection As New SqlConnection
        aConnection.ConnectionString = CType(Application("SQLConnectionString"), String)
        Dim comm As New SqlCommand

        With comm
            .Connection = aConnection
            .CommandType = CommandType.StoredProcedure
            .CommandText = "dbo.[ReportPublish]"
            .Parameters.Add(New SqlClient.SqlParameter("@fk_User", SqlDbType.Int, 4))
            .Parameters.Add(New SqlClient.SqlParameter("@pk_Report", SqlDbType.UniqueIdentifier, 16))
            .Parameters(0).Value = userguid
            .Parameters(1).Value = New Guid(ReportID)
            Try
                aConnection.Open()
                .ExecuteNonQuery()
                aConnection.Close()
            Catch ex As Exception

            End Try

        End With
    End Sub
    Private Sub SendMessageToReviewers(ByVal Level As Integer, ByVal userguid As Integer, ByVal groupId As Integer, ByVal reportID As String)
        Dim aUserList As ArrayList = GetReviewLevelUsers(Level, groupId)
        Dim alreadysendmessagetomyself As Boolean
        Dim i As Integer = 0
        For i = 0 To aUserList.Count - 1
            alreadysendmessagetomyself = False
            Select Case Level
                Case 1
                    If aUserList(i) = userguid Then
                        alreadysendmessagetomyself = True
                    End If
                    If alreadysendmessagetomyself Then
                        Continue For
                    End If
                    If Me.ViewState("cansendmessage") = 1 Then
                        SendMessage(".", ReportToolBarOffline.ReviewMessageReason.SendToReview, aUserList(i), userguid, reportID)
                    End If
                Case Is > 1
                    If Me.ViewState("cansendmessage") = 1 Then
                        SendMessage(".", ReportToolBarOffline.ReviewMessageReason.SendToReview, aUserList(i), userguid, reportID)
                    End If
            End Select
        Next

    End Sub

    Private Sub ReportInsertIntoReview(ByVal aReviewLevel As Integer, ByVal reportID As String)
        Dim aConnection As New SqlConnection
        aConnection.ConnectionString = CType(Application("SQLConnectionString"), String)
        Dim comm As New SqlCommand
        Dim aSqlException As SqlException

        With comm
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ReviewReportInsert"
            .Connection = aConnection
            .Parameters.Add(New SqlClient.SqlParameter("@fk_report", SqlDbType.UniqueIdentifier))
            .Parameters.Add(New SqlClient.SqlParameter("@ReviewLevel", SqlDbType.Int))
            .Parameters(0).Value = New Guid(reportID)
            .Parameters(1).Value = aReviewLevel
            Try
                aConnection.Open()
                .ExecuteNonQuery()
                aConnection.Close()
            Catch aSqlException
            End Try
        End With

    End Sub
    Public Sub ReportMarkCompleted(ByVal reportid As String, ByVal userguid As Integer, ByVal recordDate As String)
        Dim aConnection As New SqlConnection
        aConnection.ConnectionString = CType(Application("SQLConnectionString"), String)
        Dim comm As New SqlCommand
        With comm
            .CommandText = "dbo.[ReportMarkCompleted]"
            .CommandType = CommandType.StoredProcedure
            .Connection = aConnection
            .Parameters.Add(New SqlClient.SqlParameter("@fk_User", SqlDbType.Int, 4))
            .Parameters.Add(New SqlClient.SqlParameter("@pk_Report", SqlDbType.UniqueIdentifier, 16))
            .Parameters.Add(New SqlClient.SqlParameter("@RecordDate", SqlDbType.SmallDateTime, 4))
            .Parameters(0).Value = userguid
            .Parameters(1).Value = New Guid(reportid)
            .Parameters(2).Value = DateTime.Parse(recordDate)
            Try

                aConnection.Open()
                .ExecuteNonQuery()
                aConnection.Close()
            Finally
                If aConnection.State = ConnectionState.Open Then
                    aConnection.Close()
                End If
            End Try
        End With
    End Sub

    Private Function GetReportIsReviewedList() As Hashtable
        Dim rReviewedlist As New Hashtable
        Dim aDatatable As New DataTable
        Dim aRow As DataRow
        Dim aDataReader As SqlDataReader
        Dim comm As SqlCommand
        Dim aConnection As New SqlConnection
        aConnection.ConnectionString = CType(Application("SQLConnectionString"), String)
        comm = New SqlCommand
        aDatatable.Columns.Add(New DataColumn("pk_index", GetType(Integer)))
        aDatatable.Columns.Add(New DataColumn("IsReviewed", GetType(Boolean)))
        With comm
            .CommandText = "dbo.[ReportCanReviewList]"
            .CommandType = CommandType.StoredProcedure
            .Connection = aConnection
            aConnection.Open()
            aDataReader = .ExecuteReader(CommandBehavior.CloseConnection)
            Do While aDataReader.Read
                aRow = aDatatable.NewRow
                rReviewedlist.Add(aDataReader(0), aDataReader(1))
            Loop
            aDataReader.Close()
        End With
        Return rReviewedlist
    End Function

    Public Function GetReviewLevelUsers(ByVal Level As Integer, ByVal groupId As Integer) As ArrayList
        Dim comm As New SqlCommand
        Dim aConnection As New SqlConnection
        Dim aDataReader As SqlDataReader
        aConnection.ConnectionString = CType(Application("SQLConnectionString"), String)
        Dim alist As New ArrayList
        With comm
            .Connection = aConnection
            .CommandText = "dbo.[ReviewersGetByLevel]"
            .CommandType = CommandType.StoredProcedure
            .Parameters.Add("@fk_Group", SqlDbType.Int, 4)
            .Parameters.Add("@ReviewLevel", SqlDbType.Int, 4)
            .Parameters(0).Value = groupId
            .Parameters(1).Value = Level
            aConnection.Open()
            aDataReader = .ExecuteReader
            Do While aDataReader.Read
                If aDataReader(0) IsNot DBNull.Value Then
                    alist.Add(aDataReader(0))
                End If
            Loop
            aDataReader.Close()
        End With
        aConnection.Close()
        Return alist
    End Function

    Public Sub SendMessage(ByVal MessageText As String, _
                         ByVal MessageReason As Integer, ByVal SendToFk_User As Integer, ByVal userguid As Integer, ByVal reportID As String)
        Dim comm As New SqlCommand
        Dim aConnection As New SqlConnection
        aConnection.ConnectionString = CType(Application("SQLConnectionString"), String)
        With comm
            .CommandText = "dbo.[UserMessageInsert]"
            .CommandType = CommandType.StoredProcedure
            .Connection = aConnection
            With .Parameters
                .Add(New SqlClient.SqlParameter("@fk_UserSender", SqlDbType.Int, 4))
                .Add(New SqlClient.SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))
                .Add(New SqlClient.SqlParameter("@MessageReason", SqlDbType.Int, 4))
                .Add(New SqlClient.SqlParameter("@humanMessage", SqlDbType.VarChar, 500))
                .Add(New SqlClient.SqlParameter("@fk_ToUser", SqlDbType.Int, 4))
            End With
            aConnection.Open()
            With .Parameters
                .Item(0).Value = userguid
                .Item(1).Value = New Guid(reportID)
                .Item(2).Value = MessageReason
                .Item(3).Value = MessageText
                .Item(4).Value = SendToFk_User
            End With
            .ExecuteNonQuery()
            aConnection.Close()
        End With
    End Sub

End Class
