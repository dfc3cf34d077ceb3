Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Drawing.Printing
Imports System.Data.SqlClient
Imports System.Xml
Imports System.Web.UI.WebControls
Imports Zenmerel
Imports System.Web.UI
Imports Microsoft.VisualBasic
Imports System.Data
Imports System
Imports RKLib.ExportData
Imports Telerik.WebControls


Partial Public Class CaseReportMain
    Inherits BasePage

    Private Sub SaveIncident(ByVal Id As String)
        Dim _xmlDoc As System.Xml.XmlDocument
        Dim _xmlEL As System.Xml.XmlElement
        Dim _Node As System.Xml.XmlNode
        Dim _incident As System.Xml.XmlElement
        Dim _Name, _Attempted As System.Xml.XmlElement

        _xmlDoc = New XmlDocument
        _xmlDoc.LoadXml(hdnXML.Value)
        _xmlEL = _xmlDoc.DocumentElement

        _Node = _xmlEL.SelectSingleNode("/ReportMainInfo/CaseMainInfo/ReportIncidents")
        _incident = _xmlDoc.CreateElement("Incident")
        _incident.SetAttribute("Id", Id)
        _incident.SetAttribute("IsUpdatedDB", "True")
        _incident.SetAttribute("IsDeleted", "False")


        _Name = _xmlDoc.CreateElement("FullString")
        _Attempted = _xmlDoc.CreateElement("IsAttempted")

        _Name.InnerText = IncidentTypes1.Text
        _Attempted.InnerText = CType(cbAttempted, CheckBox).Checked.ToString()

        _incident.AppendChild(_Name)
        _incident.AppendChild(_Attempted)
        _Node.AppendChild(_incident)

        Me.hdnXML.Value = _xmlEL.OuterXml
    End Sub
    Private Sub DeleteIncident(ByVal Id As String)
        Dim _xmlDoc As System.Xml.XmlDocument
        Dim _xmlEL As System.Xml.XmlElement
        Dim _incident As System.Xml.XmlElement

        _xmlDoc = New XmlDocument
        _xmlDoc.LoadXml(hdnXML.Value)
        _xmlEL = _xmlDoc.DocumentElement

        _incident = _xmlEL.SelectSingleNode("/ReportMainInfo/CaseMainInfo/ReportIncidents/Incident[@Id='" & Id & "']")
        If Not _incident Is Nothing Then
            _incident.SetAttribute("IsDeleted", "True")
        End If
        hdnXML.Value = _xmlEL.OuterXml

    End Sub
    Private Sub SaveCost(ByVal Id As String)
        Dim _xmlDoc As System.Xml.XmlDocument
        Dim _xmlEL As System.Xml.XmlElement
        Dim _Node As System.Xml.XmlNode
        Dim _costItem As System.Xml.XmlElement
        Dim _item As System.Xml.XmlElement
        Dim _Attr As System.Xml.XmlAttribute
        Dim _Cost As System.Xml.XmlElement

        _xmlDoc = New XmlDocument
        _xmlDoc.LoadXml(hdnXML.Value)
        _xmlEL = _xmlDoc.DocumentElement

        _Node = _xmlEL.SelectSingleNode("/ReportMainInfo/CaseMainInfo/IncidentCost")
        _costItem = _xmlDoc.CreateElement("CostItem")
        _costItem.SetAttribute("Id", Id)
        _costItem.SetAttribute("IsDeleted", "False")
        _costItem.SetAttribute("IsUpdatedDB", "True")

        _item = _xmlDoc.CreateElement("Item")
        _item.InnerText = ddIncidentCost.SelectedText
        _Attr = _xmlDoc.CreateAttribute("Id")
        _Attr.InnerText = ddIncidentCost.SelectedValue
        _item.Attributes.Append(_Attr)

        _Cost = _xmlDoc.CreateElement("Cost")
        _Cost.InnerText = tbIncidentCost.Text


        _costItem.AppendChild(_item)
        _costItem.AppendChild(_Cost)
        _Node.AppendChild(_costItem)

        hdnXML.Value = _xmlEL.OuterXml
    End Sub
    Private Sub DeleteCost(ByVal Id As String)
        Dim _xmlDoc As System.Xml.XmlDocument
        Dim _xmlEL As System.Xml.XmlElement
        Dim _costItem As System.Xml.XmlElement

        _xmlDoc = New XmlDocument
        _xmlDoc.LoadXml(hdnXML.Value)
        _xmlEL = _xmlDoc.DocumentElement
        _costItem = _xmlEL.SelectSingleNode("/ReportMainInfo/CaseMainInfo/IncidentCost/CostItem[@Id='" & Id & "']")
        If Not _costItem Is Nothing Then
            _costItem.SetAttribute("IsDeleted", "True")
        End If

        hdnXML.Value = _xmlEL.OuterXml

    End Sub
    Private Sub SaveHateCrimeIncidents(ByVal Id As String)
        Dim _xmlDoc As System.Xml.XmlDocument
        Dim _xmlEL As System.Xml.XmlElement
        Dim _Node As System.Xml.XmlElement
        Dim _costItem As System.Xml.XmlElement


        _xmlDoc = New XmlDocument
        _xmlDoc.LoadXml(hdnXML.Value)
        _xmlEL = _xmlDoc.DocumentElement

        _Node = _xmlEL.SelectSingleNode("/ReportMainInfo/CaseMainInfo/HateCrimeIncidents")
        _Node.SetAttribute("IsHateCrimeRelated", CType(cbHateCrimeRelated, CheckBox).Checked.ToString())
        _costItem = _xmlDoc.CreateElement("HateCrimeIncident")
        _costItem.SetAttribute("Id", Id)
        _costItem.SetAttribute("IsDeleted", "False")
        _costItem.SetAttribute("IsUpdatedDB", "True")
        _costItem.InnerText = ddHateCrimeIncidents.SelectedText

        _Node.AppendChild(_costItem)
        hdnXML.Value = _xmlEL.OuterXml
    End Sub
    Private Sub DeleteHateCrimeIncidents(ByVal Id As String)
        Dim _xmlDoc As System.Xml.XmlDocument
        Dim _xmlEL As System.Xml.XmlElement
        Dim _costItem As System.Xml.XmlElement


        _xmlDoc = New XmlDocument
        _xmlDoc.LoadXml(hdnXML.Value)
        _xmlEL = _xmlDoc.DocumentElement

        _costItem = _xmlEL.SelectSingleNode("/ReportMainInfo/CaseMainInfo/HateCrimeIncidents/HateCrimeIncident[@Id='" & Id & "']")

        If Not _costItem Is Nothing Then
            _costItem.SetAttribute("IsDeleted", "True")
        End If
        hdnXML.Value = _xmlEL.OuterXml
    End Sub
    Private Sub SaveAlarmInfo()
        Dim _xmlDoc As System.Xml.XmlDocument
        Dim _xmlEL, _AlarmType, _AlarmStart, _KeyHolderName, _KeyHolderType As System.Xml.XmlElement


        _xmlDoc = New XmlDocument
        _xmlDoc.LoadXml(hdnXML.Value)
        _xmlEL = _xmlDoc.DocumentElement

        _AlarmType = _xmlEL.SelectSingleNode("/ReportMainInfo/AlarmInfo")
        _AlarmType.SetAttribute("HasAlarmInfo", cbAlarm.Checked.ToString())

        _xmlEL.SelectSingleNode("/ReportMainInfo/AlarmInfo/FalseAlarm").InnerText = cbFalseAlarm.Checked.ToString()
        _xmlEL.SelectSingleNode("/ReportMainInfo/AlarmInfo/AlarmLocation").InnerText = tbLocationofAlarm.Text

        _xmlEL.SelectSingleNode("/ReportMainInfo/AlarmInfo/OfficerArrivedTime/Date").InnerText = dpArrived.Text
        _xmlEL.SelectSingleNode("/ReportMainInfo/AlarmInfo/OfficerArrivedTime/Time").InnerText = tmOffAr.Text

        _xmlEL.SelectSingleNode("/ReportMainInfo/AlarmInfo/KeyholderArrivedTime/Date").InnerText = dpKeyHolderArrived.Text
        _xmlEL.SelectSingleNode("/ReportMainInfo/AlarmInfo/KeyholderArrivedTime/Time").InnerText = tmKeyAr.Text

        _xmlEL.SelectSingleNode("/ReportMainInfo/AlarmInfo/KeyholderDepartureTime/Date").InnerText = dpKeyHolderDepTime.Text
        _xmlEL.SelectSingleNode("/ReportMainInfo/AlarmInfo/KeyholderDepartureTime/Time").InnerText = tmKeyDep.Text

        _AlarmType = _xmlEL.SelectSingleNode("/ReportMainInfo/AlarmInfo/AlarmType")
        _AlarmType.InnerText = ddAlarmType.SelectedText
        _AlarmType.SetAttribute("Id", ddAlarmType.SelectedValue.ToString())


        _xmlEL.SelectSingleNode("/ReportMainInfo/AlarmInfo/AlarmTrigger").InnerText = tbAlarmTrigger.Text


        _AlarmStart = _xmlEL.SelectSingleNode("/ReportMainInfo/AlarmInfo/AlarmStarter")
        _AlarmStart.InnerText = ddAlarmStartedBy.SelectedText
        _AlarmStart.SetAttribute("Id", ddAlarmStartedBy.SelectedValue.ToString())

        _KeyHolderName = _xmlEL.SelectSingleNode("/ReportMainInfo/AlarmInfo/KeyholdersName")
        _KeyHolderName.InnerText = ddKeyholder.SelectedText
        _KeyHolderName.SetAttribute("Id", ddKeyholder.SelectedValue.ToString())

        _KeyHolderType = _xmlEL.SelectSingleNode("/ReportMainInfo/AlarmInfo/KeyholderIdType")
        _KeyHolderType.InnerText = ddKeyHoldersIDType.SelectedText
        _KeyHolderType.SetAttribute("Id", ddKeyHoldersIDType.SelectedValue.ToString())

        _xmlEL.SelectSingleNode("/ReportMainInfo/AlarmInfo/IDNumberInfo").InnerText = tbIDNumber.Text

        hdnXML.Value = _xmlEL.OuterXml
    End Sub
    Private Sub SaveDamageInfo()
        Dim _xmlDoc As System.Xml.XmlDocument
        Dim _xmlEL, _DamageType As System.Xml.XmlElement


        _xmlDoc = New XmlDocument
        _xmlDoc.LoadXml(hdnXML.Value)
        _xmlEL = _xmlDoc.DocumentElement

        _DamageType = _xmlEL.SelectSingleNode("/ReportMainInfo/DamageInfo")
        _DamageType.SetAttribute("HasDamageInfo", cbDamage.Checked.ToString())
        _xmlEL.SelectSingleNode("/ReportMainInfo/DamageInfo/DamageLocation").InnerText = tbDamageLocation.Text
        _xmlEL.SelectSingleNode("/ReportMainInfo/DamageInfo/DamagedItems").InnerText = tbWhatwasDamaged.Text
        _xmlEL.SelectSingleNode("/ReportMainInfo/DamageInfo/EstDamageAmount").InnerText = tbEstDamage.Text
        _xmlEL.SelectSingleNode("/ReportMainInfo/DamageInfo/SourceOfDamage").InnerText = tbCauseofDamage.Text

        _DamageType = _xmlEL.SelectSingleNode("/ReportMainInfo/DamageInfo/PersonResponsible")
        _DamageType.InnerText = ddPersonCausingDamage.SelectedText
        _DamageType.SetAttribute("Id", ddPersonCausingDamage.SelectedValue.ToString())


        _DamageType = _xmlEL.SelectSingleNode("/ReportMainInfo/DamageInfo/WasDamageOnPurpose")
        _DamageType.InnerText = ddDamageonPurpose.SelectedText
        _DamageType.SetAttribute("Id", ddDamageonPurpose.SelectedValue.ToString())

        hdnXML.Value = _xmlEL.OuterXml
    End Sub
    Private Sub SaveFireMain()
        Dim _xmlDoc As System.Xml.XmlDocument
        Dim _xmlEL, _DamageType As System.Xml.XmlElement


        _xmlDoc = New XmlDocument
        _xmlDoc.LoadXml(hdnXML.Value)
        _xmlEL = _xmlDoc.DocumentElement

        _DamageType = _xmlEL.SelectSingleNode("/ReportMainInfo/FireInfo")
        _DamageType.SetAttribute("HasFireInfo", cbFire.Checked.ToString())

        _xmlEL.SelectSingleNode("/ReportMainInfo/FireInfo/TimeFireDeptArrived/Date").InnerText = dpDeptArrived.Text
        _xmlEL.SelectSingleNode("/ReportMainInfo/FireInfo/TimeFireDeptArrived/Time").InnerText = tmFDArr.Text

        _xmlEL.SelectSingleNode("/ReportMainInfo/FireInfo/TimeFireControlled/Date").InnerText = dpFireControlled.Text
        _xmlEL.SelectSingleNode("/ReportMainInfo/FireInfo/TimeFireControlled/Time").InnerText = tmFDCont.Text


        _DamageType = _xmlEL.SelectSingleNode("/ReportMainInfo/FireInfo/StructureType")
        _DamageType.InnerText = ddStructureType.SelectedText
        _DamageType.SetAttribute("Id", ddStructureType.SelectedValue.ToString())

        _xmlEL.SelectSingleNode("/ReportMainInfo/FireInfo/IgnitionLocation").InnerText = tbIgnitionLocation.Text
        _xmlEL.SelectSingleNode("/ReportMainInfo/FireInfo/IgnitionSource").InnerText = tbIgnitionSource.Text
        _xmlEL.SelectSingleNode("/ReportMainInfo/FireInfo/EstDamageAmount").InnerText = tbEstDamageAmount.Text
        _xmlEL.SelectSingleNode("/ReportMainInfo/FireInfo/DamagedPropertyDesc").InnerText = tbWhatWasBurnedDamaged.Text

        _DamageType = _xmlEL.SelectSingleNode("/ReportMainInfo/FireInfo/PersonStartedFire")
        _DamageType.InnerText = ddPersonWhoStartedFire.SelectedText
        _DamageType.SetAttribute("Id", ddPersonWhoStartedFire.SelectedValue.ToString())

        _DamageType = _xmlEL.SelectSingleNode("/ReportMainInfo/FireInfo/IsArsonSuspected")
        _DamageType.InnerText = ddArsonSuspected.SelectedText
        _DamageType.SetAttribute("Id", ddArsonSuspected.SelectedValue.ToString())

        hdnXML.Value = _xmlEL.OuterXml
    End Sub
    Private Sub SaveFireBuildingAutomationInfo()
        Dim _xmlDoc As System.Xml.XmlDocument
        Dim _xmlEL, _DamageType, _NatureofAlarm, _Method As System.Xml.XmlElement


        _xmlDoc = New XmlDocument
        _xmlDoc.LoadXml(hdnXML.Value)
        _xmlEL = _xmlDoc.DocumentElement

        _NatureofAlarm = _xmlEL.SelectSingleNode("/ReportMainInfo/FireInfo/AlarmNature")
        _NatureofAlarm.InnerText = ddNatureofAlarm.SelectedText
        _NatureofAlarm.SetAttribute("Id", ddNatureofAlarm.SelectedValue.ToString())

        _Method = _xmlEL.SelectSingleNode("/ReportMainInfo/FireInfo/AlarmMethod")
        _Method.InnerText = ddMethodofAlarm.SelectedText
        _Method.SetAttribute("Id", ddMethodofAlarm.SelectedValue.ToString())

        _DamageType = _xmlEL.SelectSingleNode("/ReportMainInfo/FireInfo/PersonReported")
        _DamageType.InnerText = ddFireReportedBy.SelectedText
        _DamageType.SetAttribute("Id", ddFireReportedBy.SelectedValue.ToString())

        _xmlEL.SelectSingleNode("/ReportMainInfo/FireInfo/AlarmPoint").InnerText = tbAlarmPoint.Text
        _xmlEL.SelectSingleNode("/ReportMainInfo/FireInfo/AllClear").InnerText = tmAllC.Text

        _xmlEL.SelectSingleNode("/ReportMainInfo/FireInfo/WasFireDeptNotified").InnerText = CType(cbFireDepartmentNotified, CheckBox).Checked.ToString()
        _xmlEL.SelectSingleNode("/ReportMainInfo/FireInfo/WasSecurityDeptNotified").InnerText = CType(cbSecurityDepartmentNotified, CheckBox).Checked.ToString()
        _xmlEL.SelectSingleNode("/ReportMainInfo/FireInfo/WasMaintenanceNotified").InnerText = CType(cbMaintenanceNotified, CheckBox).Checked.ToString()


        hdnXML.Value = _xmlEL.OuterXml
    End Sub
    Private Sub SaveFireAction()
        Dim _xmlDoc As System.Xml.XmlDocument
        Dim _xmlEL, _DamageType As System.Xml.XmlElement


        _xmlDoc = New XmlDocument
        _xmlDoc.LoadXml(hdnXML.Value)
        _xmlEL = _xmlDoc.DocumentElement

        _DamageType = _xmlEL.SelectSingleNode("/ReportMainInfo/FireInfo/WasAnyoneInjured")
        _DamageType.InnerText = ddWasAnyoneInjured.SelectedText
        _DamageType.SetAttribute("Id", ddWasAnyoneInjured.SelectedValue.ToString())

        _xmlEL.SelectSingleNode("/ReportMainInfo/FireInfo/DamagedItems").InnerText = tbItemsthatwereDamaged.Text

        _xmlEL.SelectSingleNode("/ReportMainInfo/FireInfo/ItemRepairRequestNeeded").InnerText = CType(cbRepairRequestNeeded, CheckBox).Checked.ToString()
        _xmlEL.SelectSingleNode("/ReportMainInfo/FireInfo/SubmitDate/Date").InnerText = dtRS.Text
        _xmlEL.SelectSingleNode("/ReportMainInfo/FireInfo/SubmitDate/Time").InnerText = tmRS.Text

        _xmlEL.SelectSingleNode("/ReportMainInfo/FireInfo/SmokeSource").InnerText = tbSmokeSmellLocation.Text
        _xmlEL.SelectSingleNode("/ReportMainInfo/FireInfo/WasFireOutOnArrival").InnerText = CType(cbFirewasOutUponArrival, CheckBox).Checked.ToString()
        _xmlEL.SelectSingleNode("/ReportMainInfo/FireInfo/FireExtinguishedBy").InnerText = tbWhoExtinguishedFire.Text
        _xmlEL.SelectSingleNode("/ReportMainInfo/FireInfo/WasFireExtUsed").InnerText = CType(cbFireExtinguisherUsed, CheckBox).Checked.ToString()

        _DamageType = _xmlEL.SelectSingleNode("/ReportMainInfo/FireInfo/FireExtType")
        _DamageType.InnerText = ddExtinguisherType.SelectedText
        _DamageType.SetAttribute("Id", ddExtinguisherType.SelectedValue.ToString())

        _DamageType = _xmlEL.SelectSingleNode("/ReportMainInfo/FireInfo/WasFireExtCorrectType")
        _DamageType.InnerText = ddWasittheCorrectExtinguisherType.SelectedText
        _DamageType.SetAttribute("Id", ddWasittheCorrectExtinguisherType.SelectedValue.ToString())

        _xmlEL.SelectSingleNode("/ReportMainInfo/FireInfo/FireExtLocation").InnerText = tbWherewasExtinguisherTakenFrom.Text


        _DamageType = _xmlEL.SelectSingleNode("/ReportMainInfo/FireInfo/WasFireExtReplaced")
        _DamageType.InnerText = ddWasitReplaced.SelectedText
        _DamageType.SetAttribute("Id", ddWasitReplaced.SelectedValue.ToString())

        _xmlEL.SelectSingleNode("/ReportMainInfo/FireInfo/WasFirePreventable").InnerText = CType(cbFireCouldhavebeenPrevented, CheckBox).Checked.ToString()
        _xmlEL.SelectSingleNode("/ReportMainInfo/FireInfo/HowWasFirePreventable").InnerText = tbHow.Text

        hdnXML.Value = _xmlEL.OuterXml
    End Sub
    Private Sub SaveInjuredPerson(ByVal Id As String)
        Dim _xmlDoc As System.Xml.XmlDocument
        Dim _xmlEL As System.Xml.XmlElement
        Dim _Node As System.Xml.XmlNode
        Dim _InjuredPerson As System.Xml.XmlElement

        _xmlDoc = New XmlDocument
        _xmlDoc.LoadXml(hdnXML.Value)
        _xmlEL = _xmlDoc.DocumentElement
        _Node = _xmlEL.SelectSingleNode("/ReportMainInfo/InjuryInfo/InjuredPersons")

        _InjuredPerson = _xmlDoc.CreateElement("InjuredPerson")
        _InjuredPerson.InnerText = ddWhoWasInjured.SelectedText
        _InjuredPerson.SetAttribute("Id", Id)
        _InjuredPerson.SetAttribute("IsUpdatedDB", "True")
        _InjuredPerson.SetAttribute("IsDeleted", "False")

        _Node.AppendChild(_InjuredPerson)
        hdnXML.Value = _xmlEL.OuterXml
    End Sub
    Private Sub DeleteInjuredPerson(ByVal Id As String)
        Dim _xmlDoc As System.Xml.XmlDocument
        Dim _xmlEL As System.Xml.XmlElement
        Dim _InjuredPerson As System.Xml.XmlElement

        _xmlDoc = New XmlDocument
        _xmlDoc.LoadXml(hdnXML.Value)
        _xmlEL = _xmlDoc.DocumentElement
        _InjuredPerson = _xmlEL.SelectSingleNode("/ReportMainInfo/InjuryInfo/InjuredPersons/InjuredPerson[@Id='" & Id & "']")
        If Not _InjuredPerson Is Nothing Then
            _InjuredPerson.SetAttribute("IsDeleted", "True")
        End If
        hdnXML.Value = _xmlEL.OuterXml

    End Sub
    Private Sub SaveInjuryScene()
        Dim _xmlDoc As System.Xml.XmlDocument
        Dim _xmlEL As System.Xml.XmlElement
        Dim _Node As System.Xml.XmlElement
        Dim _Officer1 As System.Xml.XmlElement



        _xmlDoc = New XmlDocument
        _xmlDoc.LoadXml(hdnXML.Value)
        _xmlEL = _xmlDoc.DocumentElement
        _Node = _xmlEL.SelectSingleNode("/ReportMainInfo/InjuryInfo")

        _Node.SetAttribute("HasInjuryInfo", cbInjury.Checked.ToString())


        _Officer1 = _xmlEL.SelectSingleNode("/ReportMainInfo/InjuryInfo/FirstAidOfficer")
        _Officer1.InnerText = ddOfficerGivingFirstAid.SelectedText
        _Officer1.SetAttribute("Id", ddOfficerGivingFirstAid.SelectedValue.ToString())

        Dim _Officer As System.Xml.XmlElement
        _Officer = _xmlEL.SelectSingleNode("/ReportMainInfo/InjuryInfo/SceneOfficer")
        _Officer.InnerText = ddSceneofAccidentExaminedBy.SelectedText
        _Officer.SetAttribute("Id", ddSceneofAccidentExaminedBy.SelectedValue.ToString())

        _xmlEL.SelectSingleNode("/ReportMainInfo/InjuryInfo/SceneNotExaminedExplain").InnerText = tbAccidentSceneWasNotExamined.Text

        _xmlEL.SelectSingleNode("/ReportMainInfo/InjuryInfo/LocationOfInjury").InnerText = tbLocationofInjury.Text

        Dim _wasoffender As System.Xml.XmlElement
        _wasoffender = _xmlEL.SelectSingleNode("/ReportMainInfo/InjuryInfo/WasOffenderInvolved")
        _wasoffender.InnerText = ddOffenderInvolved.SelectedText
        _wasoffender.SetAttribute("Id", ddOffenderInvolved.SelectedValue.ToString())

        Dim _offender As System.Xml.XmlElement
        _offender = _xmlEL.SelectSingleNode("/ReportMainInfo/InjuryInfo/Offender")
        _offender.InnerText = ddOffender.SelectedText
        _offender.SetAttribute("Id", ddOffender.SelectedValue.ToString())

        _xmlEL.SelectSingleNode("/ReportMainInfo/InjuryInfo/WasWellLit").InnerText = CType(cbAccidentAreaWasWellLit, CheckBox).Checked.ToString()
        _xmlEL.SelectSingleNode("/ReportMainInfo/InjuryInfo/WellLitExplanation").InnerText = tbExplainWhyNotWellLit.Text

        _xmlEL.SelectSingleNode("/ReportMainInfo/InjuryInfo/FirstAidGiven").InnerText = tbFirstAidRendered.Text
        _xmlEL.SelectSingleNode("/ReportMainInfo/InjuryInfo/ContributingFactors").InnerText = tbContributingFactors.Text

        Dim _surfaceType As System.Xml.XmlElement
        _surfaceType = _xmlEL.SelectSingleNode("/ReportMainInfo/InjuryInfo/SurfaceType")
        _surfaceType.InnerText = ddSurfaceType.SelectedText
        _surfaceType.SetAttribute("Id", ddSurfaceType.SelectedValue.ToString())


        _xmlEL.SelectSingleNode("/ReportMainInfo/InjuryInfo/SurfaceDamage").InnerText = tbSurfaceDamage.Text
        _xmlEL.SelectSingleNode("/ReportMainInfo/InjuryInfo/SurfaceCondition").InnerText = tbSurfaceCondition.Text
        _xmlEL.SelectSingleNode("/ReportMainInfo/InjuryInfo/ForeignMaterial").InnerText = tbForeignMaterials.Text

        Dim _Lighting As System.Xml.XmlElement
        _Lighting = _xmlEL.SelectSingleNode("/ReportMainInfo/InjuryInfo/Lighting")
        _Lighting.InnerText = ddLighting.SelectedText
        _Lighting.SetAttribute("Id", ddLighting.SelectedValue.ToString())


        Dim _weather As System.Xml.XmlElement
        _weather = _xmlEL.SelectSingleNode("/ReportMainInfo/InjuryInfo/Weather")
        _weather.InnerText = ddWeather.SelectedText
        _weather.SetAttribute("Id", ddWeather.SelectedValue.ToString())

        _xmlEL.SelectSingleNode("/ReportMainInfo/InjuryInfo/Temperature").InnerText = tbTemperature.Text


        hdnXML.Value = _xmlEL.OuterXml


    End Sub
    Private Sub SaveTheftInfo()
        Dim _xmlDoc As System.Xml.XmlDocument
        Dim _xmlEL, _Node As System.Xml.XmlElement

        _xmlDoc = New XmlDocument
        _xmlDoc.LoadXml(hdnXML.Value)
        _xmlEL = _xmlDoc.DocumentElement

        Dim _TheftInfo As System.Xml.XmlElement
        _TheftInfo = _xmlEL.SelectSingleNode("/ReportMainInfo/TheftInfo")
        _TheftInfo.SetAttribute("HasTheftInfo", cbTheft.Checked.ToString())


        _xmlEL.SelectSingleNode("/ReportMainInfo/TheftInfo/IsRetailTheft").InnerText = CType(cbRetailTheft, CheckBox).Checked.ToString()
        _xmlEL.SelectSingleNode("/ReportMainInfo/TheftInfo/LocationFirstObserved").InnerText = tbFirstObservedTime.Text

        _xmlEL.SelectSingleNode("/ReportMainInfo/TheftInfo/TimeFirstObserved/Date").InnerText = dtFO.Text
        _xmlEL.SelectSingleNode("/ReportMainInfo/TheftInfo/TimeFirstObserved/Time").InnerText = tmFO.Text


        _xmlEL.SelectSingleNode("/ReportMainInfo/TheftInfo/LocationOfConcealment").InnerText = tbConcealment.Text
        _xmlEL.SelectSingleNode("/ReportMainInfo/TheftInfo/TimeOfConcealment/Date").InnerText = dtConc.Text
        _xmlEL.SelectSingleNode("/ReportMainInfo/TheftInfo/TimeOfConcealment/Time").InnerText = tmConc.Text

        _xmlEL.SelectSingleNode("/ReportMainInfo/TheftInfo/LocationOfApprehension").InnerText = tbApprehension.Text
        _xmlEL.SelectSingleNode("/ReportMainInfo/TheftInfo/TimeOfApprehension/Date").InnerText = dtApp.Text
        _xmlEL.SelectSingleNode("/ReportMainInfo/TheftInfo/TimeOfApprehension/Time").InnerText = tmApp.Text

        _Node = _xmlEL.SelectSingleNode("/ReportMainInfo/TheftInfo/ApprehendedBy")
        _Node.InnerText = ddApprehendedBy.SelectedText
        _Node.SetAttribute("Id", ddApprehendedBy.SelectedValue.ToString())

        _xmlEL.SelectSingleNode("/ReportMainInfo/TheftInfo/MoneyOnPerson").InnerText = tbAmountMoneyonPerson.Text

        _xmlEL.SelectSingleNode("/ReportMainInfo/TheftInfo/TimeSubjectEnteredOffice").InnerText = tmOffIn.Text
        _xmlEL.SelectSingleNode("/ReportMainInfo/TheftInfo/TimeSubjectLeftOffice").InnerText = tmOffOut.Text
        _xmlEL.SelectSingleNode("/ReportMainInfo/TheftInfo/StolenItemDescription").InnerText = tbWhatwasStolen.Text
        _xmlEL.SelectSingleNode("/ReportMainInfo/TheftInfo/StolenItemValue").InnerText = tbStolenItemsValue.Text

        _Node = _xmlEL.SelectSingleNode("/ReportMainInfo/TheftInfo/Subject")
        _Node.InnerText = ddSubjectsName.SelectedText
        _Node.SetAttribute("Id", ddSubjectsName.SelectedValue.ToString())

        _xmlEL.SelectSingleNode("/ReportMainInfo/TheftInfo/PoliceCaseNumber").InnerText = tbPoliceCaseNumber.Text

        hdnXML.Value = _xmlEL.OuterXml
    End Sub
    Private Sub SaveOfficeWitness(ByVal Id As String)
        Dim _xmlDoc As System.Xml.XmlDocument
        Dim _xmlEL As System.Xml.XmlElement
        Dim _Node As System.Xml.XmlElement
        Dim _OfficeWitness As System.Xml.XmlElement


        _xmlDoc = New XmlDocument
        _xmlDoc.LoadXml(hdnXML.Value)
        _xmlEL = _xmlDoc.DocumentElement
        _Node = _xmlEL.SelectSingleNode("/ReportMainInfo/TheftInfo/OfficeWitnesses")

        _OfficeWitness = _xmlDoc.CreateElement("OfficeWitness")
        _OfficeWitness.InnerText = ddOfficerWitness.SelectedText
        _OfficeWitness.SetAttribute("Id", Id)
        _OfficeWitness.SetAttribute("IsUpdatedDB", "True")
        _OfficeWitness.SetAttribute("IsDeleted", "False")

        _Node.AppendChild(_OfficeWitness)
        hdnXML.Value = _xmlEL.OuterXml
    End Sub
    Private Sub DeleteOfficeWitness(ByVal Id As String)
        Dim _xmlDoc As System.Xml.XmlDocument
        Dim _xmlEL As System.Xml.XmlElement
        Dim _Node As System.Xml.XmlElement

        _xmlDoc = New XmlDocument
        _xmlDoc.LoadXml(hdnXML.Value)
        _xmlEL = _xmlDoc.DocumentElement
        _Node = _xmlEL.SelectSingleNode("/ReportMainInfo/TheftInfo/OfficeWitnesses/OfficeWitness[@Id='" & Id & "']")
        If Not _Node Is Nothing Then
            _Node.SetAttribute("IsDeleted", "True")
        End If
        hdnXML.Value = _xmlEL.OuterXml
    End Sub
    Private Sub CheckBoxXml()
        Dim _xmlDoc As System.Xml.XmlDocument
        Dim _xmlEL As System.Xml.XmlElement
        Dim _element As System.Xml.XmlElement

        _xmlDoc = New XmlDocument
        _xmlDoc.LoadXml(hdnXML.Value)
        _xmlEL = _xmlDoc.DocumentElement


        _element = _xmlEL.SelectSingleNode("/ReportMainInfo/TheftInfo")
        _element.SetAttribute("HasTheftInfo", cbTheft.Checked.ToString())

        _element = _xmlEL.SelectSingleNode("/ReportMainInfo/InjuryInfo")
        _element.SetAttribute("HasInjuryInfo", cbInjury.Checked.ToString())

        _element = _xmlEL.SelectSingleNode("/ReportMainInfo/FireInfo")
        _element.SetAttribute("HasFireInfo", cbFire.Checked.ToString())

        _element = _xmlEL.SelectSingleNode("/ReportMainInfo/DamageInfo")
        _element.SetAttribute("HasDamageInfo", cbDamage.Checked.ToString())

        _element = _xmlEL.SelectSingleNode("/ReportMainInfo/AlarmInfo")
        _element.SetAttribute("HasAlarmInfo", cbAlarm.Checked.ToString())

        hdnXML.Value = _xmlEL.OuterXml
    End Sub
    Private Sub UpdateHighlightInReport()
        Dim _sqlCmd As New SqlClient.SqlCommand
        With _sqlCmd
            .CommandText = "dbo.ReportToCompleteHighlightUpdate"
            .CommandType = CommandType.StoredProcedure
            .Connection = _sqlConn
            .Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@fk_Group", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))
            .Parameters(0).Value = Session("userguid")
            .Parameters(1).Value = Request.Params("groupid")
            .Parameters(2).Value = ViewState("reportid")
            Try
                _sqlConn.Open()
                _sqlCmd.ExecuteNonQuery()
            Finally
                If _sqlConn.State = ConnectionState.Open Then
                    _sqlConn.Close()
                End If
            End Try

        End With

    End Sub

End Class
