#Region "Imports"

Imports System
Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.Mail
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Xml
Imports System.Xml.XPath
Imports System.Xml.Xsl

#End Region

Partial Public Class CaseReportMain
    Inherits BasePage

#Region "Mehthods"
#Region "XML"

    ''' <summary>
    ''' Builds and fills an XML case report that lives in the hidden field hdnXML between requests.
    ''' MakeInitialXML writes a blank ReportMainInfo skeleton. Its root attributes come from
    ''' ViewState and Session. It has one section per report area, with empty elements and Id="-1"
    ''' on every coded element. SaveXML runs a fixed sequence of section saves. SaveMain parses the
    ''' hidden field, copies the page's case-level controls into CaseMainInfo, and writes the
    ''' document back to hdnXML.Value. The XPath paths in SaveMain must match the element names in
    ''' the skeleton exactly, including spellings such as IsSupervisiorNotified and Appartment,
    ''' because SelectSingleNode returns Nothing for a path it cannot find.
    ''' </summary>
    Private Sub MakeInitialXML(ByVal reportType As String, ByVal groupName As String, ByVal reportStatus As String)


        ' ViewState("reportid") and ViewState("groupid") must already be set, because calling
        ' ToString on a missing entry throws. reportType must be a numeric string, because it is
        ' passed through Convert.ToInt32 for the report name. Only GroupName has "&" replaced by
        ' "&amp;". The other values are inserted into the markup as they are, so they must not
        ' contain quotes, ampersands or angle brackets, or the later LoadXml in SaveMain cannot
        ' parse the string. Recorder joins the first and last names with no separator, so "first"
        ' and "last" give "firstlast". IsNewReport, IsDeleted and IsFinished always start as
        ' "False".
        hdnXML.Value = "<ReportMainInfo ReportId=" & """" & Me.ViewState("reportid").ToString & """" & " GroupId=" & """" & Me.ViewState("groupid").ToString & """" & _
                        " GroupName=" & """" & ZENMERELGlobals.GetGroupName(Convert.ToInt32(Me.ViewState("groupid"))).Replace("&", "&amp;") & """" & " ReportType=" & """" & reportType & """" & " ReportName = " & """" & ZENMERELGlobals.GetReportName(Convert.ToInt32(reportType)) & """" & _
                        " IsNewReport= " & """" & "False" & """" & " Recorder=" & """" & Session("userfirstName") & Session("userlastName") & """" & " RecorderId=" & """" & Session("userguid") & """" & " RecordDate= " & """" & ZENMERELGlobals.GetClientDate() & """" & " ReportStatus=" & """" & reportStatus & """" & " IsDeleted=" & """" & "False" & """" & _
                        " IsFinished=" & """" & "False" & """" & " >" & _
                        "	<CaseMainInfo>" & _
                        "		<CaseNumber></CaseNumber>" & _
                        "		<Prefix></Prefix>" & _
                        "		<Reference></Reference>" & _
                        "		<IsConfidential></IsConfidential>" & _
                        "		<IsJuvenileRelated></IsJuvenileRelated>" & _
                        "      <IsDomesticViolenceRelated></IsDomesticViolenceRelated>" & _
                        "		<ReportRecorder></ReportRecorder>" & _
                        "		<Synopsis></Synopsis>" & _
                        "		<IncidentDiscoveredAt><Date></Date><Time></Time></IncidentDiscoveredAt>" & _
                        "		<IncidentOccuredBetween>" & _
                        "          <StartDate></StartDate>" & _
                        "          <EndDate></EndDate>" & _
                        "			<StartTime></StartTime>" & _
                        "			<EndTime></EndTime>" & _
                        "		</IncidentOccuredBetween>" & _
                        "		<Disposition Id=""-1""></Disposition>" & _
                        "		<Location Id=""-1"" > </Location>" & _
                        "		<SpecificLocation>" & _
                        "			<StreetNumber></StreetNumber>" & _
                        "			<Direction Id=""-1""></Direction>" & _
                        "			<StreetName></StreetName>" & _
                        "			<StreetType Id=""-1""></StreetType>" & _
                        "			<Appartment></Appartment>" & _
                        "		</SpecificLocation>" & _
                        "		<IsSupervisiorNotified Id=""-1""></IsSupervisiorNotified>" & _
                        "		<SupervisorOnDuty Id=""-1""></SupervisorOnDuty>" & _
                        "      <ReportIncidents></ReportIncidents>" & _
                        "      <IncidentCost></IncidentCost>" & _
                        "		<UCRInformation>" & _
                        "			<UCRRelatedCode Id=""-1""></UCRRelatedCode>" & _
                        "			<UCRDisposition Id=""-1""></UCRDisposition>" & _
                        "			<ExceptionallyClearedType  Id=""-1""></ExceptionallyClearedType>" & _
                        "		</UCRInformation>" & _
                        "      <HateCrimeIncidents IsHateCrimeRelated=""False""></HateCrimeIncidents>" & _
                        "	</CaseMainInfo>" & _
                        "	<AlarmInfo HasAlarmInfo=""False"" > " & _
                        "		<FalseAlarm></FalseAlarm>" & _
                        "		<AlarmLocation></AlarmLocation>" & _
                        "		<OfficerArrivedTime>" & _
                        "          <Date></Date> " & _
                        "          <Time></Time> " & _
                        "      </OfficerArrivedTime>" & _
                        "		<KeyholderArrivedTime>" & _
                        "      <Date></Date>" & _
                        "       <Time></Time>" & _
                        "     </KeyholderArrivedTime>" & _
                        "		<KeyholderDepartureTime>" & _
                        "       <Date></Date>" & _
                        "       <Time></Time>" & _
                        "      </KeyholderDepartureTime>" & _
                        "		<AlarmType Id=""-1""></AlarmType>" & _
                        "		<AlarmTrigger></AlarmTrigger>" & _
                        "		<AlarmStarter Id=""-1""></AlarmStarter>" & _
                        "		<KeyholdersName Id=""-1""></KeyholdersName>" & _
                        "		<KeyholderIdType Id=""-1""></KeyholderIdType>" & _
                        "		<IDNumberInfo></IDNumberInfo>" & _
                        "	</AlarmInfo>" & _
                        "	<DamageInfo HasDamageInfo=""False"">" & _
                        "		<DamageLocation></DamageLocation>" & _
                        "		<DamagedItems></DamagedItems>" & _
                        "		<EstDamageAmount></EstDamageAmount>" & _
                        "		<SourceOfDamage></SourceOfDamage>" & _
                        "		<PersonResponsible Id=""-1"" ></PersonResponsible>" & _
                        "		<WasDamageOnPurpose Id=""-1"" ></WasDamageOnPurpose>" & _
                        "	</DamageInfo>" & _
                        "	<FireInfo HasFireInfo=""False"">" & _
                        "	    <TimeFireDeptArrived>" & _
                        "          <Date></Date>" & _
                        "          <Time></Time>" & _
                        "      </TimeFireDeptArrived>" & _
                        "	    <TimeFireControlled>" & _
                        "          <Date></Date>" & _
                        "          <Time></Time>" & _
                        "      </TimeFireControlled>" & _
                        "		<StructureType Id=""-1""></StructureType>" & _
                        "		<IgnitionLocation></IgnitionLocation>" & _
                        "		<IgnitionSource></IgnitionSource>" & _
                        "		<EstDamageAmount></EstDamageAmount>" & _
                        "		<DamagedPropertyDesc></DamagedPropertyDesc>" & _
                        "		<PersonStartedFire Id=""-1""></PersonStartedFire>" & _
                        "		<IsArsonSuspected Id=""-1""></IsArsonSuspected>" & _
                        "		<AlarmNature Id=""-1""></AlarmNature>" & _
                        "		<AlarmMethod Id=""-1""></AlarmMethod>" & _
                        "		<PersonReported Id=""-1""></PersonReported>" & _
                        "		<AlarmPoint></AlarmPoint>" & _
                        "		<AllClear></AllClear>" & _
                        "		<WasFireDeptNotified></WasFireDeptNotified>" & _
                        "		<WasSecurityDeptNotified></WasSecurityDeptNotified>" & _
                        "		<WasMaintenanceNotified></WasMaintenanceNotified>" & _
                        "		<WasAnyoneInjured Id=""-1""></WasAnyoneInjured>" & _
                        "		<DamagedItems></DamagedItems>" & _
                        "		<ItemRepairRequestNeeded></ItemRepairRequestNeeded>" & _
                        "		<SubmitDate>" & _
                        "          <Date></Date>" & _
                        "          <Time></Time>" & _
                        "      </SubmitDate>" & _
                        "		<SmokeSource></SmokeSource>" & _
                        "		<WasFireOutOnArrival></WasFireOutOnArrival>" & _
                        "		<FireExtinguishedBy></FireExtinguishedBy>" & _
                        "		<WasFireExtUsed></WasFireExtUsed>" & _
                        "		<FireExtType Id=""-1""></FireExtType>" & _
                        "		<WasFireExtCorrectType Id=""-1""></WasFireExtCorrectType>" & _
                        "		<FireExtLocation></FireExtLocation>" & _
                        "		<WasFireExtReplaced Id=""-1""></WasFireExtReplaced>" & _
                        "		<WasFirePreventable></WasFirePreventable>" & _
                        "		<HowWasFirePreventable></HowWasFirePreventable>" & _
                        "	</FireInfo>" & _
                        "	<InjuryInfo HasInjuryInfo=""False"">" & _
                        "      <InjuredPersons></InjuredPersons> " & _
                        "		<FirstAidOfficer Id=""-1""></FirstAidOfficer>" & _
                        "		<SceneOfficer Id=""-1""></SceneOfficer>" & _
                        "		<SceneNotExaminedExplain></SceneNotExaminedExplain>" & _
                        "		<LocationOfInjury></LocationOfInjury>" & _
                        "		<WasOffenderInvolved Id=""-1""></WasOffenderInvolved>" & _
                        "		<Offender Id=""-1""></Offender>" & _
                        "		<WasWellLit></WasWellLit>" & _
                        "		<WellLitExplanation></WellLitExplanation>" & _
                        "		<FirstAidGiven></FirstAidGiven>" & _
                        "		<ContributingFactors></ContributingFactors>" & _
                        "		<SurfaceType Id=""-1""></SurfaceType>" & _
                        "		<SurfaceDamage></SurfaceDamage>" & _
                        "		<SurfaceCondition></SurfaceCondition>" & _
                        "		<ForeignMaterial></ForeignMaterial>" & _
                        "		<Lighting Id=""-1""></Lighting>" & _
                        "		<Weather Id=""-1""></Weather>" & _
                        "		<Temperature></Temperature>" & _
                        "	</InjuryInfo>" & _
                        "	<TheftInfo HasTheftInfo=""False"">" & _
                        "		<IsRetailTheft></IsRetailTheft>" & _
                        "		<LocationFirstObserved></LocationFirstObserved>" & _
                        "		<TimeFirstObserved>" & _
                        "          <Date></Date>" & _
                        "          <Time></Time>" & _
                        "      </TimeFirstObserved>" & _
                        "		<LocationOfConcealment></LocationOfConcealment>" & _
                        "		<TimeOfConcealment>" & _
                        "          <Date></Date>" & _
                        "          <Time></Time>" & _
                        "      </TimeOfConcealment>" & _
                        "		<LocationOfApprehension></LocationOfApprehension>" & _
                        "		<TimeOfApprehension>" & _
                        "          <Date></Date>" & _
                        "          <Time></Time>" & _
                        "      </TimeOfApprehension>" & _
                        "		<ApprehendedBy Id=""-1""></ApprehendedBy>" & _
                        "		<MoneyOnPerson></MoneyOnPerson>" & _
                        "		<TimeSubjectEnteredOffice></TimeSubjectEnteredOffice>" & _
                        "		<TimeSubjectLeftOffice></TimeSubjectLeftOffice>" & _
                        "		<StolenItemDescription></StolenItemDescription>" & _
                        "		<StolenItemValue></StolenItemValue>" & _
                        "		<Subject Id=""-1"" ></Subject>" & _
                        "		<PoliceCaseNumber></PoliceCaseNumber>" & _
                        "      <OfficeWitnesses></OfficeWitnesses>" & _
                        "	</TheftInfo>" & _
                        "</ReportMainInfo>"

    End Sub

    ''' <summary>
    ''' Runs the section saves in a fixed order, starting with SaveMain. SaveMain loads hdnXML.Value
    ''' and stores its result back there, so hdnXML must hold well-formed XML from MakeInitialXML or
    ''' an earlier save before this is called.
    ''' </summary>
    Private Sub SaveXML()

        SaveMain()
        SaveAlarmInfo()
        SaveDamageInfo()
        SaveFireMain()
        SaveFireBuildingAutomationInfo()
        SaveFireAction()
        SaveInjuryScene()
        SaveTheftInfo()
    End Sub

    ''' <summary>
    ''' Copies the case-level inputs into the CaseMainInfo section. Plain text boxes and check boxes
    ''' set only the element text. Each list-style control sets two things: the element text gets
    ''' the control's selected text, and an Id attribute gets its SelectedValue. That way both the
    ''' label and the code are kept.
    ''' </summary>
    Private Sub SaveMain()

        Dim doc As New XmlDocument
        Dim el As XmlElement
        Dim newAttr As XmlAttribute
        Dim IsSupervisiorNotifiedIdAttr As XmlAttribute
        Dim SupervisorOnDutyIdAttr As XmlAttribute
        Dim ExceptionallyClearedTypeIdAttr As XmlAttribute
        Dim UCRDispositionIdAttr As XmlAttribute
        Dim UCRRelatedCodeIdAttr As XmlAttribute
        Dim ReportRecorderAttr As XmlAttribute

        ' LoadXml throws an XmlException if the hidden field is empty or malformed. That means
        ' MakeInitialXML, or a postback carrying previously saved XML, must have filled it first.
        doc.LoadXml(hdnXML.Value)
        el = doc.DocumentElement

        ' Every path is absolute from the document root, so it works whatever node el is. A
        ' missing element makes SelectSingleNode return Nothing, and the InnerText assignment then
        ' throws a NullReferenceException. Prefix is never written here and keeps whatever text it
        ' already had.
        el.SelectSingleNode("/ReportMainInfo/CaseMainInfo/CaseNumber").InnerText = tbCaseNumber.Text
        el.SelectSingleNode("/ReportMainInfo/CaseMainInfo/Reference").InnerText = tbCaseNumber.Text
        ' Boolean.ToString yields "True" or "False", the same spelling the skeleton uses for its
        ' flag attributes.
        el.SelectSingleNode("/ReportMainInfo/CaseMainInfo/IsConfidential").InnerText = cbIsConfidential.Checked.ToString
        el.SelectSingleNode("/ReportMainInfo/CaseMainInfo/IsJuvenileRelated").InnerText = cbIsJuvenileRelated.Checked.ToString
        el.SelectSingleNode("/ReportMainInfo/CaseMainInfo/IsDomesticViolenceRelated").InnerText = cbDomesticViolence.Checked.ToString

        ' The ReportRecorder element in the skeleton has no Id attribute. The first save adds one.
        ' On later saves, Append finds an attribute with the same name and replaces it, so the
        ' element keeps a single Id.
        el.SelectSingleNode("/ReportMainInfo/CaseMainInfo/ReportRecorder").InnerText = ddUserList.SelectedText()
        ReportRecorderAttr = doc.CreateAttribute("Id")
        ReportRecorderAttr.InnerText = ddUserList.SelectedValue
        el.SelectSingleNode("/ReportMainInfo/CaseMainInfo/ReportRecorder").Attributes.Append(ReportRecorderAttr)

        el.SelectSingleNode("/ReportMainInfo/CaseMainInfo/Synopsis").InnerText = Me.tbReportSynopsis.Text
        ' Dates and times are stored as the raw text of their controls. No parsing or format check
        ' is done here, so an empty control leaves an empty Date or Time element.
        el.SelectSingleNode("/ReportMainInfo/CaseMainInfo/IncidentDiscoveredAt/Date").InnerText = Me.dtID.Text
        el.SelectSingleNode("/ReportMainInfo/CaseMainInfo/IncidentDiscoveredAt/Time").InnerText = Me.tmID.Text
        el.SelectSingleNode("/ReportMainInfo/CaseMainInfo/IncidentOccuredBetween/StartDate").InnerText = Me.dtIOB.Text
        el.SelectSingleNode("/ReportMainInfo/CaseMainInfo/IncidentOccuredBetween/EndDate").InnerText = Me.dtIOE.Text
        el.SelectSingleNode("/ReportMainInfo/CaseMainInfo/IncidentOccuredBetween/StartTime").InnerText = Me.tmIOB.Text
        el.SelectSingleNode("/ReportMainInfo/CaseMainInfo/IncidentOccuredBetween/EndTime").InnerText = Me.tmIOE.Text

        el.SelectSingleNode("/ReportMainInfo/CaseMainInfo/Disposition").InnerText = Me.ddDisposition.SelectedText()
        ' A new attribute node is created before each Append because the newAttr variable is
        ' reused for several elements. Appending an existing attribute object to a second element
        ' would not give that element its own copy. The skeleton's Id="-1" is replaced by the
        ' selected value.
        newAttr = doc.CreateAttribute("Id")
        newAttr.InnerText = Me.ddDisposition.SelectedValue
        el.SelectSingleNode("/ReportMainInfo/CaseMainInfo/Disposition").Attributes.Append(newAttr)

        ' Setting InnerText replaces all child content, including the single space the skeleton
        ' puts inside Location. The location name comes from the control's Text rather than a
        ' selected-text call, while the Id still comes from SelectedValue.
        el.SelectSingleNode("/ReportMainInfo/CaseMainInfo/Location").InnerText = Me.Location1.Text
        Dim FirstLocationIdAttr As XmlAttribute
        FirstLocationIdAttr = doc.CreateAttribute("Id")
        FirstLocationIdAttr.InnerText = Me.Location1.SelectedValue
        el.SelectSingleNode("/ReportMainInfo/CaseMainInfo/Location").Attributes.Append(FirstLocationIdAttr)

        ' The street number and apartment are free text. Direction and street type follow the
        ' text-plus-Id pattern, so one address can hold two coded values alongside the typed
        ' parts.
        el.SelectSingleNode("/ReportMainInfo/CaseMainInfo/SpecificLocation/StreetNumber").InnerText = Me.tbStreetNumber.Text

        el.SelectSingleNode("/ReportMainInfo/CaseMainInfo/SpecificLocation/Direction").InnerText = Me.ddStreetDirection.SelectedText()
        newAttr = doc.CreateAttribute("Id")
        newAttr.InnerText = Me.ddStreetDirection.SelectedValue
        el.SelectSingleNode("/ReportMainInfo/CaseMainInfo/SpecificLocation/Direction").Attributes.Append(newAttr)

        el.SelectSingleNode("/ReportMainInfo/CaseMainInfo/SpecificLocation/StreetName").InnerText = Me.tbStreetName.Text

        el.SelectSingleNode("/ReportMainInfo/CaseMainInfo/SpecificLocation/StreetType").InnerText = Me.ddStreetType.SelectedText()
        Dim StreetTypeIdAttr As XmlAttribute
        StreetTypeIdAttr = doc.CreateAttribute("Id")
        StreetTypeIdAttr.InnerText = Me.ddStreetType.SelectedValue
        el.SelectSingleNode("/ReportMainInfo/CaseMainInfo/SpecificLocation/StreetType").Attributes.Append(StreetTypeIdAttr)

        el.SelectSingleNode("/ReportMainInfo/CaseMainInfo/SpecificLocation/Appartment").InnerText = Me.tbAptSuite.Text

        ' The manager-notified and manager-on-duty lists feed the IsSupervisiorNotified and
        ' SupervisorOnDuty elements. The element names differ from the control names, so a renamed
        ' control must be changed here rather than in the XML shape.
        el.SelectSingleNode("/ReportMainInfo/CaseMainInfo/IsSupervisiorNotified").InnerText = ddManagerNotified.SelectedText()
        IsSupervisiorNotifiedIdAttr = doc.CreateAttribute("Id")
        IsSupervisiorNotifiedIdAttr.InnerText = ddManagerNotified.SelectedValue
        el.SelectSingleNode("/ReportMainInfo/CaseMainInfo/IsSupervisiorNotified").Attributes.Append(IsSupervisiorNotifiedIdAttr)

        el.SelectSingleNode("/ReportMainInfo/CaseMainInfo/SupervisorOnDuty").InnerText = ddManagerOnDuty.SelectedText()
        SupervisorOnDutyIdAttr = doc.CreateAttribute("Id")
        SupervisorOnDutyIdAttr.InnerText = ddManagerOnDuty.SelectedValue
        el.SelectSingleNode("/ReportMainInfo/CaseMainInfo/SupervisorOnDuty").Attributes.Append(SupervisorOnDutyIdAttr)

        ' The three UCR lists write into the UCRInformation sub-element. Each one replaces its
        ' skeleton Id of "-1" with the list's SelectedValue, so an unchanged list stores whatever
        ' value its default item carries.
        el.SelectSingleNode("/ReportMainInfo/CaseMainInfo/UCRInformation/UCRRelatedCode").InnerText = ddUCRRelatedCode.SelectedText()
        UCRRelatedCodeIdAttr = doc.CreateAttribute("Id")
        UCRRelatedCodeIdAttr.InnerText = ddUCRRelatedCode.SelectedValue
        el.SelectSingleNode("/ReportMainInfo/CaseMainInfo/UCRInformation/UCRRelatedCode").Attributes.Append(UCRRelatedCodeIdAttr)

        el.SelectSingleNode("/ReportMainInfo/CaseMainInfo/UCRInformation/UCRDisposition").InnerText = ddUCRDisposition.SelectedText()
        UCRDispositionIdAttr = doc.CreateAttribute("Id")
        UCRDispositionIdAttr.InnerText = ddUCRDisposition.SelectedValue
        el.SelectSingleNode("/ReportMainInfo/CaseMainInfo/UCRInformation/UCRDisposition").Attributes.Append(UCRDispositionIdAttr)


        el.SelectSingleNode("/ReportMainInfo/CaseMainInfo/UCRInformation/ExceptionallyClearedType").InnerText = ddExceptionallyClearedType.SelectedText()
        ExceptionallyClearedTypeIdAttr = doc.CreateAttribute("Id")
        ExceptionallyClearedTypeIdAttr.InnerText = ddExceptionallyClearedType.SelectedValue
        el.SelectSingleNode("/ReportMainInfo/CaseMainInfo/UCRInformation/ExceptionallyClearedType").Attributes.Append(ExceptionallyClearedTypeIdAttr)

        ' OuterXml of the root element serializes the whole report. The skeleton has no XML
        ' declaration, so nothing is lost by not serializing the document node. Text set through
        ' InnerText is escaped on output, so user input containing "&" or "<" survives the next
        ' LoadXml. Storing the result back in hdnXML lets the next reader of the field see these
        ' changes.
        hdnXML.Value = el.OuterXml


    End Sub

#End Region
#End Region
End Class
