Imports System.Xml
Imports System.Data.SqlClient
Imports System.IO
Imports System.Web.UI
Partial Public Class ReportSync
    Inherits System.Web.UI.Page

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
            Select Case Level
                Case 1
                    If aUserList(i) = userguid Then
                        alreadysendmessagetomyself = True
                    End If
                    If alreadysendmessagetomyself Then
                        Continue For
                    End If
                    If Me.ViewState("cansendmessage") = 1 Then
                        SendMessage(".", 3, aUserList(i), userguid, reportID)
                    End If
                Case Is > 1
                    If Me.ViewState("cansendmessage") = 1 Then
                        SendMessage(".", 3, aUserList(i), userguid, reportID)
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
