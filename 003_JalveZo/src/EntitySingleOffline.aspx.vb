Imports System.Data.SqlClient
Imports System.Xml
Imports System.Web.UI.WebControls

Partial Public Class EntitySingleOffline
  Inherits System.Web.UI.Page

  ''' <summary>
  ''' This is public and held as text, so any code holding the page can read or replace it.
  ''' Compare it as a string, not as a number.
  ''' </summary>
  Public ItemType As String = "106"
  ''' <summary>
  ''' The connection is created with no connection string, so opening it throws until
  ''' ConnectionString is set. A new one is created for each request, because each request gets
  ''' its own page instance.
  ''' </summary>
  Public SqlConnection1 As New SqlConnection

  ''' <summary>
  ''' ASP.NET needs a public parameterless constructor to create the page. The field initializers
  ''' above still run before this empty body, so ItemType and SqlConnection1 are always set on a
  ''' new instance.
  ''' </summary>
  Public Sub New()
  End Sub

  ''' <summary>
  ''' The query names the report (reportid), the contact (Id, 0 for a new one) and its kind (Type:
  ''' 100 person, 101 business, 102 agency representative, 103 trespasser). The contact's XML is
  ''' started on the first request; later requests carry it in hdnXML.
  ''' </summary>
  Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
    ' The cast throws InvalidCastException if the page runs under a master of another type.
    ' Assigning MPR also attaches the Handles MPR handlers below. Page_Load runs before postback
    ' events are raised, so the save events are caught on every request.
    MPR = CType(Master, MasterPageReportOffline)
    MPR.PageUrl = "/Reporting/EntitySingle.aspx"
    PeterBlum.PetersDatePackage.Globals.Page.Licensing = "YOUR-LICENSE-KEY"
    ' This runs on every request because each new page instance starts with a connection that has
    ' no connection string. If the Application entry is absent, CType yields Nothing and the
    ' connection still cannot be opened.
    SqlConnection1.ConnectionString = CType(Application("SQLConnectionString"), String)
    MPR.GetScreenPermission()

    ' On a postback, ViewState restores these values and hdnXML carries the XML the user has
    ' already saved. Running this block again would reset both.
    If Not IsPostBack Then
      ViewState.Add("reportid", CStr(Request.Params("reportid")))
      ' A missing or empty Id gives 0, which SaveXML treats as a new contact. A non-numeric Id
      ' such as "abc" makes Integer.Parse throw FormatException.
      ViewState.Add("entityid", If(String.IsNullOrEmpty(Request.Params("Id")), 0, Integer.Parse(Request.Params("Id"))))
      ' A trespasser (Type 103, the offline menu's Add Trespasser) is a person with the trespass tab.
      Dim entityType As Integer = If(String.IsNullOrEmpty(Request.Params("Type")), 100, Integer.Parse(Request.Params("Type")))
      ' For example, Type=103 stores EntityTypeId 100 with trespasser True. Type=101 stores 101,
      ' with trespasser True only if the query also has trespasser=1. A missing Type gives 100.
      ViewState.Add("EntityTypeId", If(entityType = 103, 100, entityType))
      ' A missing trespasser parameter compares as an empty string in Visual Basic, so it yields
      ' False rather than throwing.
      ViewState.Add("trespasser", entityType = 103 OrElse Request.Params("trespasser") = "1")
      ' Pre-checking the box means SaveXML flags the trespass section as included unless the user
      ' clears it.
      cbIncludeTrespass.Checked = CBool(ViewState("trespasser"))
      MakeInitialXML()
      ' The tabs are bound only on the first request. On later requests, dlTabs relies on view
      ' state to rebuild its items, so dlTabs_PreRender still sees the same count.
      dlTabs.DataSource = TabList()
      dlTabs.DataBind()
    End If
  End Sub

  ''' <summary>
  ''' Shows the sections of the contact's kind and hides the others.
  ''' </summary>
  Private Sub Page_PreRender(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.PreRender
    ' TabList is rebuilt from ViewState on every render. The trespass panel therefore follows the
    ' trespasser flag stored on the first request, not the current state of cbIncludeTrespass.
    Dim sections As ArrayList = TabList()
    NameAddressPanel.Visible = sections.Contains("NameAddress")
    DescriptionPanel.Visible = sections.Contains("Description")
    InjuryPanel.Visible = sections.Contains("Injury")
    ForcePanel.Visible = sections.Contains("Force")
    pnlTrespassInfo.Visible = sections.Contains("Trespass")
    BusinessNamePanel.Visible = sections.Contains("BusinessName")
    AgencyRepPanel.Visible = sections.Contains("AgencyRepresentative")
    ' These cases mirror TabList. Type 100, and any other value that falls to Case Else, focuses
    ' the person's first name.
    Select Case CInt(ViewState("EntityTypeId"))
      Case 101 : MPR.ReportMenu.FirstFocusControl = tbBusinessName
      Case 102 : MPR.ReportMenu.FirstFocusControl = tbAFirstName
      Case Else : MPR.ReportMenu.FirstFocusControl = tbFirstName
    End Select
  End Sub

  ''' <summary>
  ''' PreRenderComplete fires after every control's PreRender, including the master's and the
  ''' toolbar's. Hiding the New and Finish buttons here therefore overrides any visibility those
  ''' controls set during PreRender.
  ''' </summary>
  Private Sub Page_PreRenderComplete(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.PreRenderComplete
    MPR.ReportToolBar.ButtonVisibility(ReportToolBarOffline.ToolBarButton.New, False)
    MPR.ReportToolBar.ButtonVisibility(ReportToolBarOffline.ToolBarButton.Finish, False)
  End Sub

  ''' <summary>
  ''' Each tab links to its section on the page.
  ''' </summary>
  Private Sub dlTabs_ItemDataBound(ByVal sender As Object, ByVal e As DataListItemEventArgs) Handles dlTabs.ItemDataBound
    ' ItemDataBound also fires for header, footer and separator items, where the template may lack
    ' lnkTab and DataItem is Nothing, so the null check skips them.
    Dim link As HyperLink = CType(e.Item.FindControl("lnkTab"), HyperLink)
    If Not link Is Nothing Then
      link.Text = CStr(e.Item.DataItem)
      ' For example, the item "NameAddress" gets the text NameAddress and the URL "#NameAddress".
      link.NavigateUrl = "#" & CStr(e.Item.DataItem)
    End If
  End Sub

  ''' <summary>
  ''' A contact with a single section (a business or an agency representative) shows no tabs.
  ''' </summary>
  Private Sub dlTabs_PreRender(ByVal sender As Object, ByVal e As System.EventArgs) Handles dlTabs.PreRender
    ' A business (101) yields one item and is hidden. A person yields four items, or five with
    ' Trespass, and is shown.
    dlTabs.Visible = dlTabs.Items.Count > 1
  End Sub

  ''' <summary>
  ''' Both save events run the same code. It changes only hdnXML and does not open SqlConnection1.
  ''' </summary>
  Private Sub MPR_SideButtonSaveClick() Handles MPR.SideButtonSaveClick, MPR.ReportSave
    SaveXML()
  End Sub

  ''' <summary>
  ''' The sections of the contact's kind, in the order of its tabs.
  ''' </summary>
  Private Function TabList() As ArrayList
    Dim sections As New ArrayList
    ' Only 101 and 102 are singled out. Any other stored value, including 100 and unknown ones
    ' such as 104, gets the person sections.
    Select Case CInt(ViewState("EntityTypeId"))
      Case 101
        sections.Add("BusinessName")
      Case 102
        sections.Add("AgencyRepresentative")
      Case Else
        sections.AddRange(New String() {"NameAddress", "Description", "Injury", "Force"})
        ' For example, Type=103 on the first request gives NameAddress, Description, Injury, Force
        ' and then Trespass, in that order.
        If CBool(ViewState("trespasser")) Then sections.Add("Trespass")
    End Select
    Return sections
  End Function

  ''' <summary>
  ''' The contact's XML as ReportSync reads it, with every field empty.
  ''' </summary>
  Private Sub MakeInitialXML()
    ' Every element that SaveXML looks up exists here. Removing one would make its
    ' SelectSingleNode return Nothing, so the matching line would throw NullReferenceException.
    ' Id="-1" marks a list with no choice made, and the empty attributes stay empty until SaveXML
    ' fills them.
    hdnXML.Value = "<Contact entityId= """" IsNewContact= """" IsDeleted =""False""><Entity Id = """" Type="""" IsNewEntity= """" ><Person><ContactType Id=""-1"" ></ContactType><ContactInformation><Name><FirstName></FirstName><MiddleName></MiddleName><LastName></LastName></Name><DateOfBirth></DateOfBirth><Age></Age><Addresses></Addresses><Phones></Phones></ContactInformation><Description> <DriverLicense> <Number></Number> <State></State> <SocialSecurityId></SocialSecurityId> </DriverLicense> <Gender Id=""-1"" ></Gender><Race Id=""-1"" ></Race><Height></Height><Weight></Weight><HairColor Id=""-1"" ></HairColor><EyeColor Id=""-1"" ></EyeColor></Description></Person><Business  > <Name></Name> <Type></Type><Addresses> </Addresses><Phones></Phones></Business><AgencyRepresentatives  >  <Name>   <First></First>  <Middle></Middle>  <Last></Last></Name><Title></Title><BadgeNumber></BadgeNumber><Agency Id=""-1""></Agency></AgencyRepresentatives></Entity><AdditionalInfo ><DistinguishingFeatures></DistinguishingFeatures><KnownAssociates></KnownAssociates><Cautions></Cautions><NickNames></NickNames><OtherIdNumbers></OtherIdNumbers></AdditionalInfo><Arrested HasArrestedInfo="""" HasForcedInfo="""" > <ArrestInfo>  <WasSubjectArrested Id=""-1""></WasSubjectArrested> <DateOfArrest>  <Date></Date>  <Time></Time></DateOfArrest><SubjectResist Id=""-1""></SubjectResist> <HandcuffsUsed Id=""-1""></HandcuffsUsed><ReasonForArrest></ReasonForArrest></ArrestInfo> <OffenderForceUsed>  <ForceUsedByOffender Id=""-1""></ForceUsedByOffender></OffenderForceUsed><OfficerForceUsed></OfficerForceUsed><ForceComment></ForceComment></Arrested><InjuryInfo HasInjuryInfo=""""> <InjuryType Id=""-1""></InjuryType><InjuryStatus Id=""-1""></InjuryStatus><Description></Description><WearingGlasses Id=""-1""></WearingGlasses><WearingContacts Id=""-1""></WearingContacts><CarryingPackages Id=""-1""></CarryingPackages><NoOfPackages></NoOfPackages> <ShoeType></ShoeType><HeelType></HeelType><HeelHeight></HeelHeight><NameOfSpouseOrCompanion></NameOfSpouseOrCompanion><PhysicalDevice Id=""-1""></PhysicalDevice> <WasFamilyFriendNotified Id=""-1""></WasFamilyFriendNotified> <WasTreatmentOffered Id=""-1""></WasTreatmentOffered><Refused Id=""-1""></Refused><PhysicianReferred Id=""-1""></PhysicianReferred><ReferredReason></ReferredReason><TakenToHospital Id=""-1""></TakenToHospital><WhatHospital Id=""-1""></WhatHospital><TransportingAgency Id=""-1""></TransportingAgency><UnitNo></UnitNo><TimeOfTransport></TimeOfTransport><CheckThoseThatApply>  <SlurredSpeech></SlurredSpeech> <OdorOfAlcohol></OdorOfAlcohol><StaggeredGait></StaggeredGait><BloodShotEyes></BloodShotEyes></CheckThoseThatApply></InjuryInfo><TressPasserInfo HasTressPasserInfo=""""> <ExpireDate></ExpireDate><Quickdate></Quickdate><BarredFrom></BarredFrom><PoliceReferencedNo></PoliceReferencedNo><PrimaryPoliceOfficer></PrimaryPoliceOfficer><ReasonForBarring Id=""-1"" ></ReasonForBarring><AdditionalComments></AdditionalComments></TressPasserInfo><RestrainingInfo HasRestrainingInfo=""""> <RestrainingOrderIssued Id=""-1""></RestrainingOrderIssued><IssuingCourt></IssuingCourt><RestrainingOrderNo></RestrainingOrderNo><DateRestrainingExpire></DateRestrainingExpire><ConditionsOfRestainingOrder></ConditionsOfRestainingOrder><Victim Id=""-1"" ></Victim></RestrainingInfo></Contact>"
  End Sub

  ''' <summary>
  ''' Writes what was entered into the contact's XML: drop-downs as text with the value in Id, the
  ''' contact's id once it has one, and its kind.
  ''' </summary>
  Private Sub SaveXML()
    Dim doc As New XmlDocument
    ' hdnXML comes back from the posted form. With no resolver, any DTD or external reference in
    ' it is not fetched while parsing.
    doc.XmlResolver = Nothing
    ' Malformed content makes LoadXml throw XmlException, and nothing is saved.
    doc.LoadXml(hdnXML.Value)
    Dim root As XmlElement = doc.DocumentElement
    Dim entity As XmlElement = CType(root.SelectSingleNode("/Contact/Entity"), XmlElement)
    ' A non-zero entityid means an existing contact, so its id is written both on Contact and on
    ' Entity.
    If ViewState("entityid") <> 0 Then
      root.SetAttribute("entityId", ViewState("entityid").ToString())
      root.SetAttribute("IsNewContact", "False")
      entity.SetAttribute("Id", ViewState("entityid").ToString())
      entity.SetAttribute("IsNewEntity", "False")
    Else
      ' ReportSync inserts a contact marked new; -1 is a new contact's id.
      root.SetAttribute("entityId", "-1")
      root.SetAttribute("IsNewContact", "True")
      ' In this branch Entity's Id attribute is left as it already is in the XML, which is empty
      ' when the XML comes from MakeInitialXML.
      entity.SetAttribute("IsNewEntity", "True")
    End If
    ' Type is the stored kind, so a trespasser is written as 100, not 103.
    entity.SetAttribute("Type", ViewState("EntityTypeId").ToString())

    SetItem(root, "/Contact/Entity/Person/ContactType", ddlContactType)
    ' Every section is written whatever the contact's kind, so a business still gets its person
    ' fields. Empty text boxes write empty strings.
    root.SelectSingleNode("/Contact/Entity/Person/ContactInformation/Name/FirstName").InnerText = tbFirstName.Text
    root.SelectSingleNode("/Contact/Entity/Person/ContactInformation/Name/MiddleName").InnerText = tbMiddleName.Text
    root.SelectSingleNode("/Contact/Entity/Person/ContactInformation/Name/LastName").InnerText = tbLastName.Text
    root.SelectSingleNode("/Contact/Entity/Person/ContactInformation/DateOfBirth").InnerText = dateDOB.Text
    SetItem(root, "/Contact/Entity/Person/Description/Gender", ddlGender)
    SetItem(root, "/Contact/Entity/Person/Description/Race", ddlRace)
    root.SelectSingleNode("/Contact/Entity/Person/Description/Height").InnerText = tbHeight.Text
    root.SelectSingleNode("/Contact/Entity/Person/Description/Weight").InnerText = tbWeight.Text
    SetItem(root, "/Contact/Entity/Person/Description/HairColor", ddlHaircolor)
    SetItem(root, "/Contact/Entity/Person/Description/EyeColor", ddlEyeColor)

    ' The business and agency representative fields are likewise written for every kind of
    ' contact.
    root.SelectSingleNode("/Contact/Entity/Business/Name").InnerText = tbBusinessName.Text
    SetItem(root, "/Contact/Entity/Business/Type", ddBusinessType)
    root.SelectSingleNode("/Contact/Entity/AgencyRepresentatives/Name/First").InnerText = tbAFirstName.Text
    root.SelectSingleNode("/Contact/Entity/AgencyRepresentatives/Name/Middle").InnerText = tbAMiddleName.Text
    root.SelectSingleNode("/Contact/Entity/AgencyRepresentatives/Name/Last").InnerText = tbALastName.Text

    ' Each flag is set before its section's fields, but the fields are written whether or not the
    ' box is checked.
    SetInclude(root, "/Contact/InjuryInfo", "HasInjuryInfo", cbIncludeInjury)
    SetItem(root, "/Contact/InjuryInfo/InjuryType", ddlInjuryType)
    SetItem(root, "/Contact/InjuryInfo/InjuryStatus", ddlInjuryStatus)
    root.SelectSingleNode("/Contact/InjuryInfo/Description").InnerText = tbInjuryDescription.Text
    SetItem(root, "/Contact/InjuryInfo/WearingGlasses", ddlInjuryWearingGlasses)
    SetItem(root, "/Contact/InjuryInfo/WearingContacts", ddlInjuryWearingContacts)
    SetItem(root, "/Contact/InjuryInfo/CarryingPackages", ddlInjuryCarryingPackages)
    root.SelectSingleNode("/Contact/InjuryInfo/NoOfPackages").InnerText = tbInjuryNumPackages.Text
    root.SelectSingleNode("/Contact/InjuryInfo/ShoeType").InnerText = tbInjuryShoeType.Text
    root.SelectSingleNode("/Contact/InjuryInfo/HeelType").InnerText = tbInjuryHeelType.Text
    root.SelectSingleNode("/Contact/InjuryInfo/HeelHeight").InnerText = tbInjuryHeelHeight.Text
    root.SelectSingleNode("/Contact/InjuryInfo/NameOfSpouseOrCompanion").InnerText = tbInjurySpouseName.Text
    SetItem(root, "/Contact/InjuryInfo/PhysicalDevice", ddlInjuryPhysicalDevice)
    SetItem(root, "/Contact/InjuryInfo/WasFamilyFriendNotified", ddlInjuryFamilyFriendNotified)
    SetItem(root, "/Contact/InjuryInfo/WasTreatmentOffered", ddlInjuryMedicalOffered)
    SetItem(root, "/Contact/InjuryInfo/Refused", ddlInjuryMedicalRefused)
    SetItem(root, "/Contact/InjuryInfo/PhysicianReferred", ddlInjuryPhysicianReferred)
    root.SelectSingleNode("/Contact/InjuryInfo/ReferredReason").InnerText = tbInjuryNoRefReason.Text
    SetItem(root, "/Contact/InjuryInfo/TakenToHospital", ddlInjuryTakenToHospital)
    SetItem(root, "/Contact/InjuryInfo/WhatHospital", ddlInjuryHospital)
    SetItem(root, "/Contact/InjuryInfo/TransportingAgency", ddlInjuryTransportingAgency)
    root.SelectSingleNode("/Contact/InjuryInfo/UnitNo").InnerText = tbInjuryUnitNumber.Text
    root.SelectSingleNode("/Contact/InjuryInfo/TimeOfTransport").InnerText = timeInjuryTransport.Text
    ' CStr of a Boolean yields "True" or "False", so each of these elements always holds one of
    ' those two words.
    root.SelectSingleNode("/Contact/InjuryInfo/CheckThoseThatApply/SlurredSpeech").InnerText = CStr(cbInjurySlurred.Checked)
    root.SelectSingleNode("/Contact/InjuryInfo/CheckThoseThatApply/OdorOfAlcohol").InnerText = CStr(cbInjuryOdor.Checked)
    root.SelectSingleNode("/Contact/InjuryInfo/CheckThoseThatApply/StaggeredGait").InnerText = CStr(cbInjuryGait.Checked)
    root.SelectSingleNode("/Contact/InjuryInfo/CheckThoseThatApply/BloodShotEyes").InnerText = CStr(cbInjuryBloodshot.Checked)

    SetInclude(root, "/Contact/Arrested", "HasArrestedInfo", cbIncludeArrest)
    ' The Arrested element carries two flags: one for the arrest box and one for the force box.
    SetInclude(root, "/Contact/Arrested", "HasForcedInfo", cbIncludeForce)
    SetItem(root, "/Contact/Arrested/ArrestInfo/WasSubjectArrested", ddIsArrested)
    ' The date is written only when the picker has a value. An empty picker leaves whatever Date
    ' already held in hdnXML. ToShortDateString follows the current thread's culture.
    If Not dateArrest.xIsEmpty Then root.SelectSingleNode("/Contact/Arrested/ArrestInfo/DateOfArrest/Date").InnerText = dateArrest.xDate.ToShortDateString()
    ' The time is copied as text on every save, even when empty.
    root.SelectSingleNode("/Contact/Arrested/ArrestInfo/DateOfArrest/Time").InnerText = timeArrest.Text
    SetItem(root, "/Contact/Arrested/ArrestInfo/SubjectResist", ddArrestResist)
    SetItem(root, "/Contact/Arrested/ArrestInfo/HandcuffsUsed", ddArrestHandcuffs)
    root.SelectSingleNode("/Contact/Arrested/ArrestInfo/ReasonForArrest").InnerText = tbArrestReason.Text
    SetItem(root, "/Contact/Arrested/OffenderForceUsed/ForceUsedByOffender", ddlOffenderForce)
    root.SelectSingleNode("/Contact/Arrested/ForceComment").InnerText = tbForceComments.Text

    SetInclude(root, "/Contact/TressPasserInfo", "HasTressPasserInfo", cbIncludeTrespass)
    ' As with the arrest date, an empty picker leaves the expiry date already in the XML.
    If Not dtTresExp.xIsEmpty Then root.SelectSingleNode("/Contact/TressPasserInfo/ExpireDate").InnerText = dtTresExp.xDate.ToShortDateString()
    root.SelectSingleNode("/Contact/TressPasserInfo/BarredFrom").InnerText = tbBarredFrom.Text
    root.SelectSingleNode("/Contact/TressPasserInfo/PoliceReferencedNo").InnerText = tbPoliceRefNum.Text
    root.SelectSingleNode("/Contact/TressPasserInfo/PrimaryPoliceOfficer").InnerText = tbPoliceOfficer.Text
    ' Only the Id attribute is set for this list. The element's text is left as it was.
    CType(root.SelectSingleNode("/Contact/TressPasserInfo/ReasonForBarring"), XmlElement).SetAttribute("Id", CStr(ddtReason.SelectedValue))
    root.SelectSingleNode("/Contact/TressPasserInfo/AdditionalComments").InnerText = tbTresCond.Text

    SetInclude(root, "/Contact/RestrainingInfo", "HasRestrainingInfo", cbIncludeRestrain)
    SetItem(root, "/Contact/RestrainingInfo/RestrainingOrderIssued", ddHasRestrain)
    root.SelectSingleNode("/Contact/RestrainingInfo/IssuingCourt").InnerText = tbIssueCrt.Text
    root.SelectSingleNode("/Contact/RestrainingInfo/RestrainingOrderNo").InnerText = tbRestrainNum.Text
    ' Again, the expiry date is written only when the picker is not empty.
    If Not dtRestrainExp.xIsEmpty Then root.SelectSingleNode("/Contact/RestrainingInfo/DateRestrainingExpire").InnerText = dtRestrainExp.xDate.ToShortDateString()
    root.SelectSingleNode("/Contact/RestrainingInfo/ConditionsOfRestainingOrder").InnerText = tbResCond.Text
    SetItem(root, "/Contact/RestrainingInfo/Victim", ddResVictim)
    ' Writing the whole document back means the next postback starts from this state. Elements
    ' this method never touches, such as Addresses, Phones, Age, Quickdate and AdditionalInfo,
    ' pass through unchanged.
    hdnXML.Value = root.OuterXml
  End Sub

  ''' <summary>
  ''' A section's flag: "True" when its Include box is checked, which ReportSync reads to write it.
  ''' </summary>
  Private Sub SetInclude(ByVal root As XmlElement, ByVal path As String, ByVal flag As String, ByVal include As CheckBox)
    ' For example, a checked box writes "True" and an unchecked one writes "False". A path with no
    ' matching node makes the cast yield Nothing and the call throw.
    CType(root.SelectSingleNode(path), XmlElement).SetAttribute(flag, CStr(include.Checked))
  End Sub

  ''' <summary>
  ''' Writes the list's shown text as the element's text and its value as the Id attribute. A list
  ''' with no choice made writes whatever SelectedText and SelectedValue return in that case.
  ''' </summary>
  Private Sub SetItem(ByVal root As XmlElement, ByVal path As String, ByVal list As JalteNor.ZENMERELDropDown)
    ' The path must name an existing element, otherwise item is Nothing and the next line throws.
    Dim item As XmlElement = CType(root.SelectSingleNode(path), XmlElement)
    item.InnerText = list.SelectedText
    item.SetAttribute("Id", CStr(list.SelectedValue))
  End Sub
End Class
