' Edits one case report and its alarm, damage, fire, injury and theft sections through SQL Server
' stored procedures. Page_Load creates the report when no reportid is given; otherwise it binds
' the dropdown lists and runs each Load method to fill the controls. The save handler writes the
' case row first, then each section. When MPR has offline support, the report is also kept as XML
' in the hidden field hdnXML: LoadCaseReportMainXml builds that tree, and each Save or Delete
' helper reparses it, changes one part and writes it back. Most queries share _sqlConn, which is
' opened and closed around each call.
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports System.Data.Common
Imports System.Security.Permissions
Imports System.Security.Principal
Imports System.Web
Imports System.Web.Mail
Imports System.Web.Security
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.WebControls.WebControl
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.HtmlControls.HtmlContainerControl
Imports CrystalDecisions
Imports CrystalDecisions.Web
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports
Imports CrystalDecisions.CrystalReports.Engine
Imports log4net
Imports Telerik.Web.UI
Imports JalteNor
Imports ComponentArt.Web.UI
Imports System.Drawing.Printing
Imports System.Xml
Imports Zenmerel
Imports Microsoft.VisualBasic
Imports System.Data
Imports System
Imports RKLib.ExportData
Imports Telerik.WebControls
Imports System.Drawing
Imports System.Drawing.Imaging
Imports Telerik.WebControls.RadAjax
Imports DKIImaging
Imports ZENMEREL.Extensibility.ComputerAssisted
Imports ZENMEREL.Extensibility.ComputerAssisted.BLL
Imports ZENMEREL.Extensibility.ComputerAssisted.VO
Imports Keyoti.RapidSpell
Imports System.Math
Imports Zenmerel.ReportExec.Validation


Partial Public Class CaseReportMain
    Inherits BasePage

#Region " Web Form Designer Generated Code "

    ''' <summary>
    ''' These are the damage section's inputs. SaveDamageInfo copies them into hdnXML,
    ''' CreateNewDamageReport sends them to DamageInfoReportUpdate, and LoadDamageReport fills them
    ''' back. moneylbl shows the Invalid Characters message when tbEstDamage is not numeric.
    ''' </summary>
    Protected WithEvents pnlDamage As System.Web.UI.WebControls.Panel
    Protected WithEvents HyperLink1 As System.Web.UI.WebControls.HyperLink
    Protected WithEvents lblDamageLocation As System.Web.UI.WebControls.Label
    Protected WithEvents tbDamageLocation As JalteNor.ZENMERELTextBox
    Protected WithEvents lblWhatwasDamaged As System.Web.UI.WebControls.Label
    Protected WithEvents tbWhatwasDamaged As JalteNor.ZENMERELTextBox
    Protected WithEvents lblEstDamage As System.Web.UI.WebControls.Label
    Protected WithEvents lblDamageCurrencyType As System.Web.UI.WebControls.Label
    Protected WithEvents tbEstDamage As JalteNor.ZENMERELTextBox
    Protected WithEvents moneylbl As System.Web.UI.WebControls.Label
    Protected WithEvents lblCauseofDamage As System.Web.UI.WebControls.Label
    Protected WithEvents tbCauseofDamage As JalteNor.ZENMERELTextBox
    Protected WithEvents lblPersonCausingDamage As System.Web.UI.WebControls.Label
    Protected WithEvents ddPersonCausingDamage As JalteNor.ZENMERELDropDown
    Protected WithEvents lblDamageonPurpose As System.Web.UI.WebControls.Label
    Protected WithEvents ddDamageonPurpose As JalteNor.ZENMERELDropDown
    ''' <summary>
    ''' The fire section is split over three tabs: MainFireReport, BuildingAutomationInformation and
    ''' ActionTaken. TabStrip2_ItemSelected shows pnlFireMain, pnlFireAutomation or pnlFireAction to
    ''' match the chosen tab.
    ''' </summary>
    Protected WithEvents pnlFire As System.Web.UI.WebControls.Panel
    Protected WithEvents TabStrip2 As ComponentArt.Web.UI.TabStrip
    Protected WithEvents MainFireReport As ComponentArt.Web.UI.TabStripTab
    Protected WithEvents BuildingAutomationInformation As ComponentArt.Web.UI.TabStripTab
    Protected WithEvents ActionTaken As ComponentArt.Web.UI.TabStripTab
    Protected WithEvents pnlFireMain As System.Web.UI.WebControls.Panel
    Protected WithEvents HyperLink3 As System.Web.UI.WebControls.HyperLink
    Protected WithEvents lblDeptArrived As System.Web.UI.WebControls.Label
    Protected WithEvents dpDeptArrived As JalteNor.ZENMERELDatePicker
    Protected WithEvents lblDeptArrivedat As System.Web.UI.WebControls.Label
    ''' <summary>
    ''' Each moment of the fire is kept in a pair of controls, a dp date picker and a tm time
    ''' picker. SaveFireMain writes their Text into separate Date and Time XML elements, and
    ''' SetFireReportData fills both from the same database value.
    ''' </summary>
    Protected WithEvents tmFDArr As JalteNor.ZENMERELNewTimePicker
    Protected WithEvents lblFireControlled As System.Web.UI.WebControls.Label
    Protected WithEvents dpFireControlled As JalteNor.ZENMERELDatePicker
    Protected WithEvents lblFireControledat As System.Web.UI.WebControls.Label
    Protected WithEvents tmFDCont As JalteNor.ZENMERELNewTimePicker
    Protected WithEvents lblStructureType As System.Web.UI.WebControls.Label
    Protected WithEvents ddStructureType As JalteNor.ZENMERELDropDown
    Protected WithEvents cbIsOnCampus As System.Web.UI.WebControls.CheckBox
    Protected WithEvents lblIgnitionLocation As System.Web.UI.WebControls.Label
    Protected WithEvents tbIgnitionLocation As JalteNor.ZENMERELTextBox
    Protected WithEvents lblIgnitionSource As System.Web.UI.WebControls.Label
    Protected WithEvents tbIgnitionSource As JalteNor.ZENMERELTextBox
    Protected WithEvents lblEstDamageAmount As System.Web.UI.WebControls.Label
    Protected WithEvents tbEstDamageAmount As JalteNor.ZENMERELTextBox
    Protected WithEvents firemoneylbl As System.Web.UI.WebControls.Label
    Protected WithEvents lblWhatWasBurnedDamaged As System.Web.UI.WebControls.Label
    Protected WithEvents tbWhatWasBurnedDamaged As JalteNor.ZENMERELTextBox
    Protected WithEvents lblPersonWhoStartedFire As System.Web.UI.WebControls.Label
    Protected WithEvents ddPersonWhoStartedFire As JalteNor.ZENMERELDropDown
    Protected WithEvents lblArsonSuspected As System.Web.UI.WebControls.Label
    Protected WithEvents ddArsonSuspected As JalteNor.ZENMERELDropDown
    Protected WithEvents Label4 As System.Web.UI.WebControls.Label
    Protected WithEvents pnlFireAutomation As System.Web.UI.WebControls.Panel
    Protected WithEvents HyperLink4 As System.Web.UI.WebControls.HyperLink
    Protected WithEvents lblNatureofAlarm As System.Web.UI.WebControls.Label
    Protected WithEvents ddNatureofAlarm As JalteNor.ZENMERELDropDown
    Protected WithEvents lblMethodofAlarm As System.Web.UI.WebControls.Label
    Protected WithEvents ddMethodofAlarm As JalteNor.ZENMERELDropDown
    Protected WithEvents lblFireReportedBy As System.Web.UI.WebControls.Label
    Protected WithEvents ddFireReportedBy As JalteNor.ZENMERELDropDown
    Protected WithEvents lblAlarmPoint As System.Web.UI.WebControls.Label
    Protected WithEvents tbAlarmPoint As JalteNor.ZENMERELTextBox
    Protected WithEvents lblAllClear As System.Web.UI.WebControls.Label
    Protected WithEvents tmAllC As JalteNor.ZENMERELNewTimePicker
    Protected WithEvents Label3 As System.Web.UI.WebControls.Label
    ''' <summary>
    ''' SaveFireBuildingAutomationInfo writes these three notification checkboxes as True or False
    ''' text. SetFireReportData leaves them untouched when their column is NULL.
    ''' </summary>
    Protected WithEvents cbFireDepartmentNotified As JalteNor.ZENMERELCheckbox
    Protected WithEvents cbSecurityDepartmentNotified As JalteNor.ZENMERELCheckbox
    Protected WithEvents cbMaintenanceNotified As JalteNor.ZENMERELCheckbox
    Protected WithEvents pnlFireAction As System.Web.UI.WebControls.Panel
    Protected WithEvents HyperLink5 As System.Web.UI.WebControls.HyperLink
    Protected WithEvents lblWasanyoneInjured As System.Web.UI.WebControls.Label
    Protected WithEvents ddWasAnyoneInjured As JalteNor.ZENMERELDropDown
    ''' <summary>
    ''' This row is declared as an HtmlTableRow so SetFireReportData can write a style attribute on
    ''' it. Its visibility follows cbIsOnCampus and the injured answer through CSS, not through the
    ''' server-side Visible property.
    ''' </summary>
    Protected WithEvents trRequiresTreatment As System.Web.UI.HtmlControls.HtmlTableRow
    Protected WithEvents lblRequiresTreatment As System.Web.UI.WebControls.Label
    Protected WithEvents tbRequiresTreatment As JalteNor.ZENMERELTextBox
    Protected WithEvents lblItemsthatweredamaged As System.Web.UI.WebControls.Label
    Protected WithEvents tbItemsthatwereDamaged As JalteNor.ZENMERELTextBox

#End Region



    ''' <summary>
    ''' Appends a new Incident element under CaseMainInfo/ReportIncidents in hdnXML, holding the
    ''' caller's Id, the text of IncidentTypes1 and the cbAttempted state. No check is made for an
    ''' existing Incident with the same Id. Calling it twice for one Id therefore leaves two
    ''' elements, and DeleteIncident would then flag only the first of them.
    ''' </summary>
    Private Sub SaveIncident(ByVal Id As String)
        Dim _xmlDoc As System.Xml.XmlDocument
        Dim _xmlEL As System.Xml.XmlElement
        Dim _Node As System.Xml.XmlNode
        Dim _incident As System.Xml.XmlElement
        Dim _Name, _Attempted As System.Xml.XmlElement

        ' The hidden field is the only copy of this XML between requests. It is parsed afresh
        ' here, changed, and written back at the end, so hdnXML must already hold a well-formed
        ' ReportMainInfo tree or LoadXml throws an XmlException.
        _xmlDoc = New XmlDocument
        _xmlDoc.LoadXml(hdnXML.Value)
        _xmlEL = _xmlDoc.DocumentElement

        ' SelectSingleNode returns Nothing when the path is missing, and the AppendChild below
        ' would then throw a NullReferenceException. The layout LoadCaseReportMainXml builds
        ' always includes ReportIncidents.
        _Node = _xmlEL.SelectSingleNode("/ReportMainInfo/CaseMainInfo/ReportIncidents")
        _incident = _xmlDoc.CreateElement("Incident")
        ' A new entry gets IsUpdatedDB True and IsDeleted False. This is the same pair
        ' LoadIncidentRepeaterXml sets on rows that come from ReportIncidentList.
        _incident.SetAttribute("Id", Id)
        _incident.SetAttribute("IsUpdatedDB", "True")
        _incident.SetAttribute("IsDeleted", "False")


        _Name = _xmlDoc.CreateElement("FullString")
        _Attempted = _xmlDoc.CreateElement("IsAttempted")

        _Name.InnerText = IncidentTypes1.Text
        ' Boolean.ToString gives the text True or False, which is the form every flag in this XML
        ' uses.
        _Attempted.InnerText = cbAttempted.Checked.ToString()

        _incident.AppendChild(_Name)
        _incident.AppendChild(_Attempted)
        _Node.AppendChild(_incident)

        ' Only the document element is serialized, so no XML declaration is written back. The same
        ' closing step ends every Save and Delete helper in this class.
        Me.hdnXML.Value = _xmlEL.OuterXml
    End Sub
    ''' <summary>
    ''' Soft-deletes an incident in hdnXML: the element stays and only IsDeleted becomes True, so
    ''' whatever reads the XML later still sees its Id. An Id with no match leaves the tree as it
    ''' was, although the field is still rewritten.
    ''' </summary>
    Private Sub DeleteIncident(ByVal Id As String)
        Dim _xmlDoc As System.Xml.XmlDocument
        Dim _xmlEL As System.Xml.XmlElement
        Dim _incident As System.Xml.XmlElement

        _xmlDoc = New XmlDocument
        _xmlDoc.LoadXml(hdnXML.Value)
        _xmlEL = _xmlDoc.DocumentElement

        ' The predicate compares the Id attribute as text, so the caller must pass the same string
        ' SaveIncident stored. When several elements share the Id, SelectSingleNode returns the
        ' first in document order.
        _incident = _xmlEL.SelectSingleNode("/ReportMainInfo/CaseMainInfo/ReportIncidents/Incident[@Id='" & Id & "']")
        If Not _incident Is Nothing Then
            _incident.SetAttribute("IsDeleted", "True")
        End If
        hdnXML.Value = _xmlEL.OuterXml

    End Sub
    ''' <summary>
    ''' Appends a CostItem under CaseMainInfo/IncidentCost. It holds the chosen cost item (its
    ''' display text plus its value as an Id attribute) and the amount from tbIncidentCost. As with
    ''' SaveIncident, a repeated Id adds a second element rather than replacing the first.
    ''' </summary>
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
        ' The Item element carries the dropdown's value in an Id attribute.
        ' LoadIncidentCostRepeaterXml gives rows read from the database the same shape, using
        ' fk_IncidentCostItem.
        _Attr.InnerText = ddIncidentCost.SelectedValue
        _item.Attributes.Append(_Attr)

        _Cost = _xmlDoc.CreateElement("Cost")
        ' The amount is stored exactly as typed, with no numeric check or formatting here.
        _Cost.InnerText = tbIncidentCost.Text


        _costItem.AppendChild(_item)
        _costItem.AppendChild(_Cost)
        _Node.AppendChild(_costItem)

        hdnXML.Value = _xmlEL.OuterXml
    End Sub
    ''' <summary>
    ''' Marks the CostItem whose Id matches as deleted; the element is not removed from hdnXML.
    ''' </summary>
    Private Sub DeleteCost(ByVal Id As String)
        Dim _xmlDoc As System.Xml.XmlDocument
        Dim _xmlEL As System.Xml.XmlElement
        Dim _costItem As System.Xml.XmlElement

        _xmlDoc = New XmlDocument
        _xmlDoc.LoadXml(hdnXML.Value)
        _xmlEL = _xmlDoc.DocumentElement
        ' For costs the Id is whatever the caller passed to SaveCost. Rows loaded from the
        ' database use pk_IncidentCost for it.
        _costItem = _xmlEL.SelectSingleNode("/ReportMainInfo/CaseMainInfo/IncidentCost/CostItem[@Id='" & Id & "']")
        If Not _costItem Is Nothing Then
            _costItem.SetAttribute("IsDeleted", "True")
        End If

        hdnXML.Value = _xmlEL.OuterXml

    End Sub
    ''' <summary>
    ''' Appends a HateCrimeIncident under CaseMainInfo/HateCrimeIncidents in hdnXML. InsertHateCrime
    ''' passes the chosen hate crime type's value as the Id. This matches the fk_HateCrimeType id
    ''' that LoadHateCrimeRepeaterXml uses for stored rows.
    ''' </summary>
    Private Sub SaveHateCrimeIncidents(ByVal Id As String)
        Dim _xmlDoc As System.Xml.XmlDocument
        Dim _xmlEL As System.Xml.XmlElement
        Dim _Node As System.Xml.XmlElement
        Dim _costItem As System.Xml.XmlElement


        _xmlDoc = New XmlDocument
        _xmlDoc.LoadXml(hdnXML.Value)
        _xmlEL = _xmlDoc.DocumentElement

        _Node = _xmlEL.SelectSingleNode("/ReportMainInfo/CaseMainInfo/HateCrimeIncidents")
        ' The container's IsHateCrimeRelated flag is refreshed from cbHateCrimeRelated on every
        ' add. It therefore follows the checkbox as it stood at the latest add, not at save time.
        _Node.SetAttribute("IsHateCrimeRelated", cbHateCrimeRelated.Checked.ToString())
        _costItem = _xmlDoc.CreateElement("HateCrimeIncident")
        _costItem.SetAttribute("Id", Id)
        _costItem.SetAttribute("IsDeleted", "False")
        _costItem.SetAttribute("IsUpdatedDB", "True")
        ' The element's text is the selected type's display text; the value itself lives only in
        ' the Id attribute.
        _costItem.InnerText = ddHateCrimeIncidents.SelectedText

        _Node.AppendChild(_costItem)
        hdnXML.Value = _xmlEL.OuterXml
    End Sub
    ''' <summary>
    ''' Flags the matching HateCrimeIncident as deleted; an Id with no match changes nothing.
    ''' </summary>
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
    ''' <summary>
    ''' Copies every alarm control into the existing elements under ReportMainInfo/AlarmInfo in
    ''' hdnXML. It only sets text and attributes and never creates elements, so each selected path
    ''' must already exist. LoadAlarmInfoXml appends all of them even when AlarmInfoReportGet
    ''' returns no row.
    ''' </summary>
    Private Sub SaveAlarmInfo()
        Dim _xmlDoc As System.Xml.XmlDocument
        Dim _xmlEL, _AlarmType, _AlarmStart, _KeyHolderName, _KeyHolderType As System.Xml.XmlElement


        _xmlDoc = New XmlDocument
        _xmlDoc.LoadXml(hdnXML.Value)
        _xmlEL = _xmlDoc.DocumentElement

        _AlarmType = _xmlEL.SelectSingleNode("/ReportMainInfo/AlarmInfo")
        ' The variable is reused. It first holds the AlarmInfo container, where HasAlarmInfo
        ' mirrors cbAlarm, and later the AlarmType element.
        _AlarmType.SetAttribute("HasAlarmInfo", cbAlarm.Checked.ToString())

        _xmlEL.SelectSingleNode("/ReportMainInfo/AlarmInfo/FalseAlarm").InnerText = cbFalseAlarm.Checked.ToString()
        _xmlEL.SelectSingleNode("/ReportMainInfo/AlarmInfo/AlarmLocation").InnerText = tbLocationofAlarm.Text

        ' Each moment is stored as two text nodes: Date from the dp date picker and Time from the
        ' tm time picker. LoadAlarmInfoXml makes the same split with ToShortDateString and
        ' TimeOfDay.
        _xmlEL.SelectSingleNode("/ReportMainInfo/AlarmInfo/OfficerArrivedTime/Date").InnerText = dpArrived.Text
        _xmlEL.SelectSingleNode("/ReportMainInfo/AlarmInfo/OfficerArrivedTime/Time").InnerText = tmOffAr.Text

        _xmlEL.SelectSingleNode("/ReportMainInfo/AlarmInfo/KeyholderArrivedTime/Date").InnerText = dpKeyHolderArrived.Text
        _xmlEL.SelectSingleNode("/ReportMainInfo/AlarmInfo/KeyholderArrivedTime/Time").InnerText = tmKeyAr.Text

        _xmlEL.SelectSingleNode("/ReportMainInfo/AlarmInfo/KeyholderDepartureTime/Date").InnerText = dpKeyHolderDepTime.Text
        _xmlEL.SelectSingleNode("/ReportMainInfo/AlarmInfo/KeyholderDepartureTime/Time").InnerText = tmKeyDep.Text

        _AlarmType = _xmlEL.SelectSingleNode("/ReportMainInfo/AlarmInfo/AlarmType")
        ' A dropdown-backed element keeps the display text as its content and the selected value
        ' in an Id attribute. The same pattern repeats below for the starter, the keyholder and
        ' the ID type.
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
    ''' <summary>
    ''' Writes the damage controls into the elements under ReportMainInfo/DamageInfo in hdnXML and
    ''' sets HasDamageInfo from cbDamage. Like the other section savers, it fills elements that must
    ''' already exist, as LoaddamageInfoXml creates them.
    ''' </summary>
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
        ' The amount goes in as the textbox text. After LoadDamageReport has run, that text is in
        ' Currency format rather than a bare number.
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
    ''' <summary>
    ''' Writes the main fire tab into ReportMainInfo/FireInfo in hdnXML and sets HasFireInfo from
    ''' cbFire. The building automation and action tabs have their own savers,
    ''' SaveFireBuildingAutomationInfo and SaveFireAction, which write into the same FireInfo
    ''' element.
    ''' </summary>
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


        ' The variable named _DamageType is reused for each dropdown-backed fire element in turn:
        ' the structure type, then the person who started the fire, then the arson answer.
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

        ' For the arson answer, Id holds the dropdown value. The load code maps the database bit
        ' to 1 or 0 and NULL to -1.
        _DamageType = _xmlEL.SelectSingleNode("/ReportMainInfo/FireInfo/IsArsonSuspected")
        _DamageType.InnerText = ddArsonSuspected.SelectedText
        _DamageType.SetAttribute("Id", ddArsonSuspected.SelectedValue.ToString())

        hdnXML.Value = _xmlEL.OuterXml
    End Sub
    ''' <summary>
    ''' Writes the building automation tab into FireInfo in hdnXML: alarm nature, alarm method, the
    ''' reporter, the alarm point, the all-clear time and the three notification flags.
    ''' </summary>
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
        ' AllClear is a single element with no Date/Time split. It holds the time picker's text as
        ' is.
        _xmlEL.SelectSingleNode("/ReportMainInfo/FireInfo/AllClear").InnerText = tmAllC.Text

        _xmlEL.SelectSingleNode("/ReportMainInfo/FireInfo/WasFireDeptNotified").InnerText = cbFireDepartmentNotified.Checked.ToString()
        _xmlEL.SelectSingleNode("/ReportMainInfo/FireInfo/WasSecurityDeptNotified").InnerText = cbSecurityDepartmentNotified.Checked.ToString()
        _xmlEL.SelectSingleNode("/ReportMainInfo/FireInfo/WasMaintenanceNotified").InnerText = cbMaintenanceNotified.Checked.ToString()


        hdnXML.Value = _xmlEL.OuterXml
    End Sub
    ''' <summary>
    ''' Writes the action tab into FireInfo in hdnXML. This covers injuries, damaged items, the
    ''' repair request with its submit date and time, the smoke source, the extinguisher details and
    ''' whether the fire was preventable.
    ''' </summary>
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

        _xmlEL.SelectSingleNode("/ReportMainInfo/FireInfo/ItemRepairRequestNeeded").InnerText = cbRepairRequestNeeded.Checked.ToString()
        ' SubmitDate is split into Date and Time children, taken from dtRS and tmRS.
        ' SetFireReportData fills the same pair from ItemRepairSubmitDate.
        _xmlEL.SelectSingleNode("/ReportMainInfo/FireInfo/SubmitDate/Date").InnerText = dtRS.Text
        _xmlEL.SelectSingleNode("/ReportMainInfo/FireInfo/SubmitDate/Time").InnerText = tmRS.Text

        _xmlEL.SelectSingleNode("/ReportMainInfo/FireInfo/SmokeSource").InnerText = tbSmokeSmellLocation.Text
        _xmlEL.SelectSingleNode("/ReportMainInfo/FireInfo/WasFireOutOnArrival").InnerText = cbFirewasOutUponArrival.Checked.ToString()
        _xmlEL.SelectSingleNode("/ReportMainInfo/FireInfo/FireExtinguishedBy").InnerText = tbWhoExtinguishedFire.Text
        _xmlEL.SelectSingleNode("/ReportMainInfo/FireInfo/WasFireExtUsed").InnerText = cbFireExtinguisherUsed.Checked.ToString()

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

        ' WasFirePreventable holds the checkbox as True or False text, and HowWasFirePreventable
        ' holds the free text from tbHow.
        _xmlEL.SelectSingleNode("/ReportMainInfo/FireInfo/WasFirePreventable").InnerText = cbFireCouldhavebeenPrevented.Checked.ToString()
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
    ''' <summary>
    ''' Flags the InjuredPerson with the given Id as deleted; the element stays in hdnXML.
    ''' </summary>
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
    ''' <summary>
    ''' Writes the injury scene controls into ReportMainInfo/InjuryInfo in hdnXML and sets
    ''' HasInjuryInfo from cbInjury. The officers, offender, surface type, lighting and weather are
    ''' dropdown-backed and keep text plus an Id attribute; the remaining fields are plain text.
    ''' </summary>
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

        ' WasWellLit is the checkbox as True or False text. Its explanation is stored next to it
        ' whatever the checkbox says.
        _xmlEL.SelectSingleNode("/ReportMainInfo/InjuryInfo/WasWellLit").InnerText = cbAccidentAreaWasWellLit.Checked.ToString()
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

        ' Temperature is copied here exactly as typed. Only CreateNewInjuryReport requires it to
        ' parse as a whole number.
        _xmlEL.SelectSingleNode("/ReportMainInfo/InjuryInfo/Temperature").InnerText = tbTemperature.Text


        hdnXML.Value = _xmlEL.OuterXml


    End Sub
    ''' <summary>
    ''' Writes the theft controls into ReportMainInfo/TheftInfo in hdnXML and sets HasTheftInfo from
    ''' cbTheft. Three moments (first observed, concealment and apprehension) are split into Date
    ''' and Time children. The office entry and exit times are single text values.
    ''' </summary>
    Private Sub SaveTheftInfo()
        Dim _xmlDoc As System.Xml.XmlDocument
        Dim _xmlEL, _Node As System.Xml.XmlElement

        _xmlDoc = New XmlDocument
        _xmlDoc.LoadXml(hdnXML.Value)
        _xmlEL = _xmlDoc.DocumentElement

        Dim _TheftInfo As System.Xml.XmlElement
        _TheftInfo = _xmlEL.SelectSingleNode("/ReportMainInfo/TheftInfo")
        _TheftInfo.SetAttribute("HasTheftInfo", cbTheft.Checked.ToString())


        _xmlEL.SelectSingleNode("/ReportMainInfo/TheftInfo/IsRetailTheft").InnerText = cbRetailTheft.Checked.ToString()
        ' tbFirstObservedTime carries the location text here. It does the same in
        ' CreateNewTheftReport, where it feeds @LocationFirstObserved, and in LoadTheftReport.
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

        ' The office times are single elements filled from the time pickers' Text. This matches
        ' LoadTheftInfoXml, which keeps only the time of day for them.
        _xmlEL.SelectSingleNode("/ReportMainInfo/TheftInfo/TimeSubjectEnteredOffice").InnerText = tmOffIn.Text
        _xmlEL.SelectSingleNode("/ReportMainInfo/TheftInfo/TimeSubjectLeftOffice").InnerText = tmOffOut.Text
        _xmlEL.SelectSingleNode("/ReportMainInfo/TheftInfo/StolenItemDescription").InnerText = tbWhatwasStolen.Text
        ' Money values are copied as typed. After LoadTheftReport has run, they hold
        ' Currency-formatted text.
        _xmlEL.SelectSingleNode("/ReportMainInfo/TheftInfo/StolenItemValue").InnerText = tbStolenItemsValue.Text

        _Node = _xmlEL.SelectSingleNode("/ReportMainInfo/TheftInfo/Subject")
        _Node.InnerText = ddSubjectsName.SelectedText
        _Node.SetAttribute("Id", ddSubjectsName.SelectedValue.ToString())

        _xmlEL.SelectSingleNode("/ReportMainInfo/TheftInfo/PoliceCaseNumber").InnerText = tbPoliceCaseNumber.Text

        hdnXML.Value = _xmlEL.OuterXml
    End Sub
    ''' <summary>
    ''' Appends an OfficeWitness under TheftInfo/OfficeWitnesses with the caller's Id and
    ''' ddOfficerWitness's display text. LoadOfficeWitnessRepeaterXml gives stored rows fk_Officer
    ''' as their Id.
    ''' </summary>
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
    ''' <summary>
    ''' Flags the OfficeWitness with the given Id as deleted. Other witnesses are left alone, and an
    ''' Id with no match changes nothing.
    ''' </summary>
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
    ''' <summary>
    ''' Refreshes only the five Has...Info section flags from their checkboxes, without touching any
    ''' section's content. Each section saver sets its own flag too; this step brings all five up to
    ''' date at once.
    ''' </summary>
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
    ''' <summary>
    ''' Calls ReportToCompleteHighlightUpdate for the current user, group and report. The group
    ''' comes from the request's groupid parameter rather than from ViewState, so it is the value in
    ''' the current URL or form.
    ''' </summary>
    Private Sub UpdateHighlightInReport()
        Dim _sqlCmd As New SqlClient.SqlCommand
        With _sqlCmd
            .CommandText = "dbo.ReportToCompleteHighlightUpdate"
            .CommandType = CommandType.StoredProcedure
            .Connection = _sqlConn
            .Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@fk_Group", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))
            ' The Session and request values are passed as objects and converted to int only when
            ' the command runs. A non-numeric groupid therefore fails at ExecuteNonQuery, not
            ' here.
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



#Region "Set Control Values"

    ''' <summary>
    ''' Fills the fire controls from the first row of dtFire; an empty table leaves every control
    ''' unchanged. Text fields are set only when the column is not DBNull, while the fk_ dropdown
    ''' columns are assigned straight to SelectedValue. Nullable bits map to a three-way dropdown:
    ''' NULL becomes -1, True becomes 1 and False becomes 0. At the end, the treatment and death
    ''' rows are shown or hidden from the on-campus flag and those answers.
    ''' </summary>
    Private Sub SetFireReportData(ByVal dtFire As DataTable)

        If dtFire.Rows.Count > 0 Then

            Dim estAmount = dtFire.Rows(0)("EstDamageAmount")

            If Not ((dtFire.Rows(0)("IgnitionLocation") Is DBNull.Value) Or (dtFire.Rows(0)("IgnitionLocation") Is String.Empty)) Then tbIgnitionLocation.Text = dtFire.Rows(0)("IgnitionLocation")

            If Not ((dtFire.Rows(0)("IgnitionSource") Is DBNull.Value) Or (dtFire.Rows(0)("IgnitionSource") Is String.Empty)) Then tbIgnitionSource.Text = dtFire.Rows(0)("IgnitionSource")
            ddStructureType.SelectedValue = dtFire.Rows(0)("fk_StructureType")

            If Not ((dtFire.Rows(0)("timefirecontrolled") Is DBNull.Value) Or (dtFire.Rows(0)("timefirecontrolled") Is String.Empty)) Then
                ' The same column feeds both pickers. The time picker takes the whole value and
                ' the date picker its converted date, so the pair stays in step with
                ' SaveFireMain's Date and Time split.
                tmFDCont.xDateTime = dtFire.Rows(0)("timefirecontrolled")
                dpFireControlled.xDate = Convert.ToDateTime(dtFire.Rows(0)("timefirecontrolled"))
            End If

            If Not ((dtFire.Rows(0)("TimeFireDeptArrived") Is DBNull.Value) Or (dtFire.Rows(0)("TimeFireDeptArrived") Is String.Empty)) Then
                tmFDArr.xDateTime = dtFire.Rows(0)("TimeFireDeptArrived")
                dpDeptArrived.xDate = Convert.ToDateTime(dtFire.Rows(0)("TimeFireDeptArrived"))
            End If

            If Not ((dtFire.Rows(0)("TimeAllClear") Is DBNull.Value) Or (dtFire.Rows(0)("TimeAllClear") Is String.Empty)) Then
                tmAllC.xDateTime = dtFire.Rows(0)("TimeAllClear")
            End If

            ' Decimal.Round uses banker's rounding to two places, so 12.345 becomes 12.34 and
            ' 12.355 becomes 12.36.
            If Not ((dtFire.Rows(0)("EstDamageAmount") Is DBNull.Value) Or (dtFire.Rows(0)("EstDamageAmount") Is String.Empty)) Then tbEstDamageAmount.Text = decimal.Round(dtFire.Rows(0)("EstDamageAmount"), 2)

            If Not dtFire.Rows(0)("WasFireOutOnArrival") Is DBNull.Value Then cbFirewasOutUponArrival.Checked = dtFire.Rows(0)("WasFireOutOnArrival")

            If Not ((dtFire.Rows(0)("DamagedItems") Is DBNull.Value) Or (dtFire.Rows(0)("DamagedItems") Is String.Empty)) Then tbItemsthatwereDamaged.Text = dtFire.Rows(0)("DamagedItems")

            ddPersonWhoStartedFire.SelectedValue = dtFire.Rows(0)("fk_PersonStartedFire")

            ' NULL means the question was never answered and selects -1, the value every save
            ' method treats as no choice. A stored bit becomes 1 for True or 0 for False.
            If dtFire.Rows(0)("IsArsonSuspected") Is DBNull.Value Then
                ddArsonSuspected.SelectedValue = -1
            Else
                ddArsonSuspected.SelectedValue = IIf(dtFire.Rows(0)("IsArsonSuspected"), 1, 0)
            End If

            ddNatureofAlarm.SelectedValue = dtFire.Rows(0)("fk_AlarmNature")

            ddMethodofAlarm.SelectedValue = dtFire.Rows(0)("fk_AlarmMethod")

            ddFireReportedBy.SelectedValue = dtFire.Rows(0)("fk_PersonReported")

            If Not ((dtFire.Rows(0)("AlarmPoint") Is DBNull.Value) Or (dtFire.Rows(0)("AlarmPoint") Is String.Empty)) Then tbAlarmPoint.Text = dtFire.Rows(0)("AlarmPoint")

            If Not dtFire.Rows(0)("WasFireDeptNotified") Is DBNull.Value Then cbFireDepartmentNotified.Checked = dtFire.Rows(0)("WasFireDeptNotified")

            If Not dtFire.Rows(0)("WasSecurityDeptNotified") Is DBNull.Value Then cbSecurityDepartmentNotified.Checked = dtFire.Rows(0)("WasSecurityDeptNotified")

            If Not dtFire.Rows(0)("WasMaintenanceNotified") Is DBNull.Value Then cbMaintenanceNotified.Checked = dtFire.Rows(0)("WasMaintenanceNotified")

            If dtFire.Rows(0)("WasAnyoneInjured") Is DBNull.Value Then
                ddWasAnyoneInjured.SelectedValue = -1
            Else
                ddWasAnyoneInjured.SelectedValue = IIf(dtFire.Rows(0)("WasAnyoneInjured"), 1, 0)
            End If

            If Not ((dtFire.Rows(0)("DamagedPropertyDesc") Is DBNull.Value) Or (dtFire.Rows(0)("DamagedPropertyDesc") Is String.Empty)) Then tbWhatWasBurnedDamaged.Text = dtFire.Rows(0)("DamagedPropertyDesc")

            If Not dtFire.Rows(0)("ItemRepairRequestNeeded") Is DBNull.Value Then cbRepairRequestNeeded.Checked = dtFire.Rows(0)("ItemRepairRequestNeeded")

            If Not ((dtFire.Rows(0)("ItemRepairSubmitDate") Is DBNull.Value) Or (dtFire.Rows(0)("ItemRepairSubmitDate") Is String.Empty)) Then
                tmRS.xDateTime = dtFire.Rows(0)("ItemRepairSubmitDate")
                dtRS.xDate = Convert.ToDateTime(dtFire.Rows(0)("ItemRepairSubmitDate"))
            End If

            If Not ((dtFire.Rows(0)("SmokeSource") Is DBNull.Value) Or (dtFire.Rows(0)("SmokeSource") Is String.Empty)) Then tbSmokeSmellLocation.Text = dtFire.Rows(0)("SmokeSource")

            If Not ((dtFire.Rows(0)("FireExtinguishedBy") Is DBNull.Value) Or (dtFire.Rows(0)("FireExtinguishedBy") Is String.Empty)) Then tbWhoExtinguishedFire.Text = dtFire.Rows(0)("FireExtinguishedBy")

            Dim FD As System.Web.UI.HtmlControls.HtmlControl = FindControl("DivFireExtinguisher")

            If Not dtFire.Rows(0)("WasFireExtUsed") Is DBNull.Value Then cbFireExtinguisherUsed.Checked = dtFire.Rows(0)("WasFireExtUsed")

            ddExtinguisherType.SelectedValue = dtFire.Rows(0)("fk_FireExtType")

            If dtFire.Rows(0)("WasFireExtCorrectType") Is DBNull.Value Then
                ddWasittheCorrectExtinguisherType.SelectedValue = -1
            Else
                ddWasittheCorrectExtinguisherType.SelectedValue = IIf(dtFire.Rows(0)("WasFireExtCorrectType"), 1, 0)
            End If
            If dtFire.Rows(0)("WasFireExtReplaced") Is DBNull.Value Then
                ddWasitReplaced.SelectedValue = -1
            Else
                ddWasitReplaced.SelectedValue = IIf(dtFire.Rows(0)("WasFireExtReplaced"), 1, 0)
            End If


            If Not ((dtFire.Rows(0)("FireExtLocation") Is DBNull.Value) Or (dtFire.Rows(0)("FireExtLocation") Is String.Empty)) Then tbWherewasExtinguisherTakenFrom.Text = dtFire.Rows(0)("FireExtLocation")

            If Not dtFire.Rows(0)("WasFirePreventable") Is DBNull.Value Then cbFireCouldhavebeenPrevented.Checked = dtFire.Rows(0)("WasFirePreventable")

            If Not ((dtFire.Rows(0)("HowWasFirePreventable") Is DBNull.Value) Or (dtFire.Rows(0)("HowWasFirePreventable") Is String.Empty)) Then tbHow.Text = dtFire.Rows(0)("HowWasFirePreventable")

            If Not dtFire.Rows(0)("IsOnCampusStudentHousing") Is DBNull.Value Then cbIsOnCampus.Checked = dtFire.Rows(0)("IsOnCampusStudentHousing")

            If Not ((dtFire.Rows(0)("NumbersRequiringTreatment") Is DBNull.Value) Or (dtFire.Rows(0)("NumbersRequiringTreatment") Is String.Empty)) Then tbRequiresTreatment.Text = dtFire.Rows(0)("NumbersRequiringTreatment")

            If dtFire.Rows(0)("WereAnyDeaths") Is DBNull.Value Then
                ddDeathRelatedToFire.SelectedValue = -1
            Else
                ddDeathRelatedToFire.SelectedValue = IIf(dtFire.Rows(0)("WereAnyDeaths"), 1, 0)
            End If

            If Not ((dtFire.Rows(0)("NumberOfDeaths") Is DBNull.Value) Or (dtFire.Rows(0)("NumberOfDeaths") Is String.Empty)) Then tbnoOfDeaths.Text = dtFire.Rows(0)("NumberOfDeaths")

            ' And evaluates both sides. The row is visible only when the place is on-campus
            ' student housing and the injured answer is 1; for example, on campus with
            ' WasAnyoneInjured False gives 0 and hides the row. visibility:hidden keeps the row's
            ' space in the layout, unlike the display:none used for pnlTheftcb.
            If cbIsOnCampus.Checked And ddWasAnyoneInjured.SelectedValue = 1 Then
                trRequiresTreatment.Attributes.Add("style", "visibility:visible")
            Else
                trRequiresTreatment.Attributes.Add("style", "visibility:hidden")
            End If

            ' The death count row follows the same rule, using ddDeathRelatedToFire's answer taken
            ' from WereAnyDeaths.
            If cbIsOnCampus.Checked And ddDeathRelatedToFire.SelectedValue = 1 Then

                trNoOfDeaths.Attributes.Add("style", "visibility:visible")
            Else
                trNoOfDeaths.Attributes.Add("style", "visibility:hidden")

            End If
        End If
    End Sub

    ''' <summary>
    ''' Fills the injury controls from the first row of dtInjury, as LoadInjuryReport does from a
    ''' reader; an empty table changes nothing. The first group of assignments guards each column
    ''' against DBNull, and WasOffenderInvolved uses the -1/1/0 mapping.
    ''' </summary>
    Private Sub SetInjuryReportData(ByVal dtInjury As DataTable)

        If dtInjury.Rows.Count > 0 Then
            If Not (dtInjury.Rows(0)("fk_SurfaceType") Is DBNull.Value) Then ddSurfaceType.SelectedValue = dtInjury.Rows(0)("fk_SurfaceType")
            If Not (dtInjury.Rows(0)("SurfaceCondition") Is DBNull.Value) Then tbSurfaceCondition.Text = dtInjury.Rows(0)("SurfaceCondition")
            If Not (dtInjury.Rows(0)("ForeignMaterial") Is DBNull.Value) Then tbForeignMaterials.Text = dtInjury.Rows(0)("ForeignMaterial")
            If Not (dtInjury.Rows(0)("fk_Lighting") Is DBNull.Value) Then ddLighting.SelectedValue = dtInjury.Rows(0)("fk_Lighting")
            If Not (dtInjury.Rows(0)("fk_Weather") Is DBNull.Value) Then ddWeather.SelectedValue = dtInjury.Rows(0)("fk_Weather")
            If Not (dtInjury.Rows(0)("Temperature") Is DBNull.Value) Then tbTemperature.Text = dtInjury.Rows(0)("Temperature")
            If Not (dtInjury.Rows(0)("ContributingFactors") Is DBNull.Value) Then tbContributingFactors.Text = dtInjury.Rows(0)("ContributingFactors")
            If Not (dtInjury.Rows(0)("fk_FirstAidOfficer") Is DBNull.Value) Then ddOfficerGivingFirstAid.SelectedValue = dtInjury.Rows(0)("fk_FirstAidOfficer")
            If Not (dtInjury.Rows(0)("fk_SceneOfficer") Is DBNull.Value) Then ddSceneofAccidentExaminedBy.SelectedValue = dtInjury.Rows(0)("fk_SceneOfficer")
            If Not (dtInjury.Rows(0)("WasWellLit") Is DBNull.Value) Then cbAccidentAreaWasWellLit.Checked = dtInjury.Rows(0)("WasWellLit")
            If dtInjury.Rows(0)("WasOffenderInvolved") Is DBNull.Value Then
                ddOffenderInvolved.SelectedValue = -1
            Else
                ddOffenderInvolved.SelectedValue = IIf(dtInjury.Rows(0)("WasOffenderInvolved"), 1, 0)
            End If
            ' From here on, the offender and the text columns are assigned without a DBNull check,
            ' so the row is expected to carry values for them.
            ddOffender.SelectedValue = dtInjury.Rows(0)("fk_Offender")
            tbSurfaceCondition.Text = dtInjury.Rows(0)("SurfaceCondition")
            tbLocationofInjury.Text = dtInjury.Rows(0)("LocationOfInjury")
            tbExplainWhyNotWellLit.Text = dtInjury.Rows(0)("WellLitExplanation")
            tbFirstAidRendered.Text = dtInjury.Rows(0)("FirstAidGiven")
            tbAccidentSceneWasNotExamined.Text = dtInjury.Rows(0)("SceneNotExaminedExplain")
            tbSurfaceDamage.Text = dtInjury.Rows(0)("SurfaceDamage")
            ' Both officer times go into single date-time pickers; no separate date control exists
            ' for them.
            If Not (dtInjury.Rows(0)("OfficerDispatchedDate") Is DBNull.Value) Then

                timeDispatched.xDateTime = Convert.ToDateTime(dtInjury.Rows(0)("OfficerDispatchedDate"))
            End If
            If Not (dtInjury.Rows(0)("OfficerArrivedDate") Is DBNull.Value) Then
                timeArrived.xDateTime = Convert.ToDateTime(dtInjury.Rows(0)("OfficerArrivedDate"))
            End If
            If Not (dtInjury.Rows(0)("OtherOfficers") Is DBNull.Value) Then
                tbOtherOfficers.Text = dtInjury.Rows(0)("OtherOfficers").ToString
            End If
        End If

    End Sub
    ''' <summary>
    ''' Fills the theft controls from the first row of dtTheft. Money columns are shown in the
    ''' current culture's Currency format (1500 shows as $1,500.00 under en-US), and a NULL amount
    ''' clears the box. Time columns are set only when not DBNull; the text columns and fk_
    ''' dropdowns are assigned directly.
    ''' </summary>
    Private Sub SetTheftReportData(ByVal dtTheft As DataTable)

        If dtTheft.Rows.Count > 0 Then
            Dim stolenValue = dtTheft.Rows(0)("StolenItemValue")
            Dim moneyOnPerson = dtTheft.Rows(0)("MoneyOnPerson")

            ddApprehendedBy.SelectedValue = dtTheft.Rows(0)("fk_ApprehendedBy")

            If Not (dtTheft.Rows(0)("TimeSubjectEnteredOffice") Is DBNull.Value) Then tmOffIn.xDateTime = dtTheft.Rows(0)("TimeSubjectEnteredOffice")

            If Not (dtTheft.Rows(0)("TimeSubjectLeftOffice") Is DBNull.Value) Then tmOffOut.xDateTime = dtTheft.Rows(0)("TimeSubjectLeftOffice")

            ' The local read above is formatted rather than the row cell, but both refer to the
            ' same value.
            If Not (dtTheft.Rows(0)("MoneyOnPerson") Is DBNull.Value) Then
                tbAmountMoneyonPerson.Text = Format(moneyOnPerson, "Currency")
            Else
                tbAmountMoneyonPerson.Text = ""
            End If

            ddSubjectsName.SelectedValue = dtTheft.Rows(0)("fk_Subject")
            tbPoliceCaseNumber.Text = dtTheft.Rows(0)("PoliceCaseNumber")

            tbWhatwasStolen.Text = dtTheft.Rows(0)("StolenItemDescription")

            If Not (dtTheft.Rows(0)("StolenItemValue") Is DBNull.Value) Then
                tbStolenItemsValue.Text = Format(stolenValue, "Currency")
            Else
                tbStolenItemsValue.Text = ""
            End If

            tbConcealment.Text = dtTheft.Rows(0)("LocationOfConcealment")

            If Not (dtTheft.Rows(0)("TimeOfConcealment") Is DBNull.Value) Then tmConc.xDateTime = dtTheft.Rows(0)("TimeOfConcealment")

            If Not (dtTheft.Rows(0)("TimeOfApprehension") Is DBNull.Value) Then tmApp.xDateTime = dtTheft.Rows(0)("TimeOfApprehension")

            If Not (dtTheft.Rows(0)("TimeFirstObserved") Is DBNull.Value) Then tmFO.xDateTime = dtTheft.Rows(0)("TimeFirstObserved")

            tbApprehension.Text = dtTheft.Rows(0)("LocationOfApprehension")

            tbFirstObservedTime.Text = dtTheft.Rows(0)("LocationFirstObserved")

            If Not dtTheft.Rows(0)("IsRetailTheft") Is DBNull.Value Then cbRetailTheft.Checked = dtTheft.Rows(0)("IsRetailTheft")
        End If

    End Sub
    ''' <summary>
    ''' Binds the injured persons repeater only when rows exist. With no rows, the repeater keeps
    ''' whatever it showed before rather than being emptied.
    ''' </summary>
    Private Sub SetInjuredPersonData(ByVal dtIpersons As DataTable)
        If dtIpersons.Rows.Count > 0 Then
            InjuredRepeater.DataSource = dtIpersons
            InjuredRepeater.DataBind()
        End If
    End Sub
    ''' <summary>
    ''' Besides binding the incidents repeater, this records in TextBox1 whether any incident
    ''' exists: the text Having Rows when there are rows, and empty otherwise.
    ''' loadIncidentRepeaterData writes the same marker.
    ''' </summary>
    Private Sub SetReportIncidentData(ByVal dtIncident As DataTable)
        If dtIncident.Rows.Count > 0 Then
            TextBox1.Text = "Having Rows"
            IncidentRepeater.DataSource = dtIncident
            IncidentRepeater.DataBind()
        Else
            TextBox1.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Binds the incident cost repeater only when dtIncidentCost has rows; an empty table leaves
    ''' the repeater as it was.
    ''' </summary>
    Private Sub SetReportIncidentCostData(ByVal dtIncidentCost As DataTable)
        If dtIncidentCost.Rows.Count > 0 Then
            IncidentCostRepeater.DataSource = dtIncidentCost
            IncidentCostRepeater.DataBind()
        End If
    End Sub
    ''' <summary>
    ''' Binds the witness officers repeater only when rows exist, so an empty table leaves the
    ''' previous items in place.
    ''' </summary>
    Private Sub SetOfficerWitnessData(ByVal dtOfficerWitness As DataTable)
        If dtOfficerWitness.Rows.Count > 0 Then

            OfficerWitnessRepeater.DataSource = dtOfficerWitness
            OfficerWitnessRepeater.DataBind()
        End If
    End Sub


    ''' <summary>
    ''' Copies every digital media item attached to parentid over to newparentid. DigitalMediaGet
    ''' lists the items of the given item type for the current user. Each row is handed to
    ''' downloaddataNew, which copies the stored file under a new id and inserts a new row pointing
    ''' at newparentid.
    ''' </summary>
    Private Sub loaddata(ByVal parentid As String, ByVal newparentid As String, ByVal itemtype As Integer)
        Dim myreader As SqlDataReader
        Dim mycommand As SqlClient.SqlCommand = New SqlClient.SqlCommand
        mycommand.CommandText = "dbo.[DigitalMediaGet]"
        mycommand.CommandType = CommandType.StoredProcedure
        mycommand.Connection = _sqlConn

        mycommand.Parameters.Add(New SqlClient.SqlParameter("@fk_User", SqlDbType.Int, 4))
        mycommand.Parameters.Add(New SqlClient.SqlParameter("@parentID", SqlDbType.VarChar, 50))
        mycommand.Parameters.Add(New SqlClient.SqlParameter("@fk_ItemType", SqlDbType.Int, 4))
        mycommand.Parameters.Add(New SqlClient.SqlParameter("@GetLastItem", SqlDbType.Bit, 1))

        mycommand.Parameters(0).Value = Session("userguid")
        mycommand.Parameters(1).Value = parentid
        mycommand.Parameters(2).Value = itemtype
        mycommand.Parameters(3).Value = 0

        Try
            _sqlConn.Open()

            Dim dt As New DataTable
            Dim da As New SqlClient.SqlDataAdapter(mycommand)
            ' _sqlConn is opened before Fill, and Fill leaves a connection in the state it found
            ' it, so the connection stays open for the whole loop. For that reason downloaddataNew
            ' inserts through a connection of its own.
            da.Fill(dt)
            If dt.Rows.Count > 0 Then
                ' The rows are walked from last to first, so the copies are inserted in the
                ' reverse of the order the procedure returned them.
                For i As Integer = dt.Rows.Count - 1 To 0 Step -1
                    downloaddataNew(dt.Rows(i)("pk_DigitalMedia").ToString(), dt.Rows(i)("ContentType"), dt.Rows(i)("Extension"), False, dt.Rows(i)("Title"), dt.Rows(i)("Detail"), parentid, newparentid, itemtype)
                Next
            End If
        Finally
            If Not myreader Is Nothing Then
                If Not myreader.IsClosed Then
                    myreader.Close()
                End If
            End If

            If _sqlConn.State = System.Data.ConnectionState.Open Then
                _sqlConn.Close()
            End If
        End Try
    End Sub

#End Region



#Region " Methods and Functions related to Injury Information "

    ''' <summary>
    ''' Saves the injury section through InjuryInfoReportUpdate. Then, when a person is chosen in
    ''' ddWhoWasInjured, it marks that entity injured through EntityAdditionalInfoUpdate. The two
    ''' calls run one after the other on _sqlConn, each opening and closing it, so the second runs
    ''' only if the first did not throw.
    ''' </summary>
    Private Sub CreateNewInjuryReport()
        Dim cmd As SqlCommand = New SqlCommand
        '^ Replaced with SP call/'
        cmd.CommandText = "dbo.[InjuryInfoReportUpdate]"
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Connection = Me._sqlConn
        ' The parameters are later set by position through Item(n), so their order here must stay
        ' exactly as listed. Inserting one in the middle would shift every later index.
        cmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))
        cmd.Parameters.Add(New SqlParameter("@fk_SurfaceType", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@SurfaceCondition", SqlDbType.VarChar, 250))
        cmd.Parameters.Add(New SqlParameter("@ForeignMaterial", SqlDbType.VarChar, 250))
        cmd.Parameters.Add(New SqlParameter("@fk_Lighting", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@fk_Weather", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@Temperature", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@ContributingFactors", SqlDbType.Text))
        cmd.Parameters.Add(New SqlParameter("@fk_FirstAidOfficer", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@fk_SceneOfficer", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@WasWellLit", SqlDbType.Bit))
        cmd.Parameters.Add(New SqlParameter("@WasOffenderInvolved", SqlDbType.Bit))
        cmd.Parameters.Add(New SqlParameter("@fk_Offender", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@SurfaceDamage", SqlDbType.VarChar, 250))
        cmd.Parameters.Add(New SqlParameter("@LocationOfInjury", SqlDbType.VarChar, 100))
        cmd.Parameters.Add(New SqlParameter("@WellLitExplanation", SqlDbType.VarChar, 100))
        cmd.Parameters.Add(New SqlParameter("@FirstAidGiven", SqlDbType.Text))
        cmd.Parameters.Add(New SqlParameter("@SceneNotExaminedExplain", SqlDbType.VarChar, 250))
        cmd.Parameters.Add(New SqlParameter("@OfficerDispatchedDate", SqlDbType.DateTime))
        cmd.Parameters.Add(New SqlParameter("@OfficerArrivedDate", SqlDbType.DateTime))
        cmd.Parameters.Add(New SqlParameter("@OtherOfficers", SqlDbType.VarChar, 500))
        With cmd.Parameters
            .Item(0).Value = Session("userguid")
            .Item(1).Value = New Guid(Me.ViewState("reportid").ToString)
            ' A dropdown at -1 or an empty textbox leaves its parameter without a value. SqlClient
            ' then sends no value for it, so the stored procedure's own default applies rather
            ' than an explicit NULL.
            If Me.ddSurfaceType.SelectedValue <> -1 Then .Item(2).Value = Me.ddSurfaceType.SelectedValue
            If Me.tbSurfaceCondition.Text.Length > 0 Then .Item(3).Value = Me.tbSurfaceCondition.Text
            If Me.tbForeignMaterials.Text.Length > 0 Then .Item(4).Value = Me.tbForeignMaterials.Text
            If Me.ddLighting.SelectedValue <> -1 Then .Item(5).Value = Me.ddLighting.SelectedValue
            If Me.ddWeather.SelectedValue <> -1 Then .Item(6).Value = Me.ddWeather.SelectedValue
            ' Temperature is sent only when the text parses as a whole number: 72 or -5 are sent,
            ' while 72.5 or an empty box leave the parameter unset. The text itself is assigned
            ' and is converted to int when the command runs.
            If Not String.IsNullOrEmpty(tbTemperature.Text) Then
                Dim s As String = tbTemperature.Text
                Dim i As Integer = 0
                If Integer.TryParse(s, i) Then
                    .Item(7).Value = tbTemperature.Text
                End If
            End If
            If Me.tbContributingFactors.Text.Length > 0 Then .Item(8).Value = Me.tbContributingFactors.Text
            If Me.ddOfficerGivingFirstAid.SelectedValue <> -1 Then .Item(9).Value = Me.ddOfficerGivingFirstAid.SelectedValue
            If Me.ddSceneofAccidentExaminedBy.SelectedValue <> -1 Then .Item(10).Value = Me.ddSceneofAccidentExaminedBy.SelectedValue
            ' WasWellLit is always sent, so an unchecked box stores False rather than leaving the
            ' column to the default.
            .Item(11).Value = Me.cbAccidentAreaWasWellLit.Checked
            ' The offender answer reaches the Bit parameter as 1 or 0, the inverse of the mapping
            ' the load code applies.
            If Me.ddOffenderInvolved.SelectedValue <> -1 Then .Item(12).Value = Me.ddOffenderInvolved.SelectedValue
            If Me.ddOffender.SelectedValue <> -1 Then .Item(13).Value = Me.ddOffender.SelectedValue
            If Me.tbSurfaceDamage.Text.Length > 0 Then .Item(14).Value = Me.tbSurfaceDamage.Text
            If Me.tbLocationofInjury.Text.Length > 0 Then .Item(15).Value = Me.tbLocationofInjury.Text
            If Me.tbExplainWhyNotWellLit.Text.Length > 0 Then .Item(16).Value = Me.tbExplainWhyNotWellLit.Text
            If Me.tbFirstAidRendered.Text.Length > 0 Then .Item(17).Value = Me.tbFirstAidRendered.Text
            If Me.tbAccidentSceneWasNotExamined.Text.Length > 0 Then .Item(18).Value = Me.tbAccidentSceneWasNotExamined.Text
            ' These parameters are addressed by name instead of by index. The two dates are sent
            ' only when their picker is not empty, while OtherOfficers is always sent, so a blank
            ' box stores an empty string.
            If Me.timeDispatched.xIsEmpty = False Then cmd.Parameters("@OfficerDispatchedDate").Value = Me.timeDispatched.xDateTime
            If Me.timeArrived.xIsEmpty = False Then cmd.Parameters("@OfficerArrivedDate").Value = Me.timeArrived.xDateTime
            cmd.Parameters("@OtherOfficers").Value = Me.tbOtherOfficers.Text
        End With

        ' The Close inside Try and the state check in Finally together keep the connection closed
        ' whether or not ExecuteNonQuery throws.
        Try
            Me._sqlConn.Open()
            cmd.ExecuteNonQuery()
            Me._sqlConn.Close()
        Finally
            If Me._sqlConn.State = ConnectionState.Open Then
                Me._sqlConn.Close()
            End If
        End Try

        ' The person chosen in ddWhoWasInjured is marked injured, as ReportSync marks an offline report's.
        If ddWhoWasInjured.SelectedValue = -1 Then Exit Sub
        ' This new command reuses the same connection. The entity id sent is the dropdown value,
        ' whose list Page_Load fills from ReportUnInjuredPersonsList, and
        ' LoadInjuredPersonRepeaterXml later uses the same key as pk_Entity.
        cmd = New SqlCommand("dbo.[EntityAdditionalInfoUpdate]", Me._sqlConn)
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4)).Value = Session("userguid")
        cmd.Parameters.Add(New SqlParameter("@pk_Entity", SqlDbType.Int, 4)).Value = ddWhoWasInjured.SelectedValue
        cmd.Parameters.Add(New SqlParameter("@IsInjured", SqlDbType.Bit, 1)).Value = True
        Try
            Me._sqlConn.Open()
            cmd.ExecuteNonQuery()
        Finally
            Me._sqlConn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Reads the single injury row of the current report through a reader and fills the injury
    ''' controls. Dropdowns and text boxes are set straight from the columns; DBNull checks are made
    ''' only for the temperature, WasWellLit, the offender answer and the three officer fields. When
    ''' no row exists, the controls keep their current values.
    ''' </summary>
    Private Sub LoadInjuryReport()

        Dim rdr As SqlDataReader
        Dim sqlCommand As SqlCommand = New SqlCommand
        sqlCommand.CommandText = "dbo.[InjuryInfoReportGet]"
        sqlCommand.CommandType = CommandType.StoredProcedure
        sqlCommand.Connection = Me._sqlConn

        sqlCommand.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        sqlCommand.Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))

        sqlCommand.Parameters(0).Value = Session("userguid")
        sqlCommand.Parameters(1).Value = New Guid(Me.ViewState("reportid").ToString)
        '^ End Replacement to SP/'

        Try
            Me._sqlConn.Open()
            rdr = sqlCommand.ExecuteReader

            ' Read returns False when the report has no injury row yet, and then nothing is
            ' filled.
            If rdr.Read Then
                Me.ddSurfaceType.SelectedValue = rdr("fk_SurfaceType")
                Me.tbSurfaceCondition.Text = rdr("SurfaceCondition")
                Me.tbForeignMaterials.Text = rdr("ForeignMaterial")
                Me.ddLighting.SelectedValue = rdr("fk_Lighting")
                Me.ddWeather.SelectedValue = rdr("fk_Weather")
                If rdr("Temperature") IsNot DBNull.Value Then
                    Me.tbTemperature.Text = rdr("Temperature")
                End If
                Me.tbContributingFactors.Text = rdr("ContributingFactors")
                Me.ddOfficerGivingFirstAid.SelectedValue = rdr("fk_FirstAidOfficer")
                Me.ddSceneofAccidentExaminedBy.SelectedValue = rdr("fk_SceneOfficer")
                If rdr("WasWellLit") IsNot DBNull.Value Then Me.cbAccidentAreaWasWellLit.Checked = rdr("WasWellLit")
                ' The nullable bit is shown in a three-way dropdown: NULL becomes -1, True becomes
                ' 1 and False becomes 0.
                If rdr("WasOffenderInvolved") Is DBNull.Value Then
                    Me.ddOffenderInvolved.SelectedValue = -1
                Else
                    Me.ddOffenderInvolved.SelectedValue = IIf(rdr("WasOffenderInvolved"), 1, 0)
                End If
                Me.ddOffender.SelectedValue = rdr("fk_Offender")
                Me.tbSurfaceCondition.Text = rdr("SurfaceCondition")
                Me.tbLocationofInjury.Text = rdr("LocationOfInjury")
                Me.tbExplainWhyNotWellLit.Text = rdr("WellLitExplanation")
                Me.tbFirstAidRendered.Text = rdr("FirstAidGiven")
                Me.tbAccidentSceneWasNotExamined.Text = rdr("SceneNotExaminedExplain")
                Me.tbSurfaceDamage.Text = rdr("SurfaceDamage")

                If rdr("OfficerDispatchedDate") IsNot DBNull.Value Then Me.timeDispatched.xDateTime = Convert.ToDateTime(rdr("OfficerDispatchedDate"))
                If rdr("OfficerArrivedDate") IsNot DBNull.Value Then Me.timeArrived.xDateTime = Convert.ToDateTime(rdr("OfficerArrivedDate"))
                If rdr("OtherOfficers") IsNot DBNull.Value Then Me.tbOtherOfficers.Text = rdr("OtherOfficers").ToString
            End If
            ' Closing the reader inside Try lets the Finally check skip a second Close. The check
            ' there still covers an exception thrown while reading.
            rdr.Close()

        Finally
            If rdr IsNot Nothing AndAlso rdr.IsClosed = False Then rdr.Close()
            If Me._sqlConn.State = ConnectionState.Open Then Me._sqlConn.Close()
        End Try

    End Sub

#End Region

#Region "Methods and Functions related to Theft Information"

    ''' <summary>
    ''' Saves the theft section through TheftInfoReportUpdate, then records a chosen witness officer
    ''' through OfficerWitnessInsert. A money field that is not numeric is not sent; its label shows
    ''' Invalid Characters instead, while the rest of the section is still saved.
    ''' </summary>
    Private Sub CreateNewTheftReport()

        Dim sqlCommand As SqlCommand = New SqlCommand

        Dim stolenItemValueCurrentCulture As Object = Format(tbStolenItemsValue.Text, "Currency")
        '^ Replaced with SP call/'

        sqlCommand.CommandText = "dbo.[TheftInfoReportUpdate]"
        sqlCommand.CommandType = CommandType.StoredProcedure
        sqlCommand.Connection = Me._sqlConn
        sqlCommand.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        sqlCommand.Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))
        sqlCommand.Parameters.Add(New SqlParameter("@fk_ApprehendedBy", SqlDbType.Int, 4))
        sqlCommand.Parameters.Add(New SqlParameter("@TimeSubjectEnteredOffice", SqlDbType.DateTime))
        sqlCommand.Parameters.Add(New SqlParameter("@TimeSubjectLeftOffice", SqlDbType.DateTime))
        ' The money parameters receive Decimal values converted from the text, and IsNumeric first
        ' decides whether the text can be used at all.
        sqlCommand.Parameters.Add(New SqlParameter("@MoneyOnPerson", SqlDbType.Money, 4))
        sqlCommand.Parameters.Add(New SqlParameter("@fk_Subject", SqlDbType.Int, 4))
        sqlCommand.Parameters.Add(New SqlParameter("@PoliceCaseNumber", SqlDbType.VarChar, 30))
        sqlCommand.Parameters.Add(New SqlParameter("@StolenItemDescription", SqlDbType.VarChar, 100))
        sqlCommand.Parameters.Add(New SqlParameter("@StolenItemValue", SqlDbType.Money, 4))
        sqlCommand.Parameters.Add(New SqlParameter("@LocationOfConcealment", SqlDbType.VarChar, 100))
        sqlCommand.Parameters.Add(New SqlParameter("@TimeOfConcealment", SqlDbType.DateTime))
        sqlCommand.Parameters.Add(New SqlParameter("@LocationOfApprehension", SqlDbType.VarChar, 100))
        sqlCommand.Parameters.Add(New SqlParameter("@TimeOfApprehension", SqlDbType.DateTime))
        sqlCommand.Parameters.Add(New SqlParameter("@LocationFirstObserved", SqlDbType.VarChar, 100))
        sqlCommand.Parameters.Add(New SqlParameter("@TimeFirstObserved", SqlDbType.DateTime))
        sqlCommand.Parameters.Add(New SqlParameter("@IsRetailTheft", SqlDbType.Bit))
        '^ End Replacement to SP/'
        With sqlCommand.Parameters
            .Item(0).Value = Session("userguid")
            .Item(1).Value = New Guid(Me.ViewState("reportid").ToString)
            If Me.ddApprehendedBy.SelectedValue <> -1 Then .Item(2).Value = Me.ddApprehendedBy.SelectedValue
            If Me.tmOffIn.xIsEmpty = False Then .Item(3).Value = Me.tmOffIn.xDateTime
            If Me.tmOffOut.xIsEmpty = False Then .Item(4).Value = Me.tmOffOut.xDateTime
            ' An empty box leaves the amount unset and the label untouched. A numeric entry is
            ' converted and clears the label. Anything else sets the label to Invalid Characters
            ' and also leaves the amount unset.
            If Me.tbAmountMoneyonPerson.Text <> "" Then
                If IsNumeric(Me.tbAmountMoneyonPerson.Text) Then
                    .Item(5).Value = CType(Me.tbAmountMoneyonPerson.Text, Decimal)
                    Me.personmoneylbl.Text = ""
                Else
                    Me.personmoneylbl.Text = "Invalid Characters"
                End If
            End If
            If Me.ddSubjectsName.SelectedValue <> -1 Then .Item(6).Value = Me.ddSubjectsName.SelectedValue
            If Me.tbPoliceCaseNumber.Text.Length > 0 Then .Item(7).Value = Me.tbPoliceCaseNumber.Text
            If Me.tbWhatwasStolen.Text.Length > 0 Then .Item(8).Value = Me.tbWhatwasStolen.Text

            If Me.tbStolenItemsValue.Text <> "" Then
                If IsNumeric(Me.tbStolenItemsValue.Text) Then
                    .Item(9).Value = CType(Me.tbStolenItemsValue.Text, Decimal)
                    Me.stolenmoneylbl.Text = ""
                Else
                    Me.stolenmoneylbl.Text = "Invalid Characters"
                End If
            End If
            If Me.tbConcealment.Text.Length > 0 Then .Item(10).Value = Me.tbConcealment.Text

            ' The time picker decides first: when it holds a value, that date-time is sent. When
            ' it is empty, the date picker is consulted, and tmConc's xDateTime is sent only if
            ' dtConc's date equals its date part; otherwise the parameter stays unset. The
            ' apprehension and first-observed times below follow the same rule.
            If Me.tmConc.xIsEmpty = False Then
                .Item(11).Value = Me.tmConc.xDateTime
            ElseIf Me.dtConc.xIsEmpty = False AndAlso Me.dtConc.xDate = Me.tmConc.xDateTime.Date Then
                .Item(11).Value = Me.tmConc.xDateTime
            End If
            If Me.tbApprehension.Text.Length > 0 Then .Item(12).Value = Me.tbApprehension.Text
            If Me.tmApp.xIsEmpty = False Then
                .Item(13).Value = Me.tmApp.xDateTime
            ElseIf Me.dtApp.xIsEmpty = False AndAlso Me.dtApp.xDate = Me.tmApp.xDateTime.Date Then
                .Item(13).Value = Me.tmApp.xDateTime
            End If


            If Me.tbFirstObservedTime.Text.Length > 0 Then .Item(14).Value = Me.tbFirstObservedTime.Text
            If Me.tmFO.xIsEmpty = False Then
                .Item(15).Value = Me.tmFO.xDateTime
            ElseIf Me.dtFO.xIsEmpty = False AndAlso Me.dtFO.xDate = Me.tmFO.xDateTime.Date Then
                .Item(15).Value = Me.tmFO.xDateTime
            End If

            ' IsRetailTheft is always sent from the checkbox, so unchecked stores False.
            .Item(16).Value = Me.cbRetailTheft.Checked
        End With

        Try
            Me._sqlConn.Open()
            sqlCommand.ExecuteNonQuery()
            Me._sqlConn.Close()

        Finally
            If Me._sqlConn.State = ConnectionState.Open Then
                Me._sqlConn.Close()
            End If
        End Try

        ' Call OfficerWitnessInsert to Insert the Witness Officers Data
        OfficerWitnessInsert()
    End Sub

    ''' <summary>
    ''' Reads the theft row of the current report and fills the theft controls, then shows or hides
    ''' pnlTheftcb to match cbRetailTheft. Money values are shown in Currency format and a NULL
    ''' amount clears the box. Time columns fill their pickers only when not DBNull.
    ''' </summary>
    Private Sub LoadTheftReport()
        Dim rdr As SqlDataReader
        Dim stolenItemValueCurrentCulture As Object = Format(tbStolenItemsValue.Text, "Currency")
        Dim sqlCommand As SqlCommand = New SqlCommand
        '^ Replaced with SP call/'
        sqlCommand.CommandText = "dbo.[TheftInfoReportGet]"
        sqlCommand.CommandType = CommandType.StoredProcedure
        sqlCommand.Connection = Me._sqlConn
        sqlCommand.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        sqlCommand.Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))

        sqlCommand.Parameters(0).Value = Session("userguid")
        sqlCommand.Parameters(1).Value = New Guid(Me.ViewState("reportid").ToString)
        '^ End Replacement to SP/'
        Try
            Me._sqlConn.Open()
            rdr = sqlCommand.ExecuteReader
            If rdr.Read Then
                ' Both money columns are read into locals before the checks, so Format receives
                ' the raw value; under en-US, 25.5 shows as $25.50.
                Dim stolenitemvalue As Object = rdr("StolenItemValue")
                Dim personmoneyValue As Object = rdr("MoneyOnPerson")

                Me.ddApprehendedBy.SelectedValue = rdr("fk_ApprehendedBy")
                If rdr("TimeSubjectEnteredOffice") IsNot DBNull.Value Then
                    Me.tmOffIn.xDateTime = CType(rdr("TimeSubjectEnteredOffice"), Date)
                End If
                If rdr("TimeSubjectLeftOffice") IsNot DBNull.Value Then
                    Me.tmOffOut.xDateTime = CType(rdr("TimeSubjectLeftOffice"), Date)
                End If

                If rdr("MoneyOnPerson") IsNot DBNull.Value Then
                    Me.tbAmountMoneyonPerson.Text = Format(personmoneyValue, "Currency")
                Else
                    Me.tbAmountMoneyonPerson.Text = ""
                End If
                Me.ddSubjectsName.SelectedValue = rdr("fk_Subject")
                Me.tbPoliceCaseNumber.Text = rdr("PoliceCaseNumber")
                Me.tbWhatwasStolen.Text = rdr("StolenItemDescription")
                If rdr("StolenItemValue") IsNot DBNull.Value Then
                    Me.tbStolenItemsValue.Text = Format(stolenitemvalue, "Currency")
                Else
                    Me.tbStolenItemsValue.Text = ""
                End If
                Me.tbConcealment.Text = rdr("LocationOfConcealment")
                If rdr("TimeOfConcealment") IsNot DBNull.Value Then
                    Me.tmConc.xDateTime = CType(rdr("TimeOfConcealment"), Date)
                End If
                If rdr("TimeOfApprehension") IsNot DBNull.Value Then
                    Me.tmApp.xDateTime = CType(rdr("TimeOfApprehension"), Date)
                End If
                If rdr("TimeFirstObserved") IsNot DBNull.Value Then
                    Me.tmFO.xDateTime = CType(rdr("TimeFirstObserved"), Date)
                End If
                Me.tbApprehension.Text = rdr("LocationOfApprehension")
                Me.tbFirstObservedTime.Text = rdr("LocationFirstObserved")
                If rdr("IsRetailTheft") IsNot DBNull.Value Then
                    Me.cbRetailTheft.Checked = CType(rdr("IsRetailTheft"), Boolean)
                End If

            End If
            rdr.Close()
        Finally
            If rdr IsNot Nothing AndAlso rdr.IsClosed = False Then rdr.Close()
            If Me._sqlConn.State = ConnectionState.Open Then Me._sqlConn.Close()
        End Try

        ' This runs after the reader block even when no row was found, so the panel always matches
        ' the checkbox. display none removes the panel from the layout entirely.
        If Me.cbRetailTheft.Checked Then
            Me.pnlTheftcb.Style.Add("display", "block")
        Else
            Me.pnlTheftcb.Style.Add("display", "none")
        End If

    End Sub

#End Region

#Region " Methods and Functions related to Incidents "

    ''' <summary>
    ''' Binds IncidentRepeater to the report's incidents straight from a reader, and records in
    ''' TextBox1 whether any exist.
    ''' </summary>
    Private Sub loadIncidentRepeaterData()
        Dim rdr As SqlDataReader
        '^ Replaced with SP call/'
        Dim sqlCommand As SqlCommand = New SqlCommand
        sqlCommand.CommandText = "dbo.[ReportIncidentList]"
        sqlCommand.CommandType = CommandType.StoredProcedure
        sqlCommand.Connection = Me._sqlConn
        sqlCommand.Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))

        sqlCommand.Parameters.Item("@fk_Report").Value = New Guid(Me.ViewState("reportid").ToString)
        '^ End Replacement to SP/'
        Try
            Me._sqlConn.Open()

            ' With CloseConnection, closing the reader also closes _sqlConn, so the state check in
            ' Finally normally finds nothing left to close.
            rdr = sqlCommand.ExecuteReader(CommandBehavior.CloseConnection)

            ' HasRows is read before binding, because binding consumes the reader.
            If rdr.HasRows Then
                TextBox1.Text = "Having Rows"
            Else
                TextBox1.Text = ""
            End If

            ' The repeater reads every row during DataBind, so the reader must still be open here;
            ' it is closed only afterwards.
            IncidentRepeater.DataSource = rdr

            IncidentRepeater.DataBind()

            rdr.Close()
        Finally
            If rdr IsNot Nothing AndAlso rdr.IsClosed = False Then rdr.Close()
            If Me._sqlConn.State = ConnectionState.Open Then Me._sqlConn.Close()
        End Try

    End Sub

#End Region

#Region " Methods and Functions related to Injured Persons "

    ''' <summary>
    ''' Binds InjuredRepeater to ReportInjuredPersonsList for the current user and report, reading
    ''' straight from the reader. An empty result binds an empty repeater, unlike
    ''' SetInjuredPersonData, which skips binding when there are no rows.
    ''' </summary>
    Private Sub loadInjuredPersonsData()
        Dim rdr As SqlDataReader

        '^ Replaced with SP call/'

        Dim sqlCommand As SqlCommand = New SqlCommand
        sqlCommand.CommandText = "dbo.[ReportInjuredPersonsList]"
        sqlCommand.CommandType = CommandType.StoredProcedure
        sqlCommand.Connection = Me._sqlConn
        sqlCommand.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        sqlCommand.Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))

        sqlCommand.Parameters(0).Value = Session("userguid")
        sqlCommand.Parameters(1).Value = New Guid(Me.ViewState("reportid").ToString)
        '^ End Replacement to SP/'
        Try
            Me._sqlConn.Open()
            rdr = sqlCommand.ExecuteReader(CommandBehavior.CloseConnection)

            InjuredRepeater.DataSource = rdr
            InjuredRepeater.DataBind()
            rdr.Close()
        Finally
            If rdr IsNot Nothing AndAlso rdr.IsClosed = False Then rdr.Close()
            If Me._sqlConn.State = ConnectionState.Open Then Me._sqlConn.Close()
        End Try

    End Sub

#End Region

#Region " Methods and Functions related to Officer Witness "

    ''' <summary>
    ''' Binds OfficerWitnessRepeater to the officers recorded for this report by
    ''' ReportTheftObserverList, after calling ClearValue on ddOfficerWitness.
    ''' </summary>
    Private Sub loadOfficerWitnessRepeaterData()
        Me.ddOfficerWitness.ClearValue()

        Dim rdr As SqlDataReader
        '^ Replaced with SP call/'
        Dim sqlCommand As SqlCommand = New SqlCommand
        sqlCommand.CommandText = "dbo.[ReportTheftObserverList]"
        sqlCommand.CommandType = CommandType.StoredProcedure
        sqlCommand.Connection = Me._sqlConn
        sqlCommand.Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))

        sqlCommand.Parameters.Item("@fk_Report").Value = New Guid(Me.ViewState("reportid").ToString)
        '^ End Replacement to SP/'
        Try
            Me._sqlConn.Open()

            rdr = sqlCommand.ExecuteReader(CommandBehavior.CloseConnection)
            OfficerWitnessRepeater.DataSource = rdr
            OfficerWitnessRepeater.DataBind()

            rdr.Close()
        Finally
            If rdr IsNot Nothing AndAlso rdr.IsClosed = False Then rdr.Close()
            If Me._sqlConn.State = ConnectionState.Open Then Me._sqlConn.Close()
        End Try

    End Sub

#End Region

#Region " Methods and Functions related to Hate Crimes "

    ''' <summary>
    ''' Binds HateCrimeRepeater to the report's hate crime types from ReportHateCrimeList. Like the
    ''' other list loaders, it binds from the reader and closes the connection with it.
    ''' </summary>
    Private Sub loadhatecrimerepeater()
        Dim rdr As SqlDataReader
        '^ Replaced with SP call/'
        Dim sqlCommand As SqlCommand = New SqlCommand
        sqlCommand.CommandText = "dbo.[ReportHateCrimeList]"
        sqlCommand.CommandType = CommandType.StoredProcedure
        sqlCommand.Connection = Me._sqlConn
        sqlCommand.Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))

        sqlCommand.Parameters(0).Value = New Guid(Me.ViewState("reportid").ToString)
        '^ End Replacement to SP/'
        Try
            Me._sqlConn.Open()
            rdr = sqlCommand.ExecuteReader(CommandBehavior.CloseConnection)
            HateCrimeRepeater.DataSource = rdr
            HateCrimeRepeater.DataBind()

            rdr.Close()
        Finally
            If rdr IsNot Nothing AndAlso rdr.IsClosed = False Then rdr.Close()
            If Me._sqlConn.State = ConnectionState.Open Then Me._sqlConn.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Adds the type chosen in ddHateCrimeIncidents to the report and mirrors it into hdnXML when
    ''' offline support is on. It then resets the dropdown and rebinds the repeater so the new entry
    ''' shows.
    ''' </summary>
    Private Sub InsertHateCrime()
        Dim sqlCommand As SqlCommand = New SqlCommand

        '^ Replaced with SP call/'
        sqlCommand.CommandText = "dbo.[ReportHateCrimeInsert]"
        sqlCommand.CommandType = CommandType.StoredProcedure
        sqlCommand.Connection = Me._sqlConn
        sqlCommand.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        sqlCommand.Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))
        sqlCommand.Parameters.Add(New SqlParameter("@fk_HateCrimeType", SqlDbType.Int, 4))

        sqlCommand.Parameters(0).Value = Session("userguid")
        sqlCommand.Parameters(1).Value = New Guid(Me.ViewState("reportid").ToString)
        '^ End Replacement to SP/'
        sqlCommand.Parameters(2).Value = ddHateCrimeIncidents.SelectedValue

        ' The Finally closes the connection unconditionally; Close on an already closed
        ' SqlConnection does nothing.
        Try
            Me._sqlConn.Open()
            sqlCommand.ExecuteNonQuery()
        Finally
            Me._sqlConn.Close()
        End Try
        ' This must run before the reset below, because SaveHateCrimeIncidents reads both the
        ' dropdown's selected text and its value, which it uses as the Id.
        If MPR.HasOfflineSupport Then
            SaveHateCrimeIncidents(CStr(ddHateCrimeIncidents.SelectedValue))
        End If

        ' The dropdown is reset to -1, the value the code treats as no choice. The list is then
        ' reloaded from the database, not from hdnXML.
        ddHateCrimeIncidents.SelectedValue = -1
        loadhatecrimerepeater()
    End Sub

#End Region



#Region " Page events "

    ''' <summary>
    ''' Runs on every request: it binds the master page, builds _sqlConn and, at the end, applies
    ''' screen permissions. Only on the first request does it open or create the report, prepare the
    ''' offline XML, fill all dropdown lists and load every section. On postbacks the controls keep
    ''' their values through view state.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Master must be a MasterPageReport. MPR is used right after this line.
        MPR = Master
        MPR.PageUrl = "/Reporting/CaseReportMain.aspx"
        ' A new SqlConnection is built for each request from the application-wide connection
        ' string. The methods below open and close it around each call.
        _sqlConn = New SqlConnection(CType(Application("SQLConnectionString"), String))

        If Not IsPostBack Then
            ' The groupid from the request is kept in ViewState, where CreateNewCaseReport reads
            ' it for the new row.
            ViewState.Add("groupid", Request.Params("groupid"))
            ' A missing reportid starts a new report, which then opens in a fresh request with its id.
            If Request.Params("reportid") = String.Empty Then
                CreateNewCaseReport()
                ' Response.Redirect ends the current response by default, so nothing below runs
                ' for the request that created the report. The new request arrives with the report
                ' id, report type 103 (the value CreateNewCaseReport stores) and the group id.
                Response.Redirect("CaseReportMain.aspx?reportid=" & ViewState("reportid").ToString() & "&reporttype=103&groupid=" & ViewState("groupid"))
            End If
            ' New Guid throws a FormatException if reportid is not a valid GUID string. The
            ' parameter setters later turn the stored Guid back into a Guid through ToString.
            ViewState.Add("reportid", New Guid(Request.Params("reportid")))
            ' LoadExistingCaseReport replaces ViewState groupid with the report's own fk_Group.
            ' From here on, the group used is the one stored with the report, not the one in the
            ' URL.
            LoadExistingCaseReport()
            MPR.ReportGroupID = CInt(ViewState("groupid"))
            MPR.LoadGroupInfo()
            ' A report type kept offline also keeps the report as XML (hdnXML), which Save fills.
            MPR.HasOfflineSupport = ZENMERELGlobals.CheckOfflineSupport(ReportType.CaseReport, True)
            ' GetReportInfo runs before MakeInitialXML, which receives the report type, the group
            ' name and MPR.ReportStatus as text.
            If MPR.HasOfflineSupport Then
                MPR.ReportToolBar.GetReportInfo()
                MakeInitialXML(CStr(ReportType.CaseReport), ZENMERELGlobals.GetGroupName(CInt(ViewState("groupid"))), CStr(MPR.ReportStatus))
            End If

            ' The list definitions are exec strings assembled from the user id in Session and the
            ' group id; ddManagerOnDuty names @fk_Group explicitly.
            ddUserList.TableName = "SQL:Exec VisibleUsersListByGroup " & Session("userguid") & ", " & ViewState("groupid")
            ddUserList.DataBind()
            ddManagerOnDuty.TableName = "SQL:Exec GroupSupervisorList " & Session("userguid") & ", @fk_Group=" & ViewState("groupid")
            ddManagerOnDuty.DataBind()
            ' The lists of the report's contacts, the group's users and the persons not yet injured, as
            ' CaseReportMainOffline's BuildDropdownLists sets them, filled before the sections choose their values.
            For Each dd As JalteNor.ZENMERELDropDown In New JalteNor.ZENMERELDropDown() {ddSubjectsName, ddAlarmStartedBy, ddKeyholder, ddOffender, ddPersonCausingDamage, ddPersonWhoStartedFire, ddFireReportedBy}
                dd.TableName = "SQL:Exec ReportContact '" & ViewState("reportid").ToString() & "', @fk_ContactType=''"
                dd.DataBind()
            Next
            ' The officer dropdowns reuse ddUserList's exec string, so they offer the same users
            ' of the group.
            For Each dd As JalteNor.ZENMERELDropDown In New JalteNor.ZENMERELDropDown() {ddApprehendedBy, ddOfficerGivingFirstAid, ddSceneofAccidentExaminedBy, ddOfficerWitness}
                dd.TableName = ddUserList.TableName
                dd.DataBind()
            Next
            ' ddWhoWasInjured's list comes from ReportUnInjuredPersonsList for this user and
            ' report. Its value is the entity id that CreateNewInjuryReport sends to
            ' EntityAdditionalInfoUpdate.
            ddWhoWasInjured.TableName = "SQL:Exec ReportUnInjuredPersonsList " & Session("userguid") & ", '" & ViewState("reportid").ToString() & "'"
            ddWhoWasInjured.DataBind()

            ' Each loader opens and closes _sqlConn on its own, so they must run one after
            ' another. The list loaders close it through their readers.
            LoadAlarmReport()
            LoadDamageReport()
            LoadFireReport()
            LoadInjuryReport()
            LoadTheftReport()
            loadIncidentRepeaterData()
            loadInjuredPersonsData()
            loadOfficerWitnessRepeaterData()
            loadhatecrimerepeater()
        End If
        ' Permissions are applied on every request, postbacks included, after the report data is
        ' in place.
        MPR.GetScreenPermission()
    End Sub

    ''' <summary>
    ''' Saves the report and each of its sections.
    ''' </summary>
    Private Sub MPR_SideButtonSaveClick() Handles MPR.SideButtonSaveClick, MPR.ReportSave
        ' The case row is written first. Each section update then runs on _sqlConn in turn, so an
        ' exception in one stops the sections after it, and the offline XML is saved last.
        UpdateCaseReport()
        CreateNewAlarmReport()
        CreateNewDamageReport()
        CreateNewFireReport()
        CreateNewInjuryReport()
        CreateNewTheftReport()
        If MPR.HasOfflineSupport Then
            SaveXML()
        End If
    End Sub

    ''' <summary>
    ''' NavigateSave performs the same full save as the save button.
    ''' </summary>
    Private Sub MPR_NavigateSave() Handles MPR.NavigateSave
        MPR_SideButtonSaveClick()
    End Sub

    ''' <summary>
    ''' Shows the fire panel of the selected tab: the tabs and the panels are in the same order.
    ''' </summary>
    Private Sub TabStrip2_ItemSelected(ByVal sender As Object, ByVal e As ComponentArt.Web.UI.TabStripTabEventArgs) Handles TabStrip2.ItemSelected
        ' Tabs are compared by reference, so a selected tab other than these three would hide all
        ' three panels.
        pnlFireMain.Visible = (e.Tab Is MainFireReport)
        pnlFireAutomation.Visible = (e.Tab Is BuildingAutomationInformation)
        pnlFireAction.Visible = (e.Tab Is ActionTaken)
    End Sub

    ''' <summary>
    ''' Creates an empty case report row and puts its new key into ViewState reportid for the
    ''' redirect in Page_Load. It uses its own SqlConnection rather than _sqlConn. It gets a
    ''' reference number from ZenmerelReportData before the insert, shows it in tbCaseNumber and
    ''' then sets MPR.ReportNumber.
    ''' </summary>
    Private Sub CreateNewCaseReport()
        Dim strReportNumber As String
        Dim objConnection As New SqlConnection
        Dim objCommand As New SqlCommand
        Dim objParameter As SqlParameter

        ' This connection is local to the method and is closed in its own Finally, independent of
        ' _sqlConn.
        objConnection.ConnectionString = CType(Application("SQLConnectionString"), String)

        With objCommand
            .CommandText = "dbo.[ReportNew]"
            .CommandType = CommandType.StoredProcedure
            .Connection = objConnection

            objParameter = New SqlParameter("@RETURN_VALUE", SqlDbType.Int, 4, ParameterDirection.ReturnValue, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Current, Nothing)
            .Parameters.Add(objParameter)

            objParameter = New SqlParameter("@fk_User", SqlDbType.Int, 4)
            .Parameters.Add(objParameter)

            objParameter = New SqlParameter("@pk_Report", SqlDbType.UniqueIdentifier, 16)
            .Parameters.Add(objParameter)

            objParameter = New SqlParameter("@fk_ReportType", SqlDbType.Int, 4)
            .Parameters.Add(objParameter)

            objParameter = New SqlParameter("@fk_Group", SqlDbType.Int, 4)
            .Parameters.Add(objParameter)

            objParameter = New SqlParameter("@ReferenceNumber", SqlDbType.VarChar, 50)
            .Parameters.Add(objParameter)

            .Parameters(1).Value = Session("userguid")

            ' The report key is generated here, so the id is known before the insert and no round
            ' trip is needed to read it back.
            .Parameters(2).Value = Guid.NewGuid()
            ' The new key goes into ViewState before the insert runs; the redirect reads it.
            Me.ViewState.Add("reportid", .Parameters(2).Value)

            ' Report type 103 is the same value Page_Load puts in the redirect's reporttype.
            .Parameters(3).Value = 103
            .Parameters(4).Value = Me.ViewState("groupid")
            ' The reference number depends on the group from the request and on the client's date,
            ' which is converted to text and back to Date.
            strReportNumber = ZenmerelReportData.GetNewReportReferenceNumber(CType(Request.Params("groupid"), Integer), objConnection, CType(GetClientDate().ToString, Date))
            .Parameters(5).Value = strReportNumber

            'Added for display purposes,
            'later when saved the default reference number will be strReportNumber
            'if tbCaseNumber is modified
            tbCaseNumber.Text = strReportNumber

            Try
                objConnection.Open()
                .ExecuteNonQuery()

                'get the TrackingNumber
                .CommandText = "dbo.[ReportTrackingNumberGet]"
                ' The same command object is reused for the second procedure. Clearing the
                ' parameters removes the six insert parameters before the single report key is
                ' added.
                .Parameters.Clear()
                objParameter = New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16)
                .Parameters.Add(objParameter)
                .Parameters(0).Value = Me.ViewState("reportid")
                ' tbCaseNumber was just set to the new reference number, so
                ' ReportTrackingNumberGet runs only when that number came back empty. Otherwise
                ' the reference number itself becomes MPR.ReportNumber.
                If tbCaseNumber.Text.Length = 0 Then
                    MPR.ReportNumber = CType(.ExecuteScalar(), String)
                Else
                    MPR.ReportNumber = tbCaseNumber.Text
                End If
                objConnection.Close()
            Finally
                If objConnection.State = ConnectionState.Open Then objConnection.Close()
            End Try
        End With
    End Sub

    ''' <summary>
    ''' Reads the case report row by report id and fills the main controls and the master page's
    ''' report details. Most columns are checked for DBNull first; fk_Disposition, Synopsis,
    ''' RecorderName, GroupName and fk_ReportStatus are read directly. It also stores the
    ''' investigation id and the report's group in ViewState.
    ''' </summary>
    Private Sub LoadExistingCaseReport()
        Dim objCommand As New SqlCommand
        Dim objDataReader As SqlDataReader = Nothing
        Dim objParameter As SqlParameter
        Dim strURL As String

        With objCommand
            .CommandText = "dbo.[CaseReportGet]"
            .CommandType = CommandType.StoredProcedure
            .Connection = Me._sqlConn

            objParameter = New SqlParameter("@fk_User", SqlDbType.Int, 4)
            .Parameters.Add(objParameter)

            objParameter = New SqlParameter("@pk_Report", SqlDbType.UniqueIdentifier, 16)
            .Parameters.Add(objParameter)

            With .Parameters
                .Item(0).Value = Session("userguid")
                .Item(1).Value = New Guid(Me.ViewState("reportid").ToString)
            End With
            Try
                Me._sqlConn.Open()
                objDataReader = .ExecuteReader

                ' When no row comes back, the main controls stay as they are and ViewState groupid
                ' keeps the request's value.
                If objDataReader.Read() Then
                    If objDataReader("DateReported") IsNot DBNull.Value Then 'tmID As TimePackage
                        tmID.xDateTime = CType(objDataReader("DateReported"), Date)
                    End If
                    ' OccurredBefore fills tmIOE and OccurredAfter fills tmIOB. UpdateCaseReport
                    ' uses the same pairing when it sends tmIOB as @OccurredAfterTime and tmIOE as
                    ' @OccurredBeforeTime.
                    If objDataReader("OccurredBefore") IsNot DBNull.Value Then 'tmIOE As TimePackage
                        tmIOE.xDateTime = CType(objDataReader("OccurredBefore"), Date)
                    End If
                    If objDataReader("OccurredAfter") IsNot DBNull.Value Then 'tmIOB As TimePackage
                        tmIOB.xDateTime = CType(objDataReader("OccurredAfter"), Date)
                    End If

                    If objDataReader("StreetNumber") IsNot DBNull.Value Then 'tName As TextBox
                        Me.tbStreetNumber.Text = CType(objDataReader("StreetNumber"), String)
                    End If
                    If objDataReader("fk_Direction") IsNot DBNull.Value Then 'ddName As ZENMERELDropDown
                        Me.ddStreetDirection.SelectedValue = CType(objDataReader("fk_Direction"), Integer)
                    End If

                    If objDataReader("Street") IsNot DBNull.Value Then 'tName As TextBox
                        Me.tbStreetName.Text = CType(objDataReader("Street"), String)
                    End If
                    If objDataReader("fk_StreetType") IsNot DBNull.Value Then 'ddName As ZENMERELDropDown
                        Me.ddStreetType.SelectedValue = CType(objDataReader("fk_StreetType"), Integer)
                    End If
                    If objDataReader("Apartment") IsNot DBNull.Value Then 'tName As TextBox
                        Me.tbAptSuite.Text = CType(objDataReader("Apartment"), String)
                    End If

                    Me.ddDisposition.SelectedValue = CType(objDataReader("fk_Disposition"), Integer)

                    If objDataReader("IsDomesticViolence") IsNot DBNull.Value Then 'cbName As CheckBox
                        Me.cbDomesticViolence.Checked = CType(objDataReader("IsDomesticViolence"), Boolean)
                    End If

                    If objDataReader("IsJuvenileRelated") IsNot DBNull.Value Then 'cbName As CheckBox
                        Me.cbIsJuvenileRelated.Checked = CType(objDataReader("IsJuvenileRelated"), Boolean)
                    End If

                    If objDataReader("IsConfidential") IsNot DBNull.Value Then 'cbName As CheckBox
                        Me.cbIsConfidential.Checked = CType(objDataReader("IsConfidential"), Boolean)
                    End If

                    ' The report number the master page shows is the reference number when one is
                    ' stored, and the tracking number otherwise. tbCaseNumber is filled only in
                    ' the first case.
                    If objDataReader("ReferenceNumber") IsNot DBNull.Value Then
                        Me.tbCaseNumber.Text = CType(objDataReader("ReferenceNumber"), String)
                        MPR.ReportNumber = CType(objDataReader("ReferenceNumber"), String)
                    Else
                        MPR.ReportNumber = CType(objDataReader("TrackingNumber"), String)
                    End If

                    ' The hate crime repeater is made visible only when the flag is True. A False
                    ' or NULL flag leaves its visibility as the markup set it.
                    If objDataReader("IsHateCrime") IsNot DBNull.Value Then
                        Me.cbHateCrimeRelated.Checked = CType(objDataReader("IsHateCrime"), Boolean)
                        If CType(objDataReader("IsHateCrime"), Boolean) Then Me.HateCrimeRepeater.Visible = True
                    End If
                    ' A NULL UCR code selects -1, the no-choice value that UpdateCaseReport skips
                    ' when saving.
                    If objDataReader("fk_UcrIncidentCode") Is DBNull.Value Then
                        Me.ddUCRRelatedCode.SelectedValue = -1
                    Else
                        Me.ddUCRRelatedCode.SelectedValue = CType(objDataReader("fk_UcrIncidentCode"), Integer)
                    End If
                    If objDataReader("fk_UcrExceptionalClearCode") Is DBNull.Value Then
                        Me.ddExceptionallyClearedType.SelectedValue = -1
                    Else
                        Me.ddExceptionallyClearedType.SelectedValue = CType(objDataReader("fk_UcrExceptionalClearCode"), Integer)
                    End If
                    If objDataReader("fk_UcrDispositionCode") Is DBNull.Value Then
                        Me.ddUCRDisposition.SelectedValue = -1
                    Else
                        Me.ddUCRDisposition.SelectedValue = CType(objDataReader("fk_UcrDispositionCode"), Integer)
                    End If

                    Me.tbReportSynopsis.Text = CType(objDataReader("Synopsis"), String)

                    If objDataReader("IsAlarmRelated") IsNot DBNull.Value Then
                        Me.cbAlarm.Checked = CType(objDataReader("IsAlarmRelated"), Boolean)
                    End If
                    If objDataReader("IsDamageRelated") IsNot DBNull.Value Then
                        Me.cbDamage.Checked = CType(objDataReader("IsDamageRelated"), Boolean)
                    End If
                    If objDataReader("IsFireRelated") IsNot DBNull.Value Then
                        Me.cbFire.Checked = CType(objDataReader("IsFireRelated"), Boolean)
                    End If
                    If objDataReader("IsInjuryRelated") IsNot DBNull.Value Then
                        Me.cbInjury.Checked = CType(objDataReader("IsInjuryRelated"), Boolean)
                    End If
                    If objDataReader("IsTheftRelated") IsNot DBNull.Value Then
                        Me.cbTheft.Checked = CType(objDataReader("IsTheftRelated"), Boolean)
                    End If

                    If objDataReader("fk_SupervisorOnDuty") Is DBNull.Value Then
                        Me.ddManagerOnDuty.SelectedValue = -1
                    Else
                        Me.ddManagerOnDuty.SelectedValue = CType(objDataReader("fk_SupervisorOnDuty"), Integer)
                    End If

                    If objDataReader("IsSupervisorNotified") Is DBNull.Value Then
                        Me.ddManagerNotified.SelectedValue = -1
                    Else
                        ' The bit becomes 1 for True and 0 for False in ddManagerNotified, and
                        ' NULL becomes -1.
                        Me.ddManagerNotified.SelectedValue = CType(IIf(CType(objDataReader("IsSupervisorNotified"), Boolean), 1, 0), Integer)
                    End If

                    If objDataReader("Recorder") IsNot DBNull.Value Then
                        Me.ddUserList.SelectedValue = CType(objDataReader("Recorder"), Integer)
                    End If
                    If objDataReader("Reference") IsNot DBNull.Value Then
                        Me.txtRelatedNumber.Text = CType(objDataReader("Reference"), String)
                    End If
                    ' ToString turns a NULL recorder or group name into an empty string instead of
                    ' throwing.
                    MPR.ReportRecorder = objDataReader("RecorderName").ToString()
                    MPR.ReportGroup = objDataReader("GroupName").ToString()
                    MPR.ReportStatus = CType(objDataReader("fk_ReportStatus"), Integer)

                    'Use to rebuild the hyperlink for the invesigation
                    If Not MPR.IsScreenReadOnly Then
                        strURL = "&i=y"
                    End If

                    ' The investigation id is kept in ViewState for later requests, as DBNull when
                    ' the column is NULL.
                    Me.ViewState.Add("InvestigationID", objDataReader("fk_Investigation"))

                    ' StateBag.Add replaces an existing key, so this overwrites the groupid
                    ' Page_Load stored from the request.
                    Me.ViewState.Add("groupid", objDataReader("fk_Group"))
                    objDataReader.Close()
                End If

            Finally
                If Not objDataReader Is Nothing Then
                    If Not objDataReader.IsClosed Then
                        objDataReader.Close()
                    End If
                End If
                If Me._sqlConn.State = ConnectionState.Open Then
                    Me._sqlConn.Close()
                End If
            End Try
        End With
    End Sub

    ''' <summary>
    ''' Writes the main case row through CaseReportUpdate from the page controls, then records any
    ''' chosen witness officer. Dropdowns at -1 and empty texts leave their parameters without a
    ''' value. The flags, status, record date, case number and related reference are always sent.
    ''' </summary>
    Private Sub UpdateCaseReport()
        Dim UpdateCommand As New SqlClient.SqlCommand

        UpdateCommand.CommandText = "dbo.[CaseReportUpdate]"

        UpdateCommand.CommandType = CommandType.StoredProcedure
        UpdateCommand.Connection = _sqlConn

        ' The positional Item(n) assignments below depend on this order: 0 fk_User, 1 pk_Report, 2
        ' to 4 the three times, 5 disposition, 6 status, 7 location, 8 street number, 9 direction,
        ' continuing to 28 IsHateCrime. The last three are set by name.
        UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@fk_User", SqlDbType.Int, 4))
        UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@pk_Report", SqlDbType.UniqueIdentifier, 16))
        UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@TimeReported", SqlDbType.DateTime))
        UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@OccurredAfterTime", SqlDbType.DateTime))
        UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@OccurredBeforeTime", SqlDbType.DateTime))
        UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@fk_disposition", SqlDbType.Int, 4))
        UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@fk_Status", SqlDbType.Int, 4))
        UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@fk_Location", SqlDbType.Int, 4))
        UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@StreetNumber", SqlDbType.VarChar, 20))
        UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@fk_Direction", SqlDbType.Int, 4))
        UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@street", SqlDbType.VarChar, 50))
        UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@fk_StreetType", SqlDbType.Int, 4))
        UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@Apartment", SqlDbType.VarChar, 20))
        UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@IsDomesticViolence", SqlDbType.Bit))
        UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@IsConfidential", SqlDbType.Bit))
        UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@IsJuvenile", SqlDbType.Bit))
        UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@ReferenceNumber", SqlDbType.VarChar, 20))
        UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@fk_UcrDispositionCode", SqlDbType.Int, 4))
        UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@fk_UcrExceptionalClearCode", SqlDbType.Int, 4))
        UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@fk_UcrIncidentCode", SqlDbType.Int, 4))
        UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@Synopsis", SqlDbType.VarChar, 500))
        UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@IsAlarmRelated", SqlDbType.Bit))
        UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@IsDamageRelated", SqlDbType.Bit))
        UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@IsFireRelated", SqlDbType.Bit))
        UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@IsInjuryRelated", SqlDbType.Bit))
        UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@IsTheftRelated", SqlDbType.Bit))
        UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@fk_SupervisorOnDuty", SqlDbType.Int, 4))
        UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@IsSupervisorNotified", SqlDbType.Bit))
        UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@IsHateCrime", SqlDbType.Bit))
        UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@RecordDate", SqlDbType.DateTime, 8))
        UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@Recorder", SqlDbType.Int, 4))
        UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@Reference", SqlDbType.VarChar, 50))

        With UpdateCommand.Parameters
            ' The recorder is read through the inner DropDown's SelectedValue and converted with
            ' CInt, while the -1 test uses the wrapper's SelectedValue.
            If ddUserList.SelectedValue <> -1 Then
                .Item("@Recorder").Value = CInt(ddUserList.DropDown.SelectedValue)
            End If
            ' RecordDate is taken from ZENMERELGlobals.GetClientDate on every save.
            .Item("@RecordDate").Value = ZENMERELGlobals.GetClientDate
            ' The related reference is always sent, with an empty box sent as an empty string.
            .Item("@Reference").Value = txtRelatedNumber.Text
            .Item(0).Value = Session("userguid")
            .Item(1).Value = ViewState("reportid")

            ' A time is sent when either its time picker or its date picker holds a value, but the
            ' value sent always comes from the time picker's xDateTime.
            If tmID.xIsEmpty = False Or dtID.xIsEmpty = False Then
                .Item(2).Value = tmID.xDateTime
            End If

            ' For InTime of Occurance.
            If tmIOB.xIsEmpty = False Or dtIOB.xIsEmpty = False Then
                .Item(3).Value = tmIOB.xDateTime
            End If

            ' For End Time of Occurance.
            If tmIOE.xIsEmpty = False Or dtIOE.xIsEmpty = False Then
                .Item(4).Value = tmIOE.xDateTime
            End If

            ' For Disposition.
            If ddDisposition.SelectedValue <> -1 Then
                .Item(5).Value = ddDisposition.SelectedValue
            End If

            ' A status of 100 is changed to ReportStatus.WorkInProgress on the master page before
            ' it is sent, so the new status also stays on MPR for the rest of the request.
            If MPR.ReportStatus = 100 Then MPR.ReportStatus = JalteNor.ReportStatus.WorkInProgress
            ' For ReportStatus
            .Item(6).Value = MPR.ReportStatus

            ' Street number and direction are first set to DBNull, so a blank entry stores NULL
            ' instead of falling back to the procedure default; the checks below overwrite them
            ' when a value is given. Location, item 7, is never set and so always takes the
            ' default.
            .Item(8).Value = DBNull.Value
            .Item(9).Value = DBNull.Value

            If tbStreetName.Text.Length > 0 Then .Item("@street").Value = tbStreetName.Text

            If tbStreetNumber.Text <> String.Empty Then
                .Item("@StreetNumber").Value = tbStreetNumber.Text
            End If

            ' For Street Direction.
            If ddStreetDirection.SelectedValue <> -1 Then
                .Item("@fk_Direction").Value = ddStreetDirection.SelectedValue
            End If

            ' For Street Type.
            If ddStreetType.SelectedValue <> -1 Then
                .Item("@fk_StreetType").Value = ddStreetType.SelectedValue
            End If

            If tbAptSuite.Text <> "" Then
                .Item("@Apartment").Value = tbAptSuite.Text
            End If

            .Item(13).Value = cbDomesticViolence.Checked

            ' Is Confidential.
            .Item(14).Value = cbIsConfidential.Checked

            ' Is Juvenile Related.
            .Item(15).Value = cbIsJuvenileRelated.Checked

            ' The case number is sent even when empty. MPR.ReportNumber is updated only for a
            ' non-empty number, so clearing the box keeps the number already shown.
            .Item(16).Value = tbCaseNumber.Text

            If tbCaseNumber.Text.Length > 0 Then
                MPR.ReportNumber = tbCaseNumber.Text
            End If

            ' For UCR Disposition.
            If ddUCRDisposition.SelectedValue <> -1 Then
                .Item(17).Value = ddUCRDisposition.SelectedValue
            End If

            ' For Exceptionally Cleared Type.
            If ddExceptionallyClearedType.SelectedValue <> -1 Then
                .Item(18).Value = ddExceptionallyClearedType.SelectedValue
            End If

            ' For UCR Related Code.
            If ddUCRRelatedCode.SelectedValue <> -1 Then
                .Item(19).Value = ddUCRRelatedCode.SelectedValue
            End If

            If tbReportSynopsis.Text.Length > 0 Then
                .Item(20).Value = tbReportSynopsis.Text
            End If

            ' For Alarm Related.
            .Item(21).Value = cbAlarm.Checked

            ' For Damage Related.
            .Item(22).Value = cbDamage.Checked

            ' For Is Fire Related.
            .Item(23).Value = cbFire.Checked

            ' For Injury Related.
            .Item(24).Value = cbInjury.Checked

            ' For Theft Related.
            .Item(25).Value = cbTheft.Checked

            ' For Manger on Duty.
            If ddManagerOnDuty.SelectedValue <> -1 Then
                .Item(26).Value = ddManagerOnDuty.SelectedValue
            End If

            ' For Manager Notified.
            If ddManagerNotified.SelectedValue <> -1 Then
                .Item(27).Value = ddManagerNotified.SelectedValue
            End If

            ' For Is Hate Crime Related.
            .Item(28).Value = cbHateCrimeRelated.Checked
        End With

        Try
            _sqlConn.Open()
            UpdateCommand.ExecuteNonQuery()
            _sqlConn.Close()
        Finally
            If _sqlConn.State = ConnectionState.Open Then
                _sqlConn.Close()
            End If
        End Try

        ' OfficerWitnessInsert runs here and again at the end of CreateNewTheftReport. A save with
        ' an officer chosen therefore calls ReportTheftObserverInsert twice with the same officer.
        Call OfficerWitnessInsert()
    End Sub


    ''' <summary>
    ''' Saves the alarm section through AlarmInfoReportUpdate. The trigger, location, ID number and
    ''' false alarm flag are always sent, so blank boxes store empty strings. The dropdowns and the
    ''' three times are sent only when chosen or filled.
    ''' </summary>
    Private Sub CreateNewAlarmReport()
        ' CREATE THE INSERT COMMAND OBJECT
        Dim UpdateCommand As New SqlClient.SqlCommand

        UpdateCommand.CommandText = "dbo.[AlarmInfoReportUpdate]"

        UpdateCommand.CommandType = CommandType.StoredProcedure
        UpdateCommand.Connection = _sqlConn

        UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@fk_User", SqlDbType.Int, 4))
        UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))
        UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@AlarmTrigger", SqlDbType.VarChar, 200))
        UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@AlarmLocation", SqlDbType.VarChar, 200))
        UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@fk_AlarmType", SqlDbType.Int, 4))
        UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@fk_AlarmStarter", SqlDbType.Int, 4))
        UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@fk_Keyholder", SqlDbType.Int, 4))
        ' SmallDateTime keeps whole minutes only, so any seconds in the picker values are not kept
        ' in the database.
        UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@KeyholderArrivalTime", SqlDbType.SmallDateTime))
        UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@KeyholderLeftTime", SqlDbType.SmallDateTime))
        UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@OfficerArrivalTime", SqlDbType.SmallDateTime))
        UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@fk_KeyholderIdType", SqlDbType.Int, 4))
        UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@KeyholderId", SqlDbType.VarChar, 100))
        UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@FalseAlarm", SqlDbType.Bit, 1))

        With UpdateCommand.Parameters
            .Item(0).Value = Session("userguid")
            .Item(1).Value = New Guid(ViewState("reportid").ToString)

            .Item(2).Value = tbAlarmTrigger.Text
            .Item(3).Value = tbLocationofAlarm.Text
            ' The false alarm flag is addressed by name, the last parameter added; an unchecked
            ' box stores False.
            .Item("@FalseAlarm").Value = cbFalseAlarm.Checked

            If ddAlarmType.SelectedValue <> -1 Then
                .Item(4).Value = ddAlarmType.SelectedValue
            End If

            If ddAlarmStartedBy.SelectedValue <> -1 Then
                .Item(5).Value = ddAlarmStartedBy.SelectedValue
            End If

            If ddKeyholder.SelectedValue <> -1 Then
                .Item(6).Value = ddKeyholder.SelectedValue
            End If

            If tmKeyAr.xIsEmpty = False Then
                .Item(7).Value = tmKeyAr.xDateTime
            End If

            If tmKeyDep.xIsEmpty = False Then
                .Item(8).Value = tmKeyDep.xDateTime
            End If

            If tmOffAr.xIsEmpty = False Then
                .Item(9).Value = tmOffAr.xDateTime
            End If

            If ddKeyHoldersIDType.SelectedValue <> -1 Then
                .Item(10).Value = ddKeyHoldersIDType.SelectedValue
            End If

            ' The ID number is always sent, with an empty box sent as an empty string.
            .Item(11).Value = tbIDNumber.Text
        End With

        Try
            _sqlConn.Open()
            UpdateCommand.ExecuteNonQuery()
            _sqlConn.Close()
        Finally
            If _sqlConn.State = ConnectionState.Open Then
                _sqlConn.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Reads the alarm row and fills the alarm controls. Only the three times are checked for
    ''' DBNull; the text, dropdown and false alarm columns are assigned directly, so the row is
    ''' expected to carry values for them.
    ''' </summary>
    Private Sub LoadAlarmReport()
        ' CREATE THE COMMAND AND SET ITS PROPERTIES
        Dim Command As New SqlClient.SqlCommand
        Command.CommandText = "dbo.[AlarmInfoReportGet]"

        Command.CommandType = CommandType.StoredProcedure
        Command.Connection = _sqlConn

        ' ADD THE PARAMETERS
        Command.Parameters.Add(New SqlClient.SqlParameter("@fk_User", SqlDbType.Int, 4))
        Command.Parameters.Add(New SqlClient.SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))

        ' ASSIGN VALUES TO PARAMETERS
        With Command.Parameters
            .Item(0).Value = Session("userguid")
            .Item(1).Value = New Guid(ViewState("reportid").ToString)
        End With

        ' DECLARE AND EXECUTE THE READER
        Dim reader As SqlClient.SqlDataReader
        Try
            _sqlConn.Open()
            reader = Command.ExecuteReader()

            ' When there is no row, every alarm control stays as it was.
            If reader.Read() Then
                tbAlarmTrigger.Text = reader("AlarmTrigger")
                tbLocationofAlarm.Text = reader("AlarmLocation")
                ddAlarmType.SelectedValue = reader("fk_AlarmType")
                ddAlarmStartedBy.SelectedValue = reader("fk_AlarmStarter")
                ddKeyholder.SelectedValue = reader("fk_Keyholder")
                cbFalseAlarm.Checked = reader("FalseAlarm")

                If reader("OfficerArrivalTime") IsNot DBNull.Value Then
                    tmOffAr.xDateTime = reader("OfficerArrivalTime")
                End If

                If reader("KeyholderArrivalTime") IsNot DBNull.Value Then
                    tmKeyAr.xDateTime = reader("KeyholderArrivalTime")
                End If

                If reader("KeyholderLeftTime") IsNot DBNull.Value Then
                    tmKeyDep.xDateTime = reader("KeyholderLeftTime")
                End If

                ddKeyHoldersIDType.SelectedValue = reader("fk_KeyholderIdType")
                tbIDNumber.Text = reader("KeyholderId")
            End If

            reader.Close()
        Finally
            If Not reader Is Nothing Then
                If Not reader.IsClosed Then
                    reader.Close()
                End If
            End If

            If _sqlConn.State = ConnectionState.Open Then
                _sqlConn.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Saves the damage section through DamageInfoReportUpdate. Empty texts and -1 dropdowns leave
    ''' their parameters unset. A non-numeric amount sets moneylbl to Invalid Characters and is not
    ''' sent, while the rest of the section still is.
    ''' </summary>
    Private Sub CreateNewDamageReport()
        ' CREATE THE INSERT COMMAND OBJECT
        Dim UpdateCommand As New SqlClient.SqlCommand

        UpdateCommand.CommandText = "dbo.[DamageInfoReportUpdate]"

        UpdateCommand.CommandType = CommandType.StoredProcedure
        UpdateCommand.Connection = _sqlConn

        UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@fk_User", SqlDbType.Int, 4))
        UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))
        UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@DamageLocation", SqlDbType.VarChar, 100))
        UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@DamagedItems", SqlDbType.VarChar, 100))
        UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@EstDamageAmount", SqlDbType.Money, 4))
        UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@SourceOfDamage", SqlDbType.VarChar, 100))
        UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@fk_PersonResponsible", SqlDbType.Int, 4))
        UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@WasDamageOnPurpose", SqlDbType.Bit))

        With UpdateCommand.Parameters
            .Item(0).Value = Session("userguid")
            .Item(1).Value = New Guid(ViewState("reportid").ToString)

            If tbDamageLocation.Text.Length > 0 Then .Item(2).Value = tbDamageLocation.Text

            If tbWhatwasDamaged.Text.Length > 0 Then .Item(3).Value = tbWhatwasDamaged.Text

            If tbEstDamage.Text <> "" Then
                If IsNumeric(tbEstDamage.Text) Then
                    .Item(4).Value = CType(tbEstDamage.Text, Decimal)
                    moneylbl.Text = ""
                Else
                    moneylbl.Text = "Invalid Characters"
                End If
            End If

            If tbCauseofDamage.Text.Length > 0 Then .Item(5).Value = tbCauseofDamage.Text

            If ddPersonCausingDamage.SelectedValue <> -1 Then
                .Item(6).Value = ddPersonCausingDamage.SelectedValue
            End If

            ' The on-purpose dropdown holds 1 or 0, which the Bit parameter receives as True or
            ' False.
            If ddDamageonPurpose.SelectedValue <> -1 Then
                .Item(7).Value = ddDamageonPurpose.SelectedValue
            End If
        End With

        Try
            _sqlConn.Open()
            UpdateCommand.ExecuteNonQuery()
            _sqlConn.Close()
        Finally
            If _sqlConn.State = ConnectionState.Open Then
                _sqlConn.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Reads the damage row and fills the damage controls. The amount is shown in Currency format,
    ''' and the on-purpose bit maps to 1, 0, or -1 for NULL.
    ''' </summary>
    Private Sub LoadDamageReport()
        Dim EstDamage As Object = Format(tbEstDamage.Text, "Currency")
        ' CREATE THE COMMAND AND SET ITS PROPERTIES
        Dim Command As New SqlClient.SqlCommand
        Command.CommandText = "dbo.[DamageInfoReportGet]"
        Command.CommandType = CommandType.StoredProcedure
        Command.Connection = _sqlConn

        Command.Parameters.Add(New SqlClient.SqlParameter("@fk_User", SqlDbType.Int, 4))
        Command.Parameters.Add(New SqlClient.SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))

        Command.Parameters(0).Value = Session("userguid")
        Command.Parameters(1).Value = New Guid(ViewState("reportid").ToString)

        ' DECLARE AND EXECUTE THE READER
        Dim reader As SqlClient.SqlDataReader
        Try
            _sqlConn.Open()
            reader = Command.ExecuteReader()

            If reader.Read Then
                Dim tempamt As Object = reader("EstDamageAmount")
                tbDamageLocation.Text = reader("DamageLocation")
                tbWhatwasDamaged.Text = reader("DamagedItems")
                ' The amount is formatted from the raw value read above (200 shows as $200.00
                ' under en-US), and a NULL amount empties the box.
                If reader("EstDamageAmount") IsNot DBNull.Value Then
                    tbEstDamage.Text = Format(tempamt, "Currency")
                Else
                    tbEstDamage.Text = ""
                End If
                tbCauseofDamage.Text = reader("SourceOfDamage")
                ddPersonCausingDamage.SelectedValue = reader("fk_PersonResponsible")

                ' A NULL answer selects -1 so the next save leaves @WasDamageOnPurpose unset.
                If reader("WasDamageOnPurpose") Is DBNull.Value Then
                    ddDamageonPurpose.SelectedValue = -1
                Else
                    ddDamageonPurpose.SelectedValue = IIf(reader("WasDamageOnPurpose"), 1, 0)
                End If
            End If

            reader.Close()
        Finally
            If Not reader Is Nothing Then
                If Not reader.IsClosed Then
                    reader.Close()
                End If
            End If

            If _sqlConn.State = ConnectionState.Open Then
                _sqlConn.Close()
            End If
        End Try
    End Sub
#End Region

#Region "private variables"

    ''' <summary>
    ''' One connection object per page instance, shared by most database methods. Each method opens
    ''' it and closes it before returning. SqlConnection.Open throws on a connection that is already
    ''' open, so nothing may query through it while another caller holds it open, which is why
    ''' downloaddataNew uses a connection of its own.
    ''' </summary>
    Private _sqlConn As SqlConnection

    ''' <summary>
    ''' MPR is set from Master in Page_Load. WithEvents lets the save handlers subscribe to its
    ''' SideButtonSaveClick, ReportSave and NavigateSave events.
    ''' </summary>
    Public WithEvents MPR As MasterPageReport

#End Region

#Region " Load report "
    ''' <summary>
    ''' Builds the offline XML for the report: a ReportMainInfo element holding CaseMainInfo and the
    ''' five section elements, filled from CaseReportGet and one loader per section and list. The
    ''' section loaders run only after this method's own reader and connection are closed, because
    ''' each opens _sqlConn again. Every element is appended whether or not a row was found, so the
    ''' paths the Save helpers select always exist.
    ''' </summary>
    Private Function LoadCaseReportMainXml(ByVal reportType As String, ByVal groupName As String, ByVal reportStatus As String, ByVal xmlDigitalMedia As XmlElement) As String

        Dim cmd As New SqlCommand
        Dim rdr As SqlDataReader = Nothing
        cmd.CommandText = "dbo.[CaseReportGet]"
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Connection = _sqlConn
        cmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@pk_Report", SqlDbType.UniqueIdentifier, 16))

        With cmd.Parameters
            .Item(0).Value = Session("userguid")
            .Item(1).Value = New Guid(ViewState("reportid").ToString)
        End With

        ' The root is created by xmlDoc but never attached to it as DocumentElement; OuterXml
        ' still serializes the detached tree. Every node must come from this same xmlDoc's
        ' CreateElement, or AppendChild refuses it.
        Dim xmlDoc As New XmlDocument
        Dim xmlReportMainInfo As XmlElement = xmlDoc.CreateElement("ReportMainInfo")
        Dim xmlCaseMainInfo As XmlElement = xmlDoc.CreateElement("CaseMainInfo")

        Dim xmlCaseNumber As XmlElement = xmlDoc.CreateElement("CaseNumber")

        Dim xmlAlarmInfo As XmlElement = xmlDoc.CreateElement("AlarmInfo")
        Dim xmlDamageInfo As XmlElement = xmlDoc.CreateElement("DamageInfo")
        Dim xmlFireInfo As XmlElement = xmlDoc.CreateElement("FireInfo")
        Dim xmlInjuryInfo As XmlElement = xmlDoc.CreateElement("InjuryInfo")
        Dim xmlTheftInfo As XmlElement = xmlDoc.CreateElement("TheftInfo")

        Dim xmlDateReported As XmlElement = xmlDoc.CreateElement("IncidentDiscoveredAt")
        Dim xmlDateOfOccurrence As XmlElement = xmlDoc.CreateElement("Date")
        Dim xmlTimeOfOccurrence As XmlElement = xmlDoc.CreateElement("Time")
        Dim xmlIncidentOccuredBetween As XmlElement = xmlDoc.CreateElement("IncidentOccuredBetween")
        Dim xmlIncidentOccurredAfterDate As XmlElement = xmlDoc.CreateElement("StartDate")
        Dim xmlIncidentOccurredAfterTime As XmlElement = xmlDoc.CreateElement("StartTime")
        Dim xmlIncidentOccurredbeforeDate As XmlElement = xmlDoc.CreateElement("EndDate")
        Dim xmlIncidentOccurredbeforeTime As XmlElement = xmlDoc.CreateElement("EndTime")

        Dim xmlCaseDisposition As XmlElement = xmlDoc.CreateElement("Disposition")
        Dim xmlLocation As XmlElement = xmlDoc.CreateElement("Location")
        Dim xmlIsSupervisorNotified As XmlElement = xmlDoc.CreateElement("IsSupervisiorNotified")
        Dim xmlSupervisorOnDuty As XmlElement = xmlDoc.CreateElement("SupervisorOnDuty")

        Dim xmlNarrative As XmlElement = xmlDoc.CreateElement("Synopsis")
        Dim xmlLoggedByUser As XmlElement = xmlDoc.CreateElement("ReportRecorder")

        Dim xmlRelatedIncidents As XmlElement = xmlDoc.CreateElement("ReportIncidents")
        Dim xmlIncidentCost As XmlElement = xmlDoc.CreateElement("IncidentCost")
        Dim xmlIsHateCrimeRelated As XmlElement = xmlDoc.CreateElement("HateCrimeIncidents")
        Dim xmlUcrStatus As XmlElement = xmlDoc.CreateElement("UCRInformation")
        Dim xmlUcrRelatedCode As XmlElement = xmlDoc.CreateElement("UCRRelatedCode")
        Dim xmlUcrDispositionCode As XmlElement = xmlDoc.CreateElement("UCRDisposition")
        Dim xmlUcrClearedException As XmlElement = xmlDoc.CreateElement("ExceptionallyClearedType")

        Dim xmlLocationAddress As XmlElement = xmlDoc.CreateElement("SpecificLocation")
        Dim xmlStreetNumber As XmlElement = xmlDoc.CreateElement("StreetNumber")
        Dim xmlStreetName As XmlElement = xmlDoc.CreateElement("StreetName")
        Dim xmlStreetType As XmlElement = xmlDoc.CreateElement("StreetType")
        Dim xmlDirection As XmlElement = xmlDoc.CreateElement("Direction")
        Dim xmlApartment As XmlElement = xmlDoc.CreateElement("Appartment")

        Dim xmlCaseReference As XmlElement = xmlDoc.CreateElement("Reference")
        Dim xmlPrefix As XmlElement = xmlDoc.CreateElement("Prefix")
        Dim xmlIsConfidential As XmlElement = xmlDoc.CreateElement("IsConfidential")
        Dim xmlIsJuvenileRelated As XmlElement = xmlDoc.CreateElement("IsJuvenileRelated")
        Dim xmlIsDomesticViolencelRelated As XmlElement = xmlDoc.CreateElement("IsDomesticViolenceRelated")

        Try
            _sqlConn.Open()
            rdr = cmd.ExecuteReader
            ' When CaseReportGet returns no row, the root carries no attributes and the case
            ' elements stay empty, but the section loaders still run.
            If rdr.Read Then

                xmlReportMainInfo.SetAttribute("ReportId", ViewState("reportid").ToString)
                xmlReportMainInfo.SetAttribute("GroupId", ViewState("groupid").ToString)
                xmlReportMainInfo.SetAttribute("GroupName", groupName)
                xmlReportMainInfo.SetAttribute("ReportType", reportType)
                xmlReportMainInfo.SetAttribute("IsNewReport", "False")
                ' Recorder is the first and last name from Session joined with no separator, and
                ' RecorderId is the session user id.
                xmlReportMainInfo.SetAttribute("Recorder", Session("userfirstName") & Session("userlastName"))
                xmlReportMainInfo.SetAttribute("RecorderId", Session("userguid"))
                xmlReportMainInfo.SetAttribute("ReportStatus", reportStatus)
                ' RecordDate is turned into text for SetAttribute's String parameter, in the
                ' current culture's date format.
                xmlReportMainInfo.SetAttribute("RecordDate", rdr("RecordDate"))
                xmlReportMainInfo.SetAttribute("IsDeleted", "False")
                xmlReportMainInfo.SetAttribute("IsFinished", "False")

                ' CaseNumber takes the reference number when present and the tracking number
                ' otherwise. LoadExistingCaseReport makes the same choice for MPR.ReportNumber.
                If Not rdr("ReferenceNumber") Is DBNull.Value Then
                    xmlCaseNumber.InnerText = rdr("ReferenceNumber")
                Else
                    xmlCaseNumber.InnerText = rdr("TrackingNumber")
                End If

                If Not rdr("Prefix") Is DBNull.Value Then
                    xmlPrefix.InnerText = rdr("Prefix").ToString
                End If


                If Not rdr("Reference") Is DBNull.Value Then
                    xmlCaseReference.InnerText = rdr("Reference").ToString
                End If

                If Not rdr("IsConfidential") Is DBNull.Value Then
                    xmlIsConfidential.InnerText = rdr("IsConfidential").ToString
                End If

                If Not rdr("IsJuvenileRelated") Is DBNull.Value Then
                    xmlIsJuvenileRelated.InnerText = rdr("IsJuvenileRelated").ToString
                End If

                If Not rdr("IsDomesticViolence") Is DBNull.Value Then
                    xmlIsDomesticViolencelRelated.InnerText = rdr("IsDomesticViolence").ToString
                End If

                If Not rdr("Recorder") Is DBNull.Value Then
                    xmlLoggedByUser.SetAttribute("Id", rdr("Recorder"))
                End If

                If Not rdr("Synopsis") Is DBNull.Value Then
                    xmlNarrative.InnerText = rdr("Synopsis")
                End If

                ' The moment is split the same way as the section times: ToShortDateString gives
                ' Date and TimeOfDay gives Time, so 2:30:15 PM yields the Time text 14:30:15.
                ' Date.Parse receives the value after it has been converted to text, so the round
                ' trip depends on the current culture.
                If Not rdr("DateReported") Is DBNull.Value Then
                    xmlDateOfOccurrence.InnerText = Date.Parse(rdr("DateReported")).ToShortDateString
                    xmlTimeOfOccurrence.InnerText = (Date.Parse(rdr("DateReported")).TimeOfDay).ToString
                End If

                If Not rdr("OccurredBefore") Is DBNull.Value Then
                    xmlIncidentOccurredAfterDate.InnerText = Date.Parse(rdr("OccurredBefore")).ToShortDateString
                    xmlIncidentOccurredAfterTime.InnerText = (Date.Parse(rdr("OccurredBefore")).TimeOfDay).ToString
                End If

                If Not rdr("OccurredAfter") Is DBNull.Value Then
                    xmlIncidentOccurredbeforeDate.InnerText = Date.Parse(rdr("OccurredAfter")).ToShortDateString
                    xmlIncidentOccurredbeforeTime.InnerText = (Date.Parse(rdr("OccurredAfter")).TimeOfDay).ToString
                End If

                xmlCaseDisposition.SetAttribute("Id", rdr("fk_Disposition"))

                ' OrElse stops before the conversion when the column is NULL. A NULL or negative
                ' location, such as -1, leaves Location without an Id.
                If rdr("fk_Location") Is DBNull.Value _
                OrElse Convert.ToInt32(rdr("fk_Location").ToString) < 0 Then
                    '--do nothing
                Else
                    xmlLocation.SetAttribute("Id", rdr("fk_Location"))
                End If

                If Not rdr("StreetNumber") Is DBNull.Value Then
                    xmlStreetNumber.InnerText = rdr("StreetNumber")
                End If

                If Not rdr("fk_Direction") Is DBNull.Value Then
                    xmlDirection.SetAttribute("Id", rdr("fk_Direction"))
                End If

                If Not rdr("Street") Is DBNull.Value Then
                    xmlStreetName.InnerText = rdr("Street")
                End If

                If Not rdr("fk_StreetType") Is DBNull.Value Then
                    xmlStreetType.SetAttribute("Id", rdr("fk_StreetType"))
                End If

                If Not rdr("Apartment") Is DBNull.Value Then
                    xmlApartment.InnerText = rdr("Apartment")
                End If

                ' The supervisor, notified and UCR elements always get an Id, with -1 standing for
                ' NULL. This matches the -1 no-choice value of the dropdowns.
                If rdr("fk_SupervisorOnDuty") Is DBNull.Value Then
                    xmlSupervisorOnDuty.SetAttribute("Id", "-1")
                Else
                    xmlSupervisorOnDuty.SetAttribute("Id", rdr("fk_SupervisorOnDuty"))
                End If

                If (rdr("IsSupervisorNotified") Is DBNull.Value) Then
                    xmlIsSupervisorNotified.SetAttribute("Id", "-1")
                Else
                    ' IIf returns Object after evaluating both branches; True gives 1 and False
                    ' gives 0.
                    xmlIsSupervisorNotified.SetAttribute("Id", IIf(rdr("IsSupervisorNotified"), 1, 0))
                End If

                If (rdr("fk_UcrIncidentCode") Is DBNull.Value) Then
                    xmlUcrRelatedCode.SetAttribute("Id", "-1")
                Else
                    xmlUcrRelatedCode.SetAttribute("Id", rdr("fk_UcrIncidentCode"))
                End If

                If (rdr("fk_UcrExceptionalClearCode") Is DBNull.Value) Then
                    xmlUcrClearedException.SetAttribute("Id", "-1")
                Else
                    xmlUcrClearedException.SetAttribute("Id", rdr("fk_UcrExceptionalClearCode"))
                End If

                If (rdr("fk_UcrDispositionCode") Is DBNull.Value) Then
                    xmlUcrDispositionCode.SetAttribute("Id", "-1")
                Else
                    xmlUcrDispositionCode.SetAttribute("Id", rdr("fk_UcrDispositionCode"))
                End If

                If Not rdr("IsHateCrime") Is DBNull.Value Then
                    xmlIsHateCrimeRelated.SetAttribute("IsHateCrimeRelated", Convert.ToBoolean(rdr("IsHateCrime").ToString))
                End If


                ' Each Has...Info attribute is written only for a non-NULL column, as True or
                ' False text. With NULL the section element has no such attribute until a saver or
                ' CheckBoxXml sets it.
                If Not rdr("IsAlarmRelated") Is DBNull.Value Then
                    xmlAlarmInfo.SetAttribute("HasAlarmInfo", Convert.ToBoolean(rdr("IsAlarmRelated").ToString))
                End If

                If Not rdr("IsDamageRelated") Is DBNull.Value Then
                    xmlDamageInfo.SetAttribute("HasDamageInfo", Convert.ToBoolean(rdr("IsDamageRelated")).ToString)
                End If

                If Not rdr("IsFireRelated") Is DBNull.Value Then
                    xmlFireInfo.SetAttribute("HasFireInfo", Convert.ToBoolean(rdr("IsFireRelated")).ToString)
                End If

                If Not rdr("IsInjuryRelated") Is DBNull.Value Then
                    xmlInjuryInfo.SetAttribute("HasInjuryInfo", Convert.ToBoolean(rdr("IsInjuryRelated")).ToString)
                End If

                If Not rdr("IsTheftRelated") Is DBNull.Value Then
                    xmlTheftInfo.SetAttribute("HasTheftInfo", Convert.ToBoolean(rdr("IsTheftRelated")).ToString)
                End If

                rdr.Close()
            End If
        Finally
            If Not rdr Is Nothing Then
                If Not (rdr.IsClosed) Then
                    rdr.Close()
                End If
            End If

            If (_sqlConn.State = ConnectionState.Open) Then
                _sqlConn.Close()
            End If
        End Try

        '--Load Alarm Info 
        LoadAlarmInfoXml(xmlDoc, xmlAlarmInfo)

        '--Load Damage Info 
        LoaddamageInfoXml(xmlDoc, xmlDamageInfo)

        '--Load Fire Info 
        LoadFireInfoXml(xmlDoc, xmlFireInfo)

        ' These loaders append into elements created above. Each runs its own query after the case
        ' reader has been closed.
        LoadInjuryInfoXml(xmlDoc, xmlInjuryInfo)

        LoadTheftInfoXml(xmlDoc, xmlTheftInfo)

        LoadIncidentRepeaterXml(xmlDoc, xmlRelatedIncidents)

        LoadIncidentCostRepeaterXml(xmlDoc, xmlIncidentCost)

        LoadHateCrimeRepeaterXml(xmlDoc, xmlIsHateCrimeRelated)

        '--date of occurrence/time 
        xmlDateReported.AppendChild(xmlDateOfOccurrence)
        xmlDateReported.AppendChild(xmlTimeOfOccurrence)

        '--occured between
        xmlIncidentOccuredBetween.AppendChild(xmlIncidentOccurredAfterDate)
        ' The between element lists its children in the order StartDate, EndDate, StartTime,
        ' EndTime.
        xmlIncidentOccuredBetween.AppendChild(xmlIncidentOccurredbeforeDate)
        xmlIncidentOccuredBetween.AppendChild(xmlIncidentOccurredAfterTime)
        xmlIncidentOccuredBetween.AppendChild(xmlIncidentOccurredbeforeTime)

        xmlLocationAddress.AppendChild(xmlStreetNumber)
        xmlLocationAddress.AppendChild(xmlDirection)
        xmlLocationAddress.AppendChild(xmlStreetName)
        xmlLocationAddress.AppendChild(xmlStreetType)
        xmlLocationAddress.AppendChild(xmlApartment)

        xmlUcrStatus.AppendChild(xmlUcrRelatedCode)
        xmlUcrStatus.AppendChild(xmlUcrDispositionCode)
        xmlUcrStatus.AppendChild(xmlUcrClearedException)

        '--build report main 
        xmlCaseMainInfo.AppendChild(xmlCaseNumber)
        ' The order of the appends fixes the order of the children in the output. The Save helpers
        ' select by path, so they do not depend on it.
        xmlCaseMainInfo.AppendChild(xmlPrefix)
        xmlCaseMainInfo.AppendChild(xmlCaseReference)
        xmlCaseMainInfo.AppendChild(xmlIsConfidential)
        xmlCaseMainInfo.AppendChild(xmlIsJuvenileRelated)
        xmlCaseMainInfo.AppendChild(xmlIsDomesticViolencelRelated)
        xmlCaseMainInfo.AppendChild(xmlLoggedByUser)
        xmlCaseMainInfo.AppendChild(xmlNarrative)
        xmlCaseMainInfo.AppendChild(xmlDateReported)
        xmlCaseMainInfo.AppendChild(xmlIncidentOccuredBetween)
        xmlCaseMainInfo.AppendChild(xmlCaseDisposition)
        xmlCaseMainInfo.AppendChild(xmlLocation)
        xmlCaseMainInfo.AppendChild(xmlLocationAddress)
        xmlCaseMainInfo.AppendChild(xmlIsSupervisorNotified)
        xmlCaseMainInfo.AppendChild(xmlSupervisorOnDuty)
        xmlCaseMainInfo.AppendChild(xmlRelatedIncidents)
        xmlCaseMainInfo.AppendChild(xmlIncidentCost)
        xmlCaseMainInfo.AppendChild(xmlUcrStatus)
        xmlCaseMainInfo.AppendChild(xmlIsHateCrimeRelated)

        xmlReportMainInfo.AppendChild(xmlCaseMainInfo)

        ' The five section elements sit beside CaseMainInfo under the root, at the
        ' ReportMainInfo/AlarmInfo-style paths the section savers select.
        xmlReportMainInfo.AppendChild(xmlAlarmInfo)
        xmlReportMainInfo.AppendChild(xmlDamageInfo)
        xmlReportMainInfo.AppendChild(xmlFireInfo)
        xmlReportMainInfo.AppendChild(xmlInjuryInfo)
        xmlReportMainInfo.AppendChild(xmlTheftInfo)

        '--load digital media 
        MPR.LoadDigitalMedia(ViewState("reportid").ToString, ExecEnums.DigitalMediaType.CaseReportMain, xmlDigitalMedia)

        '--return
        Return xmlReportMainInfo.OuterXml

    End Function

    ''' <summary>
    ''' Fills xmlAlarmInfo with the alarm row's values as text and Id attributes, in the layout
    ''' SaveAlarmInfo writes into. Each of the three times gets Date and Time children.
    ''' </summary>
    Private Sub LoadAlarmInfoXml(ByVal xmlDoc As XmlDocument, ByVal xmlAlarmInfo As XmlElement)
        Dim rdr As SqlDataReader = Nothing
        Dim cmd As New SqlCommand
        cmd.CommandText = "dbo.[AlarmInfoReportGet]"
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Connection = _sqlConn
        cmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))

        With cmd.Parameters
            .Item(0).Value = Session("userguid")
            .Item(1).Value = New Guid(ViewState("reportid").ToString)
        End With

        Dim xmlFalseAlarm As XmlElement = xmlDoc.CreateElement("FalseAlarm")
        Dim xmlAlarmLocation As XmlElement = xmlDoc.CreateElement("AlarmLocation")
        Dim xmlOfficerArrivalTime As XmlElement = xmlDoc.CreateElement("OfficerArrivedTime")
        Dim xmlOfficerArrivalTimeDate As XmlElement = xmlDoc.CreateElement("Date")
        Dim xmlOfficerArrivalTimeTime As XmlElement = xmlDoc.CreateElement("Time")

        Dim xmlKeyholderArrivedTime As XmlElement = xmlDoc.CreateElement("KeyholderArrivedTime")
        Dim xmlKeyholderArrivedTimeDate As XmlElement = xmlDoc.CreateElement("Date")
        Dim xmlKeyholderArrivedTimeTime As XmlElement = xmlDoc.CreateElement("Time")

        Dim xmlKeyholderLeftTime As XmlElement = xmlDoc.CreateElement("KeyholderDepartureTime")
        Dim xmlKeyholderLeftTimeDate As XmlElement = xmlDoc.CreateElement("Date")
        Dim xmlKeyholderLeftTimeTime As XmlElement = xmlDoc.CreateElement("Time")

        Dim xmlAlarmType As XmlElement = xmlDoc.CreateElement("AlarmType")
        Dim xmlAlarmTrigger As XmlElement = xmlDoc.CreateElement("AlarmTrigger")
        Dim xmlAlarmStarter As XmlElement = xmlDoc.CreateElement("AlarmStarter")
        Dim xmlKeyholderName As XmlElement = xmlDoc.CreateElement("KeyholdersName")
        Dim xmlKeyholderIdType As XmlElement = xmlDoc.CreateElement("KeyholderIdType")
        Dim xmlKeyholderID As XmlElement = xmlDoc.CreateElement("IDNumberInfo")

        Try
            _sqlConn.Open()
            rdr = cmd.ExecuteReader
            If rdr.Read Then
                xmlAlarmTrigger.InnerText = rdr("AlarmTrigger")
                xmlAlarmLocation.InnerText = rdr("AlarmLocation")
                ' The fk_ values become Id attributes; the display text of these dropdown-backed
                ' elements is left empty here.
                xmlAlarmType.SetAttribute("Id", rdr("fk_AlarmType"))
                xmlAlarmStarter.SetAttribute("Id", rdr("fk_AlarmStarter"))
                xmlKeyholderName.SetAttribute("Id", rdr("fk_Keyholder"))
                ' FalseAlarm becomes True or False text.
                xmlFalseAlarm.InnerText = Convert.ToBoolean(rdr("FalseAlarm").ToString)

                ' Each stored time is split into a culture-formatted short date and a TimeOfDay
                ' text such as 08:15:00.
                If Not rdr("OfficerArrivalTime") Is DBNull.Value Then
                    xmlOfficerArrivalTimeDate.InnerText = Date.Parse(rdr("OfficerArrivalTime")).ToShortDateString
                    xmlOfficerArrivalTimeTime.InnerText = (Date.Parse(rdr("OfficerArrivalTime")).TimeOfDay).ToString
                End If

                If Not rdr("KeyholderArrivalTime") Is DBNull.Value Then
                    xmlKeyholderArrivedTimeDate.InnerText = Date.Parse(rdr("KeyholderArrivalTime")).ToShortDateString
                    xmlKeyholderArrivedTimeTime.InnerText = (Date.Parse(rdr("KeyholderArrivalTime")).TimeOfDay).ToString
                End If

                If Not rdr("KeyholderLeftTime") Is DBNull.Value Then
                    xmlKeyholderLeftTimeDate.InnerText = Date.Parse(rdr("KeyholderLeftTime")).ToShortDateString
                    xmlKeyholderLeftTimeTime.InnerText = (Date.Parse(rdr("KeyholderLeftTime")).TimeOfDay).ToString
                End If

                xmlKeyholderIdType.SetAttribute("Id", rdr("fk_KeyholderIdType"))
                xmlKeyholderID.InnerText = rdr("KeyholderId")

            End If
            rdr.Close()
        Finally
            If Not rdr Is Nothing Then
                If Not (rdr.IsClosed) Then
                    rdr.Close()
                End If
            End If

            If (_sqlConn.State = ConnectionState.Open) Then
                _sqlConn.Close()
            End If
        End Try

        '--empty if there is no info loaded

        xmlAlarmInfo.AppendChild(xmlFalseAlarm)
        ' These appends run after the query whatever its outcome, so with no alarm row the section
        ' still has every child, only empty.
        xmlAlarmInfo.AppendChild(xmlAlarmLocation)

        xmlOfficerArrivalTime.AppendChild(xmlOfficerArrivalTimeDate)
        xmlOfficerArrivalTime.AppendChild(xmlOfficerArrivalTimeTime)
        xmlAlarmInfo.AppendChild(xmlOfficerArrivalTime)

        xmlKeyholderArrivedTime.AppendChild(xmlKeyholderArrivedTimeDate)
        xmlKeyholderArrivedTime.AppendChild(xmlKeyholderArrivedTimeTime)
        xmlAlarmInfo.AppendChild(xmlKeyholderArrivedTime)

        xmlKeyholderLeftTime.AppendChild(xmlKeyholderLeftTimeDate)
        xmlKeyholderLeftTime.AppendChild(xmlKeyholderLeftTimeTime)

        xmlAlarmInfo.AppendChild(xmlKeyholderLeftTime)

        xmlAlarmInfo.AppendChild(xmlAlarmType)
        xmlAlarmInfo.AppendChild(xmlAlarmTrigger)
        xmlAlarmInfo.AppendChild(xmlAlarmStarter)
        xmlAlarmInfo.AppendChild(xmlKeyholderName)
        xmlAlarmInfo.AppendChild(xmlKeyholderIdType)
        xmlAlarmInfo.AppendChild(xmlKeyholderID)
    End Sub

    ''' <summary>
    ''' Fills xmlDamageInfo with the damage row in the layout SaveDamageInfo writes into. The amount
    ''' is formatted as currency, and the on-purpose bit maps to 1, 0 or -1.
    ''' </summary>
    Private Sub LoaddamageInfoXml(ByVal xmlDoc As XmlDocument, ByVal xmlDamageInfo As XmlElement)
        Dim rdr As SqlDataReader = Nothing
        Dim cmd As New SqlCommand
        cmd.CommandText = "dbo.[DamageInfoReportGet]"
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Connection = _sqlConn
        cmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))

        cmd.Parameters.Item(0).Value = Session("userguid")
        cmd.Parameters.Item(1).Value = New Guid(ViewState("reportid").ToString)

        Dim xmlDamageLocation As XmlElement = xmlDoc.CreateElement("DamageLocation")
        Dim xmlDamagedItem As XmlElement = xmlDoc.CreateElement("DamagedItems")
        Dim xmlEstimatedAmount As XmlElement = xmlDoc.CreateElement("EstDamageAmount")
        Dim xmlSourceOfDamage As XmlElement = xmlDoc.CreateElement("SourceOfDamage")
        Dim xmlPersonResponsible As XmlElement = xmlDoc.CreateElement("PersonResponsible")
        Dim xmlOnPurpose As XmlElement = xmlDoc.CreateElement("WasDamageOnPurpose")
        ' Declared without a type, so it holds the raw column value as Object.
        Dim vEstimatedAmount

        Try
            _sqlConn.Open()
            rdr = cmd.ExecuteReader
            If rdr.Read Then
                xmlDamageLocation.InnerText = rdr("DamageLocation")
                xmlDamagedItem.InnerText = rdr("DamagedItems")

                vEstimatedAmount = rdr("EstDamageAmount")

                ' A NULL amount becomes an empty element rather than a formatted zero.
                If Not rdr("EstDamageAmount") Is DBNull.Value Then
                    xmlEstimatedAmount.InnerText = Format(vEstimatedAmount, "Currency")
                Else
                    xmlEstimatedAmount.InnerText = ""
                End If


                xmlSourceOfDamage.InnerText = rdr("SourceOfDamage")

                xmlPersonResponsible.SetAttribute("Id", rdr("fk_PersonResponsible"))

                ' A NULL answer gives Id -1, matching the dropdown's no-choice value.
                If (rdr("WasDamageOnPurpose") Is DBNull.Value) Then
                    xmlOnPurpose.SetAttribute("Id", "-1")
                Else
                    xmlOnPurpose.SetAttribute("Id", IIf(rdr("WasDamageOnPurpose"), 1, 0))
                End If


            End If
            rdr.Close()
        Finally
            If Not rdr Is Nothing Then
                If Not (rdr.IsClosed) Then
                    rdr.Close()
                End If
            End If

            If (_sqlConn.State = ConnectionState.Open) Then
                _sqlConn.Close()
            End If
        End Try

        ' All six children are appended whether or not a row was read.
        xmlDamageInfo.AppendChild(xmlDamageLocation)
        xmlDamageInfo.AppendChild(xmlDamagedItem)
        xmlDamageInfo.AppendChild(xmlEstimatedAmount)
        xmlDamageInfo.AppendChild(xmlSourceOfDamage)
        xmlDamageInfo.AppendChild(xmlPersonResponsible)
        xmlDamageInfo.AppendChild(xmlOnPurpose)
    End Sub

#End Region


#Region "Declarations"

    ''' <summary>
    ''' These two controls are declared here rather than in the designer region; LoadTheftInfoXml
    ''' and the theft methods use them.
    ''' </summary>
    Protected WithEvents cbRetailTheft As Global.JalteNor.ZENMERELCheckbox
    Protected WithEvents tbStolenItemsValue As Global.JalteNor.ZENMERELTextBox

#End Region

#Region "Page Constants"


    ''' <summary>
    ''' Fills xmlFireInfo from FireInfoReportGet with every element the three fire savers select.
    ''' Times that carry both date and time are split into Date and Time children, while AllClear
    ''' keeps the whole value in one element. Nullable bits used by dropdowns become Id attributes
    ''' of 1, 0 or -1; checkbox bits become True or False text only when not NULL.
    ''' </summary>
    Private Sub LoadFireInfoXml(ByVal xmlDoc As XmlDocument, ByVal xmlFireInfo As XmlElement)

        Dim rdr As SqlDataReader
        Dim cmd As SqlCommand = New SqlCommand

        With cmd
            .CommandText = "dbo.[FireInfoReportGet]"
            .CommandType = CommandType.StoredProcedure
            .Connection = _sqlConn
            .Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))
        End With

        'Load Parameters
        cmd.Parameters(0).Value = Me.Session("userguid")
        cmd.Parameters(1).Value = New Guid(Me.ViewState("reportid").ToString())

        ' Each time element gets its own Date and Time children. CreateElement returns a new node
        ' on every call, so deDate and tcDate are separate elements even though both are named
        ' Date.
        Dim TimeFireDeptArrived As XmlElement = xmlDoc.CreateElement("TimeFireDeptArrived")
        Dim deDate As XmlElement = xmlDoc.CreateElement("Date")
        Dim deTime As XmlElement = xmlDoc.CreateElement("Time")
        Dim TimeFireControlled As XmlElement = xmlDoc.CreateElement("TimeFireControlled")
        Dim tcDate As XmlElement = xmlDoc.CreateElement("Date")
        Dim tcTime As XmlElement = xmlDoc.CreateElement("Time")
        Dim StructureType As XmlElement = xmlDoc.CreateElement("StructureType")
        Dim IgnitionLocation As XmlElement = xmlDoc.CreateElement("IgnitionLocation")
        Dim IgnitionSource As XmlElement = xmlDoc.CreateElement("IgnitionSource")
        Dim EstDamageAmount As XmlElement = xmlDoc.CreateElement("EstDamageAmount")
        Dim DamagedPropertyDesc As XmlElement = xmlDoc.CreateElement("DamagedPropertyDesc")
        Dim PersonStartedFire As XmlElement = xmlDoc.CreateElement("PersonStartedFire")
        Dim IsArsonSuspected As XmlElement = xmlDoc.CreateElement("IsArsonSuspected")
        Dim AlarmNature As XmlElement = xmlDoc.CreateElement("AlarmNature")
        Dim AlarmMethod As XmlElement = xmlDoc.CreateElement("AlarmMethod")
        Dim PersonReported As XmlElement = xmlDoc.CreateElement("PersonReported")
        Dim AlarmPoint As XmlElement = xmlDoc.CreateElement("AlarmPoint")
        Dim AllClear As XmlElement = xmlDoc.CreateElement("AllClear")
        Dim WasFireDeptNotified As XmlElement = xmlDoc.CreateElement("WasFireDeptNotified")
        Dim WasSecurityDeptNotified As XmlElement = xmlDoc.CreateElement("WasSecurityDeptNotified")
        Dim WasMaintenanceNotified As XmlElement = xmlDoc.CreateElement("WasMaintenanceNotified")
        Dim WasAnyoneInjured As XmlElement = xmlDoc.CreateElement("WasAnyoneInjured")
        Dim DamagedItems As XmlElement = xmlDoc.CreateElement("DamagedItems")
        Dim ItemRepairRequestNeeded As XmlElement = xmlDoc.CreateElement("ItemRepairRequestNeeded")
        Dim ItemRepairSubmiteDate As XmlElement = xmlDoc.CreateElement("SubmitDate")
        Dim srDate As XmlElement = xmlDoc.CreateElement("Date")
        Dim srTime As XmlElement = xmlDoc.CreateElement("Time")
        Dim SmokeSource As XmlElement = xmlDoc.CreateElement("SmokeSource")
        Dim WasFireOutOnArrival As XmlElement = xmlDoc.CreateElement("WasFireOutOnArrival")
        Dim FireExtinguishedBy As XmlElement = xmlDoc.CreateElement("FireExtinguishedBy")
        Dim WasFireExtUsed As XmlElement = xmlDoc.CreateElement("WasFireExtUsed")
        Dim FireExtType As XmlElement = xmlDoc.CreateElement("FireExtType")
        Dim WasFireExtCorrectType As XmlElement = xmlDoc.CreateElement("WasFireExtCorrectType")
        Dim FireExtLocation As XmlElement = xmlDoc.CreateElement("FireExtLocation")
        Dim WasFireExtReplaced As XmlElement = xmlDoc.CreateElement("WasFireExtReplaced")
        Dim WasFirePreventable As XmlElement = xmlDoc.CreateElement("WasFirePreventable")
        Dim HowWasFirePreventable As XmlElement = xmlDoc.CreateElement("HowWasFirePreventable")

        ' All elements above exist before the query, so a failure or an empty result still leaves
        ' them ready to append.
        Try
            _sqlConn.Open()
            rdr = cmd.ExecuteReader()

            'Get Reader into Controls
            If (rdr.Read() = True) Then

                IgnitionLocation.InnerText = rdr("IgnitionLocation")
                IgnitionSource.InnerText = rdr("IgnitionSource")
                StructureType.SetAttribute("Id", rdr("fk_StructureType"))

                ' ----------------------------------------------------
                ' Checking and adding time fire controlled into xmldoc
                If rdr("timefirecontrolled") IsNot DBNull.Value Then
                    tcDate.InnerText = DateTime.Parse(rdr("timefirecontrolled")).ToShortDateString()
                    tcTime.InnerText = DateTime.Parse(rdr("timefirecontrolled")).TimeOfDay().ToString()
                End If

                ' ----------------------------------------------------
                ' Checking and adding time dept arrived in xmldoc
                If rdr("TimeFireDeptArrived") IsNot DBNull.Value Then
                    deDate.InnerText = DateTime.Parse(rdr("TimeFireDeptArrived")).ToShortDateString()
                    deTime.InnerText = DateTime.Parse(rdr("TimeFireDeptArrived")).TimeOfDay().ToString()
                End If

                ' -------------------------------------------------
                ' Checking and adding time all clear
                If rdr("TimeAllClear") IsNot DBNull.Value Then
                    ' AllClear takes the stored value converted to text in one piece, date and
                    ' time together, unlike the split times above.
                    AllClear.InnerText = rdr("TimeAllClear")
                End If

                Dim oo = rdr("EstDamageAmount")

                If rdr("EstDamageAmount") IsNot DBNull.Value Then
                    ' The estimated damage is shown in Currency format, and a NULL amount gives an
                    ' empty element.
                    EstDamageAmount.InnerText = Format(oo, "Currency")
                Else
                    EstDamageAmount.InnerText = ""
                End If

                If (rdr("WasFireOutOnArrival") IsNot DBNull.Value) Then
                    ' Checkbox bits are written as True or False only when not NULL; a NULL leaves
                    ' the element empty.
                    WasFireOutOnArrival.InnerText = Convert.ToBoolean(rdr("WasFireOutOnArrival").ToString())
                End If
                DamagedItems.InnerText = rdr("DamagedItems")
                PersonStartedFire.SetAttribute("Id", rdr("fk_PersonStartedFire"))
                ' Answer bits used by dropdowns map to the Id attribute: NULL to -1, True to 1 and
                ' False to 0.
                If (rdr("IsArsonSuspected") Is DBNull.Value) Then
                    IsArsonSuspected.SetAttribute("Id", "-1")
                Else
                    IsArsonSuspected.SetAttribute("Id", IIf(rdr("IsArsonSuspected"), 1, 0))
                End If
                AlarmNature.SetAttribute("Id", rdr("fk_AlarmNature"))
                AlarmMethod.SetAttribute("Id", rdr("fk_AlarmMethod"))
                PersonReported.SetAttribute("Id", rdr("fk_PersonReported"))
                AlarmPoint.InnerText = rdr("AlarmPoint")
                If (rdr("WasFireDeptNotified") IsNot DBNull.Value) Then
                    WasFireDeptNotified.InnerText = Convert.ToBoolean(rdr("WasFireDeptNotified").ToString())
                End If
                If (rdr("WasSecurityDeptNotified") IsNot DBNull.Value) Then
                    WasSecurityDeptNotified.InnerText = Convert.ToBoolean(rdr("WasSecurityDeptNotified").ToString())
                End If

                If (rdr("WasMaintenanceNotified") IsNot DBNull.Value) Then
                    WasMaintenanceNotified.InnerText = Convert.ToBoolean(rdr("WasMaintenanceNotified").ToString())
                End If
                If (rdr("WasAnyoneInjured") Is DBNull.Value) Then
                    WasAnyoneInjured.SetAttribute("Id", "-1")
                Else
                    WasAnyoneInjured.SetAttribute("Id", IIf(rdr("WasAnyoneInjured"), 1, 0))
                End If
                DamagedPropertyDesc.InnerText = rdr("DamagedPropertyDesc")
                If (rdr("ItemRepairRequestNeeded") IsNot DBNull.Value) Then
                    ItemRepairRequestNeeded.InnerText = Convert.ToBoolean(rdr("ItemRepairRequestNeeded").ToString())
                End If


                ' -------------------------------------------------
                ' Checking and adding item repair date to xmldoc
                If rdr("ItemRepairSubmitDate") IsNot DBNull.Value Then
                    srDate.InnerText = DateTime.Parse(rdr("ItemRepairSubmitDate")).ToShortDateString()
                    srTime.InnerText = DateTime.Parse(rdr("ItemRepairSubmitDate")).TimeOfDay().ToString()
                End If

                SmokeSource.InnerText = rdr("SmokeSource")
                FireExtinguishedBy.InnerText = rdr("FireExtinguishedBy")
                If (rdr("WasFireExtUsed") IsNot DBNull.Value) Then
                    WasFireExtUsed.InnerText = Convert.ToBoolean(rdr("WasFireExtUsed").ToString())
                End If

                FireExtType.SetAttribute("Id", rdr("fk_FireExtType"))
                If (rdr("WasFireExtCorrectType") Is DBNull.Value) Then
                    WasFireExtCorrectType.SetAttribute("Id", "-1")
                Else
                    WasFireExtCorrectType.SetAttribute("Id", IIf(rdr("WasFireExtCorrectType"), 1, 0))
                End If
                If (rdr("WasFireExtReplaced") Is DBNull.Value) Then
                    WasFireExtReplaced.SetAttribute("Id", "-1")
                Else
                    WasFireExtReplaced.SetAttribute("Id", IIf(rdr("WasFireExtReplaced"), 1, 0))
                End If

                FireExtLocation.InnerText = rdr("FireExtLocation")
                If (rdr("WasFirePreventable") IsNot DBNull.Value) Then
                    WasFirePreventable.InnerText = rdr("WasFirePreventable")
                End If
                HowWasFirePreventable.InnerText = rdr("HowWasFirePreventable")
            End If
            rdr.Close()
        Finally
            If (Not rdr Is Nothing) Then
                If (rdr.IsClosed = False) Then
                    rdr.Close()
                End If
            End If
            If (_sqlConn.State = ConnectionState.Open) Then
                _sqlConn.Close()
            End If
        End Try

        ' Create XML data for Inset Fire info section with data from the database
        ' ------------------------------------------------------------------------
        TimeFireDeptArrived.AppendChild(deDate)
        ' FireInfo is built in a fixed order of appends; SubmitDate is assembled from srDate and
        ' srTime just before it is added.
        TimeFireDeptArrived.AppendChild(deTime)
        xmlFireInfo.AppendChild(TimeFireDeptArrived)

        TimeFireControlled.AppendChild(tcDate)
        TimeFireControlled.AppendChild(tcTime)
        xmlFireInfo.AppendChild(TimeFireControlled)

        xmlFireInfo.AppendChild(StructureType)
        xmlFireInfo.AppendChild(IgnitionLocation)
        xmlFireInfo.AppendChild(IgnitionSource)
        xmlFireInfo.AppendChild(EstDamageAmount)
        xmlFireInfo.AppendChild(DamagedPropertyDesc)
        xmlFireInfo.AppendChild(PersonStartedFire)
        xmlFireInfo.AppendChild(IsArsonSuspected)
        xmlFireInfo.AppendChild(AlarmNature)
        xmlFireInfo.AppendChild(AlarmMethod)
        xmlFireInfo.AppendChild(PersonReported)
        xmlFireInfo.AppendChild(AlarmPoint)
        xmlFireInfo.AppendChild(AllClear)
        xmlFireInfo.AppendChild(WasFireDeptNotified)
        xmlFireInfo.AppendChild(WasSecurityDeptNotified)
        xmlFireInfo.AppendChild(WasMaintenanceNotified)
        xmlFireInfo.AppendChild(WasAnyoneInjured)
        xmlFireInfo.AppendChild(DamagedItems)
        xmlFireInfo.AppendChild(ItemRepairRequestNeeded)

        ItemRepairSubmiteDate.AppendChild(srDate)
        ItemRepairSubmiteDate.AppendChild(srTime)
        xmlFireInfo.AppendChild(ItemRepairSubmiteDate)

        xmlFireInfo.AppendChild(SmokeSource)
        xmlFireInfo.AppendChild(WasFireOutOnArrival)
        xmlFireInfo.AppendChild(FireExtinguishedBy)
        xmlFireInfo.AppendChild(WasFireExtUsed)
        xmlFireInfo.AppendChild(FireExtType)
        xmlFireInfo.AppendChild(WasFireExtCorrectType)
        xmlFireInfo.AppendChild(FireExtLocation)
        xmlFireInfo.AppendChild(WasFireExtReplaced)
        xmlFireInfo.AppendChild(WasFirePreventable)
        xmlFireInfo.AppendChild(HowWasFirePreventable)

    End Sub

    ''' <summary>
    ''' Fills xmlInjuryInfo from InjuryInfoReportGet, then adds the InjuredPersons list. Dropdown
    ''' columns become Id attributes, WasWellLit becomes True or False text when not NULL, and the
    ''' offender answer maps to 1, 0 or -1.
    ''' </summary>
    Private Sub LoadInjuryInfoXml(ByVal xmlDoc As XmlDocument, ByVal xmlInjuryInfo As XmlElement)

        Dim rdr As SqlDataReader
        Dim cmd As SqlCommand = New SqlCommand

        With cmd
            .CommandText = "dbo.[InjuryInfoReportGet]"
            .CommandType = CommandType.StoredProcedure
            .Connection = _sqlConn
            .Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))
        End With

        'Load Parameters
        cmd.Parameters(0).Value = Me.Session("userguid")
        cmd.Parameters(1).Value = New Guid(Me.ViewState("reportid").ToString())

        Dim InjuredPersons As XmlElement = xmlDoc.CreateElement("InjuredPersons")
        Dim FirstAidOfficer As XmlElement = xmlDoc.CreateElement("FirstAidOfficer")
        Dim SceneOfficer As XmlElement = xmlDoc.CreateElement("SceneOfficer")
        Dim SceneNotExaminedExplain As XmlElement = xmlDoc.CreateElement("SceneNotExaminedExplain")
        Dim LocationOfInjury As XmlElement = xmlDoc.CreateElement("LocationOfInjury")
        Dim WasOffenderInvolved As XmlElement = xmlDoc.CreateElement("WasOffenderInvolved")
        Dim Offender As XmlElement = xmlDoc.CreateElement("Offender")
        Dim WasWellLit As XmlElement = xmlDoc.CreateElement("WasWellLit")
        Dim WellLitExplanation As XmlElement = xmlDoc.CreateElement("WellLitExplanation")
        Dim FirstAidGiven As XmlElement = xmlDoc.CreateElement("FirstAidGiven")
        Dim ContributingFactors As XmlElement = xmlDoc.CreateElement("ContributingFactors")
        Dim SurfaceType As XmlElement = xmlDoc.CreateElement("SurfaceType")
        Dim SurfaceDamage As XmlElement = xmlDoc.CreateElement("SurfaceDamage")
        Dim SurfaceCondition As XmlElement = xmlDoc.CreateElement("SurfaceCondition")
        Dim ForeignMaterial As XmlElement = xmlDoc.CreateElement("ForeignMaterial")
        Dim Lighting As XmlElement = xmlDoc.CreateElement("Lighting")
        Dim Weather As XmlElement = xmlDoc.CreateElement("Weather")
        Dim Temperature As XmlElement = xmlDoc.CreateElement("Temperature")

        Try
            _sqlConn.Open()
            rdr = cmd.ExecuteReader()

            'Get Reader into Controls
            If (rdr.Read() = True) Then

                SurfaceType.SetAttribute("Id", rdr("fk_SurfaceType"))
                ForeignMaterial.InnerText = rdr("ForeignMaterial")
                Lighting.SetAttribute("Id", rdr("fk_Lighting"))
                Weather.SetAttribute("Id", rdr("fk_Weather"))
                Temperature.InnerText = rdr("Temperature")
                ContributingFactors.InnerText = rdr("ContributingFactors")
                FirstAidOfficer.SetAttribute("Id", rdr("fk_FirstAidOfficer"))
                SceneOfficer.SetAttribute("Id", rdr("fk_SceneOfficer"))
                If (rdr("WasWellLit") IsNot DBNull.Value) Then
                    WasWellLit.InnerText = Convert.ToBoolean(rdr("WasWellLit").ToString())
                End If
                ' A NULL offender answer gives -1, and a stored bit gives 1 or 0 through IIf.
                If (rdr("WasOffenderInvolved") Is DBNull.Value) Then
                    WasOffenderInvolved.SetAttribute("Id", "-1")
                Else
                    WasOffenderInvolved.SetAttribute("Id", IIf(rdr("WasOffenderInvolved"), 1, 0))
                End If
                Offender.SetAttribute("Id", rdr("fk_Offender"))
                SurfaceCondition.InnerText = rdr("SurfaceCondition")
                LocationOfInjury.InnerText = rdr("LocationOfInjury")
                WellLitExplanation.InnerText = rdr("WellLitExplanation")
                FirstAidGiven.InnerText = rdr("FirstAidGiven")
                SceneNotExaminedExplain.InnerText = rdr("SceneNotExaminedExplain")
                SurfaceDamage.InnerText = rdr("SurfaceDamage")

            End If
            rdr.Close()
        Finally
            If (Not rdr Is Nothing) Then
                If (rdr.IsClosed = False) Then
                    rdr.Close()
                End If
            End If
            If (_sqlConn.State = ConnectionState.Open) Then
                _sqlConn.Close()
            End If
        End Try

        ' The injured persons list is loaded only after the Finally above has closed _sqlConn,
        ' because the list loader opens the same connection.
        LoadInjuredPersonRepeaterXml(xmlDoc, InjuredPersons)

        xmlInjuryInfo.AppendChild(InjuredPersons)

        xmlInjuryInfo.AppendChild(FirstAidOfficer)
        xmlInjuryInfo.AppendChild(SceneOfficer)
        xmlInjuryInfo.AppendChild(SceneNotExaminedExplain)
        xmlInjuryInfo.AppendChild(LocationOfInjury)

        xmlInjuryInfo.AppendChild(WasOffenderInvolved)
        xmlInjuryInfo.AppendChild(Offender)

        xmlInjuryInfo.AppendChild(WasWellLit)
        xmlInjuryInfo.AppendChild(WellLitExplanation)
        xmlInjuryInfo.AppendChild(FirstAidGiven)
        xmlInjuryInfo.AppendChild(ContributingFactors)
        xmlInjuryInfo.AppendChild(SurfaceType)
        xmlInjuryInfo.AppendChild(SurfaceDamage)
        xmlInjuryInfo.AppendChild(SurfaceCondition)
        xmlInjuryInfo.AppendChild(ForeignMaterial)
        xmlInjuryInfo.AppendChild(Lighting)
        xmlInjuryInfo.AppendChild(Weather)
        xmlInjuryInfo.AppendChild(Temperature)

    End Sub

    ''' <summary>
    ''' Fills xmlTheftInfo from TheftInfoReportGet, then adds the OfficeWitnesses list. The
    ''' observed, concealment and apprehension times are split into Date and Time children. The
    ''' office entry and exit times keep only the time of day, and the money columns are written in
    ''' Currency format.
    ''' </summary>
    Private Sub LoadTheftInfoXml(ByVal xmlDoc As XmlDocument, ByVal xmlTheftInfo As XmlElement)

        Dim rdr As SqlDataReader
        Dim cmd As SqlCommand
        Dim cv As Object = Format(tbStolenItemsValue.Text, "Currency")

        cmd = New SqlCommand

        With cmd
            .CommandText = "dbo.[TheftInfoReportGet]"
            .CommandType = CommandType.StoredProcedure
            .Connection = _sqlConn
            .Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))
        End With

        'Load Parameters
        cmd.Parameters(0).Value = Me.Session("userguid")
        cmd.Parameters(1).Value = New Guid(Me.ViewState("reportid").ToString())

        Dim IsRetailTheft As XmlElement = xmlDoc.CreateElement("IsRetailTheft")
        Dim LocationFirstObserved As XmlElement = xmlDoc.CreateElement("LocationFirstObserved")
        Dim TimeFirstObserved As XmlElement = xmlDoc.CreateElement("TimeFirstObserved")
        Dim tfoDate As XmlElement = xmlDoc.CreateElement("Date")
        Dim tfoTime As XmlElement = xmlDoc.CreateElement("Time")
        Dim LocationOfConcealment As XmlElement = xmlDoc.CreateElement("LocationOfConcealment")
        Dim TimeOfConcealment As XmlElement = xmlDoc.CreateElement("TimeOfConcealment")
        Dim tcDate As XmlElement = xmlDoc.CreateElement("Date")
        Dim tcTime As XmlElement = xmlDoc.CreateElement("Time")
        Dim LocationOfApprehension As XmlElement = xmlDoc.CreateElement("LocationOfApprehension")
        Dim TimeOfApprehension As XmlElement = xmlDoc.CreateElement("TimeOfApprehension")
        Dim toaDate As XmlElement = xmlDoc.CreateElement("Date")
        Dim toaTime As XmlElement = xmlDoc.CreateElement("Time")
        Dim ApprehendedBy As XmlElement = xmlDoc.CreateElement("ApprehendedBy")
        Dim MoneyOnPerson As XmlElement = xmlDoc.CreateElement("MoneyOnPerson")
        Dim TimeSubjectEnteredOffice As XmlElement = xmlDoc.CreateElement("TimeSubjectEnteredOffice")
        Dim TimeSubjectLeftOffice As XmlElement = xmlDoc.CreateElement("TimeSubjectLeftOffice")
        Dim StolenItemDescription As XmlElement = xmlDoc.CreateElement("StolenItemDescription")
        Dim StolenItemValue As XmlElement = xmlDoc.CreateElement("StolenItemValue")
        Dim Subject As XmlElement = xmlDoc.CreateElement("Subject")
        Dim PoliceCaseNumber As XmlElement = xmlDoc.CreateElement("PoliceCaseNumber")
        Dim OfficeWitnesses As XmlElement = xmlDoc.CreateElement("OfficeWitnesses")

        Try
            _sqlConn.Open()
            rdr = cmd.ExecuteReader()

            'Get Reader into Controls
            If (rdr.Read() = True) Then

                ApprehendedBy.SetAttribute("Id", rdr("fk_ApprehendedBy"))

                If rdr("TimeSubjectEnteredOffice") IsNot DBNull.Value Then
                    ' Only TimeOfDay is kept for the office times: a stored value at 9:05 AM gives
                    ' 09:05:00, and its date is dropped.
                    TimeSubjectEnteredOffice.InnerText = DateTime.Parse(rdr("TimeSubjectEnteredOffice")).TimeOfDay().ToString()
                End If

                If rdr("TimeSubjectLeftOffice") IsNot DBNull.Value Then
                    TimeSubjectLeftOffice.InnerText = DateTime.Parse(rdr("TimeSubjectLeftOffice")).TimeOfDay().ToString()
                End If

                Dim kk = rdr("MoneyOnPerson")
                If rdr("MoneyOnPerson") IsNot DBNull.Value Then
                    ' Money values use the current culture's Currency format, and NULL gives an
                    ' empty element.
                    MoneyOnPerson.InnerText = Format(kk, "Currency")
                Else
                    MoneyOnPerson.InnerText = ""
                End If

                Subject.SetAttribute("Id", rdr("fk_Subject"))
                PoliceCaseNumber.InnerText = rdr("PoliceCaseNumber")
                StolenItemDescription.InnerText = rdr("StolenItemDescription")
                Dim kk3 = rdr("StolenItemValue")

                If rdr("StolenItemValue") IsNot DBNull.Value Then
                    StolenItemValue.InnerText = Format(kk3, "Currency")
                Else
                    StolenItemValue.InnerText = ""
                End If

                LocationOfConcealment.InnerText = rdr("LocationOfConcealment")

                ' ------------------------------------------------------
                ' Checking and adding time of consealment date to xmldoc
                If rdr("TimeOfConcealment") IsNot DBNull.Value Then
                    ' Concealment, apprehension and first-observed times are each split into a
                    ' short date and a TimeOfDay text.
                    tcDate.InnerText = DateTime.Parse(rdr("TimeOfConcealment")).ToShortDateString()
                    tcTime.InnerText = DateTime.Parse(rdr("TimeOfConcealment")).TimeOfDay().ToString()
                End If

                ' -------------------------------------------------
                ' Checking and adding time of aprehension to xmldoc
                If rdr("TimeOfApprehension") IsNot DBNull.Value Then
                    toaDate.InnerText = DateTime.Parse(rdr("TimeOfApprehension")).ToShortDateString()
                    toaTime.InnerText = DateTime.Parse(rdr("TimeOfApprehension")).TimeOfDay().ToString()
                End If

                ' ------------------------------------------------------
                ' Checking and adding time First Observed date to xmldoc
                If rdr("TimeFirstObserved") IsNot DBNull.Value Then
                    tfoDate.InnerText = DateTime.Parse(rdr("TimeFirstObserved")).ToShortDateString()
                    tfoTime.InnerText = DateTime.Parse(rdr("TimeFirstObserved")).TimeOfDay().ToString()
                End If
                LocationOfApprehension.InnerText = rdr("LocationOfApprehension")
                LocationFirstObserved.InnerText = rdr("LocationFirstObserved")
                If (rdr("IsRetailTheft") IsNot DBNull.Value) Then
                    cbRetailTheft.Checked = Convert.ToBoolean(rdr("IsRetailTheft").ToString())
                End If
            End If
            rdr.Close()
        Finally
            If (Not rdr Is Nothing) Then
                If (rdr.IsClosed = False) Then
                    rdr.Close()
                End If
            End If
            If (_sqlConn.State = ConnectionState.Open) Then
                _sqlConn.Close()
            End If
        End Try

        ' OfficeWitnesses is filled after the reader has been closed, because its loader opens
        ' _sqlConn again.
        LoadOfficeWitnessRepeaterXml(xmlDoc, OfficeWitnesses)

        ' The list element is appended last, after the scalar theft elements.
        xmlTheftInfo.AppendChild(IsRetailTheft)
        xmlTheftInfo.AppendChild(LocationFirstObserved)

        TimeFirstObserved.AppendChild(tfoDate)
        TimeFirstObserved.AppendChild(tfoTime)
        xmlTheftInfo.AppendChild(TimeFirstObserved)

        xmlTheftInfo.AppendChild(LocationOfConcealment)

        TimeOfConcealment.AppendChild(tcDate)
        TimeOfConcealment.AppendChild(tcTime)
        xmlTheftInfo.AppendChild(TimeOfConcealment)

        xmlTheftInfo.AppendChild(LocationOfApprehension)

        TimeOfApprehension.AppendChild(toaDate)
        TimeOfApprehension.AppendChild(toaTime)
        xmlTheftInfo.AppendChild(TimeOfApprehension)

        xmlTheftInfo.AppendChild(ApprehendedBy)
        xmlTheftInfo.AppendChild(MoneyOnPerson)
        xmlTheftInfo.AppendChild(TimeSubjectEnteredOffice)
        xmlTheftInfo.AppendChild(TimeSubjectLeftOffice)
        xmlTheftInfo.AppendChild(StolenItemDescription)
        xmlTheftInfo.AppendChild(StolenItemValue)
        xmlTheftInfo.AppendChild(Subject)
        xmlTheftInfo.AppendChild(PoliceCaseNumber)
        xmlTheftInfo.AppendChild(OfficeWitnesses)

    End Sub

    ''' <summary>
    ''' Appends one Incident element per row of ReportIncidentList, in the form SaveIncident writes.
    ''' Each element takes fk_IncidentType as its Id, the incident's full string and its attempted
    ''' flag.
    ''' </summary>
    Private Sub LoadIncidentRepeaterXml(ByVal xmlDoc As XmlDocument, ByVal xmlReportIncidents As XmlElement)

        Dim rdr As SqlDataReader
        Dim cmd As SqlCommand = New SqlCommand

        With cmd
            .CommandText = "dbo.[ReportIncidentList]"
            .CommandType = CommandType.StoredProcedure
            .Connection = _sqlConn
            .Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))
        End With

        cmd.Parameters("@fk_Report").Value = New Guid(Me.ViewState("reportid").ToString())

        Dim IncidentPar As XmlElement


        Try
            _sqlConn.Open()

            ' CloseConnection ties the connection to the reader, so closing the reader closes
            ' _sqlConn too.
            rdr = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            Dim IncidentData As XmlElement
            Dim IncidentDataAtt As XmlElement
            'Get Reader into Controls

            While rdr.Read()
                IncidentPar = xmlDoc.CreateElement("Incident")
                IncidentPar.SetAttribute("Id", rdr("fk_IncidentType"))
                IncidentPar.SetAttribute("IsUpdatedDB", "True")
                IncidentPar.SetAttribute("IsDeleted", "False")

                IncidentData = xmlDoc.CreateElement("FullString")
                IncidentDataAtt = xmlDoc.CreateElement("IsAttempted")
                ' The attempted column is turned into text by the assignment, just as SaveIncident
                ' stores cbAttempted's True or False.
                IncidentData.InnerText = rdr("fullstring")
                IncidentDataAtt.InnerText = rdr("IsAttempted")

                IncidentPar.AppendChild(IncidentData)
                IncidentPar.AppendChild(IncidentDataAtt)
                xmlReportIncidents.AppendChild(IncidentPar)
            End While
            rdr.Close()

        Finally
            If (Not rdr Is Nothing) Then
                If (rdr.IsClosed = False) Then
                    rdr.Close()
                End If
            End If
            If (_sqlConn.State = ConnectionState.Open) Then
                _sqlConn.Close()
            End If
        End Try

    End Sub

#End Region


#Region " Methods added for the xml loaders "

    ''' <summary>
    ''' Appends one CostItem element per row of ReportIncidentCostList, in the form SaveCost writes.
    ''' </summary>
    Private Sub LoadIncidentCostRepeaterXml(ByVal xmlDoc As XmlDocument, ByVal xmlIncidentCost As XmlElement)

        Dim rdr As SqlDataReader
        Dim cmd As SqlCommand = New SqlCommand

        With cmd
            .CommandText = "dbo.[ReportIncidentCostList]"
            .CommandType = CommandType.StoredProcedure
            .Connection = _sqlConn
            .Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))
        End With

        cmd.Parameters("@fk_Report").Value = New Guid(Me.ViewState("reportid").ToString())

        Dim CostItem As XmlElement
        Dim Item As XmlElement
        Dim Cost As XmlElement

        Try
            _sqlConn.Open()
            ' As in the other list loaders, closing the reader closes the connection as well.
            rdr = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            While rdr.Read()
                CostItem = xmlDoc.CreateElement("CostItem")
                ' Unlike incidents and hate crimes, the cost element's Id is the cost row's own
                ' key, pk_IncidentCost. The cost item type goes into Item's Id attribute instead.
                CostItem.SetAttribute("Id", rdr("pk_IncidentCost"))
                CostItem.SetAttribute("IsDeleted", "False")
                CostItem.SetAttribute("IsUpdatedDB", "True")

                Item = xmlDoc.CreateElement("Item")
                Item.InnerText = rdr("IncidentCostItem").ToString
                Item.SetAttribute("Id", rdr("fk_IncidentCostItem"))

                Cost = xmlDoc.CreateElement("Cost")
                ' Cost uses plain ToString, not the Currency format the damage and theft amounts
                ' use.
                Cost.InnerText = rdr("Cost").ToString

                CostItem.AppendChild(Item)
                CostItem.AppendChild(Cost)
                xmlIncidentCost.AppendChild(CostItem)
            End While
            rdr.Close()

        Finally
            If (Not rdr Is Nothing) Then
                If (rdr.IsClosed = False) Then
                    rdr.Close()
                End If
            End If
            If (_sqlConn.State = ConnectionState.Open) Then
                _sqlConn.Close()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Appends one HateCrimeIncident element per row of ReportHateCrimeList, in the form
    ''' SaveHateCrimeIncidents writes.
    ''' </summary>
    Private Sub LoadHateCrimeRepeaterXml(ByVal xmlDoc As XmlDocument, ByVal xmlHateCrimeIncidents As XmlElement)

        Dim rdr As SqlDataReader
        Dim cmd As SqlCommand = New SqlCommand

        With cmd
            .CommandText = "dbo.[ReportHateCrimeList]"
            .CommandType = CommandType.StoredProcedure
            .Connection = _sqlConn
            .Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))
        End With

        cmd.Parameters("@fk_Report").Value = New Guid(Me.ViewState("reportid").ToString())

        Dim HateCrimeIncident As XmlElement

        Try
            _sqlConn.Open()
            rdr = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            While rdr.Read()
                HateCrimeIncident = xmlDoc.CreateElement("HateCrimeIncident")
                ' The Id is the hate crime type, and the text is the type's name.
                HateCrimeIncident.SetAttribute("Id", rdr("fk_HateCrimeType"))
                HateCrimeIncident.SetAttribute("IsDeleted", "False")
                HateCrimeIncident.SetAttribute("IsUpdatedDB", "True")
                HateCrimeIncident.InnerText = rdr("HateCrimeType").ToString
                xmlHateCrimeIncidents.AppendChild(HateCrimeIncident)
            End While
            rdr.Close()

        Finally
            If (Not rdr Is Nothing) Then
                If (rdr.IsClosed = False) Then
                    rdr.Close()
                End If
            End If
            If (_sqlConn.State = ConnectionState.Open) Then
                _sqlConn.Close()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Appends one InjuredPerson element per row of ReportInjuredPersonsList, in the form
    ''' SaveInjuredPerson writes.
    ''' </summary>
    Private Sub LoadInjuredPersonRepeaterXml(ByVal xmlDoc As XmlDocument, ByVal xmlInjuredPersons As XmlElement)

        Dim rdr As SqlDataReader
        Dim cmd As SqlCommand = New SqlCommand

        With cmd
            .CommandText = "dbo.[ReportInjuredPersonsList]"
            .CommandType = CommandType.StoredProcedure
            .Connection = _sqlConn
            .Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))
        End With

        cmd.Parameters("@fk_User").Value = Session("userguid")
        cmd.Parameters("@fk_Report").Value = New Guid(Me.ViewState("reportid").ToString())

        Dim InjuredPerson As XmlElement

        Try
            _sqlConn.Open()
            rdr = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            While rdr.Read()
                InjuredPerson = xmlDoc.CreateElement("InjuredPerson")
                InjuredPerson.InnerText = rdr("FullName").ToString
                ' The Id is pk_Entity, the same entity key that ddWhoWasInjured's value carries
                ' when CreateNewInjuryReport marks someone injured.
                InjuredPerson.SetAttribute("Id", rdr("pk_Entity"))
                InjuredPerson.SetAttribute("IsUpdatedDB", "True")
                InjuredPerson.SetAttribute("IsDeleted", "False")
                xmlInjuredPersons.AppendChild(InjuredPerson)
            End While
            rdr.Close()

        Finally
            If (Not rdr Is Nothing) Then
                If (rdr.IsClosed = False) Then
                    rdr.Close()
                End If
            End If
            If (_sqlConn.State = ConnectionState.Open) Then
                _sqlConn.Close()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Appends one OfficeWitness element per row of ReportTheftObserverList, in the form
    ''' SaveOfficeWitness writes.
    ''' </summary>
    Private Sub LoadOfficeWitnessRepeaterXml(ByVal xmlDoc As XmlDocument, ByVal xmlOfficeWitnesses As XmlElement)

        Dim rdr As SqlDataReader
        Dim cmd As SqlCommand = New SqlCommand

        With cmd
            .CommandText = "dbo.[ReportTheftObserverList]"
            .CommandType = CommandType.StoredProcedure
            .Connection = _sqlConn
            .Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))
        End With

        cmd.Parameters("@fk_Report").Value = New Guid(Me.ViewState("reportid").ToString())

        Dim OfficeWitness As XmlElement

        Try
            _sqlConn.Open()
            rdr = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            While rdr.Read()
                OfficeWitness = xmlDoc.CreateElement("OfficeWitness")
                OfficeWitness.InnerText = rdr("OfficerName").ToString
                ' The Id is the officer key fk_Officer, the same value OfficerWitnessInsert sends
                ' from ddOfficerWitness; the text is the officer's name.
                OfficeWitness.SetAttribute("Id", rdr("fk_Officer"))
                OfficeWitness.SetAttribute("IsUpdatedDB", "True")
                OfficeWitness.SetAttribute("IsDeleted", "False")
                xmlOfficeWitnesses.AppendChild(OfficeWitness)
            End While
            rdr.Close()

        Finally
            If (Not rdr Is Nothing) Then
                If (rdr.IsClosed = False) Then
                    rdr.Close()
                End If
            End If
            If (_sqlConn.State = ConnectionState.Open) Then
                _sqlConn.Close()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Records the officer chosen in ddOfficerWitness as a witness of the report.
    ''' </summary>
    Private Sub OfficerWitnessInsert()
        ' Nothing is inserted when the dropdown is at -1, the no-choice value. Otherwise the
        ' chosen officer is sent with the current user and the report id. Both UpdateCaseReport
        ' and CreateNewTheftReport call this method.
        If ddOfficerWitness.SelectedValue = -1 Then Exit Sub
        Dim objCommand As New SqlCommand

        With objCommand
            .CommandText = "dbo.[ReportTheftObserverInsert]"
            .CommandType = CommandType.StoredProcedure
            .Connection = Me._sqlConn

            .Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@fk_Officer", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))

            ' The user id is converted with CInt here, so a non-numeric Session value throws
            ' InvalidCastException before the command runs.
            .Parameters(0).Value = CInt(Session("userguid"))
            .Parameters(1).Value = ddOfficerWitness.SelectedValue
            .Parameters(2).Value = New Guid(Me.ViewState("reportid").ToString)

            Try
                Me._sqlConn.Open()
                .ExecuteNonQuery()
                Me._sqlConn.Close()
            Finally
                If Me._sqlConn.State = ConnectionState.Open Then
                    Me._sqlConn.Close()
                End If
            End Try
        End With
    End Sub

    ''' <summary>
    ''' Copies one digital media item of parentid to newparentid: its stored file and its row.
    ''' </summary>
    Private Sub downloaddataNew(ByVal id As String, ByVal contentType As String, ByVal extension As String, ByVal isNew As Boolean, ByVal title As String, ByVal detail As String, ByVal parentid As String, ByVal newparentid As String, ByVal itemtype As Integer)
        ' The copy gets a fresh Guid, used both as the stored file's new name and as the new row's
        ' key. The source id is kept as FormerFileName.
        Dim newId As String = Guid.NewGuid().ToString()
        Dim docManager As DocumentManager = ZENMERELGlobals.getDocumentManagerObject(CInt(ViewState("groupid")))
        Dim fileLength As Integer
        ' GetFiles reads the content stored for the source id, and SetNewFile stores it under
        ' newId. The file is copied before the row is inserted, so a failed insert leaves the file
        ' copy without a row.
        docManager.SetNewFile(docManager.GetFiles(id, fileLength), newId)

        Dim cmd As SqlCommand = New SqlCommand
        With cmd
            .CommandText = "dbo.[DigitalMediaInsert]"
            .CommandType = CommandType.StoredProcedure
            ' This is a separate connection built from _sqlConn's connection string, because
            ' loaddata keeps _sqlConn open while it calls this method.
            .Connection = New SqlConnection(_sqlConn.ConnectionString)
            .Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4)).Value = Session("userguid")
            .Parameters.Add(New SqlParameter("@pk_DigitalMedia", SqlDbType.UniqueIdentifier, 16)).Value = New Guid(newId)
            .Parameters.Add(New SqlParameter("@extension", SqlDbType.VarChar, 10)).Value = extension
            .Parameters.Add(New SqlParameter("@parentID", SqlDbType.VarChar, 50)).Value = newparentid
            .Parameters.Add(New SqlParameter("@Detail", SqlDbType.VarChar, 200)).Value = detail
            .Parameters.Add(New SqlParameter("@fk_itemType", SqlDbType.Int, 4)).Value = itemtype
            .Parameters.Add(New SqlParameter("@Contenttype", SqlDbType.VarChar, 150)).Value = contentType
            .Parameters.Add(New SqlParameter("@title", SqlDbType.VarChar, 50)).Value = title
            .Parameters.Add(New SqlParameter("@FormerFileName", SqlDbType.VarChar, 50)).Value = id
            ' RecordDate is sent explicitly as NULL, and DefaultText repeats the title.
            .Parameters.Add(New SqlParameter("@RecordDate", SqlDbType.DateTime)).Value = DBNull.Value
            .Parameters.Add(New SqlParameter("@DefaultText", SqlDbType.VarChar, 50)).Value = title
            ' The connection is closed in Finally whether or not the insert succeeds. It is a new
            ' object on each call, so nothing else shares it.
            Try
                .Connection.Open()
                .ExecuteNonQuery()
            Finally
                .Connection.Close()
            End Try
        End With
    End Sub

#End Region

End Class
