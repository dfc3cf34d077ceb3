Imports System.Xml
Imports System.Web.UI.Page
Imports System.Web
Imports System.Data
Imports System.Data.SqlClient
Imports System.Globalization
Imports System.Threading
Imports System.Linq

Partial Public Class ReportSync
    Inherits System.Web.UI.Page

    'XML Method
    Private Sub InsertDigitalMedia(ByVal xmlFile As XmlElement, ByVal xmlReport As XmlElement)
        Dim xmlReportMainInfo As XmlElement = xmlReport.SelectSingleNode("ReportMainInfo")
        Dim sqlCommand As New SqlCommand
        Dim fk_DigitalMedia As Guid = Guid.NewGuid
        Sqlconnection1.ConnectionString = CType(Application("SQLConnectionString"), String)
        With sqlCommand
            .CommandText = "dbo.[DigitalMediaInsert]"
            .Parameters.Clear()
            .CommandType = CommandType.StoredProcedure
            .Connection = Sqlconnection1
            .Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@pk_DigitalMedia", SqlDbType.UniqueIdentifier, 16))
            .Parameters.Add(New SqlParameter("@extension", SqlDbType.VarChar, 4))
            .Parameters.Add(New SqlParameter("@parentID", SqlDbType.VarChar, 50))
            .Parameters.Add(New SqlParameter("@Detail", SqlDbType.VarChar, 200))
            .Parameters.Add(New SqlParameter("@fk_itemType", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@Contenttype", SqlDbType.VarChar, 150))
            .Parameters.Add(New SqlParameter("@title", SqlDbType.VarChar, 50))
            .Parameters.Add(New SqlParameter("@FormerFileName", SqlDbType.VarChar, 50))
            .Parameters.Add(New SqlParameter("@RecordDate", SqlDbType.SmallDateTime, 8))
            .Parameters.Add(New SqlParameter("@DefaultText", SqlDbType.VarChar, 50))

            If Not ((xmlReportMainInfo.GetAttribute("RecordDate") Is Nothing) Or (xmlReportMainInfo.GetAttribute("RecordDate") = "")) Then

                '*************************************  GetDateFormatByApplication    *******
                If (Me.Page.Application("DateFormatOverride") <> Nothing And Me.Page.Application("DateFormatOverride") <> "") Then

                    '************************    GetCulture Info – Current Date     ***********************************
                    Dim CurrentC As CultureInfo = New CultureInfo("en-US")
                    Thread.CurrentThread.CurrentCulture = CurrentC
                    Thread.CurrentThread.CurrentUICulture = CurrentC
                    Dim dtRecordDate As DateTime = Convert.ToDateTime(xmlReportMainInfo.GetAttribute("RecordDate"))

                    Dim DateFormat As String
                    If Me.Page.Application("DateFormatOverride").ToString = "d/M/yyyy" Then
                        DateFormat = "en-AU"


                    Else
                        If Me.Page.Application("DateFormatOverride").ToString = "M/d/yyyy" Or Me.Page.Application("DateFormatOverride").ToString = "yyyy/MM/dd" Or Me.Page.Application("DateFormatOverride").ToString = "yyyy/M/d" Then
                            DateFormat = "en-US"
                        End If
                    End If

                    '************************    Make Specific Culture Info with specific DateFormatOverride    **************
                    Dim C As CultureInfo = New CultureInfo(DateFormat)
                    Thread.CurrentThread.CurrentCulture = C
                    Thread.CurrentThread.CurrentUICulture = C

                    .Parameters("@RecordDate").Value = Convert.ToDateTime(dtRecordDate.ToString(Me.Page.Application("DateFormatOverride")))

                Else
                    .Parameters("@RecordDate").Value = DateTime.Parse((xmlReportMainInfo.GetAttribute("RecordDate")))

                End If

            End If
            .Parameters("@DefaultText").Value = "No Title"
            .Parameters(0).Value = CType(xmlReportMainInfo.GetAttribute("RecorderId"), Integer)

            If xmlFile.GetAttribute("FileName") IsNot String.Empty Then
                .Parameters(1).Value = New Guid(xmlFile.GetAttribute("FileName"))
            Else
                .Parameters(1).Value = New Guid(xmlFile.GetAttribute("Id"))
            End If

            .Parameters(2).Value = xmlFile.GetAttribute("Extension")
            Dim ParentId As String = xmlFile.GetAttribute("ParentId")
            Dim xParent As XmlElement = xmlReport.SelectSingleNode("//*[@Id = '" & ParentId & "']")
            Dim digitalMediaCategory As String = xmlFile.GetAttribute("ItemType")
            Dim isNewVehicle, isNewProperty, isNewEntity, isNewAnimal As String
            If Not xParent Is Nothing Then
                Select Case digitalMediaCategory
                    Case 104
                        isNewVehicle = xParent.GetAttribute("IsNewVehicle")
                        If isNewVehicle = "True" Then
                            ParentId = xParent.GetAttribute("NewId")
                        Else
                            ParentId = xParent.GetAttribute("Id")
                        End If
                    Case 105
                        isNewProperty = xParent.GetAttribute("IsNewProperty")
                        If isNewProperty = "True" Then
                            ParentId = xParent.GetAttribute("NewId")
                        Else
                            ParentId = xParent.GetAttribute("Id")
                        End If
                    Case 106
                        isNewEntity = xParent.GetAttribute("IsNewEntity")
                        If isNewEntity = "True" Then
                            ParentId = xParent.GetAttribute("NewId")
                        Else
                            ParentId = xParent.GetAttribute("Id")
                        End If
                    Case 121
                        isNewAnimal = xParent.GetAttribute("IsNewAnimal")
                        If isNewAnimal = "True" Then
                            ParentId = xParent.GetAttribute("NewId")
                        Else
                            ParentId = xParent.GetAttribute("Id")
                        End If
                    Case 107
                        ParentId = xParent.GetAttribute("ReportId")

                End Select
            Else
                xParent = xmlReport.SelectSingleNode("//*[@ReportId = '" & ParentId & "']")
            End If
            .Parameters(3).Value = ParentId
            .Parameters(4).Value = xmlFile.GetAttribute("Description")
            .Parameters(5).Value = CType(digitalMediaCategory, Integer)
            .Parameters(6).Value = "image/pjpeg"
            .Parameters(7).Value = xmlFile.GetAttribute("Title")
            .Parameters(8).Value = ""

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
    End Sub
    Private Sub UpdatedigitalMedia(ByVal xmlFile As XmlElement, ByVal xmlReport As XmlElement)
        Dim xmlReportMainInfo As XmlElement = xmlReport.SelectSingleNode("ReportMainInfo")
        Sqlconnection1.ConnectionString = CType(Application("SQLConnectionString"), String)
        Dim sqlCommand As New SqlCommand
        With sqlCommand
            .CommandText = "dbo.[DigitalMediaUpdate]"
            .Parameters.Clear()
            .CommandType = CommandType.StoredProcedure
            .Connection = Sqlconnection1
            .Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@pk_DigitalMedia", SqlDbType.UniqueIdentifier, 16))
            .Parameters.Add(New SqlParameter("@Detail", SqlDbType.VarChar, 200))
            .Parameters.Add(New SqlParameter("@title", SqlDbType.VarChar, 50))


            .Parameters(0).Value = CType(xmlReportMainInfo.GetAttribute("RecorderId"), Integer)

            If xmlFile.GetAttribute("FileName") IsNot String.Empty Then
                .Parameters(1).Value = New Guid(xmlFile.GetAttribute("FileName"))
            Else
                .Parameters(1).Value = New Guid(xmlFile.GetAttribute("Id"))
            End If
            .Parameters(2).Value = xmlFile.GetAttribute("Description")
            .Parameters(3).Value = xmlFile.GetAttribute("Title")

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
    End Sub
    Private Sub DeleteDigitalMedia(ByVal xmlFile As XmlElement, ByVal xmlReport As XmlElement)
        Dim xmlReportMainInfo As XmlElement = xmlReport.SelectSingleNode("ReportMainInfo")
        Dim newConnection As New SqlConnection
        Dim sqlCommand As New SqlCommand
        Sqlconnection1.ConnectionString = CType(Application("SQLConnectionString"), String)

        With sqlCommand
            .CommandText = "dbo.[DigitalMediaDelete]"
            .Parameters.Clear()
            .CommandType = CommandType.StoredProcedure
            .Connection = Sqlconnection1
            .Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@pk_DigitalMedia", SqlDbType.UniqueIdentifier, 16))
            .Parameters(0).Value = CType(xmlReportMainInfo.GetAttribute("RecorderId"), Integer)

            If xmlFile.GetAttribute("FileName") IsNot String.Empty Then
                .Parameters(1).Value = New Guid(xmlFile.GetAttribute("FileName"))
            Else
                .Parameters(1).Value = New Guid(xmlFile.GetAttribute("Id"))
            End If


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
    End Sub

    Private Sub SyncCustomFieldXml(ByVal xmlReport As XmlElement)
        Dim xmlReportMainInfo As XmlElement = xmlReport.SelectSingleNode("ReportMainInfo")
        Dim xmlCustomField As XmlElement = xmlReport.SelectSingleNode("CustomFields")
        If Not xmlCustomField Is Nothing Then
            'Get Custom Fields XML to Save
            Dim strXML As String = xmlCustomField.OuterXml

            'Set up connection and command
            Sqlconnection1.ConnectionString = CType(Application("SQLConnectionString"), String)
            Dim sqlCommand As New SqlCommand
            Dim rprtId As New Guid(xmlReportMainInfo.GetAttribute("ReportId"))
            Dim grpId As Integer = CType(xmlReportMainInfo.GetAttribute("GroupId"), Integer)

            With sqlCommand
                'SQL Command Structure
                .CommandText = "[dbo].[CustomFieldSave]"
                .Parameters.Clear()
                .CommandType = CommandType.StoredProcedure
                .Connection = Sqlconnection1

                'Paramaters
                .Parameters.Add(New SqlParameter("@GroupId", SqlDbType.Int, 4))
                .Parameters.Add(New SqlParameter("@UserId", SqlDbType.Int, 4))
                .Parameters.Add(New SqlParameter("@ReportId", SqlDbType.UniqueIdentifier))
                .Parameters.Add(New SqlParameter("@strXML", SqlDbType.NText))

                'items
                Dim sqlParams As SqlParameterCollection = .Parameters
                sqlParams(0).Value = grpId
                sqlParams(1).Value = CType(xmlReportMainInfo.GetAttribute("RecorderId"), Integer)
                sqlParams(2).Value = rprtId
                sqlParams(3).Value = strXML
                sqlParams = Nothing

                Try
                    Sqlconnection1.Open()
                    .ExecuteNonQuery()
                Finally
                    If Sqlconnection1.State = ConnectionState.Open Then
                        Sqlconnection1.Close()
                    End If
                End Try
            End With
        End If
    End Sub

    Private Sub SyncNarrativeXml(ByVal xmlReport As XmlElement)
        Dim xmlReportMainInfo As XmlElement = xmlReport.SelectSingleNode("ReportMainInfo")

        Dim xmlNarratives As XmlElement = xmlReport.SelectSingleNode("Narratives")
        If Not xmlNarratives Is Nothing Then
            Dim xmlNodes As XmlElement = xmlNarratives.SelectSingleNode("Nodes")
            If Not xmlNodes Is Nothing Then
                Dim xmlNarrativeList As XmlNodeList = xmlNodes.SelectNodes("Narrative")
                Dim NodeCount As Integer = xmlNarrativeList.Count
                For index As Integer = 0 To NodeCount - 1
                    Dim xmlNarrative As XmlElement = xmlNarrativeList(index)
                    Dim IsUpdatedDB As String = xmlNarrative.GetAttribute("IsUpdatedDB")
                    Dim IsDeleted As String = xmlNarrative.GetAttribute("IsDeleted")
                    If IsUpdatedDB = "False" Then
                        InsertNarrativeXml(xmlNarrative, xmlReportMainInfo)
                    Else
                        UpdateNarrativeXml(xmlNarrative, xmlReportMainInfo)
                    End If

                Next
            End If
        End If
    End Sub
    Private Sub InsertNarrativeXml(ByVal xmlNarrative As XmlElement, ByVal xmlReportMainInfo As XmlElement)
        Dim sqlCommand As New SqlCommand
        sqlCommand.CommandText = "dbo.[ReportNarrativeInsertOffline]"
        sqlCommand.Parameters.Clear()
        Sqlconnection1.ConnectionString = CType(Application("SQLConnectionString"), String)
        sqlCommand.CommandType = CommandType.StoredProcedure
        sqlCommand.Connection = Sqlconnection1
        sqlCommand.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        sqlCommand.Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))
        sqlCommand.Parameters.Add(New SqlParameter("@Narrative", SqlDbType.VarChar, Integer.MaxValue))
        sqlCommand.Parameters.Add(New SqlParameter("@RecordDate", SqlDbType.SmallDateTime))
        sqlCommand.Parameters(0).Value = CType(xmlReportMainInfo.GetAttribute("RecorderId"), Integer)
        sqlCommand.Parameters(1).Value = New Guid(xmlReportMainInfo.GetAttribute("ReportId"))
        If Not (xmlNarrative.SelectSingleNode("RecordDate").InnerText Is Nothing Or xmlNarrative.SelectSingleNode("RecordDate").InnerText = "") Then

            '*******************************     GetDateFormatByApplication    ********************************
            If (Me.Page.Application("DateFormatOverride") <> Nothing And Me.Page.Application("DateFormatOverride") <> "") Then

                '* FirstGetCultureInfo – Current Date             ********************
                Dim CurrentC As CultureInfo = New CultureInfo("en-US")
                Thread.CurrentThread.CurrentCulture = CurrentC
                Thread.CurrentThread.CurrentUICulture = CurrentC
                Dim dtRecordDate As DateTime = Convert.ToDateTime(xmlNarrative.SelectSingleNode("RecordDate").InnerText)

                Dim DateFormat As String
                If Me.Page.Application("DateFormatOverride").ToString = "d/M/yyyy" Then
                    DateFormat = "en-AU"


                Else
                    If Me.Page.Application("DateFormatOverride").ToString = "M/d/yyyy" Or Me.Page.Application("DateFormatOverride").ToString = "yyyy/MM/dd" Or Me.Page.Application("DateFormatOverride").ToString = "yyyy/M/d" Then
                        DateFormat = "en-US"
                    End If
                End If

                '' *** Then Second Determine Culture for DateFormat and then Insert to Params*******

                Dim C As CultureInfo = New CultureInfo(DateFormat)
                Thread.CurrentThread.CurrentCulture = C
                Thread.CurrentThread.CurrentUICulture = C

                ' @RecordDate

                sqlCommand.Parameters(3).Value = Convert.ToDateTime(dtRecordDate.ToString(Me.Page.Application("DateFormatOverride")))

            Else
                sqlCommand.Parameters(3).Value = DateTime.Parse(xmlNarrative.SelectSingleNode("RecordDate").InnerText)
            End If
        End If
        sqlCommand.Parameters(2).Value = xmlNarrative.SelectSingleNode("NarrativeText").InnerText

        Try
            Sqlconnection1.Open()
            sqlCommand.ExecuteNonQuery()
            Sqlconnection1.Close()
        Finally
            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try
    End Sub
    Private Sub UpdateNarrativeXml(ByVal xmlNarrative As XmlElement, ByVal xmlReportMainInfo As XmlElement)
        Dim sqlCommand As New SqlCommand
        sqlCommand.CommandText = "dbo.[ReportNarrativeUpdateOffline]"
        sqlCommand.Parameters.Clear()
        Sqlconnection1.ConnectionString = CType(Application("SQLConnectionString"), String)
        sqlCommand.CommandType = CommandType.StoredProcedure
        sqlCommand.Connection = Sqlconnection1
        sqlCommand.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        sqlCommand.Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))
        sqlCommand.Parameters.Add(New SqlParameter("@Narrative", SqlDbType.VarChar, Integer.MaxValue))
        sqlCommand.Parameters.Add(New SqlParameter("@Version", SqlDbType.Int, 4))

        sqlCommand.Parameters(0).Value = CType(xmlReportMainInfo.GetAttribute("RecorderId"), Integer)
        sqlCommand.Parameters(1).Value = New Guid(xmlReportMainInfo.GetAttribute("ReportId"))
        sqlCommand.Parameters(2).Value = xmlNarrative.SelectSingleNode("NarrativeText").InnerText

        Dim strNarrativeId As String = xmlNarrative.GetAttribute("Id")
        sqlCommand.Parameters(3).Value = CType(strNarrativeId, Integer)

        Try
            Sqlconnection1.Open()
            sqlCommand.ExecuteNonQuery()
            Sqlconnection1.Close()
        Finally
            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try
    End Sub

    Private Function CheckTimeFormat(ByVal strTime As String) As String
        Dim Index As Integer = -1
        Dim sFormatTime As String = String.Empty
        Dim AMPM As String
        If strTime IsNot String.Empty Then

            Index = strTime.IndexOf(":")
            If Index = -1 Then
                Dim strHour As String = Left(strTime, strTime.Length - 2)
                Dim strMinute As String = Right(strTime, 2)
                If Val(strHour) >= 12 Then
                    strHour = CType((Val(strHour) - 12), String)
                    AMPM = "PM"
                Else
                    AMPM = "AM"
                    If strHour = "00" Then
                        strHour = "12"
                    End If

                End If
                sFormatTime = strHour & ":" & strMinute & ": 00 " & AMPM
            Else
                sFormatTime = strTime
            End If
        End If
        Return sFormatTime
    End Function
    Private Sub InsertAddressXml(ByVal xmlAddress As XmlElement, ByVal xmlContact As XmlElement, ByVal xmlReportMainInfo As XmlElement)
        Dim sqlCommand As New SqlCommand
        Sqlconnection1.ConnectionString = CType(Application("SQLConnectionString"), String)
        sqlCommand.CommandText = "dbo.[InsertEntityAddress]"
        sqlCommand.Parameters.Clear()
        sqlCommand.CommandType = CommandType.StoredProcedure

        sqlCommand.Connection = Sqlconnection1
        sqlCommand.Parameters.Add(New SqlParameter("@fk_Entity", SqlDbType.Int, 4))
        sqlCommand.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        sqlCommand.Parameters.Add(New SqlParameter("@StreetNumber", SqlDbType.VarChar, 50))
        sqlCommand.Parameters.Add(New SqlParameter("@StreetName", SqlDbType.VarChar, 50))
        sqlCommand.Parameters.Add(New SqlParameter("@StreetType", SqlDbType.Int, 4))
        sqlCommand.Parameters.Add(New SqlParameter("@Direction", SqlDbType.Int, 4))
        sqlCommand.Parameters.Add(New SqlParameter("@Apartment", SqlDbType.VarChar, 50))
        sqlCommand.Parameters.Add(New SqlParameter("@City", SqlDbType.VarChar, 50))
        sqlCommand.Parameters.Add(New SqlParameter("@State", SqlDbType.VarChar, 10))
        sqlCommand.Parameters.Add(New SqlParameter("@Zip", SqlDbType.VarChar, 20))
        sqlCommand.Parameters.Add(New SqlParameter("@fk_AddressType", SqlDbType.Int))
        sqlCommand.Parameters.Add(New SqlParameter("@Caution", SqlDbType.VarChar, 200))

        sqlCommand.Parameters(1).Value = CType(xmlReportMainInfo.GetAttribute("RecorderId"), Integer)
        Dim entityId As String = xmlContact.GetAttribute("IsNewContact")

        If entityId = "False" Then
            sqlCommand.Parameters(0).Value = CType(xmlContact.GetAttribute("entityId"), Integer)
        Else
            sqlCommand.Parameters(0).Value = CType(xmlContact.GetAttribute("NewentityId"), Integer)
        End If

        Dim StreetNumber As String = xmlAddress.SelectSingleNode("StreetNumber").InnerText
        Dim StreetName As String = xmlAddress.SelectSingleNode("StreetName").InnerText
        Dim xTemp As XmlElement
        xTemp = xmlAddress.SelectSingleNode("StreetType")
        Dim StreetType As String = xTemp.GetAttribute("Id")
        xTemp = xmlAddress.SelectSingleNode("Direction")
        Dim Direction As String = xTemp.GetAttribute("Id")
        Dim Apartment As String = xmlAddress.SelectSingleNode("Apartment").InnerText
        Dim City As String = xmlAddress.SelectSingleNode("City").InnerText
        Dim State As String = xmlAddress.SelectSingleNode("State").InnerText
        xTemp = xmlAddress.SelectSingleNode("AddressType")
        Dim AddressType As String = xTemp.GetAttribute("Id")

        xTemp = xmlAddress.SelectSingleNode("Zip")
        Dim Zip As String = xTemp.GetAttribute("Id")

        Dim Caution As String = xmlAddress.SelectSingleNode("Caution").InnerText

        If StreetNumber IsNot String.Empty Then sqlCommand.Parameters(2).Value = StreetNumber
        If StreetName IsNot String.Empty Then sqlCommand.Parameters(3).Value = StreetName
        If (StreetType <> "-1") And (StreetType <> "") Then sqlCommand.Parameters(4).Value = CType(StreetType, Integer)
        If (Direction <> "-1") And (Direction <> "") Then sqlCommand.Parameters(5).Value = CType(Direction, Integer)
        If Apartment IsNot String.Empty Then sqlCommand.Parameters(6).Value = Apartment
        If City IsNot String.Empty Then sqlCommand.Parameters(7).Value = City
        If State IsNot String.Empty Then sqlCommand.Parameters(8).Value = State
        If Zip IsNot String.Empty Then sqlCommand.Parameters(9).Value = Zip
        If (AddressType <> "-1") And (AddressType <> "") Then sqlCommand.Parameters(10).Value = CType(AddressType, Integer)
        If Caution IsNot String.Empty Then sqlCommand.Parameters(11).Value = Caution

        Try
            Sqlconnection1.Open()
            Dim strAddressId As String = sqlCommand.ExecuteScalar().ToString
            xmlAddress.SetAttribute("Id", strAddressId)
            xmlAddress.SetAttribute("IsUpdatedDB", "True")
            Sqlconnection1.Close()
        Finally
            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try
    End Sub

End Class
