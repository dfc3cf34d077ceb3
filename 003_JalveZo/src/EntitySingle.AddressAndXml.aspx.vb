' Handles the address section of the entity page and keeps an XML copy of the contact in the
' hidden field hdnXML. InsertAddress picks the person form when ViewState("EntityTypeId") is 100
' and the business form otherwise. It checks the chosen form, creates the entity first if needed,
' and runs a stored procedure. When MPR.HasOfflineSupport is set it also copies the new address
' into the XML, then reloads the address list and clears the form. Each XML helper parses
' hdnXML.Value, changes one section and writes the whole document back, so calls must run one
' after another. MakeInitialXML must seed the field first, because every helper looks up element
' paths that only its template creates.
Imports System.Xml
Imports CuteWebUI
Imports System.Data
Imports System.Data.SqlClient
Imports Telerik.Web.UI
Imports System.Math


Partial Public Class EntitySingle
    Inherits BasePage
#Region "Address"
    ''' <summary>
    ''' Writes one address for the current entity. isShowMessage decides whether a validation or
    ''' database error appears in the address label, so callers can pass False to insert silently.
    ''' With False an empty form still moves focus and returns, and a database error is ignored.
    ''' </summary>
    Private Sub InsertAddress(Optional ByVal isShowMessage As Boolean = True)

        If Me.ViewState("EntityTypeId") = 100 Then
            ' The form counts as empty only when all eight inputs are blank. For the drop-downs,
            ' -1 is the "nothing selected" value, so leaving Direction and Street Type at -1 with
            ' every text box blank stops the insert here.
            If tbStreetNumber.Text.Trim = "" And tbStreetName.Text.Trim = "" And ddlStreetDirection.SelectedValue = -1 And ddlStreetType.SelectedValue = -1 And tbAptSte.Text.Trim = "" And tbCity.Text.Trim = "" And tbState.Text.Trim = "" And tbZip.Text.Trim = "" Then
                If isShowMessage Then
                    lblAddressMessage.Text = " At least one field needs to be entered: (Street Number,Direction,Street Name,Street Type,Apartment,City,State,Zip)"
                    lblAddressMessage.Visible = True
                    tbStreetNumber.TextBox1.Focus()
                End If
                ' This focus call is outside the isShowMessage check, so it runs even when no
                ' message is shown.
                ddlContactType.Focus()
                Exit Sub
            End If
            lblAddressMessage.Visible = False
        Else
            If tbBStreetNumber.Text.Trim = "" And tbBStreetName.Text.Trim = "" And ddlBStreetDirection.SelectedValue = -1 And ddlBStreetType.SelectedValue = -1 And tbBAptSte.Text.Trim = "" And tbBCity.Text.Trim = "" And tbBState.Text.Trim = "" And tbBZip.Text.Trim = "" Then
                If isShowMessage Then
                    lblBAddressMessage.Text = "At least one field needs to be entered: (Street Number,Direction,Street Name,Street Type,Apartment,City,State,Zip)"
                    lblBAddressMessage.Visible = True
                    tbBStreetNumber.TextBox1.Focus()
                End If
                If BusinessNamePanel.Visible Then
                    tbBusinessName.TextBox1.Focus()
                Else
                    tbAFirstName.TextBox1.Focus()
                End If
                Exit Sub
            End If
            lblBAddressMessage.Visible = False
        End If

        ' An address needs a saved entity to point at. When no entity exists yet (id 0),
        ' InsertEntity is called first. The check below reads ViewState again, so if the entity id
        ' is still 0 afterwards, no address is written.
        If Me.ViewState("entityid") = 0 Then
            InsertEntity()
        End If

        If Not Me.ViewState("entityid") Is Nothing And Not Me.ViewState("entityid") = 0 Then
            Dim cmd As SqlClient.SqlCommand = New SqlCommand
            Dim addressId As String
            cmd.CommandText = "dbo.[InsertEntityAddress]"
            cmd.CommandType = CommandType.StoredProcedure
            cmd.Connection = SqlConnection1


            ' The connection is opened before the parameters are built. It is closed on the
            ' success path before the address list reloads, and again in the Finally block.
            SqlConnection1.Open()

            ' The parameters are added in a fixed order because the code below sets positions 0 to
            ' 10 by index. A new parameter added before @fk_AddressType would shift those indexes.
            ' @Caution and @PrintOnReport are set by name, so their position does not matter.
            cmd.Parameters.Add(New SqlParameter("@fk_Entity", SqlDbType.Int, 4))
            cmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
            cmd.Parameters.Add(New SqlParameter("@StreetNumber", SqlDbType.VarChar, 50))
            cmd.Parameters.Add(New SqlParameter("@StreetName", SqlDbType.VarChar, 200))
            cmd.Parameters.Add(New SqlParameter("@StreetType", SqlDbType.Int, 4))
            cmd.Parameters.Add(New SqlParameter("@Direction", SqlDbType.Int, 4))
            cmd.Parameters.Add(New SqlParameter("@Apartment", SqlDbType.VarChar, 50))
            cmd.Parameters.Add(New SqlParameter("@City", SqlDbType.VarChar, 50))
            cmd.Parameters.Add(New SqlParameter("@State", SqlDbType.VarChar, 10))
            cmd.Parameters.Add(New SqlParameter("@Zip", SqlDbType.VarChar, 20))
            cmd.Parameters.Add(New SqlParameter("@fk_AddressType", SqlDbType.Int))

            cmd.Parameters.Add(New SqlParameter("@Caution", SqlDbType.VarChar, 200))

            cmd.Parameters.Add(New SqlParameter("@PrintOnReport", SqlDbType.Bit))
            cmd.Parameters(0).Value = Me.ViewState("entityid")
            cmd.Parameters(1).Value = Session("userguid").ToString()

            ' The caution text is only supplied when its checkbox is ticked. Otherwise @Caution
            ' keeps no value, even if the caution text box has text.
            If Me.ViewState("EntityTypeId") = 100 Then
                If chkHasCaution.Checked = True Then
                    cmd.Parameters("@Caution").Value = tbAddressCaution.Text
                End If
            Else
                If chkBHasCaution.Checked = True Then
                    cmd.Parameters("@Caution").Value = tbBAddressCaution.Text
                End If
            End If

            If Me.ViewState("EntityTypeId") = 100 Then
                cmd.Parameters(2).Value = tbStreetNumber.Text
            Else
                cmd.Parameters(2).Value = tbBStreetNumber.Text
            End If

            If Me.ViewState("EntityTypeId") = 100 Then
                cmd.Parameters(3).Value = tbStreetName.Text
            Else
                cmd.Parameters(3).Value = tbBStreetName.Text
            End If

            If Me.ViewState("EntityTypeId") = 100 Then
                ' The -1 "nothing selected" value leaves @StreetType unset, so a blank choice is
                ' not sent as the number -1. Direction and address type below follow the same
                ' rule.
                If ddlStreetType.SelectedValue <> -1 Then
                    cmd.Parameters(4).Value = ddlStreetType.SelectedValue
                End If
            Else
                If ddlBStreetType.SelectedValue <> -1 Then
                    cmd.Parameters(4).Value = ddlBStreetType.SelectedValue
                End If
            End If

            If Me.ViewState("EntityTypeId") = 100 Then
                If ddlStreetDirection.SelectedValue <> -1 Then
                    cmd.Parameters(5).Value = ddlStreetDirection.SelectedValue
                End If
            Else
                If ddlBStreetDirection.SelectedValue <> -1 Then
                    cmd.Parameters(5).Value = ddlBStreetDirection.SelectedValue
                End If
            End If

            If Me.ViewState("EntityTypeId") = 100 Then
                cmd.Parameters(6).Value = tbAptSte.Text
            Else
                cmd.Parameters(6).Value = tbBAptSte.Text
            End If

            If Me.ViewState("EntityTypeId") = 100 Then
                cmd.Parameters(7).Value = tbCity.Text
            Else
                cmd.Parameters(7).Value = tbBCity.Text
            End If

            If Me.ViewState("EntityTypeId") = 100 Then
                cmd.Parameters(8).Value = tbState.Text
            Else
                cmd.Parameters(8).Value = tbBState.Text
            End If

            If Me.ViewState("EntityTypeId") = 100 Then
                cmd.Parameters(9).Value = tbZip.Text
            Else
                cmd.Parameters(9).Value = tbBZip.Text
            End If

            If Me.ViewState("EntityTypeId") = 100 Then
                If ddlAddressType.SelectedValue <> -1 Then
                    cmd.Parameters(10).Value = ddlAddressType.SelectedValue
                End If
            Else
                If ddlBAddressType.SelectedValue <> -1 Then
                    cmd.Parameters(10).Value = ddlBAddressType.SelectedValue
                End If
            End If

            ' Every address inserted here is marked to print on reports. No form control changes
            ' this.
            cmd.Parameters("@PrintOnReport").Value = True


            Dim reader As SqlDataReader
            Try
                ' ExecuteScalar returns the first column of the procedure's first row, which is
                ' the new address id. It is turned into a string because it is passed on to the
                ' XML helpers as text.
                addressId = cmd.ExecuteScalar.ToString()
                ' The procedure returns "-1" for an address that already exists. This message is
                ' shown even when isShowMessage is False. Exit Sub inside the Try block still runs
                ' the Finally block, so the connection is closed and the form is cleared.
                If addressId = "-1" Then
                    If Me.ViewState("EntityTypeId") = 100 Then
                        lblAddressMessage.Text = "Contact address has already been added  "
                        lblAddressMessage.Visible = True
                        Exit Sub
                    Else
                        lblBAddressMessage.Text = "Contact address has already been added  "
                        lblBAddressMessage.Visible = True
                        Exit Sub
                    End If
                End If

                ' The XML copy is only updated when offline support is on. The new database id is
                ' passed along so the XML entry can be matched to its database row later.
                If MPR.HasOfflineSupport = True Then
                    'Address ID and entity type  will be written to xml as attributes
                    'Check if address is added or business address is added.
                    If Me.ViewState("EntityTypeId") = 100 Then
                        AddAddressXml(addressId)
                    Else
                        AddBusinessAddressXml(addressId)
                    End If

                End If

                If SqlConnection1.State = ConnectionState.Open Then
                    SqlConnection1.Close()
                End If
                LoadAddressData()

            Catch SQLex As SqlException
                If isShowMessage Then
                    If Me.ViewState("EntityTypeId") = 100 Then
                        lblAddressMessage.Text = " " + SQLex.Message
                        lblAddressMessage.Visible = True
                    Else
                        lblBAddressMessage.Text = " " + SQLex.Message
                        lblBAddressMessage.Visible = True
                    End If
                End If
            Finally
                If Not reader Is Nothing Then
                    If Not reader.IsClosed Then
                        reader.Close()
                    End If
                End If
                ' This close is needed for the paths that skip the close in the Try block: the
                ' duplicate exit and a SqlException.
                If SqlConnection1.State = ConnectionState.Open Then
                    SqlConnection1.Close()
                End If
                ' The form that matches the entity type is cleared after every attempt that
                ' reached the database. Entered values are therefore lost after a duplicate or a
                ' database error too.
                If Me.ViewState("EntityTypeId") = 100 Then
                    ResetAddress(False)
                Else
                    ResetAddress(True)
                End If
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Clears either the business form (isBusiness True) or the person form. Removing the EntityId
    ''' attribute from the add button ends edit mode. While that attribute is present, the click
    ''' handlers delete the address with that id before inserting, so leaving it in place would make
    ''' the next add delete that address again.
    ''' </summary>
    Private Sub ResetAddress(Optional ByVal isBusiness As Boolean = False)
        If isBusiness Then
            btnAddBusinessAddress.Attributes.Remove("EntityId")
            chkBHasCaution.Checked = False

            tbBStreetNumber.Text = ""
            tbBStreetName.Text = ""
            ddlBStreetDirection.SelectedValue = "-1"
            ddlBAddressType.SelectedValue = "-1"
            ddlBStreetType.SelectedValue = "-1"
            tbBAptSte.Text = ""
            tbBAddressCaution.Text = ""
            tbBCity.Text = ""
            tbBState.Text = ""
            tbBZip.Text = ""
        Else
            btnAddAddress.Attributes.Remove("EntityId")
            chkHasCaution.Checked = False

            tbStreetNumber.Text = ""
            tbStreetName.Text = ""
            ddlStreetDirection.SelectedValue = "-1"
            ddlAddressType.SelectedValue = "-1"
            ddlStreetType.SelectedValue = "-1"
            tbAptSte.Text = ""
            tbAddressCaution.Text = ""
            tbCity.Text = ""
            tbState.Text = ""
            tbZip.Text = ""
        End If
    End Sub

#End Region
    ''' <summary>
    ''' Runs before each render and assumes control 1 of every repeater item is a Button. The button
    ''' is hidden when MPR.IsScreenReadOnly is set. When the page was opened with entityFrom=C, the
    ''' button is only enabled while IsChildInEdit is True.
    ''' </summary>
    Private Sub PhoneRepeater_PreRender(ByVal sender As Object, ByVal e As System.EventArgs) Handles PhoneRepeater.PreRender
        For count As Integer = 0 To PhoneRepeater.Items.Count - 1
            Dim Item As RepeaterItem = PhoneRepeater.Items(count)
            CType(Item.Controls(1), Button).Visible = Not MPR.IsScreenReadOnly

            If Not Request.Params("entityFrom") Is Nothing And Request.Params("entityFrom") = "C" Then
                If IsChildInEdit = False Then
                    CType(Item.Controls(1), Button).Enabled = False
                Else
                    CType(Item.Controls(1), Button).Enabled = True
                End If
            End If
        Next

    End Sub
    ''' <summary>
    ''' Editing an address is done as delete-then-insert. If the button carries an EntityId
    ''' attribute, that address is deleted first and the form values are inserted as a new row.
    ''' ResetAddress here also covers the case where InsertAddress returned early from its
    ''' empty-form check. That return comes before the Try block, so its Finally block never ran.
    ''' </summary>
    Private Sub btnAddAddress_Click(ByVal o As Object, ByVal e As System.EventArgs) Handles btnAddAddress.Click
        Page.Validate()
        If Page.IsValid Then
            If Not btnAddAddress.Attributes("EntityId") Is Nothing Then
                DeleteContactAddress(CType(btnAddAddress.Attributes("EntityId").ToString(), Integer))
            End If
            InsertAddress()
            ResetAddress()
            btnAddAddress.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' The business twin of btnAddAddress_Click. It has no Handles clause, so it must be attached
    ''' to the button's click event some other way. InsertAddress picks the form by EntityTypeId,
    ''' not by which button was clicked.
    ''' </summary>
    Private Sub btnAddBusinessAddress_Click(ByVal o As Object, ByVal e As System.EventArgs)
        Page.Validate()
        If Page.IsValid Then
            If Not btnAddBusinessAddress.Attributes("EntityId") Is Nothing Then
                DeleteContactAddress(CType(btnAddBusinessAddress.Attributes("EntityId").ToString(), Integer))
            End If
            InsertAddress()
            ResetAddress(True)
            btnAddBusinessAddress.Enabled = True
        End If
    End Sub


    ''' <summary>
    ''' Seeds hdnXML with an empty contact template. Every path the other XML methods query must
    ''' exist in it, or their SelectSingleNode calls return Nothing. Choice elements start with
    ''' Id="-1", the same "nothing selected" value the drop-downs use. Calling this again throws
    ''' away everything already collected in the field.
    ''' </summary>
    Private Sub MakeInitialXML()
        hdnXML.Value = "<Contact entityId= """" IsNewContact= """" IsDeleted =""False""><Entity Id = """" Type="""" IsNewEntity= """" ><Person><ContactType Id=""-1"" ></ContactType><ContactInformation><Name><FirstName></FirstName><MiddleName></MiddleName><LastName></LastName></Name><DateOfBirth></DateOfBirth><Age></Age><Addresses></Addresses><Phones></Phones></ContactInformation><Description> <DriverLicense> <Number></Number> <State></State> <SocialSecurityId></SocialSecurityId> </DriverLicense> <Gender Id=""-1"" ></Gender><Race Id=""-1"" ></Race><Height></Height><Weight></Weight><HairColor Id=""-1"" ></HairColor><EyeColor Id=""-1"" ></EyeColor></Description></Person><Business  > <Name></Name> <Type></Type><Addresses> </Addresses><Phones></Phones></Business><AgencyRepresentatives  >  <Name>   <First></First>  <Middle></Middle>  <Last></Last></Name><Title></Title><BadgeNumber></BadgeNumber><Agency Id=""-1""></Agency></AgencyRepresentatives></Entity><AdditionalInfo ><DistinguishingFeatures></DistinguishingFeatures><KnownAssociates></KnownAssociates><Cautions></Cautions><NickNames></NickNames><OtherIdNumbers></OtherIdNumbers></AdditionalInfo><Arrested HasArrestedInfo="""" HasForcedInfo="""" > <ArrestInfo>  <WasSubjectArrested Id=""-1""></WasSubjectArrested> <DateOfArrest>  <Date></Date>  <Time></Time></DateOfArrest><SubjectResist Id=""-1""></SubjectResist> <HandcuffsUsed Id=""-1""></HandcuffsUsed><ReasonForArrest></ReasonForArrest></ArrestInfo> <OffenderForceUsed>  <ForceUsedByOffender Id=""-1""></ForceUsedByOffender></OffenderForceUsed><OfficerForceUsed></OfficerForceUsed><ForceComment></ForceComment></Arrested><InjuryInfo HasInjuryInfo=""""> <InjuryType Id=""-1""></InjuryType><InjuryStatus Id=""-1""></InjuryStatus><Description></Description><WearingGlasses Id=""-1""></WearingGlasses><WearingContacts Id=""-1""></WearingContacts><CarryingPackages Id=""-1""></CarryingPackages><NoOfPackages></NoOfPackages> <ShoeType></ShoeType><HeelType></HeelType><HeelHeight></HeelHeight><NameOfSpouseOrCompanion></NameOfSpouseOrCompanion><PhysicalDevice Id=""-1""></PhysicalDevice> <WasFamilyFriendNotified Id=""-1""></WasFamilyFriendNotified> <WasTreatmentOffered Id=""-1""></WasTreatmentOffered><Refused Id=""-1""></Refused><PhysicianReferred Id=""-1""></PhysicianReferred><ReferredReason></ReferredReason><TakenToHospital Id=""-1""></TakenToHospital><WhatHospital Id=""-1""></WhatHospital><TransportingAgency Id=""-1""></TransportingAgency><UnitNo></UnitNo><TimeOfTransport></TimeOfTransport><CheckThoseThatApply>  <SlurredSpeech></SlurredSpeech> <OdorOfAlcohol></OdorOfAlcohol><StaggeredGait></StaggeredGait><BloodShotEyes></BloodShotEyes></CheckThoseThatApply></InjuryInfo><TressPasserInfo HasTressPasserInfo=""""> <ExpireDate></ExpireDate><Quickdate></Quickdate><BarredFrom></BarredFrom><PoliceReferencedNo></PoliceReferencedNo><PrimaryPoliceOfficer></PrimaryPoliceOfficer><ReasonForBarring Id=""-1"" ></ReasonForBarring><AdditionalComments></AdditionalComments></TressPasserInfo><RestrainingInfo HasRestrainingInfo=""""> <RestrainingOrderIssued Id=""-1""></RestrainingOrderIssued><IssuingCourt></IssuingCourt><RestrainingOrderNo></RestrainingOrderNo><DateRestrainingExpire></DateRestrainingExpire><ConditionsOfRestainingOrder></ConditionsOfRestainingOrder><Victim Id=""-1"" ></Victim></RestrainingInfo></Contact>"
    End Sub

    ''' <summary>
    ''' Builds the full contact XML. It first stamps the ids onto the Contact and Entity elements,
    ''' then has each section save method fill in its own part. Each of those methods re-parses
    ''' hdnXML.Value, which is why the stamped document is written back before they run. The order
    ''' of the section calls only matters if two sections ever touch the same element.
    ''' </summary>
    Private Sub SaveXML()

        'Building starting point of XML
        Dim doc As XmlDocument = New XmlDocument()
        ' With no resolver, loading text posted back through the hidden field cannot fetch
        ' external DTDs or entities.
        doc.XmlResolver = Nothing
        doc.LoadXml(hdnXML.Value)
        'get the root of the Xml
        Dim root As XmlElement = doc.DocumentElement
        Dim node As XmlElement = CType(root.SelectSingleNode("/Contact"), XmlElement)
        'Setting basic attributes to identify the Entity.
        If Me.ViewState("entityid") <> 0 Then
            node.SetAttribute("entityId", Me.ViewState("entityid").ToString())
            node.SetAttribute("IsNewContact", "False")
        End If
        ' An IsDeleted value of True is kept once set. Any other value, including a missing
        ' attribute, becomes False.
        If Not node.GetAttribute("IsDeleted") = "True" Then
            node.SetAttribute("IsDeleted", "False")
        End If

        'Creating  general Entity info
        node = CType(root.SelectSingleNode("/Contact/Entity"), XmlElement)
        If Me.ViewState("entityid") <> 0 Then
            node.SetAttribute("Id", Me.ViewState("entityid").ToString())
        End If
        ' With EntityTypeId 0 the Type attribute is left as it was. With 100 it becomes "100".
        If Me.ViewState("EntityTypeId") <> 0 Then
            node.SetAttribute("Type", Me.ViewState("EntityTypeId").ToString())
        End If
        node.SetAttribute("IsNewEntity", "False") 'because this entity is already exist in data base.
        ' This must come before the section saves below, because each of them reloads hdnXML.Value
        ' and would otherwise lose the attributes set above.
        hdnXML.Value = root.OuterXml

        SaveXMLPersonNAD()
        SaveXMLBusinessInfo()
        SaveXMLAgencyRepresentative()
        SaveXMLInjuryInfo()
        SaveXMLArrestedInfo()
        SaveXMLTresspassOrRestraining()

        ' Convert.ToBoolean of a missing ViewState entry (Nothing) gives False. StateBag.Add
        ' overwrites an existing key, so PageXML always ends up as either the current XML or an
        ' empty string.
        If Convert.ToBoolean(Me.ViewState("isPopUp")) = True Then
            Me.ViewState.Add("PageXML", hdnXML.Value)

        Else
            Me.ViewState.Add("PageXML", String.Empty)
        End If
    End Sub
#Region "SaveXMLForEachForm"
#Region "Person-NAD"
    ''' <summary>
    ''' Copies the person's name, birth date, age and description fields into the Person section.
    ''' Each drop-down is stored twice: its visible text goes into the element text and its value
    ''' goes into an Id attribute.
    ''' </summary>
    Private Sub SaveXMLPersonNAD()
        Dim xd As XmlDocument = New XmlDocument()
        xd.XmlResolver = Nothing
        xd.LoadXml(hdnXML.Value)
        'get the root of the Xml
        Dim root As XmlElement = xd.DocumentElement


        ' Setting InnerText replaces whatever text the element held, so repeated saves overwrite
        ' values instead of appending to them.
        root.SelectSingleNode("/Contact/Entity/Person/ContactType").InnerText = ddlContactType.SelectedText
        Dim ContactTypeid As XmlAttribute = xd.CreateAttribute("Id")
        ContactTypeid.InnerText = ddlContactType.SelectedValue
        ' Attributes.Append removes an existing attribute with the same name before adding the new
        ' one. The template's Id="-1" is therefore replaced, for example with Id="3" when the item
        ' with value 3 is selected, instead of ending up with two Id attributes.
        root.SelectSingleNode("/Contact/Entity/Person/ContactType").Attributes.Append(ContactTypeid)

        root.SelectSingleNode("/Contact/Entity/Person/ContactInformation/Name/FirstName").InnerText = tbFirstName.Text
        root.SelectSingleNode("/Contact/Entity/Person/ContactInformation/Name/MiddleName").InnerText = tbMiddleName.Text
        root.SelectSingleNode("/Contact/Entity/Person/ContactInformation/Name/LastName").InnerText = tbLastName.Text

        root.SelectSingleNode("/Contact/Entity/Person/ContactInformation/DateOfBirth").InnerText = dateDOB.Text
        ' The age comes from the label's displayed text, so the XML gets whatever value the label
        ' holds when this runs.
        root.SelectSingleNode("/Contact/Entity/Person/ContactInformation/Age").InnerText = lblPersonAge.Text

        root.SelectSingleNode("/Contact/Entity/Person/Description/DriverLicense/Number").InnerText = tbDriversLicense.Text
        root.SelectSingleNode("/Contact/Entity/Person/Description/DriverLicense/State").InnerText = tbDriversLicenseState.Text
        root.SelectSingleNode("/Contact/Entity/Person/Description/DriverLicense/SocialSecurityId").InnerText = tbSSNumber.Text

        root.SelectSingleNode("/Contact/Entity/Person/Description/Gender").InnerText = ddlGender.SelectedText
        Dim Genderid As XmlAttribute = xd.CreateAttribute("Id")
        Genderid.InnerText = ddlGender.SelectedValue
        root.SelectSingleNode("/Contact/Entity/Person/Description/Gender").Attributes.Append(Genderid)

        root.SelectSingleNode("/Contact/Entity/Person/Description/Race").InnerText = ddlRace.SelectedText
        Dim Raceid As XmlAttribute = xd.CreateAttribute("Id")
        Raceid.InnerText = ddlRace.SelectedValue
        root.SelectSingleNode("/Contact/Entity/Person/Description/Race").Attributes.Append(Raceid)

        root.SelectSingleNode("/Contact/Entity/Person/Description/Height").InnerText = tbHeight.Text
        root.SelectSingleNode("/Contact/Entity/Person/Description/Weight").InnerText = tbWeight.Text

        root.SelectSingleNode("/Contact/Entity/Person/Description/HairColor").InnerText = ddlHaircolor.SelectedText
        Dim Haircolorid As XmlAttribute = xd.CreateAttribute("Id")
        Haircolorid.InnerText = ddlHaircolor.SelectedValue
        root.SelectSingleNode("/Contact/Entity/Person/Description/HairColor").Attributes.Append(Haircolorid)


        root.SelectSingleNode("/Contact/Entity/Person/Description/EyeColor").InnerText = ddlEyeColor.SelectedText
        Dim Eyecolorid As XmlAttribute = xd.CreateAttribute("Id")
        Eyecolorid.InnerText = ddlEyeColor.SelectedValue
        root.SelectSingleNode("/Contact/Entity/Person/Description/EyeColor").Attributes.Append(Eyecolorid)

        hdnXML.Value = root.OuterXml
    End Sub

#End Region


#Region "AddPhone"
    ''' <summary>
    ''' Adds a phone under the person's Phones element, tagged with the given database id.
    ''' IsUpdatedDB is True, and IsDeleted is False so the delete method can flip it later. Nothing
    ''' checks for duplicates: adding the same Id twice gives two Phone nodes, and DeletePersonPhone
    ''' marks only the first one.
    ''' </summary>
    Private Sub AddPersonPhone(ByVal Id As String)

        Dim doc As XmlDocument = New XmlDocument()
        doc.XmlResolver = Nothing
        doc.LoadXml(hdnXML.Value)
        'get the root of the Xml
        Dim root As XmlElement = doc.DocumentElement
        Dim phones As XmlElement = CType(root.SelectSingleNode("/Contact/Entity/Person/ContactInformation/Phones"), XmlElement)
        Dim phone As XmlElement = doc.CreateElement("Phone")
        phone.SetAttribute("Id", Id)
        phone.SetAttribute("IsUpdatedDB", "True")
        phone.SetAttribute("IsDeleted", "False")
        Dim number As XmlElement = doc.CreateElement("Number")
        Dim ext As XmlElement = doc.CreateElement("Extension")
        Dim phonetype As XmlElement = doc.CreateElement("Type")
        number.InnerText = tbPhoneNumber.Text
        ext.InnerText = tbPhoneExt.Text
        phonetype.InnerText = ddlPhoneType.SelectedText
        phonetype.SetAttribute("Id", ddlPhoneType.SelectedValue.ToString())
        phone.AppendChild(number)
        phone.AppendChild(ext)
        phone.AppendChild(phonetype)
        phones.AppendChild(phone)
        hdnXML.Value = root.OuterXml

    End Sub
#End Region


#Region "DeletePhone"
    Private Sub DeletePersonPhone(ByVal Id As String)
        Dim doc As XmlDocument = New XmlDocument()
        doc.XmlResolver = Nothing
        doc.LoadXml(hdnXML.Value)
        'get the root of the Xml
        Dim root As XmlElement = doc.DocumentElement

        ' Rows are flagged as deleted rather than removed from the XML. An id with no matching
        ' Phone leaves the document unchanged, although it is still written back to the field.
        Dim deleteElement As XmlElement = CType(root.SelectSingleNode("/Contact/Entity/Person/ContactInformation/Phones/Phone[@Id='" + Id + "']"), XmlElement)
        If Not (deleteElement Is Nothing) Then

            deleteElement.SetAttribute("IsDeleted", "True")

        End If
        hdnXML.Value = root.OuterXml

    End Sub
#End Region
#Region "DistinguishingFeature"
    ''' <summary>
    ''' Adds a Feature under AdditionalInfo/DistinguishingFeatures. It follows the same pattern as
    ''' phones: the id and flags are attributes, the drop-down text and value go into FeatureType,
    ''' and the free text goes into Description.
    ''' </summary>
    Private Sub AddDistinguishingFeature(ByVal Id As String)
        Dim doc As XmlDocument = New XmlDocument()
        doc.XmlResolver = Nothing
        doc.LoadXml(hdnXML.Value)
        'get the root of the Xml
        Dim root As XmlElement = doc.DocumentElement
        Dim Features As XmlElement = CType(root.SelectSingleNode("/Contact/AdditionalInfo/DistinguishingFeatures"), XmlElement)
        Dim Feature As XmlElement = doc.CreateElement("Feature")
        Feature.SetAttribute("Id", Id)
        Feature.SetAttribute("IsUpdatedDB", "True")
        Feature.SetAttribute("IsDeleted", "False")
        Dim Type As XmlElement = doc.CreateElement("FeatureType")
        Dim [Description] As XmlElement = doc.CreateElement("Description")
        Type.InnerText = ddlDistinguishingFeature.SelectedText
        Type.SetAttribute("Id", ddlDistinguishingFeature.SelectedValue.ToString())
        [Description].InnerText = tbFeatureDescription.Text
        Feature.AppendChild(Type)
        Feature.AppendChild([Description])
        Features.AppendChild(Feature)

        hdnXML.Value = root.OuterXml
    End Sub

    ''' <summary>
    ''' Marks the feature with the given id as deleted. The Feature node stays in the XML with
    ''' IsDeleted set to True.
    ''' </summary>
    Private Sub DeleteDistinguishingFeature(ByVal Id As String)
        Dim doc As XmlDocument = New XmlDocument()
        doc.XmlResolver = Nothing
        doc.LoadXml(hdnXML.Value)
        'get the root of the Xml
        Dim root As XmlElement = doc.DocumentElement
        Dim deleteElement As XmlElement = CType(root.SelectSingleNode("/Contact/AdditionalInfo/DistinguishingFeatures/Feature[@Id='" + Id + "']"), XmlElement)
        If Not (deleteElement Is Nothing) Then
            deleteElement.SetAttribute("IsDeleted", "True")
        End If
        hdnXML.Value = root.OuterXml


    End Sub
#End Region
#Region "KnownAssociates"
    ''' <summary>
    ''' Adds an Associate under AdditionalInfo/KnownAssociates. The selected relation goes into
    ''' RelationToContact, with its text as content and its value as the Id attribute, and the name
    ''' goes into AssociateName.
    ''' </summary>
    Private Sub AddKnownAssociates(ByVal Id As String)

        Dim doc As XmlDocument = New XmlDocument()
        doc.XmlResolver = Nothing
        doc.LoadXml(hdnXML.Value)
        'get the root of the Xml
        Dim root As XmlElement = doc.DocumentElement
        Dim Associates As XmlElement = CType(root.SelectSingleNode("/Contact/AdditionalInfo/KnownAssociates"), XmlElement)
        Dim Associate As XmlElement = doc.CreateElement("Associate")
        Associate.SetAttribute("Id", Id)
        Associate.SetAttribute("IsUpdatedDB", "True")
        Associate.SetAttribute("IsDeleted", "False")
        Dim Relation As XmlElement = doc.CreateElement("RelationToContact")
        Dim Name As XmlElement = doc.CreateElement("AssociateName")
        Relation.InnerText = ddlAssociateType.SelectedText
        Relation.SetAttribute("Id", ddlAssociateType.SelectedValue.ToString())
        Name.InnerText = tbAssociateName.Text
        Associate.AppendChild(Relation)
        Associate.AppendChild(Name)
        Associates.AppendChild(Associate)
        hdnXML.Value = root.OuterXml
    End Sub

    ''' <summary>
    ''' Flags the associate with the given id as deleted. If no associate has that id, nothing
    ''' changes except that the document is re-serialized.
    ''' </summary>
    Private Sub DeleteKnownAssociates(ByVal Id As String)
        Dim doc As XmlDocument = New XmlDocument()
        doc.XmlResolver = Nothing
        doc.LoadXml(hdnXML.Value)
        'get the root of the Xml
        Dim root As XmlElement = doc.DocumentElement
        Dim deleteElement As XmlElement = CType(root.SelectSingleNode("/Contact/AdditionalInfo/KnownAssociates/Associate[@Id='" + Id + "']"), XmlElement)
        If Not (deleteElement Is Nothing) Then
            deleteElement.SetAttribute("IsDeleted", "True")
        End If
        hdnXML.Value = root.OuterXml
    End Sub
#End Region
#Region "AddCautions"
    ''' <summary>
    ''' Adds a Caution under AdditionalInfo/Cautions. The selected caution type goes into
    ''' CautionType with an Id attribute, and the note text goes into Note. These entries are
    ''' separate from the address caution that InsertAddress sends to the database.
    ''' </summary>
    Private Sub AddCautions(ByVal Id As String)

        Dim doc As XmlDocument = New XmlDocument()
        doc.XmlResolver = Nothing
        doc.LoadXml(hdnXML.Value)
        'get the root of the Xml
        Dim root As XmlElement = doc.DocumentElement
        Dim Cautions As XmlElement = CType(root.SelectSingleNode("/Contact/AdditionalInfo/Cautions"), XmlElement)
        Dim Caution As XmlElement = doc.CreateElement("Caution")
        Caution.SetAttribute("Id", Id)
        Caution.SetAttribute("IsUpdatedDB", "True")
        Caution.SetAttribute("IsDeleted", "False")
        Dim Type As XmlElement = doc.CreateElement("CautionType")
        Dim Note As XmlElement = doc.CreateElement("Note")
        Type.InnerText = ddlCautionType.SelectedText
        Type.SetAttribute("Id", ddlCautionType.SelectedValue.ToString())
        Note.InnerText = tbCaution.Text
        Caution.AppendChild(Type)
        Caution.AppendChild(Note)
        Cautions.AppendChild(Caution)
        hdnXML.Value = root.OuterXml
    End Sub
#End Region
#End Region

End Class
