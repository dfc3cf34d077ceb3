' Builds XML fragments that describe one entity for the report master page. Arrest, trespass and
' restraining-order details are copied from the first row of a reader the caller supplies. Phones,
' addresses, officer force, other names, cautions, associates, distinguishing features and other
' ID numbers are each fetched by a stored procedure and appended as one child element per row.
' Every method writes into an element the caller created from the same XmlDocument, so the caller
' decides where each fragment sits in the final tree. The query-backed loaders share the
' Sqlconnection3 field: each sets its connection string, opens the connection and closes it in
' Finally, so they must run one after another and never while that connection is open.
Imports CSCreativeScapes.NetScan
Imports System
Imports System.Web
Imports System.Data
Imports System.Data.SqlClient
Imports System.Array
Imports System.Web.HttpServerUtility
Imports System.Web.Mail
Imports System.Xml
Imports obout_AspTree_Net
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Drawing.Drawing2D
Imports Keyoti.RapidSpellWSEngine

Partial Public Class MasterPageReport
    Inherits System.Web.UI.MasterPage

    ''' <summary>
    ''' Shared by every query-backed loader below. Each one assigns the connection string, opens the
    ''' connection and closes it again in its Finally block. A SqlConnection rejects a new
    ''' ConnectionString or a second Open while it is open, so these loaders cannot nest or overlap
    ''' on one page instance.
    ''' </summary>
    Private Sqlconnection3 As New SqlConnection

#Region "Xml Methods"

    ''' <summary>
    ''' Fills xmlArrested from the first row of dr only, and later rows are ignored. An empty reader
    ''' still yields the full element skeleton, with blank text and no Id attributes on the arrest
    ''' flags. Officer force is queried through LoadOfficerForceXml, which opens and closes
    ''' Sqlconnection3, so dr must not be a reader that is still open on that same connection.
    ''' </summary>
    Private Sub LoadArrestInfoXml(ByVal dr As SqlDataReader, ByVal xmlArrested As XmlElement, ByVal xmlDoc As XmlDocument, ByVal OffenderForce As String, ByVal ForceComments As String, ByVal entityid As String)

        Dim elArrestInfo As XmlElement = xmlDoc.CreateElement("ArrestInfo")
        Dim elArrest As XmlElement = xmlDoc.CreateElement("WasSubjectArrested")
        Dim elDateofArrest As XmlElement = xmlDoc.CreateElement("DateOfArrest")
        Dim elArrestDate As XmlElement = xmlDoc.CreateElement("Date")
        Dim elArrestTime As XmlElement = xmlDoc.CreateElement("Time")
        Dim elResisted As XmlElement = xmlDoc.CreateElement("SubjectResist")
        Dim elHandCuffs As XmlElement = xmlDoc.CreateElement("HandcuffsUsed")
        Dim elReason As XmlElement = xmlDoc.CreateElement("ReasonForArrest")
        Dim elOffenderForce As XmlElement = xmlDoc.CreateElement("OffenderForceUsed")
        Dim elForceUsed As XmlElement = xmlDoc.CreateElement("ForceUsedByOffender")
        Dim elofficerForce As XmlElement = xmlDoc.CreateElement("OfficerForceUsed")
        Dim elForceCmnts As XmlElement = xmlDoc.CreateElement("ForceComment")

        ' OffenderForce and ForceComments come from the caller, not the reader, so they are
        ' written whatever dr returns.
        elForceUsed.SetAttribute("Id", OffenderForce)
        elForceCmnts.InnerText = ForceComments

        If (dr.Read()) Then

            ' Nullable bit columns become a three-state Id: DBNull gives -1, True gives 1 and
            ' False gives 0, so a consumer can tell "not recorded" from "no". The handcuffs flag,
            ' the arrested flag and the restraining-order flag below use the same mapping.
            If dr("ArrestResisted") Is DBNull.Value Then
                elResisted.SetAttribute("Id", "-1")
            Else
                elResisted.SetAttribute("Id", IIf(dr("ArrestResisted"), 1, 0))
            End If

            If dr("ArrestHandcuffsUsed") Is DBNull.Value Then
                elHandCuffs.SetAttribute("Id", "-1")
            Else
                elHandCuffs.SetAttribute("Id", IIf(dr("ArrestHandcuffsUsed"), 1, 0))
            End If


            If dr("Arrested") Is DBNull.Value Then
                elArrest.SetAttribute("Id", -1)
            Else
                elArrest.SetAttribute("Id", IIf(dr("Arrested"), 1, 0))
            End If

            ' Date and time are split from one ArrestTime value. The value is turned into text and
            ' parsed again. Date gets the current culture's short date form and Time gets
            ' TimeOfDay, so an arrest at 2:05 PM gives Time "14:05:00". Both stay empty when
            ' ArrestTime is null.
            If Not dr("ArrestTime") Is DBNull.Value Then

                elArrestDate.InnerText = DateTime.Parse(CStr(dr("ArrestTime"))).ToShortDateString()
                elArrestTime.InnerText = DateTime.Parse(CStr(dr("ArrestTime"))).TimeOfDay.ToString()

            End If

            ' ToString on a DBNull yields an empty string, so a missing reason gives an empty
            ' ReasonForArrest element rather than an exception.
            elReason.InnerText = dr("ArrestReason").ToString()

        End If
        'check for officer force used
        LoadOfficerForceXml(elofficerForce, xmlDoc, entityid)

        ' The append order fixes the output shape. ArrestInfo holds WasSubjectArrested,
        ' DateOfArrest (Date then Time), SubjectResist, HandcuffsUsed and ReasonForArrest.
        ' xmlArrested then receives ArrestInfo, OffenderForceUsed, OfficerForceUsed and
        ' ForceComment as siblings, in that order.
        elArrestInfo.AppendChild(elArrest)
        elDateofArrest.AppendChild(elArrestDate)
        elDateofArrest.AppendChild(elArrestTime)
        elArrestInfo.AppendChild(elDateofArrest)
        elArrestInfo.AppendChild(elResisted)
        elArrestInfo.AppendChild(elHandCuffs)
        elArrestInfo.AppendChild(elReason)
        xmlArrested.AppendChild(elArrestInfo)
        elOffenderForce.AppendChild(elForceUsed)
        xmlArrested.AppendChild(elOffenderForce)
        xmlArrested.AppendChild(elofficerForce)
        xmlArrested.AppendChild(elForceCmnts)

    End Sub

    ''' <summary>
    ''' Copies the first row of dr into the trespass children of xmlTressPasserInfo. When there is
    ''' no row, every child is still appended empty, so the element always has the same set of
    ''' children. Text columns are written only when they are not null, and the barring reason is
    ''' stored as an Id attribute rather than as text.
    ''' </summary>
    Private Sub LoadTrespassInfoXml(ByVal dr As SqlDataReader, ByVal xmlTressPasserInfo As XmlElement, ByVal xmlDoc As XmlDocument)



        Dim elExpirationDate As XmlElement = xmlDoc.CreateElement("ExpireDate")
        Dim elQuickdate As XmlElement = xmlDoc.CreateElement("Quickdate")
        Dim elBaredFrom As XmlElement = xmlDoc.CreateElement("BarredFrom")
        Dim elPolRefNo As XmlElement = xmlDoc.CreateElement("PoliceReferencedNo")
        Dim elPolOfficer As XmlElement = xmlDoc.CreateElement("PrimaryPoliceOfficer")
        Dim elBarringReason As XmlElement = xmlDoc.CreateElement("ReasonForBarring")
        Dim elComments As XmlElement = xmlDoc.CreateElement("AdditionalComments")

        If dr.Read() Then
            ' This field has no null check; ToString turns a DBNull into empty text.
            elComments.InnerText = dr("TrespassConditions").ToString()

            If Not dr("BarredFrom") Is DBNull.Value Then
                elBaredFrom.InnerText = dr("BarredFrom")
            End If
            If Not dr("PoliceRefNum") Is DBNull.Value Then
                elPolRefNo.InnerText = dr("PoliceRefNum")
            End If
            If Not dr("PoliceOfficer") Is DBNull.Value Then
                elPolOfficer.InnerText = dr("PoliceOfficer")
            End If

            If Not dr("Reason") Is DBNull.Value Then
                elBarringReason.SetAttribute("Id", dr("Reason"))
            End If

            ' An empty value is treated the same as null, so DateTime.Parse only sees non-empty
            ' text. The result is reduced to the culture's short date, which drops any time of
            ' day.
            If Not dr("ExpirationDate") Is DBNull.Value And dr("ExpirationDate").ToString() <> "" Then
                elExpirationDate.InnerText = DateTime.Parse(CStr(dr("ExpirationDate"))).ToShortDateString()

            End If

        End If

        ' The append order sets the child order consumers see: ExpireDate, Quickdate, BarredFrom,
        ' PoliceReferencedNo, PrimaryPoliceOfficer, ReasonForBarring, AdditionalComments.
        xmlTressPasserInfo.AppendChild(elExpirationDate)
        xmlTressPasserInfo.AppendChild(elQuickdate)
        xmlTressPasserInfo.AppendChild(elBaredFrom)
        xmlTressPasserInfo.AppendChild(elPolRefNo)
        xmlTressPasserInfo.AppendChild(elPolOfficer)
        xmlTressPasserInfo.AppendChild(elBarringReason)
        xmlTressPasserInfo.AppendChild(elComments)


    End Sub

    ''' <summary>
    ''' Uses the same first-row pattern as the trespass loader, here for a restraining order.
    ''' Conditions, order number and court go in as text, the victim as an Id attribute, the issued
    ''' flag in the -1/1/0 form and the expiry as a short date. The six children are appended even
    ''' when dr has no row.
    ''' </summary>
    Private Sub LoadRestrainInfoXml(ByVal dr As SqlDataReader, ByVal xmlRestrainingInfo As XmlElement, ByVal xmlDoc As XmlDocument)


        Dim elIssued As XmlElement = xmlDoc.CreateElement("RestrainingOrderIssued")
        Dim elIssuingCourt As XmlElement = xmlDoc.CreateElement("IssuingCourt")
        Dim elOrderNo As XmlElement = xmlDoc.CreateElement("RestrainingOrderNo")
        Dim elExpDate As XmlElement = xmlDoc.CreateElement("DateRestrainingExpire")
        Dim elConditions As XmlElement = xmlDoc.CreateElement("ConditionsOfRestainingOrder")
        Dim elVictim As XmlElement = xmlDoc.CreateElement("Victim")


        If dr.Read() Then
            elConditions.InnerText = dr("RestrainingConditions")
            elOrderNo.InnerText = dr("OrderNumber")
            elIssuingCourt.InnerText = dr("IssuingCourt")
            elVictim.SetAttribute("Id", dr("fk_Victim"))

            If dr("HasRestrainingOrder") Is DBNull.Value Then
                elIssued.SetAttribute("Id", "-1")
            Else
                elIssued.SetAttribute("Id", IIf(dr("HasRestrainingOrder"), 1, 0))
            End If

            ' As in the trespass loader, a null or empty expiry leaves DateRestrainingExpire
            ' empty, and any other value must parse as a date.
            If Not dr("ExpirationDate") Is DBNull.Value And dr("ExpirationDate").ToString() <> "" Then
                elExpDate.InnerText = DateTime.Parse(CStr(dr("ExpirationDate"))).ToShortDateString()

            End If

        End If

        xmlRestrainingInfo.AppendChild(elIssued)
        xmlRestrainingInfo.AppendChild(elIssuingCourt)
        xmlRestrainingInfo.AppendChild(elOrderNo)
        xmlRestrainingInfo.AppendChild(elExpDate)
        xmlRestrainingInfo.AppendChild(elConditions)
        xmlRestrainingInfo.AppendChild(elVictim)


    End Sub

    ''' <summary>
    ''' Runs EntityPhoneList for the session user and the entity, and appends one Phone element per
    ''' row to xmlPhones, each with Number, Extension and Type children. An empty result leaves
    ''' xmlPhones unchanged. Phones are flagged IsUpdatedDB "True" and IsDeleted "False".
    ''' </summary>
    Private Sub LoadPhoneDataXml(ByVal xmlPhones As XmlElement, ByVal xmlDoc As XmlDocument, ByVal entityid As String)

        Dim sqlReader As SqlDataReader
        Dim sqlCmd As New SqlCommand
        sqlCmd.CommandText = "dbo.[EntityPhoneList]"
        sqlCmd.CommandType = CommandType.StoredProcedure
        ' The connection string must be set while the shared connection is closed. The previous
        ' loader's Finally block ensures this as long as the calls are sequential.
        Sqlconnection3.ConnectionString = Application("SQLConnectionString")
        sqlCmd.Connection = Sqlconnection3

        sqlCmd.Parameters.Clear()
        sqlCmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        sqlCmd.Parameters.Add(New SqlParameter("@fk_Entity", SqlDbType.Int, 4))
        ' Values are assigned by index, so the parameter order matters: 0 is @fk_User from the
        ' session and 1 is @fk_Entity. entityid is parsed here, outside the Try, so a non-numeric
        ' id throws before the connection opens and nothing needs closing.
        sqlCmd.Parameters(0).Value = Session("userguid")
        sqlCmd.Parameters(1).Value = Int32.Parse(entityid)

        Try
            Sqlconnection3.Open()
            sqlReader = sqlCmd.ExecuteReader()

            ' HasRows only guards the loop; Read would return False on an empty result anyway.
            If sqlReader.HasRows Then
                While sqlReader.Read()

                    Dim elPhone As XmlElement = xmlDoc.CreateElement("Phone")
                    Dim elNumber As XmlElement = xmlDoc.CreateElement("Number")
                    Dim elExtension As XmlElement = xmlDoc.CreateElement("Extension")
                    Dim elType As XmlElement = xmlDoc.CreateElement("Type")

                    ' Id carries the row's pk_EntityPhone key. The Type child gets both the
                    ' display text and the fk_PhoneType code as its Id.
                    elPhone.SetAttribute("Id", sqlReader("pk_EntityPhone").ToString())
                    elPhone.SetAttribute("IsUpdatedDB", "True")
                    elPhone.SetAttribute("IsDeleted", "False")
                    elNumber.InnerText = sqlReader("PhoneNumber").ToString()
                    elExtension.InnerText = sqlReader("Extension").ToString()
                    elType.InnerText = sqlReader("PhoneType")
                    elType.SetAttribute("Id", sqlReader("fk_PhoneType"))
                    elPhone.AppendChild(elNumber)
                    elPhone.AppendChild(elExtension)
                    elPhone.AppendChild(elType)
                    xmlPhones.AppendChild(elPhone)

                End While
            End If
            ' The reader is closed once on success. The Finally closes it again only if an
            ' exception left it open, and it closes the shared connection in every case.
            sqlReader.Close()
        Finally
            If Not (sqlReader Is Nothing) AndAlso Not sqlReader.IsClosed Then
                sqlReader.Close()
            End If
            Sqlconnection3.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Runs GetEntityAddress with only the entity parameter, without the user, and appends one
    ''' Address per row. Every child is created and appended even when its column is null, so each
    ''' Address has the same ten children, with empty text for missing values.
    ''' </summary>
    Private Sub LoadAddressDataXml(ByVal xmlAddresses As XmlElement, ByVal xmlDoc As XmlDocument, ByVal entityid As String)
        Dim sqlReader As SqlDataReader
        Dim sqlCmd As New SqlCommand
        sqlCmd.CommandText = "dbo.[GetEntityAddress]"
        sqlCmd.CommandType = CommandType.StoredProcedure
        Sqlconnection3.ConnectionString = Application("SQLConnectionString")
        sqlCmd.Connection = Sqlconnection3

        sqlCmd.Parameters.Clear()
        sqlCmd.Parameters.Add(New SqlParameter("@fk_Entity", SqlDbType.Int, 4))
        sqlCmd.Parameters(0).Value = Int32.Parse(entityid)

        Try
            Sqlconnection3.Open()
            sqlReader = sqlCmd.ExecuteReader()

            If sqlReader.HasRows Then
                While sqlReader.Read()

                    Dim elAddress As XmlElement = xmlDoc.CreateElement("Address")
                    Dim elStreetNumber As XmlElement = xmlDoc.CreateElement("StreetNumber")
                    Dim elStreetName As XmlElement = xmlDoc.CreateElement("StreetName")
                    Dim elStreetType As XmlElement = xmlDoc.CreateElement("StreetType")
                    Dim elDirection As XmlElement = xmlDoc.CreateElement("Direction")
                    Dim elApartment As XmlElement = xmlDoc.CreateElement("Apartment")
                    Dim elCity As XmlElement = xmlDoc.CreateElement("City")
                    Dim elState As XmlElement = xmlDoc.CreateElement("State")
                    Dim elZip As XmlElement = xmlDoc.CreateElement("Zip")
                    Dim elAddressType As XmlElement = xmlDoc.CreateElement("AddressType")
                    Dim elCaution As XmlElement = xmlDoc.CreateElement("Caution")

                    elAddress.SetAttribute("Id", sqlReader("fk_Entity").ToString())
                    elAddress.SetAttribute("IsUpdatedDB", "True")
                    elAddress.SetAttribute("IsDeleted", "False")

                    If Not sqlReader("StreetNumber") Is DBNull.Value Then
                        elStreetNumber.InnerText = sqlReader("StreetNumber").ToString()
                    End If

                    If Not sqlReader("StreetName") Is DBNull.Value Then
                        elStreetName.InnerText = sqlReader("StreetName").ToString()
                    End If

                    ' Lookup fields are gated on the foreign-key column, not the display column.
                    ' When fk_StreetType is present, both the name and the code are written; when
                    ' it is null, both stay empty. Direction and AddressType follow the same rule.
                    If Not sqlReader("fk_StreetType") Is DBNull.Value Then
                        elStreetType.InnerText = sqlReader("StreetType")
                        elStreetType.SetAttribute("Id", sqlReader("fk_StreetType"))
                    End If

                    If Not sqlReader("fk_Direction") Is DBNull.Value Then
                        elDirection.SetAttribute("Id", sqlReader("fk_Direction"))
                        elDirection.InnerText = sqlReader("Direction").ToString()
                    End If

                    If Not sqlReader("Apartment") Is DBNull.Value Then
                        elApartment.InnerText = sqlReader("Apartment").ToString()
                    End If

                    If Not sqlReader("City") Is DBNull.Value Then
                        elCity.InnerText = sqlReader("City")
                    End If

                    If Not sqlReader("State") Is DBNull.Value Then
                        elState.InnerText = sqlReader("State").ToString()
                    End If

                    If Not sqlReader("Zip") Is DBNull.Value Then
                        elZip.InnerText = sqlReader("Zip")
                    End If

                    If Not sqlReader("Caution") Is DBNull.Value Then
                        elCaution.InnerText = sqlReader("Caution").ToString()
                    End If

                    If Not sqlReader("fk_AddressType") Is DBNull.Value Then
                        elAddressType.InnerText = sqlReader("AddressType").ToString()
                        elAddressType.SetAttribute("Id", sqlReader("fk_AddressType"))
                    End If

                    ' Children are appended in a fixed order that differs from the order they were
                    ' created in: Caution comes before AddressType.
                    elAddress.AppendChild(elStreetNumber)
                    elAddress.AppendChild(elStreetName)
                    elAddress.AppendChild(elStreetType)
                    elAddress.AppendChild(elDirection)
                    elAddress.AppendChild(elApartment)
                    elAddress.AppendChild(elCity)
                    elAddress.AppendChild(elState)
                    elAddress.AppendChild(elZip)
                    elAddress.AppendChild(elCaution)
                    elAddress.AppendChild(elAddressType)

                    xmlAddresses.AppendChild(elAddress)
                End While
            End If
            sqlReader.Close()
        Finally
            If Not sqlReader Is Nothing AndAlso Not sqlReader.IsClosed Then
                sqlReader.Close()
            End If
            Sqlconnection3.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Runs EntityOfficerForceList and appends one Force element per row, with the text taken from
    ''' Fullstring and the row key as Id. It is called from LoadArrestInfoXml and opens and closes
    ''' Sqlconnection3 itself. These items are flagged IsUpdatedDB "False", unlike phones and
    ''' addresses.
    ''' </summary>
    Private Sub LoadOfficerForceXml(ByVal xmlOfficerForceUsed As XmlElement, ByVal xmlDoc As XmlDocument, ByVal entityid As String)
        Dim dr As SqlDataReader
        Dim sqlCmd As New SqlCommand
        sqlCmd.CommandText = "dbo.[EntityOfficerForceList]"
        sqlCmd.CommandType = CommandType.StoredProcedure
        Sqlconnection3.ConnectionString = Application("SQLConnectionString")
        sqlCmd.Connection = Sqlconnection3

        sqlCmd.Parameters.Clear()
        sqlCmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        sqlCmd.Parameters.Add(New SqlParameter("@fk_Entity", SqlDbType.Int, 4))
        sqlCmd.Parameters(0).Value = Session("userguid")
        sqlCmd.Parameters(1).Value = Int32.Parse(entityid)

        Try
            Sqlconnection3.Open()
            dr = sqlCmd.ExecuteReader()
            If dr.HasRows Then
                While dr.Read()

                    Dim xmlforce As XmlElement = xmlDoc.CreateElement("Force")

                    xmlforce.SetAttribute("Id", dr("pk_EntityOffenderForceUsedByOfficer"))
                    xmlforce.SetAttribute("IsUpdatedDB", "False")
                    xmlforce.SetAttribute("IsDeleted", "False")
                    xmlforce.InnerText = dr("Fullstring")

                    xmlOfficerForceUsed.AppendChild(xmlforce)

                End While
            End If
        Finally
            ' The reader is closed before the connection, and the connection is closed even when
            ' ExecuteReader throws.
            If Not dr Is Nothing Then dr.Close()
            Sqlconnection3.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Runs EntityOtherNamesList and appends one NickName per row. Each holds a NameType, with text
    ''' plus fk_OtherNameType as Id, and a Name. These items are flagged IsUpdatedDB "False".
    ''' </summary>
    Private Sub LoadAliasDataXml(ByVal xmlNickNames As XmlElement, ByVal xmlDoc As XmlDocument, ByVal entityid As String)
        Dim dr As SqlDataReader
        Dim sqlCmd As New SqlCommand
        sqlCmd.CommandText = "dbo.[EntityOtherNamesList]"
        sqlCmd.CommandType = CommandType.StoredProcedure
        Sqlconnection3.ConnectionString = Application("SQLConnectionString")
        sqlCmd.Connection = Sqlconnection3

        sqlCmd.Parameters.Clear()
        sqlCmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        sqlCmd.Parameters.Add(New SqlParameter("@fk_Entity", SqlDbType.Int, 4))
        sqlCmd.Parameters.Add(New SqlParameter("@isMaster", SqlDbType.Bit, 1))
        sqlCmd.Parameters(0).Value = Session("userguid")
        sqlCmd.Parameters(1).Value = Int32.Parse(entityid)
        ' @isMaster is fixed at False here and in the caution, associate and feature loaders; what
        ' it selects is decided inside the stored procedure.
        sqlCmd.Parameters(2).Value = False

        Try
            Sqlconnection3.Open()
            dr = sqlCmd.ExecuteReader()
            If dr.HasRows Then
                While dr.Read()

                    Dim xmlNickNames1 As XmlElement = xmlDoc.CreateElement("NickName")

                    xmlNickNames1.SetAttribute("Id", dr("pk_EntityOtherNames"))
                    xmlNickNames1.SetAttribute("IsUpdatedDB", "False")
                    xmlNickNames1.SetAttribute("IsDeleted", "False")

                    Dim xmlNameType As XmlElement = xmlDoc.CreateElement("NameType")
                    Dim xmlName As XmlElement = xmlDoc.CreateElement("Name")
                    ' CType to String throws on a DBNull, so the procedure's rows need a non-null
                    ' type and name.
                    xmlNameType.InnerText = CType(dr("OtherNameType"), String)
                    xmlNameType.SetAttribute("Id", dr("fk_OtherNameType"))
                    xmlName.InnerText = CType(dr("Name"), String)

                    xmlNickNames1.AppendChild(xmlNameType)
                    xmlNickNames1.AppendChild(xmlName)

                    xmlNickNames.AppendChild(xmlNickNames1)


                End While
            End If
        Finally
            If Not dr Is Nothing Then dr.Close()
            Sqlconnection3.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Runs EntityCautionList and appends one Caution per row, holding a CautionType (text plus the
    ''' fk_CautionType code as Id) and a Note. These items are flagged IsUpdatedDB "True". As with
    ''' other names, a DBNull type or note makes the CType conversion throw.
    ''' </summary>
    Private Sub LoadCautionDataXml(ByVal xmlCautions As XmlElement, ByVal xmlDoc As XmlDocument, ByVal entityid As String)
        Dim dr As SqlDataReader
        Dim sqlCmd As New SqlCommand
        sqlCmd.CommandText = "dbo.[EntityCautionList]"
        sqlCmd.CommandType = CommandType.StoredProcedure
        Sqlconnection3.ConnectionString = Application("SQLConnectionString")
        sqlCmd.Connection = Sqlconnection3

        sqlCmd.Parameters.Clear()
        sqlCmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        sqlCmd.Parameters.Add(New SqlParameter("@fk_Entity", SqlDbType.Int, 4))
        sqlCmd.Parameters.Add(New SqlParameter("@isMaster", SqlDbType.Bit, 1))
        sqlCmd.Parameters(0).Value = Session("userguid")
        sqlCmd.Parameters(1).Value = Int32.Parse(entityid)
        sqlCmd.Parameters(2).Value = False

        Try
            Sqlconnection3.Open()
            dr = sqlCmd.ExecuteReader()
            If dr.HasRows Then
                While dr.Read()

                    Dim xmlCaution1 As XmlElement = xmlDoc.CreateElement("Caution")

                    xmlCaution1.SetAttribute("Id", dr("pk_EntityUseCaution"))
                    xmlCaution1.SetAttribute("IsUpdatedDB", "True")
                    xmlCaution1.SetAttribute("IsDeleted", "False")

                    Dim xmlCautionType As XmlElement = xmlDoc.CreateElement("CautionType")
                    Dim xmlNote As XmlElement = xmlDoc.CreateElement("Note")
                    xmlCautionType.InnerText = CType(dr("CautionType"), String)
                    xmlCautionType.SetAttribute("Id", dr("fk_CautionType"))
                    xmlNote.InnerText = CType(dr("Note"), String)

                    xmlCaution1.AppendChild(xmlCautionType)
                    xmlCaution1.AppendChild(xmlNote)

                    xmlCautions.AppendChild(xmlCaution1)


                End While
            End If
        Finally
            If Not dr Is Nothing Then dr.Close()
            Sqlconnection3.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Runs EntityKnownAssociateList and appends one Associate per row, holding a RelationToContact
    ''' (the associate type text plus its code as Id) and an AssociateName. These items are flagged
    ''' IsUpdatedDB "True".
    ''' </summary>
    Private Sub LoadAssociatesDataXml(ByVal xmlKnownAssociates As XmlElement, ByVal xmlDoc As XmlDocument, ByVal entityid As String)
        Dim dr As SqlDataReader
        Dim sqlCmd As New SqlCommand
        sqlCmd.CommandText = "dbo.[EntityKnownAssociateList]"
        sqlCmd.CommandType = CommandType.StoredProcedure
        Sqlconnection3.ConnectionString = Application("SQLConnectionString")
        sqlCmd.Connection = Sqlconnection3

        sqlCmd.Parameters.Clear()
        sqlCmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        sqlCmd.Parameters.Add(New SqlParameter("@fk_Entity", SqlDbType.Int, 4))
        sqlCmd.Parameters.Add(New SqlParameter("@isMaster", SqlDbType.Bit, 1))
        sqlCmd.Parameters(0).Value = Session("userguid")
        sqlCmd.Parameters(1).Value = Int32.Parse(entityid)
        sqlCmd.Parameters(2).Value = False

        Try
            Sqlconnection3.Open()
            dr = sqlCmd.ExecuteReader()
            If dr.HasRows Then
                While dr.Read()

                    Dim xmlAssociates1 As XmlElement = xmlDoc.CreateElement("Associate")

                    xmlAssociates1.SetAttribute("Id", dr("pk_EntityKnownAssociate"))
                    xmlAssociates1.SetAttribute("IsUpdatedDB", "True")
                    xmlAssociates1.SetAttribute("IsDeleted", "False")

                    Dim xmlRelation As XmlElement = xmlDoc.CreateElement("RelationToContact")
                    Dim xmlAssociates As XmlElement = xmlDoc.CreateElement("AssociateName")
                    xmlRelation.InnerText = CType(dr("KnownAssociateType"), String)
                    xmlRelation.SetAttribute("Id", dr("fk_KnownAssociateType"))
                    xmlAssociates.InnerText = CType(dr("Associate"), String)

                    xmlAssociates1.AppendChild(xmlRelation)
                    xmlAssociates1.AppendChild(xmlAssociates)

                    xmlKnownAssociates.AppendChild(xmlAssociates1)


                End While
            End If
        Finally
            If Not dr Is Nothing Then dr.Close()
            Sqlconnection3.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Runs EntityDistinguishingFeaturesList and appends one Feature per row, holding a FeatureType
    ''' (text plus the fk_DistinguishingFeature code as Id) and a Description. These items are
    ''' flagged IsUpdatedDB "True".
    ''' </summary>
    Private Sub LoadFeaturesDataXml(ByVal xmlDistinguishingFeatures As XmlElement, ByVal xmlDoc As XmlDocument, ByVal entityid As String)
        Dim dr As SqlDataReader
        Dim sqlCmd As New SqlCommand
        sqlCmd.CommandText = "dbo.[EntityDistinguishingFeaturesList]"
        sqlCmd.CommandType = CommandType.StoredProcedure
        Sqlconnection3.ConnectionString = Application("SQLConnectionString")
        sqlCmd.Connection = Sqlconnection3

        sqlCmd.Parameters.Clear()
        sqlCmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        sqlCmd.Parameters.Add(New SqlParameter("@fk_Entity", SqlDbType.Int, 4))
        sqlCmd.Parameters.Add(New SqlParameter("@isMaster", SqlDbType.Bit, 1))
        sqlCmd.Parameters(0).Value = Session("userguid")
        sqlCmd.Parameters(1).Value = Int32.Parse(entityid)
        sqlCmd.Parameters(2).Value = False

        Try
            Sqlconnection3.Open()
            dr = sqlCmd.ExecuteReader()
            If dr.HasRows Then
                While dr.Read()

                    Dim xmlFeatures As XmlElement = xmlDoc.CreateElement("Feature")

                    xmlFeatures.SetAttribute("Id", dr("pk_EntityDistinguishingFeatures"))
                    xmlFeatures.SetAttribute("IsUpdatedDB", "True")
                    xmlFeatures.SetAttribute("IsDeleted", "False")

                    Dim xmlFeatureType As XmlElement = xmlDoc.CreateElement("FeatureType")
                    Dim xmlDescription As XmlElement = xmlDoc.CreateElement("Description")
                    xmlFeatureType.InnerText = CType(dr("DistinguishingFeature"), String)
                    xmlFeatureType.SetAttribute("Id", dr("fk_DistinguishingFeature"))
                    xmlDescription.InnerText = CType(dr("Description"), String)

                    xmlFeatures.AppendChild(xmlFeatureType)
                    xmlFeatures.AppendChild(xmlDescription)

                    xmlDistinguishingFeatures.AppendChild(xmlFeatures)

                End While
            End If
        Finally
            If Not dr Is Nothing Then dr.Close()
            Sqlconnection3.Close()
        End Try

    End Sub

    Private Sub LoadOtherIDSDataXml(ByVal xmlOtherIdNumbers As XmlElement, ByVal xmlDoc As XmlDocument, ByVal entityid As String)
        Dim dr As SqlDataReader
        Dim sqlCmd As New SqlCommand
        sqlCmd.CommandText = "dbo.[EntityOtherIDList]"
        sqlCmd.CommandType = CommandType.StoredProcedure
        Sqlconnection3.ConnectionString = Application("SQLConnectionString")
        sqlCmd.Connection = Sqlconnection3

        sqlCmd.Parameters.Clear()
        sqlCmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        sqlCmd.Parameters.Add(New SqlParameter("@fk_Entity", SqlDbType.Int, 4))
        sqlCmd.Parameters(0).Value = Session("userguid")
        sqlCmd.Parameters(1).Value = Int32.Parse(entityid)

        Try
            Sqlconnection3.Open()
            dr = sqlCmd.ExecuteReader()
            If dr.HasRows Then
                While dr.Read()

                    Dim xmlIdNumbers As XmlElement = xmlDoc.CreateElement("IdNumber")

                    xmlIdNumbers.SetAttribute("Id", dr("pk_EntityOtherID"))
                    xmlIdNumbers.SetAttribute("IsUpdatedDB", "False")
                    xmlIdNumbers.SetAttribute("IsDeleted", "False")

                    Dim xmlIdType As XmlElement = xmlDoc.CreateElement("IdType")
                    Dim xmlNumber As XmlElement = xmlDoc.CreateElement("Number")
                    xmlIdType.InnerText = CType(dr("IDNumberType"), String)
                    xmlIdType.SetAttribute("Id", dr("fk_IDNumberType"))
                    xmlNumber.InnerText = CType(dr("Number"), String)

                    xmlIdNumbers.AppendChild(xmlIdType)
                    xmlIdNumbers.AppendChild(xmlNumber)

                    xmlOtherIdNumbers.AppendChild(xmlIdNumbers)

                End While
            End If
        Finally
            ' The cleanup matches the other list loaders: the reader is closed if it was created,
            ' and the shared connection is always closed, so it is ready for the next loader.
            If Not dr Is Nothing Then dr.Close()
            Sqlconnection3.Close()
        End Try


    End Sub

#End Region


End Class
