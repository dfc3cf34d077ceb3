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
                    Dim streamReader As New StreamReader(ResolveNetworkFile(networkPath, sFilePath))
                    Dim xmlReportContent As String = streamReader.ReadToEnd()
                    SyncReportXml(xmlReportContent)
                End If
            Next
        End If

        If hdnModuleFilesToDeleteList.Value IsNot String.Empty Then
            Dim sFileNameList As String = hdnModuleFilesToDeleteList.Value

            For Each sFilePath As String In sFileNameList.Split(","c)
                If sFilePath IsNot String.Empty Then
                    Dim streamReader As New StreamReader(ResolveNetworkFile(networkPath, sFilePath))
                    Dim xmlReportContent As String = streamReader.ReadToEnd()
                    SyncModuleXml(xmlReportContent)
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
        ts.Parameters.Add(New SqlParameter(("@RETURN_VALUE"), SqlDbType.Int, 4, ParameterDirection.ReturnValue, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Current, Nothing))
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
        UpdateCaseReportXml(xmlReportMainInfo)
        SyncReportIncidentXml(xmlReportMainInfo)
        SyncReportCostXml(xmlReportMainInfo)
        SyncHateCrimeXml(xmlReportMainInfo)
        SyncInjuredPerson(xmlReport)
    End Sub

End Class
