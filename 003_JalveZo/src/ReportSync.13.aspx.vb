Imports System.Data
Imports System.Data.SqlClient

Partial Public Class ReportSync
    Inherits System.Web.UI.Page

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

End Class
