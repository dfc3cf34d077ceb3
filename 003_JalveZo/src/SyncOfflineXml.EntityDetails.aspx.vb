Imports System.Xml
Imports System.IO
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Data.Sql
Imports System.Data.SqlClient
Partial Public Class SyncOfflineXml
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Shared connection used by every sync method in this region. Each method points it at
    ''' Application("SQLConnectionString"), opens it for one stored procedure call and closes it
    ''' again. A call therefore has to leave it closed before the next method sets ConnectionString
    ''' or opens it, because ADO.NET refuses a connection string change on an open connection.
    ''' </summary>
    Private Sqlconnection1 As SqlClient.SqlConnection


#Region "Sync Entity Info Associated Phone"

    'To Delete  Details From DB
    Private Sub DeleteEntityPhone(ByVal xmlPhone As XmlElement, ByVal xmlReportMainInfo As XmlElement)
        'variable declarations
        Dim lstrSpName, lstrConnectionString As String
        ' Declared Integer, so the Id attribute string read below is converted on assignment. A
        ' missing or non-numeric Id throws before the connection is opened, and the delete is
        ' never attempted.
        Dim Id As Integer
        'set SP name, storedprocedure name
        lstrSpName = "dbo.[EntityPhoneDelete]"
        'new sqlcommand call
        Dim dbcommand As New SqlClient.SqlCommand()
        'set command
        dbcommand.CommandText = lstrSpName
        ' The command calls a stored procedure by name; the name is already schema-qualified and
        ' bracketed, so no parameter text is built into SQL.
        dbcommand.CommandType = CommandType.StoredProcedure
        'set connection string
        lstrConnectionString = Application("SQLConnectionString")
        ' The connection string is re-read from application state on every call. That works only
        ' while Sqlconnection1 is closed, which the Finally blocks of the other methods ensure.
        Sqlconnection1.ConnectionString = lstrConnectionString
        dbcommand.Connection = Sqlconnection1
        'parameter initialization
        dbcommand.Parameters.Add(New SqlClient.SqlParameter("@fk_User", SqlDbType.Int, 4))
        ' Parameters are addressed by position below, so index 0 is @fk_User and index 1 is the
        ' phone key; adding a parameter before these would shift the indexes used for the values.
        dbcommand.Parameters.Add(New SqlClient.SqlParameter("@pk_EntityPhone", SqlDbType.Int, 4))
        'to get the key values

        dbcommand.Parameters(0).Value = CType(xmlReportMainInfo.GetAttribute("RecorderId"), Integer)
        ' The user key comes from the report's RecorderId and the row key from the phone element's
        ' own Id, so the element must already carry the database Id from an earlier insert.
        Id = xmlPhone.GetAttribute("Id")
        dbcommand.Parameters(1).Value = Id

        ' Close is called inside Try for the normal path. The Finally check then closes the
        ' connection only when ExecuteNonQuery threw after Open succeeded, so a failed delete
        ' still leaves the shared connection closed and the exception propagates to the caller.
        Try
            Sqlconnection1.Open()
            dbcommand.ExecuteNonQuery()
            Sqlconnection1.Close()
        Finally
            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try
    End Sub

#End Region

#Region "Sync Entity Distinguishing Feature"

    ''' <summary>
    ''' Walks every Feature child of the distinguishing-features element and decides per element
    ''' whether to insert it, delete it, or both. The flags are compared as exact strings, so
    ''' "false" or a missing attribute matches neither branch and the element is left alone.
    ''' </summary>
    Private Sub SyncEntityDistinguishingFeature(ByVal xmlDistinguishingFeatures As XmlElement, ByVal xmlContact As XmlElement, ByVal xmlReportMainInfo As XmlElement)
        Dim lobjXmlNodeList As XmlNodeList
        Dim znode As XmlElement
        Dim count As Object
        Dim i As Integer
        Dim mblnIsupdated, mblnIsDeleted As String
        'To get the No.of nodes in the main node
        lobjXmlNodeList = xmlDistinguishingFeatures.SelectNodes("Feature")

        ' Count is held in an Object and used as the loop bound; with zero Feature children the
        ' range 0 To -1 is empty and nothing is called.
        count = lobjXmlNodeList.Count
        For i = 0 To count - 1
            'to get the element node
            znode = lobjXmlNodeList.Item(i)
            mblnIsupdated = CStr(znode.GetAttribute("IsUpdatedDB"))
            mblnIsDeleted = CStr(znode.GetAttribute("IsDeleted"))
            ' An element not yet stored (IsUpdatedDB = "False") is inserted first. The insert
            ' writes the new database Id back onto the element and sets IsUpdatedDB to "True", so
            ' a later pass over the same XML does not insert it again.
            If mblnIsupdated = "False" Then
                InsertEntityDistinguishingFeature(znode, xmlContact, xmlReportMainInfo)
            End If
            ' Delete runs after the insert check on the same element, so one that is both unsaved
            ' and deleted is inserted, receives an Id, say 57, and is then deleted using that same
            ' 57 read back from the element.
            If mblnIsDeleted = "True" Then
                DeleteEntityDistinguishingFeature(znode, xmlReportMainInfo)
            End If
        Next


    End Sub
    'To insert values into DB 
    Private Sub InsertEntityDistinguishingFeature(ByVal xmlFeature As XmlElement, ByVal xmlContact As XmlElement, ByVal xmlReportMainInfo As XmlElement)
        'variable declarations

        Dim lintId As String
        Dim lstrSpName As String
        ' Insert procedure for one distinguishing feature. It is expected to return the new row
        ' key as the first column of its first row, which is read through ExecuteScalar below.
        lstrSpName = "dbo.[EntityDistinguishingFeaturesInsert]"
        'new sqlcommand call
        Dim dbcommand As New SqlClient.SqlCommand()
        'set connection string

        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        'set command
        dbcommand.CommandText = lstrSpName
        dbcommand.CommandType = CommandType.StoredProcedure
        dbcommand.Connection = Sqlconnection1
        'parameter initialization


        dbcommand.Parameters.Add(New SqlClient.SqlParameter("@fk_User", SqlDbType.Int, 4))

        ' The four parameters are filled by index: 0 user, 1 entity, 2 feature type, 3
        ' description.
        dbcommand.Parameters.Add(New SqlClient.SqlParameter("@fk_Entity", SqlDbType.Int, 4))

        dbcommand.Parameters.Add(New SqlClient.SqlParameter("@fk_DistinguishingFeature", SqlDbType.Int, 4))

        ' Description is sent as VarChar with size 200; for an input parameter ADO.NET truncates a
        ' longer string to that size rather than raising an error.
        dbcommand.Parameters.Add(New SqlClient.SqlParameter("@Description", SqlDbType.VarChar, 200))

        ' RecorderId must be numeric text; CType throws InvalidCastException on an empty or
        ' non-numeric value, before any database work.
        dbcommand.Parameters(0).Value = CType(xmlReportMainInfo.GetAttribute("RecorderId"), Integer) 'Recorder Id

        Dim lstrFeatureId, lstrDescription As String
        Dim lstrIsNewContact As String
        lstrIsNewContact = xmlContact.GetAttribute("IsNewContact")
        ' The entity key depends on whether the contact is new. For IsNewContact="False" and
        ' entityId="12", @fk_Entity is 12; for any other value, including a missing attribute, the
        ' key comes from NewentityId instead.
        If lstrIsNewContact = "False" Then
            dbcommand.Parameters(1).Value = CType(xmlContact.GetAttribute("entityId"), Integer) 'Entity Id
        Else
            dbcommand.Parameters(1).Value = CType(xmlContact.GetAttribute("NewentityId"), Integer) 'Entity Id
        End If

        Dim lnodeFeatureType As XmlElement
        ' SelectSingleNode returns Nothing when there is no FeatureType child, and the
        ' GetAttribute call on the next line would then throw NullReferenceException.
        lnodeFeatureType = xmlFeature.SelectSingleNode("FeatureType")
        lstrFeatureId = lnodeFeatureType.GetAttribute("Id")
        ' "-1" marks that no feature type was chosen. In that case parameter 2 is given no value
        ' at all, so the stored procedure sees it as not supplied; any other text must convert
        ' with CInt or the call throws.
        If lstrFeatureId <> "-1" Then
            dbcommand.Parameters(2).Value = CInt(lstrFeatureId) 'Feature Id
        End If
        ' The description is the text content of the Description child, which must exist for
        ' InnerText to be read.
        lstrDescription = xmlFeature.SelectSingleNode("Description").InnerText 'Description
        If lstrDescription IsNot String.Empty Then
            dbcommand.Parameters(3).Value = lstrDescription
        End If

        'inserting into table
        Try
            Sqlconnection1.Open()
            ' ExecuteScalar returns the first column of the first row produced by the procedure.
            ' ToString is called on it directly, so a procedure that returns no rows raises
            ' NullReferenceException before the element is updated.
            lintId = dbcommand.ExecuteScalar().ToString()

            ' The new key is written back onto the XML element, together with the stored flag, so
            ' the caller's document now holds the database Id that the delete path and later syncs
            ' use.
            xmlFeature.SetAttribute("Id", lintId)
            xmlFeature.SetAttribute("IsUpdatedDB", "True")
            Sqlconnection1.Close()
        Finally
            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try
    End Sub



    ''' <summary>
    ''' Removes one stored feature row, keyed by the element's Id attribute and the report's
    ''' RecorderId.
    ''' </summary>
    Private Sub DeleteEntityDistinguishingFeature(ByVal xmlFeature As XmlElement, ByVal xmlReportMainInfo As XmlElement)
        Dim lstrSpName As String
        Dim Id As Integer
        lstrSpName = "dbo.[EntityDistinguishingFeaturesDelete]"
        'new sqlcommand call
        Dim dbcommand As New SqlClient.SqlCommand()
        'set connection string

        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        'set command
        dbcommand.CommandText = lstrSpName
        dbcommand.CommandType = CommandType.StoredProcedure
        dbcommand.Connection = Sqlconnection1
        'parameter initialization
        dbcommand.Parameters.Add(New SqlClient.SqlParameter("@fk_User", SqlDbType.Int, 4))

        dbcommand.Parameters.Add(New SqlClient.SqlParameter("@pk_EntityDistinguishingFeatures", SqlDbType.Int, 4))

        dbcommand.Parameters(0).Value = CType(xmlReportMainInfo.GetAttribute("RecorderId"), Integer) 'Recorder Id
        ' The Id is read at call time, so after an insert in the same pass it is the key returned
        ' by that insert. An empty Id throws on conversion to Integer.
        Id = xmlFeature.GetAttribute("Id")
        dbcommand.Parameters(1).Value = Id
        Try
            Sqlconnection1.Open()
            dbcommand.ExecuteNonQuery()
            Sqlconnection1.Close()
        Finally
            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try
    End Sub
#End Region

#Region "EntityKnownAssociate"

    ''' <summary>
    ''' Same per-element dispatch as for features, applied to each Associate child: insert when
    ''' IsUpdatedDB is "False", then delete when IsDeleted is "True".
    ''' </summary>
    Private Sub SyncKnownAssociates(ByVal xmlKnownAssociates As XmlElement, ByVal xmlContact As XmlElement, ByVal xmlReportMainInfo As XmlElement)
        Dim lobjXmlNodeList As XmlNodeList
        Dim znode As XmlElement
        Dim count As Object
        Dim i As Integer
        Dim mblnIsupdated, mblnIsDeleted As String
        lobjXmlNodeList = xmlKnownAssociates.SelectNodes("Associate")
        ' With no Associate children the count is 0 and the loop body never runs.
        count = lobjXmlNodeList.Count
        For i = 0 To count - 1
            'to get the element node
            znode = lobjXmlNodeList.Item(i)
            mblnIsupdated = CStr(znode.GetAttribute("IsUpdatedDB"))
            mblnIsDeleted = CStr(znode.GetAttribute("IsDeleted"))
            ' Insert is tested before delete so a newly added and then removed associate gets a
            ' key before its delete call uses it.
            If mblnIsupdated = "False" Then
                InsertKnownAssociates(znode, xmlContact, xmlReportMainInfo)
            End If
            If mblnIsDeleted = "True" Then
                DeleteKnownAssociates(znode, xmlReportMainInfo)
            End If


        Next
    End Sub

    ''' <summary>
    ''' Stores one known associate for the contact and writes the returned key back onto the
    ''' element.
    ''' </summary>
    Private Sub InsertKnownAssociates(ByVal xmlAssociate As XmlElement, ByVal xmlContact As XmlElement, ByVal xmlReportMainInfo As XmlElement)
        'variable declarations
        Dim lintId As String
        Dim lstrSpName As String
        lstrSpName = "dbo.[EntityKnownAssociateInsert]"
        'new sqlcommand call
        Dim dbcommand As New SqlClient.SqlCommand()
        'set connection string

        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        'set command
        dbcommand.CommandText = lstrSpName
        dbcommand.CommandType = CommandType.StoredProcedure
        dbcommand.Connection = Sqlconnection1
        'parameter initialization

        dbcommand.Parameters.Add(New SqlClient.SqlParameter("@fk_User", SqlDbType.Int, 4))

        dbcommand.Parameters.Add(New SqlClient.SqlParameter("@fk_Entity", SqlDbType.Int, 4))

        ' Parameter 2 is the associate's relation type key, parameter 3 the associate's name text.
        dbcommand.Parameters.Add(New SqlClient.SqlParameter("@fk_KnownAssociateType", SqlDbType.Int, 4))

        dbcommand.Parameters.Add(New SqlClient.SqlParameter("@Associate", SqlDbType.VarChar, 200))

        dbcommand.Parameters(0).Value = CType(xmlReportMainInfo.GetAttribute("RecorderId"), Integer) 'recorder Id

        Dim lstrRelation, lstrAssociateName As String
        Dim lstrIsNewContact As String

        lstrIsNewContact = xmlContact.GetAttribute("IsNewContact")
        ' Picks entityId for an existing contact and NewentityId otherwise, the same rule used by
        ' the other insert methods.
        If lstrIsNewContact = "False" Then
            dbcommand.Parameters(1).Value = CType(xmlContact.GetAttribute("entityId"), Integer) 'Entity Id
        Else
            dbcommand.Parameters(1).Value = CType(xmlContact.GetAttribute("NewentityId"), Integer) 'Entity Id
        End If

        Dim lnodeRelationToContact As XmlElement
        lnodeRelationToContact = xmlAssociate.SelectSingleNode("RelationToContact")
        ' The relation type comes from the Id attribute of the RelationToContact child; that child
        ' must exist or this line throws.
        lstrRelation = lnodeRelationToContact.GetAttribute("Id")
        ' A relation Id of "-1" means none was selected and leaves parameter 2 without a value.
        If lstrRelation <> "-1" Then
            dbcommand.Parameters(2).Value = CInt(lstrRelation) 'relation Id
        End If
        ' The name is the inner text of AssociateName; it must be present.
        lstrAssociateName = xmlAssociate.SelectSingleNode("AssociateName").InnerText 'Associate
        If lstrAssociateName IsNot String.Empty Then
            dbcommand.Parameters(3).Value = lstrAssociateName
        End If
        Try
            Sqlconnection1.Open()
            ' The first value of the procedure's result becomes the element's Id; the IsUpdatedDB
            ' flag then records that the associate is stored.
            lintId = dbcommand.ExecuteScalar().ToString()
            xmlAssociate.SetAttribute("Id", lintId)
            xmlAssociate.SetAttribute("IsUpdatedDB", "True")
            Sqlconnection1.Close()
        Finally
            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try
    End Sub

    'To Delete  Details From DB
    Private Sub DeleteKnownAssociates(ByVal xmlAssociate As XmlElement, ByVal xmlReportMainInfo As XmlElement)
        'variable declarations

        Dim lstrSpName As String
        ' Declared Integer; the Id attribute is converted explicitly with CType below, so an empty
        ' Id raises InvalidCastException.
        Dim id As Integer
        lstrSpName = "dbo.[EntityKnownAssociateDelete]"
        'new sqlcommand call
        Dim dbcommand As New SqlClient.SqlCommand()
        'set connection string
        dbcommand.CommandText = lstrSpName
        ' CommandText is assigned before the connection string here, which makes no difference:
        ' both only have to be in place before Open.
        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        'set command

        dbcommand.CommandType = CommandType.StoredProcedure
        dbcommand.Connection = Sqlconnection1
        'parameter initialization
        dbcommand.Parameters.Add(New SqlClient.SqlParameter("@fk_User", SqlDbType.Int, 4))

        ' Key parameter for the associate row to remove; it takes the Id that the insert wrote
        ' onto the element.
        dbcommand.Parameters.Add(New SqlClient.SqlParameter("@pk_EntityKnownAssociate", SqlDbType.Int, 4))


        dbcommand.Parameters(0).Value = CType(xmlReportMainInfo.GetAttribute("RecorderId"), Integer) 'RecorderId
        id = CType(xmlAssociate.GetAttribute("Id"), Integer)
        dbcommand.Parameters(1).Value = id

        ' Same open, execute, close pattern as the other deletes, with the Finally keeping the
        ' shared connection closed when the call fails.
        Try
            Sqlconnection1.Open()
            dbcommand.ExecuteNonQuery()
            Sqlconnection1.Close()
        Finally
            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try
    End Sub

#End Region

#Region "EntityCautions"
    ''' <summary>
    ''' Applies the insert/delete dispatch to each Caution child of the cautions element, in
    ''' document order.
    ''' </summary>
    Private Sub SyncEntityCautions(ByVal xmlCautions As XmlElement, ByVal xmlContact As XmlElement, ByVal xmlReportMainInfo As XmlElement)
        Dim lobjXmlNodeList As XmlNodeList
        Dim znode As XmlElement
        Dim count As Object
        Dim i As Integer
        Dim mblnIsupdated, mblnIsDeleted As String
        lobjXmlNodeList = xmlCautions.SelectNodes("Caution")
        ' Zero Caution children give an empty loop.
        count = lobjXmlNodeList.Count
        For i = 0 To count - 1
            'to get the element node
            znode = lobjXmlNodeList.Item(i)
            mblnIsupdated = CStr(znode.GetAttribute("IsUpdatedDB"))
            mblnIsDeleted = CStr(znode.GetAttribute("IsDeleted"))
            ' An unsaved caution is inserted before the delete flag is checked, so a caution added
            ' and removed offline is written and then removed with the new key.
            If mblnIsupdated = "False" Then
                InsertEntityCautions(znode, xmlContact, xmlReportMainInfo)
            End If
            If mblnIsDeleted = "True" Then
                DeleteEntityCautions(znode, xmlReportMainInfo)
            End If

        Next
    End Sub

    'Insert caution

    Private Sub InsertEntityCautions(ByVal xmlCaution As XmlElement, ByVal xmlContact As XmlElement, ByVal xmlReportMainInfo As XmlElement)

        'variable declarations

        Dim lintId As String
        Dim lstrSpName As String
        ' The insert procedure's first returned value is used as the new caution key.
        lstrSpName = "dbo.[EntityCautionInsert]"
        'new sqlcommand call
        Dim dbcommand As New SqlClient.SqlCommand()
        'set connection string

        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        'set command
        dbcommand.CommandText = lstrSpName
        dbcommand.CommandType = CommandType.StoredProcedure
        dbcommand.Connection = Sqlconnection1
        'parameter initialization

        dbcommand.Parameters.Add(New SqlClient.SqlParameter("@fk_User", SqlDbType.Int, 4))

        dbcommand.Parameters.Add(New SqlClient.SqlParameter("@fk_Entity", SqlDbType.Int, 4))

        ' Parameter 2 is the caution type key, parameter 3 the note text of up to 200 characters.
        dbcommand.Parameters.Add(New SqlClient.SqlParameter("@fk_CautionType", SqlDbType.Int, 4))

        dbcommand.Parameters.Add(New SqlClient.SqlParameter("@Note", SqlDbType.VarChar, 200))

        dbcommand.Parameters(0).Value = CType(xmlReportMainInfo.GetAttribute("RecorderId"), Integer) 'Recorder Id
        Dim lstrCautionTypeId, lstrNote As String
        Dim lstrIsNewContact As String

        lstrIsNewContact = xmlContact.GetAttribute("IsNewContact")
        ' Existing contacts use entityId and new ones NewentityId; the chosen attribute must hold
        ' an integer.
        If lstrIsNewContact = "False" Then
            dbcommand.Parameters(1).Value = CType(xmlContact.GetAttribute("entityId"), Integer) 'Entity Id
        Else
            dbcommand.Parameters(1).Value = CType(xmlContact.GetAttribute("NewentityId"), Integer) 'Entity Id
        End If


        Dim lnodeCautionType As XmlElement
        ' The CautionType child is required; its Id attribute "-1" means no type was chosen.
        lnodeCautionType = xmlCaution.SelectSingleNode("CautionType")
        lstrCautionTypeId = lnodeCautionType.GetAttribute("Id")
        If lstrCautionTypeId <> "-1" Then
            dbcommand.Parameters(2).Value = CInt(lstrCautionTypeId) 'Caution type Id
        End If
        ' The note is the inner text of the required Note child.
        lstrNote = xmlCaution.SelectSingleNode("Note").InnerText  'Note
        If lstrNote IsNot String.Empty Then
            dbcommand.Parameters(3).Value = lstrNote
        End If
        'inserting into table
        Try
            Sqlconnection1.Open()
            ' A procedure that returns no row makes ToString fail here, and the element keeps
            ' IsUpdatedDB="False".
            lintId = dbcommand.ExecuteScalar().ToString()
            ' Writing the key and flag back lets DeleteEntityCautions and any later sync work from
            ' the stored row.
            xmlCaution.SetAttribute("Id", lintId)
            xmlCaution.SetAttribute("IsUpdatedDB", "True")
            Sqlconnection1.Close()
        Finally
            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try
    End Sub

    ' To Delete  Details From DB
    Private Sub DeleteEntityCautions(ByVal xmlCaution As XmlElement, ByVal xmlReportMainInfo As XmlElement)
        'variable declarations

        Dim lstrSpName As String
        ' Caution key taken from the element's Id attribute after any insert in the same pass.
        Dim id As Integer
        lstrSpName = "dbo.[EntityCautionDelete]"
        'new sqlcommand call
        Dim dbcommand As New SqlClient.SqlCommand()
        'set command
        dbcommand.CommandText = lstrSpName
        ' No connection string is assigned in this method, so it depends on Sqlconnection1 already
        ' holding one from an earlier call on this page before Open.
        dbcommand.CommandType = CommandType.StoredProcedure
        dbcommand.Connection = Sqlconnection1
        'parameter initialization

        dbcommand.Parameters.Add(New SqlClient.SqlParameter("@fk_User", SqlDbType.Int, 4))

        ' Parameter 1 carries the caution row key read from the element.
        dbcommand.Parameters.Add(New SqlClient.SqlParameter("@pk_EntityUseCaution", SqlDbType.Int, 4))


        dbcommand.Parameters(0).Value = CType(xmlReportMainInfo.GetAttribute("RecorderId"), Integer) 'Recorder Id
        ' CType throws on an empty or non-numeric Id, before the connection is opened.
        id = CType(xmlCaution.GetAttribute("Id"), Integer)
        dbcommand.Parameters(1).Value = id

        Try
            Sqlconnection1.Open()
            dbcommand.ExecuteNonQuery()
            Sqlconnection1.Close()
        Finally
            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try
    End Sub
#End Region

#Region "SyncEntityNickName"

    ''' <summary>
    ''' Processes each NickName child: insert when IsUpdatedDB is "False", then delete when
    ''' IsDeleted is "True", so a name that is both is written and then removed under its new key.
    ''' </summary>
    Private Sub SyncEntityNickName(ByVal xmlNickNames As XmlElement, ByVal xmlContact As XmlElement, ByVal xmlReportMainInfo As XmlElement)
        Dim lobjXmlNodeList As XmlNodeList
        Dim znode As XmlElement
        Dim count As Object
        Dim i As Integer
        Dim mblnIsupdated, mblnIsDeleted As String


        lobjXmlNodeList = xmlNickNames.SelectNodes("NickName")
        ' No NickName children means count 0 and no work.
        count = lobjXmlNodeList.Count
        For i = 0 To count - 1

            'to get the element node
            znode = lobjXmlNodeList.Item(i)
            mblnIsupdated = CStr(znode.GetAttribute("IsUpdatedDB"))
            mblnIsDeleted = CStr(znode.GetAttribute("IsDeleted"))
            If mblnIsupdated = "False" Then
                InsertNickNames(znode, xmlContact, xmlReportMainInfo)
            End If
            If mblnIsDeleted = "True" Then
                DeleteNickName(znode, xmlReportMainInfo)
            End If

        Next
    End Sub

    ''' <summary>
    ''' Stores one alternative name for the contact through the other-names insert procedure and
    ''' records the returned key on the element.
    ''' </summary>
    Private Sub InsertNickNames(ByVal xmlNickName As XmlElement, ByVal xmlContact As XmlElement, ByVal xmlReportMainInfo As XmlElement)

        'variable declarations

        Dim lintId As String
        Dim lstrSpName As String
        lstrSpName = "dbo.[EntityOtherNamesInsert]"
        'new sqlcommand call
        Dim dbcommand As New SqlClient.SqlCommand()
        'set connection string

        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        'set command
        dbcommand.CommandText = lstrSpName
        dbcommand.CommandType = CommandType.StoredProcedure
        dbcommand.Connection = Sqlconnection1
        'parameter initialization
        dbcommand.Parameters.Add(New SqlClient.SqlParameter("@fk_user", SqlDbType.Int, 4))

        dbcommand.Parameters.Add(New SqlClient.SqlParameter("@fk_Entity", SqlDbType.Int, 4))

        dbcommand.Parameters.Add(New SqlClient.SqlParameter("@fk_OtherNameType", SqlDbType.Int, 4))

        ' The name goes in as VarChar of size 50, a narrower limit than the 200 used for the
        ' feature, associate and caution text.
        dbcommand.Parameters.Add(New SqlClient.SqlParameter("@Name", SqlDbType.VarChar, 50))


        dbcommand.Parameters(0).Value = CType(xmlReportMainInfo.GetAttribute("RecorderId"), Integer) 'Recorder Id

        Dim lstrNameTypeId, lstrName As String
        Dim lstrIsNewContact As String
        lstrIsNewContact = xmlContact.GetAttribute("IsNewContact")
        ' An existing contact uses entityId and a new one NewentityId, so both inserts and deletes
        ' for a new contact refer to the same freshly created entity.
        If lstrIsNewContact = "False" Then
            dbcommand.Parameters(1).Value = CType(xmlContact.GetAttribute("entityId"), Integer) 'Entity Id
        Else
            dbcommand.Parameters(1).Value = CType(xmlContact.GetAttribute("NewentityId"), Integer) 'Entity Id
        End If

        Dim lnodeNameType As XmlElement
        ' The NameType child is required; an Id of "-1" leaves the name type parameter unset.
        lnodeNameType = xmlNickName.SelectSingleNode("NameType")
        lstrNameTypeId = lnodeNameType.GetAttribute("Id")
        If lstrNameTypeId <> "-1" Then
            dbcommand.Parameters(2).Value = CInt(lstrNameTypeId) 'Name type Id
        End If
        ' The name text is the inner text of the Name child.
        lstrName = xmlNickName.SelectSingleNode("Name").InnerText 'Name
        If lstrName IsNot String.Empty Then
            dbcommand.Parameters(3).Value = lstrName
        End If

        'inserting into table
        Try
            Sqlconnection1.Open()
            ' The returned key becomes the element's Id, which DeleteNickName later reads.
            lintId = dbcommand.ExecuteScalar().ToString()
            xmlNickName.SetAttribute("Id", lintId)
            xmlNickName.SetAttribute("IsUpdatedDB", "True")
            Sqlconnection1.Close()
        Finally
            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try
    End Sub

    'To Delete  Details From DB
    Private Sub DeleteNickName(ByVal xmlNickName As XmlElement, ByVal xmlReportMainInfo As XmlElement)
        'variable declarations

        Dim lstrSpName As String
        ' Id is converted from the element's Id attribute below and must be numeric.
        Dim id As Integer
        lstrSpName = "dbo.[EntityCautionDelete]"
        'new sqlcommand call
        Dim dbcommand As New SqlClient.SqlCommand()
        'set command
        dbcommand.CommandText = lstrSpName
        ' This assignment replaces the one on the line above, so the command runs
        ' EntityOtherNamesDelete.
        dbcommand.CommandText = "dbo.[EntityOtherNamesDelete]"
        dbcommand.CommandType = CommandType.StoredProcedure
        dbcommand.Connection = Sqlconnection1
        'parameter initialization

        dbcommand.Parameters.Add(New SqlClient.SqlParameter("@fk_User", SqlDbType.Int, 4))

        ' Key of the other-name row to delete.
        dbcommand.Parameters.Add(New SqlClient.SqlParameter("@pk_EntityOtherNames", SqlDbType.Int, 4))


        dbcommand.Parameters(0).Value = CType(xmlReportMainInfo.GetAttribute("RecorderId"), Integer) 'Recorder Id
        id = CType(xmlNickName.GetAttribute("Id"), Integer)
        dbcommand.Parameters(1).Value = id

        ' Runs the delete on the connection as it is configured when this method starts; no
        ' connection string is assigned here.
        Try
            Sqlconnection1.Open()
            dbcommand.ExecuteNonQuery()
            Sqlconnection1.Close()
        Finally
            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try
    End Sub

#End Region

#Region "SyncEntityIdNumbers"

    ''' <summary>
    ''' Processes each IdNumber child in order with the same flags and the same insert-then-delete
    ''' order as the other sync methods.
    ''' </summary>
    Private Sub SyncEntityIdNumbers(ByVal xmlOtherIdNumbers As XmlElement, ByVal xmlContact As XmlElement, ByVal xmlReportMainInfo As XmlElement)
        Dim lobjXmlNodeList As XmlNodeList
        Dim znode As XmlElement
        Dim count As Object
        Dim i As Integer
        Dim mblnIsupdated, mblnIsDeleted As String
        lobjXmlNodeList = xmlOtherIdNumbers.SelectNodes("IdNumber")

        ' Count 0 gives an empty loop; the node list is fixed before any element is changed, so
        ' setting attributes during the loop does not alter it.
        count = lobjXmlNodeList.Count
        'To get the No.of nodes in the main node
        For i = 0 To count - 1
            'to get the element node
            znode = lobjXmlNodeList.Item(i)
            mblnIsupdated = CStr(znode.GetAttribute("IsUpdatedDB"))
            mblnIsDeleted = CStr(znode.GetAttribute("IsDeleted"))
            If mblnIsupdated = "False" Then
                InsertIdNumbers(znode, xmlContact, xmlReportMainInfo)
            End If
            If mblnIsDeleted = "True" Then
                DeleteIdNumbers(znode, xmlReportMainInfo)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Stores one identification number for the contact and writes its new key back onto the
    ''' element.
    ''' </summary>
    Private Sub InsertIdNumbers(ByVal xmlIdNumber As XmlElement, ByVal xmlContact As XmlElement, ByVal xmlReportMainInfo As XmlElement)

        Dim lintId As String
        Dim lstrSpName As String
        lstrSpName = "dbo.[EntityOtherIDInsert]"
        'new sqlcommand call
        Dim dbcommand As New SqlClient.SqlCommand()
        'set connection string

        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        'set command
        dbcommand.CommandText = lstrSpName
        dbcommand.CommandType = CommandType.StoredProcedure
        dbcommand.Connection = Sqlconnection1
        'parameter initialization
        dbcommand.Parameters.Add(New SqlClient.SqlParameter("@fk_user", SqlDbType.Int, 4))

        dbcommand.Parameters.Add(New SqlClient.SqlParameter("@fk_Entity", SqlDbType.Int, 4))

        ' Parameter 2 is the ID number type key, parameter 3 the number text, limited to 50
        ' characters.
        dbcommand.Parameters.Add(New SqlClient.SqlParameter("@fk_IDNumberType", SqlDbType.Int, 4))

        dbcommand.Parameters.Add(New SqlClient.SqlParameter("@Number", SqlDbType.VarChar, 50))


        dbcommand.Parameters(0).Value = CType(xmlReportMainInfo.GetAttribute("RecorderId"), Integer) 'Recorder Id

        Dim lstrIdTypeId, lstrNumber As String
        Dim lstrIsNewContact As String

        lstrIsNewContact = xmlContact.GetAttribute("IsNewContact")
        ' The entity key again follows IsNewContact: "False" selects entityId and anything else
        ' selects NewentityId.
        If lstrIsNewContact = "False" Then
            dbcommand.Parameters(1).Value = CType(xmlContact.GetAttribute("entityId"), Integer) 'Entity Id
        Else
            dbcommand.Parameters(1).Value = CType(xmlContact.GetAttribute("NewentityId"), Integer) 'Entity Id
        End If

        Dim lnodeIdTypeId As XmlElement
        ' The IdType child must exist; its Id of "-1" means no type and leaves parameter 2 unset.
        lnodeIdTypeId = xmlIdNumber.SelectSingleNode("IdType")
        lstrIdTypeId = lnodeIdTypeId.GetAttribute("Id")
        If lstrIdTypeId <> "-1" Then
            dbcommand.Parameters(2).Value = CInt(lstrIdTypeId) 'Id type Id
        End If
        ' The number text is the inner text of the required Number child.
        lstrNumber = xmlIdNumber.SelectSingleNode("Number").InnerText 'Number
        If lstrNumber IsNot String.Empty Then
            dbcommand.Parameters(3).Value = lstrNumber
        End If

        'inserting into table
        Try
            Sqlconnection1.Open()
            ' ToString on the scalar result throws if the procedure returns nothing, leaving the
            ' element unmarked.
            lintId = dbcommand.ExecuteScalar().ToString()
            ' The key and stored flag written here are what DeleteIdNumbers and later syncs rely
            ' on.
            xmlIdNumber.SetAttribute("Id", lintId)
            xmlIdNumber.SetAttribute("IsUpdatedDB", "True")
            Sqlconnection1.Close()
        Finally
            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try
    End Sub

    'To Delete  Details From DB
    Private Sub DeleteIdNumbers(ByVal xmlIdNumber As XmlElement, ByVal xmlReportMainInfo As XmlElement)
        'variable declarations

        Dim lstrSpName As String
        ' Row key for the delete, converted from the element's Id attribute.
        Dim id As Integer
        lstrSpName = "dbo.[EntityOtherIDDelete]"
        'new sqlcommand call
        Dim dbcommand As New SqlClient.SqlCommand()
        'set connection string
        dbcommand.CommandText = lstrSpName
        ' The connection string is refreshed before Open, so this delete does not depend on an
        ' earlier call having set it.
        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        'set command

        dbcommand.CommandType = CommandType.StoredProcedure
        dbcommand.Connection = Sqlconnection1
        'parameter initialization
        dbcommand.Parameters.Add(New SqlClient.SqlParameter("@fk_User", SqlDbType.Int, 4))

        ' Parameter 1 carries the ID number row key from the element.
        dbcommand.Parameters.Add(New SqlClient.SqlParameter("@pk_EntityOtherID", SqlDbType.Int, 4))


        dbcommand.Parameters(0).Value = CType(xmlReportMainInfo.GetAttribute("RecorderId"), Integer) 'Recorder Id
        id = CType(xmlIdNumber.GetAttribute("Id"), Integer)
        dbcommand.Parameters(1).Value = id

        ' Same open, execute, close pattern, with Finally closing the shared connection if the
        ' call throws.
        Try
            Sqlconnection1.Open()
            dbcommand.ExecuteNonQuery()
            Sqlconnection1.Close()
        Finally
            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try
    End Sub

#End Region


#Region "SyncDigitalMediaXml"

    ''' <summary>
    ''' Walks every Files group under the report's DigitalMedia element and every File inside each
    ''' group, calling the digital media insert, update and delete methods with the file element and
    ''' the whole report.
    ''' </summary>
    Private Sub SyncDigitalMediaXml(ByVal xmlReport As XmlElement)

        Dim i, items As Integer

        Dim xNodeDigitalMedia As XmlElement
        Dim xNodeListFiles As XmlNodeList
        ' The DigitalMedia child is required; if it is absent SelectSingleNode returns Nothing and
        ' the next line throws.
        xNodeDigitalMedia = xmlReport.SelectSingleNode("DigitalMedia")
        xNodeListFiles = xNodeDigitalMedia.SelectNodes("Files")
        ' Without Files groups the outer loop does nothing; each group is then handled
        ' independently.
        items = xNodeListFiles.Count


        For i = 0 To items - 1
            Dim count As Object
            Dim j As Integer
            Dim lobjXmlNodeList As XmlNodeList
            Dim znode1 As XmlElement
            Dim sourceFile As XmlElement
            sourceFile = xNodeListFiles.Item(i)
            lobjXmlNodeList = sourceFile.SelectNodes("File")
            ' An empty Files group gives count 0 and skips the inner loop.
            count = lobjXmlNodeList.Count
            Dim mblnIsupdated, mblnIsDeleted As String
            For j = 0 To count - 1
                'to get the element node
                znode1 = lobjXmlNodeList.Item(j)
                ' Files are flagged differently from the entity details: IsNew = "True" marks a
                ' file to insert, rather than IsUpdatedDB = "False".
                mblnIsupdated = CStr(znode1.GetAttribute("IsNew"))
                mblnIsDeleted = CStr(znode1.GetAttribute("IsDeleted"))
                If mblnIsupdated = "True" Then
                    InsertDigitalMedia(znode1, xmlReport)
                End If
                ' Update is called for every file regardless of its flags, after any insert and
                ' before any delete.
                UpdatedigitalMedia(znode1, xmlReport)

                ' Delete comes last for a file marked IsDeleted, so a file that is new and deleted
                ' goes through insert, update and delete in that order.
                If mblnIsDeleted = "True" Then
                    DeleteDigitalMedia(znode1, xmlReport)
                End If
            Next
        Next

    End Sub

#End Region

End Class
