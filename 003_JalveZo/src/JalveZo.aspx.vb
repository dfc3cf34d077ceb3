#Region "imports"
#Region "ZENMEREL"
Imports ZENMEREL.GlobalFunctions
Imports ZENMEREL.Resources
#End Region
#Region "system"
Imports System
Imports System.Web.Mail
Imports System.IO
Imports System.Data
Imports System.Data.SqlClient
Imports System.Configuration
Imports System.Web.SessionState
Imports System.Web.UI
Imports System.Web.UI.Page
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls
Imports System.Web.UI.WebControls.WebControl
Imports System.Web.UI.WebControls.CheckBoxList
Imports System.Web.UI.WebControls.DataGrid
Imports System.Web.UI.WebControls.DropDownList
Imports System.Xml
Imports System.Data.SqlTypes
Imports System.Threading
Imports System.Globalization
Imports System.Drawing.Color
#End Region
#End Region

Partial Public Class ReportSync
    Inherits System.Web.UI.Page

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
End Class
