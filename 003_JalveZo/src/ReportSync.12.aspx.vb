Imports System.Xml
Imports System.Data.SqlClient


Partial Public Class ReportSync
    Inherits System.Web.UI.Page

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


End Class
