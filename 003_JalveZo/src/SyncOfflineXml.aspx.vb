Option Strict Off
Option Explicit On
Imports System.Xml
Imports System.Data.SqlClient
Imports System.Data
Imports System.Math
Imports System
Imports System.Data.Common
Imports System.Runtime.InteropServices
Imports System.Web.HttpContext
Imports System.Web.HttpServerUtility
Imports System.Web
Imports System.DirectoryServices
Imports System.Web.UI
Imports System.Web.UI.Page
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports Telerik.WebControls
Imports System.Web.UI.WebControls
Imports Telerik.Web.UI
Imports System.Drawing.Printing
Imports System.Windows.Forms
Imports CrystalDecisions.Web
Imports System.Data.Sql
Imports iTextSharp.text.pdf
Imports iTextSharp.text
Imports System.Xml.XPath
Imports Microsoft.VisualBasic
Imports System.Web.Mail
Imports ZENMEREL.WebPublishing
Imports ZENMEREL.Extensibility
Imports log4net
Imports log4net.Config
Partial Public Class SyncOfflineXml
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Sends the FireInfo section of one offline report to the FireInfoReportUpdate procedure in a
    ''' single call. It takes the whole report element rather than ReportMainInfo because person
    ''' references must be resolved against the sibling Contacts list. Each XML field is read,
    ''' converted and placed into a positional parameter. Blank text or an Id of -1 leaves the
    ''' parameter without a value, while fields compared with "True" always end up True or False.
    ''' Any conversion or database error propagates to the caller unhandled.
    ''' </summary>
    Private Sub SyncFireInfoXml(ByVal xmlReport As XmlElement)
        'Load xml
        Dim xmlReportMainInfo As XmlElement = xmlReport.SelectSingleNode("ReportMainInfo")
        ' ReportMainInfo and its FireInfo child must both exist. SelectSingleNode returns Nothing
        ' for a missing path, and the first member access on either element would then throw a
        ' NullReferenceException before any parameter is set.
        Dim xmlFireInfoReport As XmlElement = xmlReportMainInfo.SelectSingleNode("FireInfo")

        ' A new command is built per call, but it runs on the page's shared Sqlconnection1. Its
        ' connection string is reassigned on every call, which SqlConnection accepts only while
        ' the connection is closed. That is why each method here closes the connection both after
        ' success and in a Finally block.
        Dim objSqlCmd As New SqlClient.SqlCommand
        objSqlCmd.CommandText = "dbo.[FireInfoReportUpdate]"
        objSqlCmd.CommandType = CommandType.StoredProcedure
        Sqlconnection1.ConnectionString = Application.Item("SQLConnectionString")
        objSqlCmd.Connection = Sqlconnection1

        'creat first level xml elements info
        objSqlCmd.Parameters.Add(New SqlClient.SqlParameter("@fk_User", SqlDbType.Int, 4))
        objSqlCmd.Parameters.Add(New SqlClient.SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))
        objSqlCmd.Parameters.Add(New SqlClient.SqlParameter("@IgnitionLocation", SqlDbType.VarChar, 200))
        objSqlCmd.Parameters.Add(New SqlClient.SqlParameter("@IgnitionSource", SqlDbType.VarChar, 200))
        objSqlCmd.Parameters.Add(New SqlClient.SqlParameter("@fk_StructureType", SqlDbType.Int, 4))
        objSqlCmd.Parameters.Add(New SqlClient.SqlParameter("@TimeFireControlled", SqlDbType.DateTime))
        objSqlCmd.Parameters.Add(New SqlClient.SqlParameter("@TimeFireDeptArrived", SqlDbType.DateTime))
        objSqlCmd.Parameters.Add(New SqlClient.SqlParameter("@TimeAllClear", SqlDbType.DateTime))
        ' @EstDamageAmount is Money and is filled from CDec on the raw XML text, so the text is
        ' read with the server's current culture settings. For example "1250.75" becomes 1250.75D,
        ' while text that is not a number throws before the procedure is called.
        objSqlCmd.Parameters.Add(New SqlClient.SqlParameter("@EstDamageAmount", SqlDbType.Money, 4))
        objSqlCmd.Parameters.Add(New SqlClient.SqlParameter("@WasFireOutOnArrival", SqlDbType.Bit))
        objSqlCmd.Parameters.Add(New SqlClient.SqlParameter("@DamagedPropertyDesc", SqlDbType.VarChar, 100))
        objSqlCmd.Parameters.Add(New SqlClient.SqlParameter("@fk_PersonStartedFire", SqlDbType.Int, 4))
        objSqlCmd.Parameters.Add(New SqlClient.SqlParameter("@IsArsonSuspected", SqlDbType.Bit))
        objSqlCmd.Parameters.Add(New SqlClient.SqlParameter("@fk_AlarmNature", SqlDbType.Int, 4))
        objSqlCmd.Parameters.Add(New SqlClient.SqlParameter("@fk_AlarmMethod", SqlDbType.Int, 4))
        objSqlCmd.Parameters.Add(New SqlClient.SqlParameter("@fk_PersonReported", SqlDbType.Int, 4))
        objSqlCmd.Parameters.Add(New SqlClient.SqlParameter("@AlarmPoint", SqlDbType.VarChar, 100))
        objSqlCmd.Parameters.Add(New SqlClient.SqlParameter("@WasFireDeptNotified", SqlDbType.Bit))
        objSqlCmd.Parameters.Add(New SqlClient.SqlParameter("@WasSecurityDeptNotified", SqlDbType.Bit))
        objSqlCmd.Parameters.Add(New SqlClient.SqlParameter("@WasMaintenanceNotified", SqlDbType.Bit))
        objSqlCmd.Parameters.Add(New SqlClient.SqlParameter("@WasAnyoneInjured", SqlDbType.Bit))
        objSqlCmd.Parameters.Add(New SqlClient.SqlParameter("@DamagedItems", SqlDbType.VarChar, 100))
        objSqlCmd.Parameters.Add(New SqlClient.SqlParameter("@ItemRepairRequestNeeded", SqlDbType.Bit))
        objSqlCmd.Parameters.Add(New SqlClient.SqlParameter("@ItemRepairSubmitDate", SqlDbType.DateTime))
        objSqlCmd.Parameters.Add(New SqlClient.SqlParameter("@SmokeSource", SqlDbType.VarChar, 100))
        objSqlCmd.Parameters.Add(New SqlClient.SqlParameter("@FireExtinguishedBy", SqlDbType.VarChar, 100))
        objSqlCmd.Parameters.Add(New SqlClient.SqlParameter("@WasFireExtUsed", SqlDbType.Bit))
        objSqlCmd.Parameters.Add(New SqlClient.SqlParameter("@fk_FireExtType", SqlDbType.Int, 4))
        objSqlCmd.Parameters.Add(New SqlClient.SqlParameter("@WasFireExtCorrectType", SqlDbType.Bit))
        objSqlCmd.Parameters.Add(New SqlClient.SqlParameter("@WasFireExtReplaced", SqlDbType.Bit))
        objSqlCmd.Parameters.Add(New SqlClient.SqlParameter("@FireExtLocation", SqlDbType.VarChar, 100))
        objSqlCmd.Parameters.Add(New SqlClient.SqlParameter("@WasFirePreventable", SqlDbType.Bit))
        objSqlCmd.Parameters.Add(New SqlClient.SqlParameter("@HowWasFirePreventable", SqlDbType.VarChar, 100))

        ' All values below are set by index, so each .Item(n) depends on the order of the Add
        ' calls above: .Item(0) is @fk_User, .Item(2) is @IgnitionLocation, up to .Item(32) for
        ' @HowWasFirePreventable. Adding, removing or reordering an Add shifts every later index
        ' and silently puts values into the wrong parameters.
        With objSqlCmd.Parameters
            ' ''Set the identifiers of the report
            .Item(0).Value = CInt(xmlReportMainInfo.GetAttribute("RecorderId"))
            ' RecorderId must be integer text for CInt and ReportId a GUID string for New Guid.
            ' Either failing throws here, so no database call is made for a report whose
            ' identifiers are malformed.
            .Item(1).Value = New Guid(xmlReportMainInfo.GetAttribute("ReportId"))

            ' ''Set the Fire Info properties
            Dim xmlIgnitionLocation As String = xmlFireInfoReport.SelectSingleNode("IgnitionLocation").InnerText
            ' IsNot on strings compares references, not contents: the text is passed on unless it
            ' is the String.Empty instance itself. When the test fails, the parameter is simply
            ' left without a value, which is different from the explicit DBNull.Value used for a
            ' few fields elsewhere in this class.
            If xmlIgnitionLocation IsNot String.Empty Then .Item(2).Value = xmlIgnitionLocation

            Dim xmlIgnitionSource As String = xmlFireInfoReport.SelectSingleNode("IgnitionSource").InnerText
            If xmlIgnitionSource IsNot String.Empty Then .Item(3).Value = xmlIgnitionSource

            Dim xmlStructureType As XmlElement = xmlFireInfoReport.SelectSingleNode("StructureType")
            Dim xmlStructureTypeId As Object = xmlStructureType.GetAttribute("Id")
            ' An Id of "-1" is treated as no selection and leaves the parameter unset. Because the
            ' Id is declared As Object, the comparison is late-bound under Option Strict Off. Any
            ' Id other than -1 must be integer text or CInt throws.
            If Not xmlStructureTypeId = "-1" Then .Item(4).Value = CInt(xmlStructureTypeId)

            Dim xmlTimeFireControlled As XmlElement = xmlFireInfoReport.SelectSingleNode("TimeFireControlled")
            Dim xmlTimeFireControlledDate As String = xmlTimeFireControlled.SelectSingleNode("Date").InnerText

            Dim xmlTimeFireControlledTime As String = xmlTimeFireControlled.SelectSingleNode("Time").InnerText
            ' The raw time text is replaced by what CheckTimeFormat returns before it is tested
            ' and parsed, so the emptiness check and DateTime.Parse both see that result, not the
            ' XML text.
            xmlTimeFireControlledTime = CheckTimeFormat(xmlTimeFireControlledTime)
            ' A timestamp is built only when both the date and the time text pass the String.Empty
            ' test. A date without a time, or a time without a date, leaves @TimeFireControlled
            ' unset. And evaluates both sides, which does no harm here because neither side has
            ' side effects.
            If xmlTimeFireControlledDate IsNot String.Empty And xmlTimeFireControlledTime IsNot String.Empty Then
                ' The two parts are joined with one space, so a Date of D and a Time of T become
                ' the text "D T". DateTime.Parse reads that using the current culture, and an
                ' unrecognized format throws FormatException, ending the whole update.
                Dim xmlTimeFireControlledDateTime As Object = xmlTimeFireControlledDate + " " + xmlTimeFireControlledTime
                Dim xmlTimeFireControlledDateTimeValue As DateTime = DateTime.Parse(xmlTimeFireControlledDateTime)
                .Item(5).Value = xmlTimeFireControlledDateTimeValue
            End If

            Dim xmlTimeFireDeptArrived As XmlElement = xmlFireInfoReport.SelectSingleNode("TimeFireDeptArrived")
            Dim xmlTimeFireDeptArrivedDate As String = xmlTimeFireDeptArrived.SelectSingleNode("Date").InnerText

            Dim xmlTimeFireDeptArrivedTime As String = xmlTimeFireDeptArrived.SelectSingleNode("Time").InnerText
            xmlTimeFireDeptArrivedTime = CheckTimeFormat(xmlTimeFireDeptArrivedTime)
            ' Same date-plus-time rule as above for the fire department's arrival: both parts must
            ' be present for @TimeFireDeptArrived to be filled.
            If xmlTimeFireDeptArrivedDate IsNot String.Empty And xmlTimeFireDeptArrivedTime IsNot String.Empty Then
                Dim xmlTimeFireDeptArrivedDateTime As Object = xmlTimeFireDeptArrivedDate + " " + xmlTimeFireDeptArrivedTime
                Dim xmlTimeFireDeptArrivedDateTimeValue As DateTime = DateTime.Parse(xmlTimeFireDeptArrivedDateTime)
                .Item(6).Value = xmlTimeFireDeptArrivedDateTimeValue
            End If

            ' AllClear holds a single time text rather than a Date/Time pair. When DateTime.Parse
            ' is given only a time, it returns that time on the current date, so @TimeAllClear is
            ' stamped with the day on which the sync runs.
            Dim xmlTimeAllClear As String = xmlFireInfoReport.SelectSingleNode("AllClear").InnerText
            xmlTimeAllClear = CheckTimeFormat(xmlTimeAllClear)
            If xmlTimeAllClear IsNot String.Empty Then .Item(7).Value = DateTime.Parse(xmlTimeAllClear)

            Dim xmlEstDamageAmount As String = xmlFireInfoReport.SelectSingleNode("EstDamageAmount").InnerText
            If xmlEstDamageAmount IsNot String.Empty Then .Item(8).Value = CDec(xmlEstDamageAmount)

            Dim xmlWasFireOutOnArrival As String = xmlFireInfoReport.SelectSingleNode("WasFireOutOnArrival").InnerText
            ' Checkbox-style fields are compared with the exact text "True". Every other value,
            ' including blank element text, stores False, so @WasFireOutOnArrival is never left
            ' unset the way text and list fields can be.
            If xmlWasFireOutOnArrival = "True" Then .Item(9).Value = True Else .Item(9).Value = False

            Dim xmlDamagedPropertyDesc As String = xmlFireInfoReport.SelectSingleNode("DamagedPropertyDesc").InnerText
            If xmlDamagedPropertyDesc IsNot String.Empty Then .Item(10).Value = xmlDamagedPropertyDesc

            Dim xmlPersonStartedFire As XmlElement = xmlFireInfoReport.SelectSingleNode("PersonStartedFire")
            Dim xmlPersonStartedFireId As Object = xmlPersonStartedFire.GetAttribute("Id")
            ' A person reference is resolved in three steps. First, -1 means none and the
            ' parameter stays unset. Otherwise the Contacts/Contact with the same entityId is
            ' looked up, and if that contact has IsNewContact "True", its NewentityId replaces the
            ' id. Example: Id "7" pointing at a new contact whose NewentityId is "812" sends 812,
            ' while a contact that is not new keeps 7.
            If Not xmlPersonStartedFireId = "-1" Then
                ' The XPath runs on the whole report element, because Contacts is a sibling of
                ' ReportMainInfo, not a child of it. The id is pasted into the predicate as a
                ' quoted literal, so it is matched as text against each Contact's entityId
                ' attribute.
                Dim xmlContactPersonStartedFire As XmlElement = xmlReport.SelectSingleNode("Contacts/Contact[@entityId ='" + xmlPersonStartedFireId + "']")
                If xmlContactPersonStartedFire IsNot Nothing AndAlso xmlContactPersonStartedFire.GetAttribute("IsNewContact") = "True" Then
                    Dim xmlPersonStartedFireNewIdAttribute As String = xmlContactPersonStartedFire.GetAttribute("NewentityId")
                    ' XmlElement.GetAttribute returns an empty string, never Nothing, for a
                    ' missing attribute, so this test always passes. A new contact with no
                    ' NewentityId therefore yields "" and the CInt below throws. InsertEntityXml
                    ' must already have written NewentityId, which means the report's contacts
                    ' must be synced before this section.
                    If xmlPersonStartedFireNewIdAttribute IsNot Nothing Then
                        xmlPersonStartedFireId = xmlPersonStartedFireNewIdAttribute
                    End If
                End If


                ' A contact that is missing from the Contacts list, or is not new, leaves the
                ' original id in place, and that id is sent as is.
                .Item(11).Value = CInt(xmlPersonStartedFireId)
            End If


            ' Unlike the "True" text fields, yes/no answers stored as list selections keep the -1
            ' rule, so @IsArsonSuspected can stay unset when nothing was picked. Any other Id is
            ' given to the Bit parameter as an integer.
            Dim xmlIsArsonSuspected As XmlElement = xmlFireInfoReport.SelectSingleNode("IsArsonSuspected")
            Dim xmlIsArsonSuspectedId As Object = xmlIsArsonSuspected.GetAttribute("Id")
            If Not xmlIsArsonSuspectedId = "-1" Then .Item(12).Value = CInt(xmlIsArsonSuspectedId)

            Dim xmlAlarmNature As XmlElement = xmlFireInfoReport.SelectSingleNode("AlarmNature")
            Dim xmlAlarmNatureId As Object = xmlAlarmNature.GetAttribute("Id")
            If Not xmlAlarmNatureId = "-1" Then .Item(13).Value = CInt(xmlAlarmNatureId)

            Dim xmlAlarmMethod As XmlElement = xmlFireInfoReport.SelectSingleNode("AlarmMethod")
            Dim xmlAlarmMethodId As Object = xmlAlarmMethod.GetAttribute("Id")
            If Not xmlAlarmMethodId = "-1" Then .Item(14).Value = CInt(xmlAlarmMethodId)


            ' This reference is resolved through Contacts exactly as PersonStartedFire above, so
            ' the same requirement that NewentityId already be written applies.
            Dim xmlPersonReported As XmlElement = xmlFireInfoReport.SelectSingleNode("PersonReported")
            Dim xmlPersonReportedId As Object = xmlPersonReported.GetAttribute("Id")
            If Not xmlPersonReportedId = "-1" Then
                Dim xmlContactPersonEntry As XmlElement = xmlReport.SelectSingleNode("Contacts/Contact[@entityId ='" + xmlPersonReportedId + "']")
                If xmlContactPersonEntry IsNot Nothing AndAlso xmlContactPersonEntry.GetAttribute("IsNewContact") = "True" Then
                    Dim xmlPersonReportedNewIdAttribute As String = xmlContactPersonEntry.GetAttribute("NewentityId")
                    If xmlPersonReportedNewIdAttribute IsNot Nothing Then
                        xmlPersonReportedId = xmlPersonReportedNewIdAttribute
                    End If
                End If

                .Item(15).Value = CInt(xmlPersonReportedId)
            End If

            Dim xmlAlarmPoint As String = xmlFireInfoReport.SelectSingleNode("AlarmPoint").InnerText
            If xmlAlarmPoint IsNot String.Empty Then .Item(16).Value = xmlAlarmPoint


            Dim xmlWasFireDeptNotified As String = xmlFireInfoReport.SelectSingleNode("WasFireDeptNotified").InnerText
            If xmlWasFireDeptNotified = "True" Then .Item(17).Value = True Else .Item(17).Value = False


            Dim xmlWasSecurityDeptNotified As String = xmlFireInfoReport.SelectSingleNode("WasSecurityDeptNotified").InnerText
            If xmlWasSecurityDeptNotified = "True" Then .Item(18).Value = True Else .Item(18).Value = False

            Dim xmlWasMaintenanceNotified As String = xmlFireInfoReport.SelectSingleNode("WasMaintenanceNotified").InnerText
            If xmlWasMaintenanceNotified = "True" Then .Item(19).Value = True Else .Item(19).Value = False

            Dim xmlWasAnyoneInjured As XmlElement = xmlFireInfoReport.SelectSingleNode("WasAnyoneInjured")
            Dim xmlWasAnyoneInjuredId As Object = xmlWasAnyoneInjured.GetAttribute("Id")
            If Not xmlWasAnyoneInjuredId = "-1" Then .Item(20).Value = CInt(xmlWasAnyoneInjuredId)

            Dim xmlDamagedItems As String = xmlFireInfoReport.SelectSingleNode("DamagedItems").InnerText
            If xmlDamagedItems IsNot String.Empty Then .Item(21).Value = xmlDamagedItems


            Dim xmlItemRepairRequestNeeded As String = xmlFireInfoReport.SelectSingleNode("ItemRepairRequestNeeded").InnerText
            If xmlItemRepairRequestNeeded = "True" Then .Item(22).Value = True Else .Item(22).Value = False


            ' The repair submission timestamp comes from a SubmitDate element with Date and Time
            ' children. The same both-parts-present rule fills @ItemRepairSubmitDate.
            Dim xmlItemRepairSubmitDate As XmlElement = xmlFireInfoReport.SelectSingleNode("SubmitDate")

            Dim xmlItemRepairSubmitDateDate As String = xmlItemRepairSubmitDate.SelectSingleNode("Date").InnerText

            Dim xmlItemRepairSubmitDateTime As String = xmlItemRepairSubmitDate.SelectSingleNode("Time").InnerText
            xmlItemRepairSubmitDateTime = CheckTimeFormat(xmlItemRepairSubmitDateTime)
            If xmlItemRepairSubmitDateDate IsNot String.Empty And xmlItemRepairSubmitDateTime IsNot String.Empty Then
                Dim xmlItemRepairSubmitDateDateTime As Object = xmlItemRepairSubmitDateDate + " " + xmlItemRepairSubmitDateTime
                Dim xmlItemRepairSubmitDateDateTimeValue As DateTime = DateTime.Parse(xmlItemRepairSubmitDateDateTime)
                .Item(23).Value = xmlItemRepairSubmitDateDateTimeValue

            End If

            Dim xmlSmokeSource As String = xmlFireInfoReport.SelectSingleNode("SmokeSource").InnerText
            If xmlSmokeSource IsNot String.Empty Then .Item(24).Value = xmlSmokeSource

            Dim xmlFireExtinguishedBy As String = xmlFireInfoReport.SelectSingleNode("FireExtinguishedBy").InnerText
            If xmlFireExtinguishedBy IsNot String.Empty Then .Item(25).Value = xmlFireExtinguishedBy

            Dim xmlWasFireExtUsed As String = xmlFireInfoReport.SelectSingleNode("WasFireExtUsed").InnerText
            If xmlWasFireExtUsed = "True" Then .Item(26).Value = True Else .Item(26).Value = False

            Dim xmlFireExtType As XmlElement = xmlFireInfoReport.SelectSingleNode("FireExtType")
            Dim xmlFireExtTypeId As Object = xmlFireExtType.GetAttribute("Id")
            If Not xmlFireExtTypeId = "-1" Then .Item(27).Value = CInt(xmlFireExtTypeId)

            Dim xmlWasFireExtCorrectType As XmlElement = xmlFireInfoReport.SelectSingleNode("WasFireExtCorrectType")
            Dim xmlWasFireExtCorrectTypeId As Object = xmlWasFireExtCorrectType.GetAttribute("Id")
            If Not xmlWasFireExtCorrectTypeId = "-1" Then .Item(28).Value = CInt(xmlWasFireExtCorrectTypeId)

            Dim xmlWasFireExtReplaced As XmlElement = xmlFireInfoReport.SelectSingleNode("WasFireExtReplaced")
            Dim xmlWasFireExtReplacedId As Object = xmlWasFireExtReplaced.GetAttribute("Id")
            If Not xmlWasFireExtReplacedId = "-1" Then .Item(29).Value = CInt(xmlWasFireExtReplacedId)

            Dim xmlFireExtLocation As String = xmlFireInfoReport.SelectSingleNode("FireExtLocation").InnerText
            If xmlFireExtLocation IsNot String.Empty Then .Item(30).Value = xmlFireExtLocation


            Dim xmlWasFirePreventable As String = xmlFireInfoReport.SelectSingleNode("WasFirePreventable").InnerText
            If xmlWasFirePreventable = "True" Then .Item(31).Value = True Else .Item(31).Value = False

            Dim xmlHowWasFirePreventable As String = xmlFireInfoReport.SelectSingleNode("HowWasFirePreventable").InnerText
            If xmlHowWasFirePreventable IsNot String.Empty Then .Item(32).Value = xmlHowWasFirePreventable

        End With

        ' The connection is opened only for the single ExecuteNonQuery. Exceptions are not caught
        ' here: the Finally closes the connection and the error then propagates to the caller, and
        ' nothing in this method undoes work done by earlier calls.
        Try
            Sqlconnection1.Open()
            objSqlCmd.ExecuteNonQuery()
            Sqlconnection1.Close()
        Finally
            ' This closes the connection only if it is still open, which is the case when Open
            ' succeeded but ExecuteNonQuery threw. Leaving the shared connection open would make
            ' the next method's ConnectionString assignment fail.
            If Sqlconnection1.State = ConnectionState.Open Then Sqlconnection1.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Sends the InjuryInfo section of a report through InjuryInfoReportUpdate, following the same
    ''' pattern as the fire section. Values go into positional parameters, blank text and -1 Ids are
    ''' left unset, and "True" text is mapped to a bit. Only the offender is resolved through the
    ''' Contacts list; the first-aid and scene officers are sent with the Id found in the XML.
    ''' </summary>
    Private Sub SyncInjuryInfoXml(ByVal xmlReport As XmlElement)
        'Load XML
        Dim xmlReportMainInfo As XmlElement = xmlReport.SelectSingleNode("ReportMainInfo")
        ' Both nodes are required. A report without ReportMainInfo/InjuryInfo fails with a
        ' NullReferenceException at the first read.
        Dim xmlInjuryInfoReport As XmlElement = xmlReportMainInfo.SelectSingleNode("InjuryInfo")

        Dim objSqlCmd As New SqlClient.SqlCommand
        objSqlCmd.CommandText = "dbo.[InjuryInfoReportUpdate]"
        objSqlCmd.CommandType = CommandType.StoredProcedure
        Sqlconnection1.ConnectionString = Application.Item("SQLConnectionString")
        objSqlCmd.Connection = Sqlconnection1

        'Create first level parameters
        objSqlCmd.Parameters.Add(New SqlClient.SqlParameter("@fk_User", SqlDbType.Int, 4))
        objSqlCmd.Parameters.Add(New SqlClient.SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))
        objSqlCmd.Parameters.Add(New SqlClient.SqlParameter("@fk_SurfaceType", SqlDbType.Int, 4))
        objSqlCmd.Parameters.Add(New SqlClient.SqlParameter("@SurfaceCondition", SqlDbType.VarChar, 250))
        objSqlCmd.Parameters.Add(New SqlClient.SqlParameter("@ForeignMaterial", SqlDbType.VarChar, 250))
        objSqlCmd.Parameters.Add(New SqlClient.SqlParameter("@fk_Lighting", SqlDbType.Int, 4))
        objSqlCmd.Parameters.Add(New SqlClient.SqlParameter("@fk_Weather", SqlDbType.Int, 4))
        objSqlCmd.Parameters.Add(New SqlClient.SqlParameter("@Temperature", SqlDbType.Int, 4))
        ' @ContributingFactors and @FirstAidGiven use the Text type and are declared without a
        ' size, unlike the sized VarChar fields around them.
        objSqlCmd.Parameters.Add(New SqlClient.SqlParameter("@ContributingFactors", SqlDbType.Text))
        objSqlCmd.Parameters.Add(New SqlClient.SqlParameter("@fk_FirstAidOfficer", SqlDbType.Int, 4))
        objSqlCmd.Parameters.Add(New SqlClient.SqlParameter("@fk_SceneOfficer", SqlDbType.Int, 4))
        objSqlCmd.Parameters.Add(New SqlClient.SqlParameter("@WasWellLit", SqlDbType.Bit))
        objSqlCmd.Parameters.Add(New SqlClient.SqlParameter("@WasOffenderInvolved", SqlDbType.Bit))
        objSqlCmd.Parameters.Add(New SqlClient.SqlParameter("@fk_Offender", SqlDbType.Int, 4))
        objSqlCmd.Parameters.Add(New SqlClient.SqlParameter("@SurfaceDamage", SqlDbType.VarChar, 250))
        objSqlCmd.Parameters.Add(New SqlClient.SqlParameter("@LocationOfInjury", SqlDbType.VarChar, 100))
        objSqlCmd.Parameters.Add(New SqlClient.SqlParameter("@WellLitExplanation", SqlDbType.VarChar, 100))
        objSqlCmd.Parameters.Add(New SqlClient.SqlParameter("@FirstAidGiven", SqlDbType.Text))
        objSqlCmd.Parameters.Add(New SqlClient.SqlParameter("@SceneNotExaminedExplain", SqlDbType.VarChar, 250))


        ' Indexes run from .Item(0), @fk_User, to .Item(18), @SceneNotExaminedExplain, in the
        ' order of the Add calls above. Keep the two in step when adding a field.
        With objSqlCmd.Parameters
            .Item(0).Value = CInt(xmlReportMainInfo.GetAttribute("RecorderId"))
            .Item(1).Value = New Guid(xmlReportMainInfo.GetAttribute("ReportId"))

            Dim xmlSurfaceType As XmlElement = xmlInjuryInfoReport.SelectSingleNode("SurfaceType")
            Dim xmlSurfaceTypeId As String = xmlSurfaceType.GetAttribute("Id")
            ' Here the Ids are typed String, so <> is an ordinary string comparison. "-1" leaves
            ' @fk_SurfaceType unset, and any other value must be integer text.
            If xmlSurfaceTypeId <> "-1" Then .Item(2).Value = CInt(xmlSurfaceTypeId)

            Dim xmlSurfaceCond As String = xmlInjuryInfoReport.SelectSingleNode("SurfaceCondition").InnerText
            If xmlSurfaceCond IsNot String.Empty Then .Item(3).Value = xmlSurfaceCond

            Dim xmlForeignMaterial As String = xmlInjuryInfoReport.SelectSingleNode("ForeignMaterial").InnerText
            If xmlForeignMaterial IsNot String.Empty Then .Item(4).Value = xmlForeignMaterial

            Dim xmlLighting As XmlElement = xmlInjuryInfoReport.SelectSingleNode("Lighting")
            Dim xmlLightingId As String = xmlLighting.GetAttribute("Id")
            If xmlLightingId <> "-1" Then .Item(5).Value = CInt(xmlLightingId)

            Dim xmlWeather As XmlElement = xmlInjuryInfoReport.SelectSingleNode("Weather")
            Dim xmlWeatherId As String = xmlWeather.GetAttribute("Id")
            If xmlWeatherId <> "-1" Then .Item(6).Value = CInt(xmlWeatherId)

            Dim xmlTemperature As String = xmlInjuryInfoReport.SelectSingleNode("Temperature").InnerText
            ' @Temperature is an Int parameter but receives the raw text. SqlClient converts it
            ' only when the command runs, so text such as "72" works, while non-numeric text fails
            ' at ExecuteNonQuery rather than here.
            If xmlTemperature IsNot String.Empty Then .Item(7).Value = xmlTemperature

            Dim xmlContributingFactors As String = xmlInjuryInfoReport.SelectSingleNode("ContributingFactors").InnerText
            If xmlContributingFactors IsNot String.Empty Then .Item(8).Value = xmlContributingFactors

            Dim xmlFirstAidOfficer As XmlElement = xmlInjuryInfoReport.SelectSingleNode("FirstAidOfficer")
            Dim xmlFirstAidOfficerId As String = xmlFirstAidOfficer.GetAttribute("Id")
            ' The officer Ids are used directly, without being looked up in Contacts, so they must
            ' already be stored entity keys.
            If xmlFirstAidOfficerId <> "-1" Then .Item(9).Value = CInt(xmlFirstAidOfficerId)

            Dim xmlSceneOfficer As XmlElement = xmlInjuryInfoReport.SelectSingleNode("SceneOfficer")
            Dim xmlSceneOfficerId As String = xmlSceneOfficer.GetAttribute("Id")
            If xmlSceneOfficerId <> "-1" Then .Item(10).Value = CInt(xmlSceneOfficerId)

            Dim xmlWasWellLit As String = (xmlInjuryInfoReport.SelectSingleNode("WasWellLit").InnerText)
            ' WasWellLit is a "True"/other text field, so it always sends True or False.
            If xmlWasWellLit = "True" Then .Item(11).Value = True Else .Item(11).Value = False

            Dim xmlWasOffenderInvolved As XmlElement = xmlInjuryInfoReport.SelectSingleNode("WasOffenderInvolved")
            Dim xmlWasOffenderInvolvedId As String = xmlWasOffenderInvolved.GetAttribute("Id")
            ' WasOffenderInvolved, by contrast, is a list selection: -1 leaves
            ' @WasOffenderInvolved unset.
            If xmlWasOffenderInvolvedId <> "-1" Then .Item(12).Value = CInt(xmlWasOffenderInvolvedId)

            Dim xmlOffender As XmlElement = xmlInjuryInfoReport.SelectSingleNode("Offender")
            Dim xmlOffenderId As String = xmlOffender.GetAttribute("Id")

            ' The offender follows the contact resolution used in SyncFireInfoXml: a new contact's
            ' NewentityId replaces the offline id. The same requirement that contacts be inserted
            ' first applies, because GetAttribute returns "" for a missing NewentityId.
            If xmlOffenderId <> "-1" Then
                Dim xmlContactOffender As XmlElement = xmlReport.SelectSingleNode("Contacts/Contact[@entityId ='" + xmlOffenderId + "']")
                If xmlContactOffender IsNot Nothing AndAlso xmlContactOffender.GetAttribute("IsNewContact") = "True" Then
                    Dim xmlOffenderNewIdAttribute As String = xmlContactOffender.GetAttribute("NewentityId")
                    If xmlOffenderNewIdAttribute IsNot Nothing Then
                        xmlOffenderId = xmlOffenderNewIdAttribute
                    End If
                End If

                .Item(13).Value = CInt(xmlOffenderId)
            End If


            Dim xmlSurfaceDamage As String = xmlInjuryInfoReport.SelectSingleNode("SurfaceDamage").InnerText
            If xmlSurfaceDamage IsNot String.Empty Then .Item(14).Value = xmlSurfaceDamage

            Dim xmlLocationOfInjury As String = xmlInjuryInfoReport.SelectSingleNode("LocationOfInjury").InnerText
            If xmlLocationOfInjury IsNot String.Empty Then .Item(15).Value = xmlLocationOfInjury

            Dim xmlWellLitExplanation As String = xmlInjuryInfoReport.SelectSingleNode("WellLitExplanation").InnerText
            If xmlWellLitExplanation IsNot String.Empty Then .Item(16).Value = xmlWellLitExplanation

            Dim xmlfirstAidGiven As String = xmlInjuryInfoReport.SelectSingleNode("FirstAidGiven").InnerText
            If xmlfirstAidGiven IsNot String.Empty Then .Item(17).Value = xmlfirstAidGiven

            Dim xmlSceneNotExaminedExplain As String = xmlInjuryInfoReport.SelectSingleNode("SceneNotExaminedExplain").InnerText
            If xmlSceneNotExaminedExplain IsNot String.Empty Then .Item(18).Value = xmlSceneNotExaminedExplain

        End With

        ' Same open/execute/close pattern as the fire section: errors propagate after the Finally
        ' has closed the shared connection.
        Try
            Sqlconnection1.Open()
            objSqlCmd.ExecuteNonQuery()
            Sqlconnection1.Close()
        Finally
            If Sqlconnection1.State = ConnectionState.Open Then Sqlconnection1.Close()
        End Try
    End Sub

#Region "Sql Declaration"

#End Region

    ''' <summary>
    ''' Sends the TheftInfo section through TheftInfoReportUpdate with 17 positional parameters. The
    ''' apprehending person and the subject are resolved through the report's Contacts list. Two
    ''' single time fields and three Date/Time pairs become DateTime values, the money fields use
    ''' CDec, and IsRetailTheft is always sent as True or False.
    ''' </summary>
    Private Sub SyncTheftInfoXml(ByVal xmlReport As XmlElement)

        Dim xmlReportMainInfo As XmlElement = xmlReport.SelectSingleNode("ReportMainInfo")
        ' The TheftInfo node is read from ReportMainInfo. A report without it fails at the first
        ' SelectSingleNode call made on Nothing.
        Dim xmlTheftInfo As XmlElement = xmlReportMainInfo.SelectSingleNode("TheftInfo")

        ' Here the connection string is set before the command is created, the reverse of the fire
        ' section. The order does not matter as long as the connection is closed at this point.
        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        Dim cmdTheftInfoReportUpdate As SqlCommand = New SqlCommand
        cmdTheftInfoReportUpdate.CommandText = "dbo.[TheftInfoReportUpdate]"
        cmdTheftInfoReportUpdate.CommandType = CommandType.StoredProcedure
        cmdTheftInfoReportUpdate.Connection = Sqlconnection1

        cmdTheftInfoReportUpdate.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        cmdTheftInfoReportUpdate.Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))
        cmdTheftInfoReportUpdate.Parameters.Add(New SqlParameter("@fk_ApprehendedBy", SqlDbType.Int, 4))
        cmdTheftInfoReportUpdate.Parameters.Add(New SqlParameter("@TimeSubjectEnteredOffice", SqlDbType.DateTime))
        cmdTheftInfoReportUpdate.Parameters.Add(New SqlParameter("@TimeSubjectLeftOffice", SqlDbType.DateTime))
        cmdTheftInfoReportUpdate.Parameters.Add(New SqlParameter("@MoneyOnPerson", SqlDbType.Money, 4))
        cmdTheftInfoReportUpdate.Parameters.Add(New SqlParameter("@fk_Subject", SqlDbType.Int, 4))
        cmdTheftInfoReportUpdate.Parameters.Add(New SqlParameter("@PoliceCaseNumber", SqlDbType.VarChar, 30))
        cmdTheftInfoReportUpdate.Parameters.Add(New SqlParameter("@StolenItemDescription", SqlDbType.VarChar, 100))
        cmdTheftInfoReportUpdate.Parameters.Add(New SqlParameter("@StolenItemValue", SqlDbType.Money, 4))
        cmdTheftInfoReportUpdate.Parameters.Add(New SqlParameter("@LocationOfConcealment", SqlDbType.VarChar, 100))
        cmdTheftInfoReportUpdate.Parameters.Add(New SqlParameter("@TimeOfConcealment", SqlDbType.DateTime))
        cmdTheftInfoReportUpdate.Parameters.Add(New SqlParameter("@LocationOfApprehension", SqlDbType.VarChar, 100))
        cmdTheftInfoReportUpdate.Parameters.Add(New SqlParameter("@TimeOfApprehension", SqlDbType.DateTime))
        cmdTheftInfoReportUpdate.Parameters.Add(New SqlParameter("@LocationFirstObserved", SqlDbType.VarChar, 100))
        cmdTheftInfoReportUpdate.Parameters.Add(New SqlParameter("@TimeFirstObserved", SqlDbType.DateTime))
        cmdTheftInfoReportUpdate.Parameters.Add(New SqlParameter("@IsRetailTheft", SqlDbType.Bit))

        ' .Item(0) to .Item(16) follow the Add order above. Index 2 is @fk_ApprehendedBy and 6 is
        ' @fk_Subject; 11, 13 and 15 are the concealment, apprehension and first-observed
        ' timestamps; 16 is @IsRetailTheft.
        With cmdTheftInfoReportUpdate.Parameters
            .Item(0).Value = CInt(xmlReportMainInfo.GetAttribute("RecorderId"))
            .Item(1).Value = New Guid(xmlReportMainInfo.GetAttribute("ReportId"))

            Dim fk_ApprehendedBy As String
            Dim xmlApprehendedBy As XmlElement = xmlTheftInfo.SelectSingleNode("ApprehendedBy")
            fk_ApprehendedBy = xmlApprehendedBy.GetAttribute("Id")
            ' -1 leaves @fk_ApprehendedBy unset. Otherwise the matching Contact is checked, and
            ' only IsNewContact equal to "True" swaps in NewentityId. Any other value, or no
            ' matching Contact, keeps the id read here.
            If fk_ApprehendedBy <> "-1" Then

                Dim xmlapprehendedBy1 As XmlElement = xmlReport.SelectSingleNode("Contacts/Contact[@entityId ='" & fk_ApprehendedBy & "']")
                If Not (xmlapprehendedBy1 Is Nothing) Then
                    Dim Isnewcontact As String
                    Isnewcontact = xmlapprehendedBy1.GetAttribute("IsNewContact")
                    If Isnewcontact = "True" Then
                        Dim NewentityId As String
                        NewentityId = xmlapprehendedBy1.GetAttribute("NewentityId")
                        ' "Not NewentityId Is Nothing" is always true, because GetAttribute
                        ' returns "" for a missing attribute. A new contact without NewentityId
                        ' therefore sends "" to CInt, which throws.
                        If Not NewentityId Is Nothing Then
                            fk_ApprehendedBy = NewentityId
                        End If
                    End If
                End If

                .Item(2).Value = CInt(fk_ApprehendedBy)
            End If

            Dim TimeSubjectEnteredOffice As String
            TimeSubjectEnteredOffice = xmlTheftInfo.SelectSingleNode("TimeSubjectEnteredOffice").InnerText
            ' TimeSubjectEnteredOffice is a single value passed through CheckTimeFormat. If the
            ' result holds only a time, Date.Parse supplies the current date.
            TimeSubjectEnteredOffice = CheckTimeFormat(TimeSubjectEnteredOffice)
            ' "Not x Is String.Empty" is the same reference test as "x IsNot String.Empty" used
            ' elsewhere. The parameter is filled only when the test passes.
            If Not TimeSubjectEnteredOffice Is String.Empty Then
                .Item(3).Value = Date.Parse(TimeSubjectEnteredOffice)
            End If

            Dim TimeSubjectLeftOffice As String
            TimeSubjectLeftOffice = xmlTheftInfo.SelectSingleNode("TimeSubjectLeftOffice").InnerText
            TimeSubjectLeftOffice = CheckTimeFormat(TimeSubjectLeftOffice)
            If Not TimeSubjectLeftOffice Is String.Empty Then
                .Item(4).Value = Date.Parse(TimeSubjectLeftOffice)
            End If

            Dim MoneyOnPerson As String
            MoneyOnPerson = xmlTheftInfo.SelectSingleNode("MoneyOnPerson").InnerText
            If Not MoneyOnPerson Is String.Empty Then
                ' MoneyOnPerson is converted with CDec using the current culture. Non-numeric text
                ' throws here, before the connection is opened.
                .Item(5).Value = CDec(MoneyOnPerson)
            End If

            Dim fk_Subject As String


            Dim xmlSubject As XmlElement = xmlTheftInfo.SelectSingleNode("Subject")
            fk_Subject = xmlSubject.GetAttribute("Id")
            ' The subject is resolved through Contacts the same way as the apprehending person,
            ' with the same dependence on NewentityId for new contacts.
            If fk_Subject <> "-1" Then
                Dim xmlSubject1 As XmlElement = xmlReport.SelectSingleNode("Contacts/Contact[@entityId ='" & fk_Subject & "']")
                If Not (xmlSubject1 Is Nothing) Then

                    Dim Isnewcontact As String
                    Isnewcontact = xmlSubject1.GetAttribute("IsNewContact")
                    If Isnewcontact = "True" Then
                        Dim NewentityId As String
                        NewentityId = xmlSubject1.GetAttribute("NewentityId")
                        If Not NewentityId Is Nothing Then
                            fk_Subject = NewentityId
                        End If
                    End If
                End If
                .Item(6).Value = CInt(fk_Subject)
            End If

            Dim PoliceCaseNumber As String
            PoliceCaseNumber = xmlTheftInfo.SelectSingleNode("PoliceCaseNumber").InnerText
            If Not PoliceCaseNumber Is String.Empty Then
                .Item(7).Value = PoliceCaseNumber
            End If

            Dim StolenItemDescription As String
            StolenItemDescription = xmlTheftInfo.SelectSingleNode("StolenItemDescription").InnerText
            If Not StolenItemDescription Is String.Empty Then
                .Item(8).Value = StolenItemDescription
            End If

            Dim StolenItemValue As String
            StolenItemValue = xmlTheftInfo.SelectSingleNode("StolenItemValue").InnerText
            If Not StolenItemValue Is String.Empty Then
                .Item(9).Value = CDec(StolenItemValue)
            End If

            Dim LocationOfConcealment As String
            LocationOfConcealment = xmlTheftInfo.SelectSingleNode("LocationOfConcealment").InnerText
            If Not LocationOfConcealment Is String.Empty Then
                .Item(10).Value = LocationOfConcealment
            End If

            ' The concealment time is a Date/Time pair. CheckTimeFormat is applied to the time,
            ' and a DateTime is built only when both parts pass the String.Empty test. Example:
            ' Date D and Time T give "D T" for Date.Parse, while a missing time leaves
            ' @TimeOfConcealment unset even when the date is known.
            Dim xmlConcealment As XmlElement = xmlTheftInfo.SelectSingleNode("TimeOfConcealment")
            Dim DateOfConcealment As String = xmlConcealment.SelectSingleNode("Date").InnerText
            Dim TimeOfConcealment As String = xmlConcealment.SelectSingleNode("Time").InnerText
            TimeOfConcealment = CheckTimeFormat(TimeOfConcealment)
            If Not DateOfConcealment Is String.Empty And Not TimeOfConcealment Is String.Empty Then
                Dim DateAndTimeOfConcealment As Object = DateOfConcealment + " " + TimeOfConcealment
                Dim dtTimeOfConcealment As Date = Date.Parse(DateAndTimeOfConcealment)
                .Item(11).Value = dtTimeOfConcealment
            End If

            Dim LocationOfApprehension As String
            LocationOfApprehension = xmlTheftInfo.SelectSingleNode("LocationOfApprehension").InnerText
            If Not LocationOfApprehension Is String.Empty Then
                .Item(12).Value = LocationOfApprehension
            End If

            ' Same pair rule for the apprehension timestamp, which fills index 13.
            Dim xmlApprehension As XmlElement = xmlTheftInfo.SelectSingleNode("TimeOfApprehension")
            Dim DateOfApprehension As String = xmlApprehension.SelectSingleNode("Date").InnerText
            Dim TimeOfApprehension As String = xmlApprehension.SelectSingleNode("Time").InnerText
            TimeOfApprehension = CheckTimeFormat(TimeOfApprehension)
            If Not DateOfApprehension Is String.Empty And Not TimeOfApprehension Is String.Empty Then
                Dim DateAndTimeOfApprehension As Object = DateOfApprehension + " " + TimeOfApprehension
                Dim dtTimeOfApprehension As Date = Date.Parse(DateAndTimeOfApprehension)
                .Item(13).Value = dtTimeOfApprehension
            End If

            Dim LocationFirstObserved As String
            LocationFirstObserved = xmlTheftInfo.SelectSingleNode("LocationFirstObserved").InnerText
            If Not LocationFirstObserved Is String.Empty Then
                .Item(14).Value = LocationFirstObserved
            End If

            ' Same pair rule for the first observation, which fills index 15.
            Dim xmlFirstObserved As XmlElement = xmlTheftInfo.SelectSingleNode("TimeFirstObserved")
            Dim DateFirstObserved As String = xmlFirstObserved.SelectSingleNode("Date").InnerText
            Dim TimeFirstObserved As String = xmlFirstObserved.SelectSingleNode("Time").InnerText
            TimeFirstObserved = CheckTimeFormat(TimeFirstObserved)
            If Not DateFirstObserved Is String.Empty And Not TimeFirstObserved Is String.Empty Then
                Dim DateAndTimeFirstObserved As Object = DateFirstObserved + " " + TimeFirstObserved
                Dim dtTimeFirstObserved As Date = Date.Parse(DateAndTimeFirstObserved)
                .Item(15).Value = dtTimeFirstObserved
            End If

            Dim IsRetailTheft As String
            IsRetailTheft = xmlTheftInfo.SelectSingleNode("IsRetailTheft").InnerText
            ' Anything other than the exact text "True" sends False, so @IsRetailTheft is never
            ' left unset.
            If IsRetailTheft = "True" Then
                .Item(16).Value = True
            Else
                .Item(16).Value = False
            End If
        End With

        Try
            Sqlconnection1.Open()
            cmdTheftInfoReportUpdate.ExecuteNonQuery()
            Sqlconnection1.Close()
        Finally
            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Reconciles the incident list of a report. Unlike most Sync methods, it receives
    ''' ReportMainInfo rather than the report root, and reads CaseMainInfo/ReportIncidents below it.
    ''' For each Incident, IsUpdatedDB "False" triggers an insert and IsDeleted "True" a delete. An
    ''' incident carrying both is inserted and then deleted in the same pass.
    ''' </summary>
    Private Sub SyncReportIncidentXml(ByVal xmlReportMainInfo As XmlElement)

        Dim xmlReportIncidents As XmlElement = xmlReportMainInfo.SelectSingleNode("CaseMainInfo/ReportIncidents")
        ' SelectNodes returns the direct Incident children in document order. A missing
        ' ReportIncidents element makes xmlReportIncidents Nothing, and this call then throws.
        Dim ListOfAllIncidents As XmlNodeList = xmlReportIncidents.SelectNodes("Incident")

        ' The count is held As Object, so Count1 - 1 is evaluated late-bound under Option Strict
        ' Off. With no incidents the loop runs from 0 To -1 and its body never executes.
        Dim Count1 As Object = ListOfAllIncidents.Count
        Dim index1 As Integer
        For index1 = 0 To Count1 - 1
            ' CType narrows the XmlNode to XmlElement. SelectNodes with an element name yields
            ' only elements, so the cast holds.
            Dim xmlIncident As xmlElement = CType(ListOfAllIncidents(index1), XmlElement)
            Dim IsUpdatedDB As String = xmlIncident.GetAttribute("IsUpdatedDB")
            Dim IsDeleted As String = xmlIncident.GetAttribute("IsDeleted")
            ' Only the exact value "False" inserts. An incident with no IsUpdatedDB attribute
            ' reads as "" and is not inserted.
            If IsUpdatedDB = "False" Then
                InsertReportIncidentXml(xmlIncident, xmlReportMainInfo)
            End If
            ' The delete test is independent of the insert test, which lets an incident that was
            ' added and then removed offline be deleted right after its insert.
            If IsDeleted = "True" Then
                DeleteReportIncidentXml(xmlIncident, xmlReportMainInfo)
            End If



        Next


    End Sub

    Private Sub InsertReportIncidentXml(ByVal xmlIncident As XmlElement, ByVal xmlReportMainInfo As XmlElement)

        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        Dim cmdReportIncidentInsert As SqlCommand = New SqlCommand
        cmdReportIncidentInsert.CommandText = "dbo.[ReportIncidentInsert]"
        cmdReportIncidentInsert.CommandType = CommandType.StoredProcedure
        cmdReportIncidentInsert.Connection = Sqlconnection1

        cmdReportIncidentInsert.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        cmdReportIncidentInsert.Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))
        cmdReportIncidentInsert.Parameters.Add(New SqlParameter("@fk_IncidentType", SqlDbType.Int, 4))
        cmdReportIncidentInsert.Parameters.Add(New SqlParameter("@IsAttempted", SqlDbType.Bit))

        Dim fk_CaseIncident As String
        Dim IsAttempted As String
        Dim NewItemId As String
        With cmdReportIncidentInsert.Parameters
            .Item(0).Value = CInt(xmlReportMainInfo.GetAttribute("RecorderId"))
            .Item(1).Value = New Guid(xmlReportMainInfo.GetAttribute("ReportId"))
            fk_CaseIncident = xmlIncident.GetAttribute("Id")
            If fk_CaseIncident <> "-1" Then
                .Item(2).Value = CInt(fk_CaseIncident)
            End If
            IsAttempted = xmlIncident.SelectSingleNode("IsAttempted").InnerText


            If IsAttempted = "True" Then
                .Item(3).Value = True

            Else
                .Item(3).Value = False
            End If

        End With

        Try
            Sqlconnection1.Open()

            ' ExecuteScalar returns the first column of the first row. ToString throws if the
            ' procedure returns no row; in that case the mark below is never written and the
            ' element stays IsUpdatedDB "False".
            NewItemId = cmdReportIncidentInsert.ExecuteScalar.ToString

            ' The element is marked only here, after the call has succeeded, so a failed insert
            ' stays marked as not stored.
            xmlIncident.SetAttribute("IsUpdatedDB", "True")
            Sqlconnection1.Close()
        Finally
            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try


    End Sub

    ''' <summary>
    ''' Removes an incident from the report through ReportIncidentDelete. The row is identified by
    ''' the report GUID and the incident type, both taken from the XML, together with the recording
    ''' user; no separate row key is involved.
    ''' </summary>
    Private Sub DeleteReportIncidentXml(ByVal xmlIncident As XmlElement, ByVal xmlReportMainInfo As XmlElement)

        Dim cmdReportIncidentDelete As SqlCommand = New SqlCommand
        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        cmdReportIncidentDelete.CommandText = "dbo.[ReportIncidentDelete]"
        cmdReportIncidentDelete.CommandType = CommandType.StoredProcedure
        cmdReportIncidentDelete.Connection = Sqlconnection1

        cmdReportIncidentDelete.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        cmdReportIncidentDelete.Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))
        cmdReportIncidentDelete.Parameters.Add(New SqlParameter("@fk_IncidentType", SqlDbType.Int, 4))

        With cmdReportIncidentDelete.Parameters
            .Item(0).Value = CInt(xmlReportMainInfo.GetAttribute("RecorderId"))
            .Item(1).Value = New Guid(xmlReportMainInfo.GetAttribute("ReportId"))
            ' There is no -1 check here, so an incident with Id "-1" sends -1 as @fk_IncidentType.
            .Item(2).Value = CInt(xmlIncident.GetAttribute("Id"))

        End With

        Try
            Sqlconnection1.Open()
            cmdReportIncidentDelete.ExecuteNonQuery()
            Sqlconnection1.Close()
        Finally
            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try


    End Sub


    ''' <summary>
    ''' Reconciles the cost items under CaseMainInfo/IncidentCost of ReportMainInfo, using the same
    ''' two flags as the incident list. Here the order matters more: InsertReportCostXml replaces
    ''' the CostItem's Id with the new row key, and DeleteReportCostXml deletes by that key. An item
    ''' that is both new and deleted is therefore inserted first and then removed by its fresh key.
    ''' </summary>
    Private Sub SyncReportCostXml(ByVal xmlReportMainInfo As XmlElement)

        Dim xmlIncidentCost As XmlElement = xmlReportMainInfo.SelectSingleNode("CaseMainInfo/IncidentCost")
        Dim ListOfAllItems As XmlNodeList = xmlIncidentCost.SelectNodes("CostItem")

        ' The count is held as Object, so the bound is late-bound. Zero items gives an empty loop,
        ' as in the incident list.
        Dim Count1 As Object = ListOfAllItems.Count
        Dim index1 As Integer
        For index1 = 0 To Count1 - 1
            Dim xmlCostItem As xmlElement = CType(ListOfAllItems(index1), XmlElement)

            Dim IsUpdatedDB As String = xmlCostItem.GetAttribute("IsUpdatedDB")
            Dim IsDeleted As String = xmlCostItem.GetAttribute("IsDeleted")
            If IsUpdatedDB = "False" Then
                InsertReportCostXml(xmlCostItem, xmlReportMainInfo)
            End If
            If IsDeleted = "True" Then
                DeleteReportCostXml(xmlCostItem, xmlReportMainInfo)
            End If

        Next

    End Sub


    ''' <summary>
    ''' Inserts one cost line through IncidentCostInsert. The cost category comes from the Id of the
    ''' CostItem's Item child, and -1 leaves it unset. The amount is sent as raw text in a
    ''' VarChar(20) parameter, so any formatting in the XML reaches the procedure unchanged. The
    ''' returned key is written back to the CostItem's own Id.
    ''' </summary>
    Private Sub InsertReportCostXml(ByVal xmlCostItem As XmlElement, ByVal xmlReportMainInfo As XmlElement)

        Dim cmdIncidentCostInsert As SqlCommand = New SqlCommand
        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        cmdIncidentCostInsert.CommandText = "dbo.[IncidentCostInsert]"
        cmdIncidentCostInsert.CommandType = CommandType.StoredProcedure
        cmdIncidentCostInsert.Connection = Sqlconnection1

        cmdIncidentCostInsert.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        cmdIncidentCostInsert.Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))
        cmdIncidentCostInsert.Parameters.Add(New SqlParameter("@fk_IncidentCostItem", SqlDbType.Int, 4))
        cmdIncidentCostInsert.Parameters.Add(New SqlParameter("@ItemCost", SqlDbType.VarChar, 20))

        Dim ItemCost As String
        Dim NewItemId As String
        With cmdIncidentCostInsert.Parameters
            .Item(0).Value = CInt(xmlReportMainInfo.GetAttribute("RecorderId"))
            .Item(1).Value = New Guid(xmlReportMainInfo.GetAttribute("ReportId"))
            ' Two different Ids are involved. Item/@Id is the cost category sent as
            ' @fk_IncidentCostItem, while the CostItem element's own Id becomes the row key after
            ' insertion.
            Dim xmlItem As XmlElement = xmlCostItem.SelectSingleNode("Item")
            Dim fk_CaseIncidentCostItem As String
            fk_CaseIncidentCostItem = xmlItem.GetAttribute("Id")
            If fk_CaseIncidentCostItem <> "-1" Then
                .Item(2).Value = CInt(fk_CaseIncidentCostItem)
            End If

            ItemCost = xmlCostItem.SelectSingleNode("Cost").InnerText
            If Not ItemCost Is String.Empty Then
                ' The cost stays text and no numeric parsing happens on this side, so a
                ' non-numeric amount reaches the procedure as given.
                .Item(3).Value = ItemCost
            End If

        End With

        Try
            Sqlconnection1.Open()
            ' The first column of the first row is taken as the new key. If no row comes back,
            ' ToString throws and the attributes below stay unchanged.
            NewItemId = cmdIncidentCostInsert.ExecuteScalar.ToString
            xmlCostItem.SetAttribute("IsUpdatedDB", "True")
            ' Overwriting Id lets DeleteReportCostXml, called right after in the same loop
            ' iteration, find the row, because it sends this value as @pk_IncidentCost.
            xmlCostItem.SetAttribute("Id", NewItemId)
            Sqlconnection1.Close()
        Finally
            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Deletes one cost row through IncidentCostDelete by its key alone, plus the recording user.
    ''' The key is the CostItem's Id and must be integer text: either the value written by
    ''' InsertReportCostXml or a key the XML already held for a row stored earlier.
    ''' </summary>
    Private Sub DeleteReportCostXml(ByVal xmlCostItem As XmlElement, ByVal xmlReportMainInfo As XmlElement)

        Dim cmdIncidentCostDelete As SqlCommand = New SqlCommand
        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        cmdIncidentCostDelete.CommandText = "dbo.[IncidentCostDelete]"
        cmdIncidentCostDelete.CommandType = CommandType.StoredProcedure
        cmdIncidentCostDelete.Connection = Sqlconnection1

        cmdIncidentCostDelete.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        cmdIncidentCostDelete.Parameters.Add(New SqlParameter("@pk_IncidentCost", SqlDbType.Int, 4))

        With cmdIncidentCostDelete.Parameters
            .Item(0).Value = CInt(xmlReportMainInfo.GetAttribute("RecorderId"))
            .Item(1).Value = CInt(xmlCostItem.GetAttribute("Id"))

        End With

        Try
            Sqlconnection1.Open()
            cmdIncidentCostDelete.ExecuteNonQuery()
            Sqlconnection1.Close()
        Finally
            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Reconciles CaseMainInfo/HateCrimeIncidents using the same IsUpdatedDB/IsDeleted flags. Each
    ''' HateCrimeIncident is keyed by its hate crime type in the Id attribute. The insert does not
    ''' rewrite that Id, so a delete of the same element sends the same type back.
    ''' </summary>
    Private Sub SyncHateCrimeXml(ByVal xmlReportMainInfo As XmlElement)

        Dim xmlHateCrimeIncidents As XmlElement = xmlReportMainInfo.SelectSingleNode("CaseMainInfo/HateCrimeIncidents")
        Dim ListOfAllHateCrimeIncidents As XmlNodeList = xmlHateCrimeIncidents.SelectNodes("HateCrimeIncident")

        Dim Count1 As Object = ListOfAllHateCrimeIncidents.Count
        Dim index1 As Integer
        For index1 = 0 To Count1 - 1
            Dim xmlHateCrimeIncident As xmlElement = CType(ListOfAllHateCrimeIncidents(index1), XmlElement)

            Dim IsUpdatedDB As String = xmlHateCrimeIncident.GetAttribute("IsUpdatedDB")
            Dim IsDeleted As String = xmlHateCrimeIncident.GetAttribute("IsDeleted")

            If IsUpdatedDB = "False" Then
                InsertHateCrimeXml(xmlHateCrimeIncident, xmlReportMainInfo)
            End If

            If IsDeleted = "True" Then
                DeleteHateCrimeXml(xmlHateCrimeIncident, xmlReportMainInfo)
            End If


        Next


    End Sub

    ''' <summary>
    ''' Links one hate crime type to the report through ReportHateCrimeInsert. The Id goes straight
    ''' to CInt without a -1 check, so it must be integer text.
    ''' </summary>
    Private Sub InsertHateCrimeXml(ByVal xmlHateCrimeIncident As XmlElement, ByVal xmlReportMainInfo As XmlElement)

        Dim cmdReportHateCrimeInsert As SqlCommand = New SqlCommand
        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        cmdReportHateCrimeInsert.CommandText = "dbo.[ReportHateCrimeInsert]"
        cmdReportHateCrimeInsert.CommandType = CommandType.StoredProcedure
        cmdReportHateCrimeInsert.Connection = Sqlconnection1

        cmdReportHateCrimeInsert.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        cmdReportHateCrimeInsert.Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))
        cmdReportHateCrimeInsert.Parameters.Add(New SqlParameter("@fk_HateCrimeType", SqlDbType.Int, 4))


        With cmdReportHateCrimeInsert.Parameters

            .Item(0).Value = CInt(xmlReportMainInfo.GetAttribute("RecorderId"))
            .Item(1).Value = New Guid(xmlReportMainInfo.GetAttribute("ReportId"))
            .Item(2).Value = CInt(xmlHateCrimeIncident.GetAttribute("Id"))

        End With


        Try
            Sqlconnection1.Open()
            cmdReportHateCrimeInsert.ExecuteNonQuery()
            Sqlconnection1.Close()
        Finally
            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try


    End Sub

    ''' <summary>
    ''' Removes the hate crime type from the report through ReportHateCrimeDelete, identified by
    ''' report GUID and type just as in the insert.
    ''' </summary>
    Private Sub DeleteHateCrimeXml(ByVal xmlHateCrimeIncident As XmlElement, ByVal xmlReportMainInfo As XmlElement)

        Dim cmdReportHateCrimeDelete As SqlCommand = New SqlCommand
        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        cmdReportHateCrimeDelete.CommandText = "dbo.[ReportHateCrimeDelete]"
        cmdReportHateCrimeDelete.CommandType = CommandType.StoredProcedure
        cmdReportHateCrimeDelete.Connection = Sqlconnection1

        cmdReportHateCrimeDelete.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        cmdReportHateCrimeDelete.Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))
        cmdReportHateCrimeDelete.Parameters.Add(New SqlParameter("@fk_HateCrimeType", SqlDbType.Int, 4))

        With cmdReportHateCrimeDelete.Parameters
            .Item(0).Value = CInt(xmlReportMainInfo.GetAttribute("RecorderId"))
            .Item(1).Value = New Guid(xmlReportMainInfo.GetAttribute("ReportId"))
            .Item(2).Value = CInt(xmlHateCrimeIncident.GetAttribute("Id"))

        End With

        Try
            Sqlconnection1.Open()
            cmdReportHateCrimeDelete.ExecuteNonQuery()
            Sqlconnection1.Close()
        Finally
            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try


    End Sub

    ''' <summary>
    ''' Walks ReportMainInfo/InjuryInfo/InjuredPersons and flags the referenced entity as injured
    ''' for each InjuredPerson whose IsUpdatedDB is "False". It takes the root report element
    ''' because the entity id must be resolved through the Contacts list, which sits beside
    ''' ReportMainInfo.
    ''' </summary>
    Private Sub SyncInjuredPerson(ByVal xmlReport As XmlElement)

        Dim xmlReportMainInfo As XmlElement = xmlReport.SelectSingleNode("ReportMainInfo")
        Dim xmlInjuredPersons1 As XmlElement = xmlReportMainInfo.SelectSingleNode("InjuryInfo/InjuredPersons")
        Dim ListOfAllInjuredPersons As XmlNodeList = xmlInjuredPersons1.SelectNodes("InjuredPerson")

        Dim Count1 As Object = ListOfAllInjuredPersons.Count
        Dim index1 As Integer
        For index1 = 0 To Count1 - 1
            Dim xmlInjuredPerson As xmlElement = CType(ListOfAllInjuredPersons(index1), XmlElement)

            Dim IsUpdatedDB As String = xmlInjuredPerson.GetAttribute("IsUpdatedDB")
            Dim IsDeleted As String = xmlInjuredPerson.GetAttribute("IsDeleted")

            ' Only the exact value "False" leads to the update. A missing attribute reads as ""
            ' and the person is skipped.
            If IsUpdatedDB = "False" Then
                InsertInjuredPersonXml(xmlInjuredPerson, xmlReport)
            End If

        Next

    End Sub

    Private Sub InsertInjuredPersonXml(ByVal xmlInjuredPerson As XmlElement, ByVal xmlReport As XmlElement)

        Dim xmlReportMainInfo As XmlElement = xmlReport.SelectSingleNode("ReportMainInfo")
        Dim cmdEntityAdditionalInfoUpdate As SqlCommand = New SqlCommand
        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        cmdEntityAdditionalInfoUpdate.CommandText = "dbo.[EntityAdditionalInfoUpdate]"
        cmdEntityAdditionalInfoUpdate.CommandType = CommandType.StoredProcedure
        cmdEntityAdditionalInfoUpdate.Connection = Sqlconnection1

        cmdEntityAdditionalInfoUpdate.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        cmdEntityAdditionalInfoUpdate.Parameters.Add(New SqlParameter("@pk_Entity", SqlDbType.Int, 4))
        cmdEntityAdditionalInfoUpdate.Parameters.Add(New SqlParameter("@IsInjured", SqlDbType.Bit, 1))


        With cmdEntityAdditionalInfoUpdate.Parameters
            .Item(0).Value = CInt(xmlReportMainInfo.GetAttribute("RecorderId"))

            Dim pk_Entity As String
            pk_Entity = xmlInjuredPerson.GetAttribute("Id")
            ' An Id of -1 leaves @pk_Entity unset, but @IsInjured is still set below and the
            ' procedure is still called.
            If pk_Entity <> "-1" Then

                Dim xmlInjuredPerson1 As XmlElement = xmlReport.SelectSingleNode("Contacts/Contact[@entityId ='" & pk_Entity & "']")
                If Not (xmlInjuredPerson1 Is Nothing) Then
                    Dim Isnewcontact As String
                    Isnewcontact = xmlInjuredPerson1.GetAttribute("IsNewContact")
                    If Isnewcontact = "True" Then
                        Dim NewentityId As String
                        NewentityId = xmlInjuredPerson1.GetAttribute("NewentityId")
                        ' This Nothing test always passes, since GetAttribute returns "" for a
                        ' missing attribute. A new contact with no NewentityId therefore makes the
                        ' CInt below throw.
                        If Not NewentityId Is Nothing Then
                            pk_Entity = NewentityId
                        End If
                    End If
                End If

                .Item(1).Value = CInt(pk_Entity)
            End If
            ' The flag is always 1, so this method only ever marks an entity as injured.
            .Item(2).Value = 1


        End With

        Try
            Sqlconnection1.Open()
            cmdEntityAdditionalInfoUpdate.ExecuteNonQuery()
            Sqlconnection1.Close()
        Finally
            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try


    End Sub

    ''' <summary>
    ''' Reconciles ReportMainInfo/TheftInfo/OfficeWitnesses. Each OfficeWitness with IsUpdatedDB
    ''' "False" is linked to the report, and each with IsDeleted "True" is unlinked. Both calls
    ''' identify the row by officer Id and report, so an element carrying both flags is added and
    ''' then removed in the same pass.
    ''' </summary>
    Private Sub SyncOfficeWitness(ByVal xmlReportMainInfo As XmlElement)

        Dim xmlOfficeWitnesses As XmlElement = xmlReportMainInfo.SelectSingleNode("TheftInfo/OfficeWitnesses")
        Dim ListOfAllOfficeWitnesses As XmlNodeList = xmlOfficeWitnesses.SelectNodes("OfficeWitness")


        Dim Count1 As Object = ListOfAllOfficeWitnesses.Count
        Dim index1 As Integer
        For index1 = 0 To Count1 - 1
            Dim xmlOfficeWitness As xmlElement = CType(ListOfAllOfficeWitnesses(index1), XmlElement)

            Dim IsUpdatedDB As String = xmlOfficeWitness.GetAttribute("IsUpdatedDB")
            Dim IsDeleted As String = xmlOfficeWitness.GetAttribute("IsDeleted")

            If IsUpdatedDB = "False" Then
                InsertOfficeWitnessXml(xmlOfficeWitness, xmlReportMainInfo)
            End If

            If IsDeleted = "True" Then
                DeleteOfficeWitnessXml(xmlOfficeWitness, xmlReportMainInfo)
            End If


        Next

    End Sub

    ''' <summary>
    ''' Links one officer to the report as a theft observer through ReportTheftObserverInsert. The
    ''' officer Id is used as found, with no -1 check and no lookup in Contacts, so it must be
    ''' integer text.
    ''' </summary>
    Private Sub InsertOfficeWitnessXml(ByVal xmlOfficeWitness As XmlElement, ByVal xmlReportMainInfo As XmlElement)

        Dim cmdReportTheftObserverdInsert As SqlCommand = New SqlCommand
        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        cmdReportTheftObserverdInsert.CommandText = "dbo.[ReportTheftObserverInsert]"
        cmdReportTheftObserverdInsert.CommandType = CommandType.StoredProcedure
        cmdReportTheftObserverdInsert.Connection = Sqlconnection1

        cmdReportTheftObserverdInsert.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        cmdReportTheftObserverdInsert.Parameters.Add(New SqlParameter("@fk_Officer", SqlDbType.Int, 4))
        cmdReportTheftObserverdInsert.Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))

        ' All three values are converted before the connection is opened, so a malformed
        ' RecorderId, officer Id or ReportId throws without any database work.
        Dim fk_User As Integer = CInt(xmlReportMainInfo.GetAttribute("RecorderId"))
        Dim fk_Officer As Integer = CInt(xmlOfficeWitness.GetAttribute("Id"))

        Dim Guid As New System.Guid(xmlReportMainInfo.GetAttribute("ReportId"))

        cmdReportTheftObserverdInsert.Parameters.Item(0).Value = fk_User
        cmdReportTheftObserverdInsert.Parameters.Item(1).Value = fk_Officer
        cmdReportTheftObserverdInsert.Parameters.Item(2).Value = Guid

        Try
            Sqlconnection1.Open()
            cmdReportTheftObserverdInsert.ExecuteNonQuery()
            Sqlconnection1.Close()
        Finally
            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try

    End Sub


    'REQ-1472
    Private Sub DeleteOfficeWitnessXml(ByVal xmlOfficeWitness As XmlElement, ByVal xmlReportMainInfo As XmlElement)

        ' Removes the officer-to-report observer link through ReportTheftObserverDelete, using the
        ' same officer Id and report GUID as the insert. The GUID is parsed first, so a malformed
        ' ReportId fails before the command is built.
        Dim guidReportId As Guid
        guidReportId = New Guid(xmlReportMainInfo.GetAttribute("ReportId"))

        Dim sqlCmd As New SqlClient.SqlCommand()
        SqlConnection1.ConnectionString = Application("SQLConnectionString")

        With sqlCmd
            .CommandText = "dbo.[ReportTheftObserverDelete]"
            .CommandType = CommandType.StoredProcedure
            .Connection = SqlConnection1
            .Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@fk_Officer", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))
            .Parameters.Item(0).Value = CInt(xmlReportMainInfo.GetAttribute("RecorderId"))
            .Parameters.Item(1).Value = CInt(xmlOfficeWitness.GetAttribute("Id"))
            .Parameters.Item(2).Value = guidReportId

            ' The Try sits inside the With block. The Finally still closes the shared connection
            ' whether or not ExecuteNonQuery throws.
            Try
                SqlConnection1.Open()

                .ExecuteNonQuery()

                SqlConnection1.Close()
            Finally
                If SqlConnection1.State = ConnectionState.Open Then SqlConnection1.Close()
            End Try

        End With

    End Sub

#Region "Animals"
    ''' <summary>
    ''' Reconciles the report's Animals list, running the steps for each Animal in a fixed order. It
    ''' inserts when IsNewAnimal is "True", which writes NewId, then updates every animal using
    ''' NewId or Id. It deletes when IsDeleted is "True", then syncs the animal's cautions, which
    ''' also need NewId for new animals. Reordering these calls would leave the later ones without
    ''' the key they read.
    ''' </summary>
    Private Sub SyncAnimalXml(ByVal xmlReport As XmlElement)

        Dim xmlAnimals As XmlElement = xmlReport.SelectSingleNode("Animals")
        Dim xmlReportMainInfo As XmlElement = xmlReport.SelectSingleNode("ReportMainInfo")
        ' A report without an Animals element makes xmlAnimals Nothing and this call throws, so
        ' the element must be present even when it has no children.
        Dim animals As XmlNodeList = xmlAnimals.SelectNodes("Animal")
        ' animalsTotalCount is inferred as Integer from Count. With no animals the loop body never
        ' runs.
        Dim animalsTotalCount = animals.Count
        Dim i As Integer
        For i = 0 To animalsTotalCount - 1
            Dim xmlAnimal As XmlElement = CType(animals.Item(i), XmlElement)
            Dim animalId As String = xmlAnimal.GetAttribute("Id")
            Dim isNewAnimal As String = xmlAnimal.GetAttribute("IsNewAnimal")
            Dim isDeleted As String = xmlAnimal.GetAttribute("IsDeleted")
            If isNewAnimal = "True" Then
                InsertAnimalXml(xmlAnimal, xmlReportMainInfo)
            End If
            ' The update runs unconditionally. It includes animals just inserted, which sends the
            ' same values again, and animals about to be deleted.
            UpdateAnimalXml(xmlAnimal, xmlReportMainInfo)
            If isDeleted = "True" Then
                DeleteAnimalXml(xmlAnimal, xmlReportMainInfo)
            End If
            ' Cautions are synced even for an animal deleted just above, and their inserts and
            ' deletes still target that animal's key.
            SyncCautionsXml(xmlAnimal, xmlReportMainInfo)

        Next

    End Sub

    ''' <summary>
    ''' Inserts one animal through AnimalInsert and stores the returned key on the element as NewId.
    ''' Parameters are declared with the name-and-type overload and then filled by index 0 to 19.
    ''' List fields use the -1 rule, text fields the String.Empty test, and the ticket timestamp
    ''' needs both its Date and Time parts. The whole body, parameter building included, sits in the
    ''' Try, so the Finally always runs.
    ''' </summary>
    Private Sub InsertAnimalXml(ByVal xmlAnimal As XmlElement, ByVal xmlReportMainInfo As XmlElement)

        Dim sqlCmd As New SqlClient.SqlCommand()
        SqlConnection1.ConnectionString = Application("SQLConnectionString")

        With sqlCmd
            .Connection = SqlConnection1
            .CommandType = CommandType.StoredProcedure
            ' The procedure name has no schema prefix, so SQL Server resolves it for the
            ' connecting login, unlike the dbo.[...] names used by most other sections.
            .CommandText = "AnimalInsert"

            Try
                .Parameters.Add("@Recorder", SqlDbType.Int)
                .Parameters.Add("@IsInactive", SqlDbType.Bit)
                .Parameters.Add("@ReportId", SqlDbType.UniqueIdentifier)
                .Parameters.Add("@AnimalType", SqlDbType.Int)
                .Parameters.Add("@AnimalBreed", SqlDbType.Int)
                .Parameters.Add("@Sex", SqlDbType.Int)
                .Parameters.Add("@Altered", SqlDbType.Int)
                .Parameters.Add("@Name", SqlDbType.VarChar, 128)
                .Parameters.Add("@Tag", SqlDbType.VarChar, 128)
                .Parameters.Add("@Tattoo", SqlDbType.VarChar, 100)
                .Parameters.Add("@HasChipProvidor", SqlDbType.Int)
                .Parameters.Add("@ChipProvidorName", SqlDbType.VarChar, 100)
                .Parameters.Add("@ChipNumber", SqlDbType.VarChar, 30)
                .Parameters.Add("@HairLength", SqlDbType.Int)
                .Parameters.Add("@AnimalHairColor", SqlDbType.Int)
                .Parameters.Add("@Offence", SqlDbType.Int)
                .Parameters.Add("@TicketNumber", SqlDbType.VarChar, 30)
                .Parameters.Add("@TicketOffense", SqlDbType.VarChar, 100)
                .Parameters.Add("@TicketDateTime", SqlDbType.SmallDateTime)
                .Parameters.Add("@Owner", SqlDbType.Int)

                ' Indexes follow the Add order above: 0 is @Recorder, 2 is @ReportId, and 3
                ' (@AnimalType) through 19 (@Owner) are the animal fields.
                .Parameters.Item(0).Value = CInt(xmlReportMainInfo.GetAttribute("RecorderId"))
                ' @IsInactive is always 0, so every animal is inserted as active.
                .Parameters.Item(1).Value = 0
                .Parameters.Item(2).Value = New Guid(xmlReportMainInfo.GetAttribute("ReportId"))

                Dim xmlAnimalType As XmlElement = xmlAnimal.SelectSingleNode("AnimalType")
                Dim animalTypeId As String = xmlAnimalType.GetAttribute("Id")
                If animalTypeId <> "-1" Then
                    .Parameters.Item(3).Value = CInt(animalTypeId)
                End If

                Dim xmlAnimalBreed As XmlElement = xmlAnimal.SelectSingleNode("AnimalBreed")
                Dim animalBreedId As String = xmlAnimalBreed.GetAttribute("Id")
                If animalBreedId <> "-1" Then
                    .Parameters.Item(4).Value = CInt(animalBreedId)
                End If

                Dim xmlSex As XmlElement = xmlAnimal.SelectSingleNode("Sex")
                Dim sexId As String = xmlSex.GetAttribute("Id")
                If sexId <> "-1" Then
                    .Parameters.Item(5).Value = CInt(sexId)
                End If

                Dim xmlAltered As XmlElement = xmlAnimal.SelectSingleNode("Altered")
                Dim alteredId As String = xmlAltered.GetAttribute("Id")
                If alteredId <> "-1" Then
                    .Parameters.Item(6).Value = CInt(alteredId)
                End If

                Dim name As String = xmlAnimal.SelectSingleNode("Name").InnerText
                If name IsNot String.Empty Then .Parameters.Item(7).Value = name

                Dim tag As String = xmlAnimal.SelectSingleNode("Tag").InnerText
                If tag IsNot String.Empty Then .Parameters.Item(8).Value = tag

                Dim tattoo As String = xmlAnimal.SelectSingleNode("Tattoo").InnerText
                If tattoo IsNot String.Empty Then .Parameters.Item(9).Value = tattoo

                Dim xmlHasChipProvider As XmlElement = xmlAnimal.SelectSingleNode("HasChipProvider")
                Dim hasChipProviderId As String = xmlHasChipProvider.GetAttribute("Id")
                If hasChipProviderId <> "-1" Then
                    .Parameters.Item(10).Value = CInt(hasChipProviderId)
                End If

                Dim chipProviderName As String = xmlAnimal.SelectSingleNode("ChipProviderName").InnerText
                If chipProviderName IsNot String.Empty Then .Parameters.Item(11).Value = chipProviderName

                Dim chipNumber As String = xmlAnimal.SelectSingleNode("ChipNumber").InnerText
                If chipNumber IsNot String.Empty Then .Parameters.Item(12).Value = chipNumber

                Dim xmlHairLength As XmlElement = xmlAnimal.SelectSingleNode("HairLength")
                Dim hairLengthId As String = xmlHairLength.GetAttribute("Id")
                If hairLengthId <> "-1" Then
                    .Parameters.Item(13).Value = CInt(hairLengthId)
                End If

                Dim xmlHairColor As XmlElement = xmlAnimal.SelectSingleNode("AnimalHairColor")
                Dim hairColorId As String = xmlHairColor.GetAttribute("Id")
                If hairColorId <> "-1" Then
                    .Parameters.Item(14).Value = CInt(hairColorId)
                End If

                ' The HasOffense element feeds @Offence, and -1 leaves it unset.
                Dim xmlHasOffense As XmlElement = xmlAnimal.SelectSingleNode("HasOffense")
                Dim offenseId As String = xmlHasOffense.GetAttribute("Id")
                If offenseId <> "-1" Then
                    .Parameters.Item(15).Value = CInt(offenseId)
                End If

                Dim ticketNumber As String = xmlAnimal.SelectSingleNode("TicketNumber").InnerText
                If ticketNumber IsNot String.Empty Then .Parameters.Item(16).Value = ticketNumber

                Dim ticketOffense As String = xmlAnimal.SelectSingleNode("TicketOffense").InnerText
                If ticketOffense IsNot String.Empty Then .Parameters.Item(17).Value = ticketOffense

                Dim xmlTicketDatetime As XmlElement = xmlAnimal.SelectSingleNode("TicketDateTime")
                Dim ticketDate As String = xmlTicketDatetime.SelectSingleNode("Date").InnerText
                Dim ticketTime As String = xmlTicketDatetime.SelectSingleNode("Time").InnerText
                ' CheckTimeFormat runs on the time before the emptiness test, as for every other
                ' Date/Time pair in this class.
                ticketTime = CheckTimeFormat(ticketTime)
                Dim ticketDateTime As DateTime
                ' Both parts are needed. The result goes to a SmallDateTime parameter, which the
                ' server keeps only to the minute.
                If Not ticketDate Is String.Empty And Not ticketTime Is String.Empty Then
                    Dim ticketfulltime As Object = ticketDate + " " + ticketTime
                    ticketDateTime = DateTime.Parse(ticketfulltime)
                    .Parameters.Item(18).Value = ticketDateTime
                End If

                ' Owner is read as element text, not from an Id attribute, and is not resolved
                ' through Contacts. Blank leaves @Owner unset, and any other text must be integer
                ' text for CInt.
                Dim owner As String = xmlAnimal.SelectSingleNode("Owner").InnerText
                If owner IsNot String.Empty Then .Parameters.Item(19).Value = CInt(owner)

                'execute .
                SqlConnection1.Open()
                ' ExecuteScalar returns Object, and Option Strict Off lets it be assigned to a
                ' String. A DBNull result cannot be converted and throws, so NewId is written only
                ' when the procedure returned a value.
                Dim animalId As String = .ExecuteScalar
                ' NewId is the key read later by UpdateAnimalXml, DeleteAnimalXml and
                ' InsertCautions for animals marked IsNewAnimal "True". The original Id attribute
                ' is left untouched.
                xmlAnimal.SetAttribute("NewId", animalId)
                SqlConnection1.Close()

            Finally
                If SqlConnection1.State = ConnectionState.Open Then SqlConnection1.Close()
            End Try

        End With

    End Sub

    Private Sub UpdateAnimalXml(ByVal xmlAnimal As XmlElement, ByVal xmlReportMainInfo As XmlElement)

        Dim sqlCmd As New SqlClient.SqlCommand()
        SqlConnection1.ConnectionString = Application("SQLConnectionString")

        With sqlCmd
            .Connection = SqlConnection1
            .CommandType = CommandType.StoredProcedure
            .CommandText = "AnimalUpdate"

            Try
                .Parameters.Add("@Recorder", SqlDbType.Int)
                .Parameters.Add("@IsInactive", SqlDbType.Bit)
                .Parameters.Add("@ReportId", SqlDbType.UniqueIdentifier)
                .Parameters.Add("@AnimalType", SqlDbType.Int)
                .Parameters.Add("@AnimalBreed", SqlDbType.Int)
                .Parameters.Add("@Sex", SqlDbType.Int)
                .Parameters.Add("@Altered", SqlDbType.Int)
                .Parameters.Add("@Name", SqlDbType.VarChar, 128)
                .Parameters.Add("@Tag", SqlDbType.VarChar, 128)
                .Parameters.Add("@Tattoo", SqlDbType.VarChar, 100)
                .Parameters.Add("@HasChipProvidor", SqlDbType.Int)
                .Parameters.Add("@ChipProvidorName", SqlDbType.VarChar, 100)
                .Parameters.Add("@ChipNumber", SqlDbType.VarChar, 30)
                .Parameters.Add("@HairLength", SqlDbType.Int)
                .Parameters.Add("@AnimalHairColor", SqlDbType.Int)
                .Parameters.Add("@Offence", SqlDbType.Int)
                .Parameters.Add("@TicketNumber", SqlDbType.VarChar, 30)
                .Parameters.Add("@TicketOffense", SqlDbType.VarChar, 100)
                .Parameters.Add("@TicketDateTime", SqlDbType.SmallDateTime)
                .Parameters.Add("@Owner", SqlDbType.Int)
                .Parameters.Add("@AnimalId", SqlDbType.Int)

                .Parameters.Item(0).Value = CInt(xmlReportMainInfo.GetAttribute("RecorderId"))
                .Parameters.Item(1).Value = 0
                .Parameters.Item(2).Value = New Guid(xmlReportMainInfo.GetAttribute("ReportId"))

                Dim xmlAnimalType As XmlElement = xmlAnimal.SelectSingleNode("AnimalType")
                Dim animalTypeId As String = xmlAnimalType.GetAttribute("Id")
                If animalTypeId <> "-1" Then
                    .Parameters.Item(3).Value = CInt(animalTypeId)
                End If

                Dim xmlAnimalBreed As XmlElement = xmlAnimal.SelectSingleNode("AnimalBreed")
                Dim animalBreedId As String = xmlAnimalBreed.GetAttribute("Id")
                If animalBreedId <> "-1" Then
                    .Parameters.Item(4).Value = CInt(animalBreedId)
                End If

                Dim xmlSex As XmlElement = xmlAnimal.SelectSingleNode("Sex")
                Dim sexId As String = xmlSex.GetAttribute("Id")
                If sexId <> "-1" Then
                    .Parameters.Item(5).Value = CInt(sexId)
                End If

                Dim xmlAltered As XmlElement = xmlAnimal.SelectSingleNode("Altered")
                Dim alteredId As String = xmlAltered.GetAttribute("Id")
                If alteredId <> "-1" Then
                    .Parameters.Item(6).Value = CInt(alteredId)
                End If

                Dim name As String = xmlAnimal.SelectSingleNode("Name").InnerText
                If name IsNot String.Empty Then .Parameters.Item(7).Value = name

                Dim tag As String = xmlAnimal.SelectSingleNode("Tag").InnerText
                If tag IsNot String.Empty Then .Parameters.Item(8).Value = tag

                Dim tattoo As String = xmlAnimal.SelectSingleNode("Tattoo").InnerText
                If tattoo IsNot String.Empty Then .Parameters.Item(9).Value = tattoo

                Dim xmlHasChipProvider As XmlElement = xmlAnimal.SelectSingleNode("HasChipProvider")
                Dim hasChipProviderId As String = xmlHasChipProvider.GetAttribute("Id")
                If hasChipProviderId <> "-1" Then
                    .Parameters.Item(10).Value = CInt(hasChipProviderId)
                End If

                Dim chipProviderName As String = xmlAnimal.SelectSingleNode("ChipProviderName").InnerText
                If chipProviderName IsNot String.Empty Then .Parameters.Item(11).Value = chipProviderName

                Dim chipNumber As String = xmlAnimal.SelectSingleNode("ChipNumber").InnerText
                If chipNumber IsNot String.Empty Then .Parameters.Item(12).Value = chipNumber

                Dim xmlHairLength As XmlElement = xmlAnimal.SelectSingleNode("HairLength")
                Dim hairLengthId As String = xmlHairLength.GetAttribute("Id")
                If hairLengthId <> "-1" Then
                    .Parameters.Item(13).Value = CInt(hairLengthId)
                End If

                Dim xmlHairColor As XmlElement = xmlAnimal.SelectSingleNode("AnimalHairColor")
                Dim hairColorId As String = xmlHairColor.GetAttribute("Id")
                If hairColorId <> "-1" Then
                    .Parameters.Item(14).Value = CInt(hairColorId)
                End If

                Dim xmlHasOffense As XmlElement = xmlAnimal.SelectSingleNode("HasOffense")
                Dim offenseId As String = xmlHasOffense.GetAttribute("Id")
                If offenseId <> "-1" Then
                    .Parameters.Item(15).Value = CInt(offenseId)
                End If

                Dim ticketNumber As String = xmlAnimal.SelectSingleNode("TicketNumber").InnerText
                If ticketNumber IsNot String.Empty Then .Parameters.Item(16).Value = ticketNumber

                Dim ticketOffense As String = xmlAnimal.SelectSingleNode("TicketOffense").InnerText
                If ticketOffense IsNot String.Empty Then .Parameters.Item(17).Value = ticketOffense

                Dim xmlTicketDatetime As XmlElement = xmlAnimal.SelectSingleNode("TicketDateTime")
                Dim ticketDate As String = xmlTicketDatetime.SelectSingleNode("Date").InnerText
                Dim ticketTime As String = xmlTicketDatetime.SelectSingleNode("Time").InnerText
                ticketTime = CheckTimeFormat(ticketTime)
                Dim ticketDateTime As DateTime
                If Not ticketDate Is String.Empty And Not ticketTime Is String.Empty Then
                    Dim ticketfulltime As Object = ticketDate + " " + ticketTime
                    ticketDateTime = DateTime.Parse(ticketfulltime)
                    .Parameters.Item(18).Value = ticketDateTime
                End If

                Dim owner As String = xmlAnimal.SelectSingleNode("Owner").InnerText
                If owner IsNot String.Empty Then .Parameters.Item(19).Value = CInt(owner)

                ' The key comes from NewId for animals created offline and from Id for the rest.
                ' For a new animal, InsertAnimalXml must have run earlier in this loop; otherwise
                ' NewId reads as "" and CInt throws.
                Dim isNewAnimal As String = xmlAnimal.GetAttribute("IsNewAnimal")
                If isNewAnimal = "True" Then
                    .Parameters.Item(20).Value = CInt(xmlAnimal.GetAttribute("NewId"))
                Else
                    .Parameters.Item(20).Value = CInt(xmlAnimal.GetAttribute("Id"))
                End If

                'execute .
                SqlConnection1.Open()
                .ExecuteNonQuery()
                SqlConnection1.Close()

            Finally
                If SqlConnection1.State = ConnectionState.Open Then SqlConnection1.Close()
            End Try

        End With

    End Sub

    ''' <summary>
    ''' Deletes one animal through AnimalDelete, choosing the key the same way as the update.
    ''' Integer.Parse is stricter than the CInt used elsewhere: "12" works, but text such as "12.0"
    ''' or " " throws FormatException.
    ''' </summary>
    Private Sub DeleteAnimalXml(ByVal xmlAnimal As XmlElement, ByVal xmlReportMainInfo As XmlElement)

        Dim sqlCmd As New SqlClient.SqlCommand()
        SqlConnection1.ConnectionString = Application("SQLConnectionString")

        With sqlCmd
            .CommandText = "dbo.[AnimalDelete]"
            .CommandType = CommandType.StoredProcedure
            .Connection = SqlConnection1
            .Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@pk_Animal", SqlDbType.Int, 4))

            .Parameters.Item(0).Value = CInt(xmlReportMainInfo.GetAttribute("RecorderId"))
            Dim isNewAnimal As String = xmlAnimal.GetAttribute("IsNewAnimal")
            If isNewAnimal = "True" Then
                .Parameters.Item(1).Value = Integer.Parse(xmlAnimal.GetAttribute("NewId"))
            Else
                .Parameters.Item(1).Value = Integer.Parse(xmlAnimal.GetAttribute("Id"))
            End If
            Try
                SqlConnection1.Open()

                .ExecuteNonQuery()

                SqlConnection1.Close()
            Finally
                If SqlConnection1.State = ConnectionState.Open Then SqlConnection1.Close()
            End Try

        End With

    End Sub

#End Region

#Region "Cautions"
    ''' <summary>
    ''' Reconciles the Cautions of one animal. A caution with IsUpdatedDB "False" is inserted, which
    ''' writes its new key to Id, and a caution with IsDeleted "True" is then deleted by that Id.
    ''' The animal element is passed through so InsertCautions can choose between NewId and Id for
    ''' the animal key.
    ''' </summary>
    Private Sub SyncCautionsXml(ByVal xmlAnimal As XmlElement, ByVal xmlReportMainInfo As XmlElement)
        ' Every Animal must contain a Cautions element. Otherwise xmlCautions is Nothing,
        ' SelectNodes throws, and the animal loop stops.
        Dim xmlCautions As XmlElement = xmlAnimal.SelectSingleNode("Cautions")
        Dim Cautions As XmlNodeList = xmlCautions.SelectNodes("Caution")

        Dim CautionsTotalCount = Cautions.Count
        Dim i As Integer
        For i = 0 To CautionsTotalCount - 1
            Dim xmlCaution As XmlElement = CType(Cautions.Item(i), XmlElement)
            Dim cautionId As String = xmlCaution.GetAttribute("Id")
            Dim isUpdatedDB As String = xmlCaution.GetAttribute("IsUpdatedDB")
            Dim isDeleted As String = xmlCaution.GetAttribute("IsDeleted")
            If isUpdatedDB = "False" Then
                InsertCautions(xmlCaution, xmlAnimal, xmlReportMainInfo)
            End If
            If isDeleted = "True" Then
                ' DeleteCautions needs only the caution's own key; the animal and report are not
                ' sent.
                DeleteCautions(xmlCaution)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Adds one caution note to an animal through AnimalCautionInsert and records the returned key.
    ''' The animal key follows the IsNewAnimal rule, so for a new animal InsertAnimalXml must have
    ''' written NewId first.
    ''' </summary>
    Private Sub InsertCautions(ByVal xmlCaution As XmlElement, ByVal xmlAnimal As XmlElement, ByVal xmlReportMainInfo As XmlElement)

        Dim sqlCmd As New SqlClient.SqlCommand()
        SqlConnection1.ConnectionString = Application("SQLConnectionString")

        With sqlCmd
            .Connection = SqlConnection1
            .CommandType = CommandType.StoredProcedure
            .CommandText = "AnimalCautionInsert"

            Try
                .Parameters.Add("@Recorder", SqlDbType.Int)
                .Parameters.Add("@AnimalId", SqlDbType.Int)
                .Parameters.Add("@Note", SqlDbType.VarChar, 200)

                .Parameters.Item(0).Value = CInt(xmlReportMainInfo.GetAttribute("RecorderId"))
                Dim isNewAnimal As String = xmlAnimal.GetAttribute("IsNewAnimal")
                If isNewAnimal = "True" Then
                    .Parameters.Item(1).Value = CInt(xmlAnimal.GetAttribute("NewId"))
                Else
                    .Parameters.Item(1).Value = CInt(xmlAnimal.GetAttribute("Id"))
                End If
                ' The note is the caution element's InnerText, which concatenates the text of all
                ' its descendants. Blank leaves @Note unset.
                Dim note As String = xmlCaution.InnerText
                If note IsNot String.Empty Then .Parameters.Item(2).Value = note

                'execute .
                SqlConnection1.Open()

                ' The returned key is written to Id together with IsUpdatedDB "True". That is what
                ' a later pass uses to skip the insert, and the Id is what DeleteCautions sends.
                Dim cautionId As String = .ExecuteScalar

                xmlCaution.SetAttribute("Id", cautionId)
                xmlCaution.SetAttribute("IsUpdatedDB", "True")

                SqlConnection1.Close()

            Finally
                If SqlConnection1.State = ConnectionState.Open Then SqlConnection1.Close()
            End Try

        End With

    End Sub

    ''' <summary>
    ''' Deletes a caution through AnimalCautionDelete by its key alone. The Id must be integer text:
    ''' a key stored from an earlier sync, or one written by InsertCautions earlier in the same
    ''' loop.
    ''' </summary>
    Private Sub DeleteCautions(ByVal xmlCaution As XmlElement)

        Dim sqlCmd As New SqlClient.SqlCommand()
        SqlConnection1.ConnectionString = Application("SQLConnectionString")

        With sqlCmd
            .Connection = SqlConnection1
            .CommandType = CommandType.StoredProcedure
            .CommandText = "AnimalCautionDelete"

            Try
                .Parameters.Add("@AnimalUseCautionId", SqlDbType.Int)

                .Parameters.Item(0).Value = CInt(xmlCaution.GetAttribute("Id"))

                SqlConnection1.Open()

                .ExecuteNonQuery()

                SqlConnection1.Close()
            Finally
                If SqlConnection1.State = ConnectionState.Open Then SqlConnection1.Close()
            End Try

        End With

    End Sub
#End Region


#Region "Vehicles"
    ''' <summary>
    ''' Reconciles the report's Vehicles list in the same insert, update, delete order used for
    ''' animals. The insert and update receive the whole report element because the owner must be
    ''' resolved through Contacts. The delete needs only ReportMainInfo, for the recording user.
    ''' </summary>
    Private Sub SyncVehiclesXml(ByVal xmlReport As XmlElement)
        Dim xmlVehicles As XmlElement = xmlReport.SelectSingleNode("Vehicles")
        Dim xmlReportMainInfo As XmlElement = xmlReport.SelectSingleNode("ReportMainInfo")
        Dim Vehicles As XmlNodeList = xmlVehicles.SelectNodes("Vehicle")

        Dim VehiclesTotalCount = Vehicles.Count
        Dim i As Integer

        For i = 0 To VehiclesTotalCount - 1
            Dim xmlVehicle As XmlElement = CType(Vehicles.Item(i), XmlElement)
            Dim vehicleId As String = xmlVehicle.GetAttribute("Id")
            Dim isNewVehicle As String = xmlVehicle.GetAttribute("IsNewVehicle")
            Dim isDeleted As String = xmlVehicle.GetAttribute("IsDeleted")
            If isNewVehicle = "True" Then
                InsertVehicleXml(xmlVehicle, xmlReport)
            End If
            ' Every vehicle is updated, including one just inserted. The update also carries
            ' IsDamage and SpecificDamage, which the insert does not send.
            UpdateVehicleXml(xmlVehicle, xmlReport)
            If isDeleted = "True" Then
                DeleteVehicleXml(xmlVehicle, xmlReportMainInfo)
            End If
        Next

    End Sub
#End Region

#Region "Vehicle"

    Private Sub InsertVehicleXml(ByVal xmlVehicle As XmlElement, ByVal xmlReport As XmlElement)
        Dim xmlReportMainInfo As XmlElement = xmlReport.SelectSingleNode("ReportMainInfo")
        Dim sqlcmd As New SqlCommand

        sqlcmd.CommandText = "dbo.[VehicleInsert]"
        sqlcmd.CommandType = CommandType.StoredProcedure

        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        sqlcmd.Connection = Sqlconnection1

        sqlcmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        sqlcmd.Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))


        sqlcmd.Parameters.Add(New SqlParameter("@fk_PlateType", SqlDbType.Int, 4))
        sqlcmd.Parameters.Add(New SqlParameter("@Plate", SqlDbType.VarChar, 50))
        sqlcmd.Parameters.Add(New SqlParameter("@PlateState", SqlDbType.VarChar, 50))
        sqlcmd.Parameters.Add(New SqlParameter("@PlateExpiration", SqlDbType.Int, 4))
        sqlcmd.Parameters.Add(New SqlParameter("@VIN", SqlDbType.VarChar, 50))
        sqlcmd.Parameters.Add(New SqlParameter("@VehicleYear", SqlDbType.Int, 4))
        sqlcmd.Parameters.Add(New SqlParameter("@fk_VehicleStyle", SqlDbType.Int, 4))
        sqlcmd.Parameters.Add(New SqlParameter("@fk_VehicleMake", SqlDbType.Int, 4))
        sqlcmd.Parameters.Add(New SqlParameter("@fk_VehicleColor", SqlDbType.Int, 4))
        sqlcmd.Parameters.Add(New SqlParameter("@Model", SqlDbType.VarChar, 50))


        sqlcmd.Parameters.Add(New SqlParameter("@IsVehicleTowed", SqlDbType.Bit, 1))
        sqlcmd.Parameters.Add(New SqlParameter("@Note", SqlDbType.VarChar, 500))

        sqlcmd.Parameters.Add(New SqlParameter("@Address", SqlDbType.VarChar, 100))
        sqlcmd.Parameters.Add(New SqlParameter("@towTruckCompany", SqlDbType.VarChar, 50))
        sqlcmd.Parameters.Add(New SqlParameter("@TowTruckPlate", SqlDbType.VarChar, 50))
        sqlcmd.Parameters.Add(New SqlParameter("@TowTruckDriver", SqlDbType.VarChar, 50))
        sqlcmd.Parameters.Add(New SqlParameter("@towNote", SqlDbType.VarChar, 500))


        ' The long constructor is used only to make @pk_Vehicle an output parameter. Its arguments
        ' are direction Output, not nullable, precision and scale 0, no source column, current row
        ' version, and no initial value.
        sqlcmd.Parameters.Add(New SqlParameter("@pk_Vehicle", SqlDbType.Int, 4, ParameterDirection.Output, False, 0, 0, "", DataRowVersion.Current, Nothing))
        sqlcmd.Parameters.Add(New SqlParameter("@fk_Entity", SqlDbType.Int, 4))
        sqlcmd.Parameters.Add(New SqlParameter("@RecordDate", SqlDbType.SmallDateTime, 8))

        With sqlcmd.Parameters

            ' RecordDate is a required attribute of ReportMainInfo here. DateTime.Parse throws on
            ' a missing or unparseable value before the connection is opened.
            .Item("@RecordDate").Value = DateTime.Parse(xmlReportMainInfo.GetAttribute("RecordDate"))
            .Item("@fk_User").Value = CType(xmlReportMainInfo.GetAttribute("RecorderId"), Integer)
            .Item("@fk_Report").Value = New Guid(xmlReportMainInfo.GetAttribute("ReportId"))

            'Vehicle
            Dim vehiclePlateType As XmlElement = xmlVehicle.SelectSingleNode("PlateType")
            Dim vehicleiPlateTypeIdValue As Object = vehiclePlateType.GetAttribute("Id")
            ' The Id is held As Object, so Not ... = "-1" compares late-bound. -1 leaves the plate
            ' type unset, and any other Id goes through CType to Integer.
            If (Not vehicleiPlateTypeIdValue = "-1") Then
                .Item("@fk_PlateType").Value = CType(vehicleiPlateTypeIdValue, Integer)
            End If

            Dim vehiclePlateNumberValue As String = xmlVehicle.SelectSingleNode("PlateNumber").InnerText
            If (Not vehiclePlateNumberValue Is String.Empty) Then
                .Item("@Plate").Value = vehiclePlateNumberValue
            End If

            Dim vehiclePlateStateValue As String = xmlVehicle.SelectSingleNode("PlateState").InnerText
            If (Not vehiclePlateStateValue Is String.Empty) Then
                .Item("@PlateState").Value = vehiclePlateStateValue
            End If

            Dim vehiclePlateExpirationValue As String = xmlVehicle.SelectSingleNode("PlateExpiration").InnerText
            If (Not vehiclePlateExpirationValue Is String.Empty) Then
                ' Int32.Parse is strict: "12" is accepted, while text with a decimal point or
                ' surrounding spaces throws FormatException, where CInt would round or trim.
                .Item("@PlateExpiration").Value = Int32.Parse(vehiclePlateExpirationValue)
            End If

            Dim vehicleVinValue As String = xmlVehicle.SelectSingleNode("VIN").InnerText
            If (Not vehicleVinValue Is String.Empty) Then .Item("@VIN").Value = vehicleVinValue

            Dim vehicleYearValue As String = xmlVehicle.SelectSingleNode("Year").InnerText
            ' The model year uses the same strict parse, and blank leaves @VehicleYear unset.
            If (Not vehicleYearValue Is String.Empty) Then .Item("@VehicleYear").Value = Int32.Parse(vehicleYearValue)

            Dim vehicleStyle As XmlElement = xmlVehicle.SelectSingleNode("VehicleStyle")
            Dim vehicleStyleValue As Object = vehicleStyle.GetAttribute("Id")
            If (Not vehicleStyleValue = "-1") Then
                .Item("@fk_VehicleStyle").Value = CType(vehicleStyleValue, Integer)
            End If

            Dim vehicleMake As XmlElement = xmlVehicle.SelectSingleNode("VehicleMake")
            Dim vehicleMakeValue As Object = vehicleMake.GetAttribute("Id")
            If (Not vehicleMakeValue = "-1") Then
                .Item("@fk_VehicleMake").Value = CType(vehicleMakeValue, Integer)
            End If

            Dim vehicleColor As XmlElement = xmlVehicle.SelectSingleNode("VehicleColor")
            Dim vehicleColorValue As Object = vehicleColor.GetAttribute("Id")
            If (Not vehicleColorValue = "-1") Then
                .Item("@fk_VehicleColor").Value = CType(vehicleColorValue, Integer)
            End If

            Dim vehicleModelValue As String = xmlVehicle.SelectSingleNode("VehicleModel").InnerText
            If (Not vehicleModelValue Is String.Empty) Then
                .Item("@Model").Value = vehicleModelValue
            End If

            Dim vehicleIsVehicleTowed As String = xmlVehicle.SelectSingleNode("IsVehicleTowed").InnerText
            If (vehicleIsVehicleTowed = "True") Then
                .Item("@IsVehicleTowed").Value = True
            Else
                .Item("@IsVehicleTowed").Value = False
            End If

            Dim vehicleNoteValue As String = xmlVehicle.SelectSingleNode("Note").InnerText
            If (Not vehicleNoteValue Is String.Empty) Then
                .Item("@Note").Value = vehicleNoteValue
            End If

            Dim vehicleTowAddressValue As String = xmlVehicle.SelectSingleNode("TowCompanyAddress").InnerText
            If (Not vehicleTowAddressValue Is String.Empty) Then .Item("@Address").Value = vehicleTowAddressValue

            Dim vehicleTowCompanyValue As String = xmlVehicle.SelectSingleNode("TowCompany").InnerText
            If (Not vehicleTowCompanyValue Is String.Empty) Then .Item("@towTruckCompany").Value = vehicleTowCompanyValue

            Dim vehicleTowTruckLicensePlateValue As String = xmlVehicle.SelectSingleNode("TowTruckLicensePlate").InnerText
            If (Not vehicleTowTruckLicensePlateValue Is String.Empty) Then .Item("@TowTruckPlate").Value = vehicleTowTruckLicensePlateValue

            Dim vehicleTowDriverNameValue As String = xmlVehicle.SelectSingleNode("TowDriverName").InnerText
            If (Not vehicleTowDriverNameValue Is String.Empty) Then .Item("@TowTruckDriver").Value = vehicleTowDriverNameValue

            Dim vehicleTowNoteValue As String = xmlVehicle.SelectSingleNode("TowNote").InnerText
            If (Not vehicleTowNoteValue Is String.Empty) Then .Item("@towNote").Value = vehicleTowNoteValue

            Dim vehicleOwner As XmlElement = xmlVehicle.SelectSingleNode("VehicleOwner")
            Dim vehicleOwnerValue As Object = vehicleOwner.GetAttribute("Id")
            ' Owner resolution works in steps. -1 leaves @fk_Entity unset; otherwise the Contact
            ' with this entityId is looked up and, when it is a new contact, NewentityId replaces
            ' the id. Example: VehicleOwner Id "7" with Contact 7 new and NewentityId "812" sends
            ' 812.
            If Not vehicleOwnerValue = "-1" Then


                ' The XPath string is built in two pieces that join into
                ' Contacts/Contact[@entityId ='...'], evaluated against the whole report.
                Dim entityContact As XmlElement = xmlReport.SelectSingleNode("Contacts/Contact" + "[@entityId ='" + vehicleOwnerValue + "']")
                If Not entityContact Is Nothing AndAlso entityContact.GetAttribute("IsNewContact") = "True" Then
                    Dim newOwnerIdValue As String = entityContact.GetAttribute("NewentityId")
                    ' GetAttribute never returns Nothing, so a new contact lacking NewentityId
                    ' passes "" to CType, which throws. Contacts must therefore be synced before
                    ' vehicles.
                    If (Not newOwnerIdValue Is Nothing) Then vehicleOwnerValue = newOwnerIdValue
                End If
                .Item("@fk_Entity").Value = CType(vehicleOwnerValue, Integer)

            End If


        End With
        Dim id As Integer
        Try
            Sqlconnection1.Open()
            sqlcmd.ExecuteNonQuery()
            ' DirectCast requires the output value to be a boxed Integer. If the procedure leaves
            ' @pk_Vehicle as DBNull, the cast throws inside the Try and NewId is never written.
            id = DirectCast(sqlcmd.Parameters("@pk_Vehicle").Value, Integer)
            Sqlconnection1.Close()
        Finally
            If Sqlconnection1.State = ConnectionState.Open Then Sqlconnection1.Close()
        End Try

        ' NewId is written only after the Try completes normally. A failed insert therefore leaves
        ' no NewId, and the UpdateVehicleXml call that follows would fail on Int32.Parse of "".
        xmlVehicle.SetAttribute("NewId", id.ToString())

    End Sub

    ''' <summary>
    ''' Re-sends all fields of one vehicle through VehicleUpdate, plus the damage flag and
    ''' description that only the update carries. It identifies the row by NewId for vehicles
    ''' inserted offline and by Id otherwise, and resolves the owner through Contacts as the insert
    ''' does. It does not send the report GUID or RecordDate.
    ''' </summary>
    Private Sub UpdateVehicleXml(ByVal xmlVehicle As XmlElement, ByVal xmlReport As XmlElement)
        Dim xmlReportMainInfo As XmlElement = xmlReport.SelectSingleNode("ReportMainInfo")
        Dim sqlcmd As New SqlCommand

        sqlcmd.CommandText = "dbo.[VehicleUpdate]"
        sqlcmd.CommandType = CommandType.StoredProcedure

        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        sqlcmd.Connection = Sqlconnection1

        sqlcmd.Parameters.Add(New SqlParameter("@pk_Vehicle", SqlDbType.Int, 4))

        sqlcmd.Parameters.Add(New SqlParameter("@fk_PlateType", SqlDbType.Int, 4))
        sqlcmd.Parameters.Add(New SqlParameter("@Plate", SqlDbType.VarChar, 50))
        sqlcmd.Parameters.Add(New SqlParameter("@PlateState", SqlDbType.VarChar, 50))
        sqlcmd.Parameters.Add(New SqlParameter("@VIN", SqlDbType.VarChar, 50))
        sqlcmd.Parameters.Add(New SqlParameter("@PlateExpiration", SqlDbType.Int, 4))
        sqlcmd.Parameters.Add(New SqlParameter("@VehicleYear", SqlDbType.Int, 4))
        sqlcmd.Parameters.Add(New SqlParameter("@fk_VehicleStyle", SqlDbType.Int, 4))
        sqlcmd.Parameters.Add(New SqlParameter("@fk_VehicleMake", SqlDbType.Int, 4))
        sqlcmd.Parameters.Add(New SqlParameter("@fk_VehicleColor", SqlDbType.Int, 4))
        sqlcmd.Parameters.Add(New SqlParameter("@Model", SqlDbType.VarChar, 50))

        sqlcmd.Parameters.Add(New SqlParameter("@IsVehicleTowed", SqlDbType.Bit, 1))
        sqlcmd.Parameters.Add(New SqlParameter("@Note", SqlDbType.VarChar, 500))

        sqlcmd.Parameters.Add(New SqlParameter("@Address", SqlDbType.VarChar, 100))
        sqlcmd.Parameters.Add(New SqlParameter("@towTruckCompany", SqlDbType.VarChar, 50))
        sqlcmd.Parameters.Add(New SqlParameter("@TowTruckPlate", SqlDbType.VarChar, 50))
        sqlcmd.Parameters.Add(New SqlParameter("@TowTruckDriver", SqlDbType.VarChar, 50))
        sqlcmd.Parameters.Add(New SqlParameter("@towNote", SqlDbType.VarChar, 500))

        sqlcmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        sqlcmd.Parameters.Add(New SqlParameter("@fk_Entity", SqlDbType.Int, 4))

        sqlcmd.Parameters.Add(New SqlParameter("@IsDamaged", SqlDbType.Bit, 1))
        sqlcmd.Parameters.Add(New SqlParameter("@Damage", SqlDbType.VarChar, 500))


        With sqlcmd.Parameters

            Dim isNewVehicle As String = xmlVehicle.GetAttribute("IsNewVehicle")
            If (isNewVehicle = "True") Then
                ' For a new vehicle, NewId must have been written by InsertVehicleXml in this same
                ' loop. Otherwise Int32.Parse throws on the "" that GetAttribute returns when the
                ' attribute is absent.
                .Item("@pk_Vehicle").Value = Int32.Parse(xmlVehicle.GetAttribute("NewId"))
            Else
                .Item("@pk_Vehicle").Value = Int32.Parse(xmlVehicle.GetAttribute("Id"))
            End If

            'Vehicle
            Dim vehiclePlateType As XmlElement = xmlVehicle.SelectSingleNode("PlateType")
            Dim vehicleiPlateTypeIdValue As Object = vehiclePlateType.GetAttribute("Id")
            If (Not vehicleiPlateTypeIdValue = "-1") Then
                .Item("@fk_PlateType").Value = CType(vehicleiPlateTypeIdValue, Integer)
            End If

            Dim vehiclePlateNumberValue As String = xmlVehicle.SelectSingleNode("PlateNumber").InnerText
            If (Not vehiclePlateNumberValue Is String.Empty) Then
                .Item("@Plate").Value = vehiclePlateNumberValue
            End If

            Dim vehiclePlateStateValue As String = xmlVehicle.SelectSingleNode("PlateState").InnerText
            If (Not vehiclePlateStateValue Is String.Empty) Then
                .Item("@PlateState").Value = vehiclePlateStateValue
            End If

            Dim vehiclePlateExpirationValue As String = xmlVehicle.SelectSingleNode("PlateExpiration").InnerText
            If (Not vehiclePlateExpirationValue Is String.Empty) Then
                .Item("@PlateExpiration").Value = Int32.Parse(vehiclePlateExpirationValue)
            End If

            Dim vehicleVinValue As String = xmlVehicle.SelectSingleNode("VIN").InnerText
            If (Not vehicleVinValue Is String.Empty) Then .Item("@VIN").Value = vehicleVinValue

            Dim vehicleYearValue As String = xmlVehicle.SelectSingleNode("Year").InnerText
            If (Not vehicleYearValue Is String.Empty) Then .Item("@VehicleYear").Value = Int32.Parse(vehicleYearValue)

            Dim vehicleStyle As XmlElement = xmlVehicle.SelectSingleNode("VehicleStyle")
            Dim vehicleStyleValue As Object = vehicleStyle.GetAttribute("Id")
            If (Not vehicleStyleValue = "-1") Then
                .Item("@fk_VehicleStyle").Value = CType(vehicleStyleValue, Integer)
            End If

            Dim vehicleMake As XmlElement = xmlVehicle.SelectSingleNode("VehicleMake")
            Dim vehicleMakeValue As Object = vehicleMake.GetAttribute("Id")
            If (Not vehicleMakeValue = "-1") Then
                .Item("@fk_VehicleMake").Value = CType(vehicleMakeValue, Integer)
            End If

            Dim vehicleColor As XmlElement = xmlVehicle.SelectSingleNode("VehicleColor")
            Dim vehicleColorValue As Object = vehicleColor.GetAttribute("Id")
            If (Not vehicleColorValue = "-1") Then
                .Item("@fk_VehicleColor").Value = CType(vehicleColorValue, Integer)
            End If

            Dim vehicleModelValue As String = xmlVehicle.SelectSingleNode("VehicleModel").InnerText
            If (Not vehicleModelValue Is String.Empty) Then
                .Item("@Model").Value = vehicleModelValue
            End If

            Dim vehicleIsVehicleTowed As String = xmlVehicle.SelectSingleNode("IsVehicleTowed").InnerText
            If vehicleIsVehicleTowed = "True" Then
                .Item("@IsVehicleTowed").Value = True
            Else
                .Item("@IsVehicleTowed").Value = False
            End If

            Dim vehicleNoteValue As String = xmlVehicle.SelectSingleNode("Note").InnerText
            If (Not vehicleNoteValue Is String.Empty) Then
                .Item("@Note").Value = vehicleNoteValue
            End If

            Dim vehicleTowAddressValue As String = xmlVehicle.SelectSingleNode("TowCompanyAddress").InnerText
            If (Not vehicleTowAddressValue Is String.Empty) Then .Item("@Address").Value = vehicleTowAddressValue

            Dim vehicleTowCompanyValue As String = xmlVehicle.SelectSingleNode("TowCompany").InnerText
            If (Not vehicleTowCompanyValue Is String.Empty) Then .Item("@towTruckCompany").Value = vehicleTowCompanyValue

            Dim vehicleTowTruckLicensePlateValue As String = xmlVehicle.SelectSingleNode("TowTruckLicensePlate").InnerText
            If (Not vehicleTowTruckLicensePlateValue Is String.Empty) Then .Item("@TowTruckPlate").Value = vehicleTowTruckLicensePlateValue

            Dim vehicleTowDriverNameValue As String = xmlVehicle.SelectSingleNode("TowDriverName").InnerText
            If (Not vehicleTowDriverNameValue Is String.Empty) Then .Item("@TowTruckDriver").Value = vehicleTowDriverNameValue

            Dim vehicleTowNoteValue As String = xmlVehicle.SelectSingleNode("TowNote").InnerText
            If (Not vehicleTowNoteValue Is String.Empty) Then .Item("@towNote").Value = vehicleTowNoteValue

            ' The recording user is set late here, but since parameters are named its position
            ' makes no difference.
            .Item("@fk_User").Value = CType(xmlReportMainInfo.GetAttribute("RecorderId"), Integer)

            Dim vehicleOwner As XmlElement = xmlVehicle.SelectSingleNode("VehicleOwner")
            Dim vehicleOwnerValue As Object = vehicleOwner.GetAttribute("Id")
            If Not vehicleOwnerValue = "-1" Then

                Dim entityContact As XmlElement = xmlReport.SelectSingleNode("Contacts/Contact" + "[@entityId ='" + vehicleOwnerValue + "']")
                If Not entityContact Is Nothing AndAlso entityContact.GetAttribute("IsNewContact") = "True" Then
                    Dim newOwnerIdValue As String = entityContact.GetAttribute("NewentityId")
                    If (Not newOwnerIdValue Is Nothing) Then vehicleOwnerValue = newOwnerIdValue
                End If
                .Item("@fk_Entity").Value = CType(vehicleOwnerValue, Integer)
            End If

            Dim vehicleIsDamage As String = xmlVehicle.SelectSingleNode("IsDamage").InnerText
            ' IsDamage is a "True"/other text field, so @IsDamaged is always True or False.
            If vehicleIsDamage = "True" Then
                .Item("@IsDamaged").Value = True
            Else
                .Item("@IsDamaged").Value = False
            End If

            Dim vehicleSpecificDamage As String = xmlVehicle.SelectSingleNode("SpecificDamage").InnerText
            If (Not vehicleSpecificDamage Is String.Empty) Then .Item("@Damage").Value = vehicleSpecificDamage

        End With

        Try
            Sqlconnection1.Open()
            sqlcmd.ExecuteNonQuery()
            Sqlconnection1.Close()
        Finally
            If Sqlconnection1.State = ConnectionState.Open Then Sqlconnection1.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Deletes one vehicle through VehicleDelete by its key, chosen from NewId or Id under the same
    ''' IsNewVehicle rule as the update.
    ''' </summary>
    Private Sub DeleteVehicleXml(ByVal xmlVehicle As XmlElement, ByVal xmlReportMainInfo As XmlElement)
        Dim sqlcmd As New SqlCommand
        sqlcmd.CommandText = "dbo.[VehicleDelete]"
        sqlcmd.CommandType = CommandType.StoredProcedure
        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        sqlcmd.Connection = Sqlconnection1

        sqlcmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        sqlcmd.Parameters.Add(New SqlParameter("@pk_Vehicle", SqlDbType.Int, 4))

        With sqlcmd.Parameters
            .Item("@fk_User").Value = CType(xmlReportMainInfo.GetAttribute("RecorderId"), Integer)
            Dim isNewVehicle As String = xmlVehicle.GetAttribute("IsNewVehicle")
            If (isNewVehicle = "True") Then
                .Item("@pk_Vehicle").Value = Int32.Parse(xmlVehicle.GetAttribute("NewId"))
            Else
                .Item("@pk_Vehicle").Value = Int32.Parse(xmlVehicle.GetAttribute("Id"))
            End If
        End With

        Try
            Sqlconnection1.Open()
            sqlcmd.ExecuteNonQuery()
            Sqlconnection1.Close()
        Finally
            If Sqlconnection1.State = ConnectionState.Open Then Sqlconnection1.Close()
        End Try

    End Sub

#End Region

#Region "Property"

    ''' <summary>
    ''' Reconciles the report's Properties list in the same insert, update, delete order used for
    ''' vehicles and animals, with IsNewProperty deciding the insert. InsertPropertyXml writes
    ''' NewId, which UpdatePropertyXml and DeletePropertyXml then read for new properties.
    ''' </summary>
    Private Sub SyncPropertyXml(ByVal xmlReport As XmlElement)
        Dim xmlProperties As XmlElement = xmlReport.SelectSingleNode("Properties")
        Dim xmlProperty As XmlElement
        Dim xmlPropertyList As XmlNodeList
        Dim xmlReportMainInfo As XmlElement = xmlReport.SelectSingleNode("ReportMainInfo")
        xmlPropertyList = xmlProperties.SelectNodes("Property")
        ' The count is held as Object, so the For bound is late-bound. An empty list runs no
        ' iterations.
        Dim totalCount As Object = xmlPropertyList.Count

        For i As Integer = 0 To totalCount - 1
            ' The indexer returns XmlNode, and Option Strict Off allows the implicit narrowing to
            ' XmlElement. The narrowing holds because SelectNodes("Property") returns only
            ' elements.
            xmlProperty = xmlPropertyList(i)
            Dim Id As String = xmlProperty.GetAttribute("Id")
            Dim isNewProperty As String = xmlProperty.GetAttribute("IsNewProperty")
            Dim isDeleted As String = xmlProperty.GetAttribute("IsDeleted")

            If isNewProperty = "True" Then
                InsertPropertyXml(xmlProperty, xmlReport)
            End If

            UpdatePropertyXml(xmlProperty, xmlReport)
            If isDeleted = "True" Then
                DeletePropertyXml(xmlProperty, xmlReportMainInfo)
            End If
        Next

    End Sub

#End Region



#Region "Declaration"


#End Region


#Region "Property (Equipement) "

    Private Sub InsertPropertyXml(ByVal xmlProperty As System.Xml.XmlElement, ByVal xmlReport As XmlElement)

        Dim ReportMainInfo As System.Xml.XmlElement = xmlReport.SelectSingleNode("ReportMainInfo")

        Dim cmd As New SqlCommand

        cmd.CommandText = "dbo.[PropertyInsert]"
        cmd.CommandType = CommandType.StoredProcedure

        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        cmd.Connection = Sqlconnection1


        cmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))
        cmd.Parameters.Add(New SqlParameter("@fk_PropertyCategory", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@Description", SqlDbType.VarChar, 200))
        cmd.Parameters.Add(New SqlParameter("@Brand", SqlDbType.VarChar, 50))
        cmd.Parameters.Add(New SqlParameter("@Model", SqlDbType.VarChar, 50))
        cmd.Parameters.Add(New SqlParameter("@UPC", SqlDbType.VarChar, 50))
        cmd.Parameters.Add(New SqlParameter("@SerialNumber", SqlDbType.VarChar, 50))
        cmd.Parameters.Add(New SqlParameter("@Size", SqlDbType.VarChar, 50))
        cmd.Parameters.Add(New SqlParameter("@Value", SqlDbType.Decimal, 9))
        cmd.Parameters.Add(New SqlParameter("@Quantity", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@Note", SqlDbType.VarChar, 500))
        cmd.Parameters.Add(New SqlParameter("@fk_Disposition", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@fk_PropertyType", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@fk_entity", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@IsPropertyOnHand", SqlDbType.Bit, 1))
        cmd.Parameters.Add(New SqlParameter("@fk_PropertyLocation", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@fk_UCRPropertyCode", SqlDbType.Int, 4))


        ' These four are added after @fk_UCRPropertyCode, so they occupy indexes 18 to 21, but the
        ' code below always reaches them by name.
        cmd.Parameters.Add(New SqlParameter("@RecordDate", SqlDbType.SmallDateTime, 8))
        cmd.Parameters.Add(New SqlParameter("@RecoveredBy", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@RecoveredValue", SqlDbType.Decimal, 9))
        cmd.Parameters.Add(New SqlParameter("@RecoveredDate", SqlDbType.SmallDateTime, 4))


        Dim value As String
        Dim categoryId As Object
        Dim description As String
        Dim brand As String
        Dim model As String
        Dim barCode As String
        Dim serialNumber As String
        Dim size As String
        Dim quantity As String
        Dim disposition As String
        Dim type As String
        Dim owner As String
        Dim PropertyOnHand As String
        Dim location As String
        Dim ucr As String
        Dim recoveredBy As String
        Dim recoveredValue As String
        Dim recoveredDate As String

        Dim note As String

        With cmd.Parameters

            ' @RecordDate is set first, by name. The index-based assignments that follow start
            ' from .Item(0), which is @fk_User.
            .Item("@RecordDate").Value = Date.Parse(ReportMainInfo.GetAttribute("RecordDate"))
            .Item(0).Value = CInt(ReportMainInfo.GetAttribute("RecorderId"))
            .Item(1).Value = New Guid(ReportMainInfo.GetAttribute("ReportId"))

            Dim propertyCategory As System.Xml.XmlElement = xmlProperty.SelectSingleNode("PropertyCategory")

            categoryId = propertyCategory.GetAttribute("Id")

            ' categoryId is Object, so the comparison is late-bound. -1 leaves
            ' @fk_PropertyCategory unset.
            If Not categoryId = "-1" Then
                .Item(2).Value = CInt(categoryId)
            End If

            description = xmlProperty.SelectSingleNode("PropertyDescription").InnerText
            If (description IsNot String.Empty) Then
                .Item(3).Value = description
            End If

            brand = xmlProperty.SelectSingleNode("Brand").InnerText
            If (brand IsNot String.Empty) Then
                .Item(4).Value = brand
            End If


            model = xmlProperty.SelectSingleNode("Model").InnerText
            If (model IsNot String.Empty) Then
                .Item(5).Value = model
            End If


            barCode = xmlProperty.SelectSingleNode("BarcodeNumber").InnerText
            If (barCode IsNot String.Empty) Then
                .Item(6).Value = barCode
            End If

            serialNumber = xmlProperty.SelectSingleNode("SerialNumber").InnerText
            If (serialNumber IsNot String.Empty) Then
                .Item(7).Value = serialNumber
            End If

            size = xmlProperty.SelectSingleNode("ApproximateSize").InnerText
            If (size IsNot String.Empty) Then
                .Item(8).Value = size
            End If

            value = xmlProperty.SelectSingleNode("ApproximateValue").InnerText

            If (value IsNot String.Empty) Then
                ' Decimal.Parse uses the current culture and throws FormatException on non-numeric
                ' text. An empty value never reaches it.
                .Item(9).Value = Decimal.Parse(value)
            End If

            quantity = xmlProperty.SelectSingleNode("Quantity").InnerText
            If (quantity IsNot String.Empty) Then
                ' Integer.Parse rejects fractional text such as "2.5", so the quantity must be a
                ' whole number.
                .Item(10).Value = Integer.Parse(quantity)
            End If


            note = xmlProperty.SelectSingleNode("Note").InnerText
            If (note IsNot String.Empty) Then
                .Item(11).Value = note
            End If


            Dim propertyDisposition As System.Xml.XmlElement = xmlProperty.SelectSingleNode("PropertyDisposition")

            disposition = propertyDisposition.GetAttribute("Id")

            If Not disposition = "-1" Then
                .Item(12).Value = CInt(disposition)
            End If


            Dim propertyType As System.Xml.XmlElement = xmlProperty.SelectSingleNode("PropertyType")

            type = propertyType.GetAttribute("Id")

            If Not type = "-1" Then
                .Item(13).Value = CInt(type)
            End If

            Dim propertyOwner As System.Xml.XmlElement = xmlProperty.SelectSingleNode("Owner")

            owner = propertyOwner.GetAttribute("Id")

            ' The owner is resolved through Contacts, and a new contact's NewentityId replaces the
            ' id. Example: Owner Id "7" with Contact 7 new and NewentityId "812" sends 812 as
            ' @fk_entity.
            If Not owner = "-1" Then

                Dim myNewContacts As XmlElement = xmlReport.SelectSingleNode("Contacts/Contact[@entityId ='" & owner & "']")

                If Not myNewContacts Is Nothing Then
                    If myNewContacts.GetAttribute("IsNewContact") = "True" Then

                        Dim newEntityId As String = myNewContacts.GetAttribute("NewentityId")

                        ' "newEntityId Is Nothing = False" parses left to right as (newEntityId Is
                        ' Nothing) = False, meaning the attribute is not Nothing. Since
                        ' GetAttribute returns "" rather than Nothing, this is always True.
                        If newEntityId Is Nothing = False Then

                            owner = newEntityId

                        End If

                    End If
                End If


                .Item(14).Value = CInt(owner)
            End If


            PropertyOnHand = xmlProperty.SelectSingleNode("IsPropertyOnHand").InnerText
            If (PropertyOnHand = "True") Then
                .Item(15).Value = True
            Else
                .Item(15).Value = False
            End If


            Dim propertyLocation As System.Xml.XmlElement = xmlProperty.SelectSingleNode("PropertyLocation")

            location = propertyLocation.GetAttribute("Id")

            If Not location = "-1" Then
                .Item(16).Value = CInt(location)
            End If


            Dim propertyUcr As System.Xml.XmlElement = xmlProperty.SelectSingleNode("UCR")

            ucr = propertyUcr.GetAttribute("Id")

            If Not ucr = "-1" Then
                .Item(17).Value = CInt(ucr)
            End If




            ' TurnedInBy is another person reference. It goes through the same Contacts lookup
            ' before filling @RecoveredBy.
            Dim propertyRecoveredBy As System.Xml.XmlElement = xmlProperty.SelectSingleNode("TurnedInBy")

            recoveredBy = propertyRecoveredBy.GetAttribute("Id")

            If Not recoveredBy = "-1" Then

                Dim myNewContacts As XmlElement = xmlReport.SelectSingleNode("Contacts/Contact[@entityId ='" & recoveredBy & "']")

                If Not myNewContacts Is Nothing Then
                    If myNewContacts.GetAttribute("IsNewContact") = "True" Then

                        Dim newEntityId As String = myNewContacts.GetAttribute("NewentityId")

                        If newEntityId Is Nothing = False Then

                            recoveredBy = newEntityId

                        End If

                    End If
                End If


                .Item("@RecoveredBy").Value = CInt(recoveredBy)
            End If


            recoveredValue = xmlProperty.SelectSingleNode("RecoveredValue").InnerText
            If (recoveredValue IsNot String.Empty) Then
                .Item("@RecoveredValue").Value = Decimal.Parse(recoveredValue)
            End If

            recoveredDate = xmlProperty.SelectSingleNode("RecoveredDate").InnerText
            If (recoveredDate IsNot String.Empty) Then
                ' RecoveredDate is a single text value, not a Date/Time pair, and is not passed
                ' through CheckTimeFormat; Date.Parse reads it as it stands.
                .Item("@RecoveredDate").Value = Date.Parse(recoveredDate)
            End If
        End With

        Dim propertyId As Integer

        Try
            Sqlconnection1.Open()

            ' CType turns a Nothing result, meaning no row was returned, into 0, so NewId would
            ' become "0". A DBNull result throws instead, and NewId is not written.
            propertyId = CType(cmd.ExecuteScalar(), Integer)
            xmlProperty.SetAttribute("NewId", propertyId.ToString())

            Sqlconnection1.Close()
        Finally
            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try

    End Sub

    Private Sub UpdatePropertyXml(ByVal xmlProperty As System.Xml.XmlElement, ByVal xmlReport As XmlElement)

        Dim reportMainInfo As System.Xml.XmlElement = xmlReport.SelectSingleNode("ReportMainInfo")

        Dim cmd As New SqlCommand

        cmd.CommandText = "dbo.[PropertyUpdate]"
        cmd.CommandType = CommandType.StoredProcedure

        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        cmd.Connection = Sqlconnection1
        cmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@pk_Property", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@fk_PropertyCategory", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@Description", SqlDbType.VarChar, 200))
        cmd.Parameters.Add(New SqlParameter("@Brand", SqlDbType.VarChar, 50))
        cmd.Parameters.Add(New SqlParameter("@Model", SqlDbType.VarChar, 50))
        cmd.Parameters.Add(New SqlParameter("@UPC", SqlDbType.VarChar, 50))
        cmd.Parameters.Add(New SqlParameter("@SerialNumber", SqlDbType.VarChar, 50))
        cmd.Parameters.Add(New SqlParameter("@Size", SqlDbType.VarChar, 50))
        cmd.Parameters.Add(New SqlParameter("@Value", SqlDbType.Decimal, 9))
        cmd.Parameters.Add(New SqlParameter("@Quantity", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@Note", SqlDbType.VarChar, 500))
        cmd.Parameters.Add(New SqlParameter("@fk_Disposition", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@fk_PropertyType", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@fk_entity", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@IsPropertyOnHand", SqlDbType.Bit, 1))
        cmd.Parameters.Add(New SqlParameter("@fk_PropertyLocation", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@fk_UCRPropertyCode", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@IsDamaged", SqlDbType.Bit, 1))
        cmd.Parameters.Add(New SqlParameter("@Damage", SqlDbType.VarChar, 500))
        cmd.Parameters.Add(New SqlParameter("@RecoveredBy", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@RecoveredValue", SqlDbType.Decimal, 9))
        cmd.Parameters.Add(New SqlParameter("@RecoveredDate", SqlDbType.SmallDateTime, 4))

        Dim value As String
        Dim categoryId As Object
        Dim description As String
        Dim brand As String
        Dim model As String
        Dim barCode As String
        Dim serialNumber As String
        Dim size As String
        Dim quantity As String
        Dim type As Object
        Dim disposition As Object
        Dim owner As String
        Dim PropertyOnHand As String
        Dim location As Object
        Dim ucr As Object
        Dim isNewProperty As String
        Dim propertyDamaged As String
        Dim propertySpecificDamage As String


        Dim note As String

        Dim recoveredBy As String
        Dim recoveredValue As String
        Dim recoveredDate As String

        With cmd.Parameters

            .Item(0).Value = CInt(reportMainInfo.GetAttribute("RecorderId"))
            isNewProperty = xmlProperty.GetAttribute("IsNewProperty")

            ' For a new property, NewId must have been written by InsertPropertyXml in the same
            ' loop. Otherwise Integer.Parse receives "" and throws.
            If isNewProperty = "True" Then
                .Item(1).Value = Integer.Parse(xmlProperty.GetAttribute("NewId"))
            Else
                .Item(1).Value = Integer.Parse(xmlProperty.GetAttribute("Id"))
            End If

            Dim propertyCategory As System.Xml.XmlElement = xmlProperty.SelectSingleNode("PropertyCategory")

            categoryId = propertyCategory.GetAttribute("Id")

            If Not categoryId = "-1" Then
                .Item(2).Value = CInt(categoryId)
            End If

            description = xmlProperty.SelectSingleNode("PropertyDescription").InnerText
            If (description IsNot String.Empty) Then
                .Item(3).Value = description
            End If

            brand = xmlProperty.SelectSingleNode("Brand").InnerText
            If (brand IsNot String.Empty) Then
                .Item(4).Value = brand
            End If

            model = xmlProperty.SelectSingleNode("Model").InnerText
            If (model IsNot String.Empty) Then
                .Item(5).Value = model
            End If

            barCode = xmlProperty.SelectSingleNode("BarcodeNumber").InnerText
            If (barCode IsNot String.Empty) Then
                .Item(6).Value = barCode
            End If

            serialNumber = xmlProperty.SelectSingleNode("SerialNumber").InnerText
            If (serialNumber IsNot String.Empty) Then
                .Item(7).Value = serialNumber
            End If

            size = xmlProperty.SelectSingleNode("ApproximateSize").InnerText
            If (size IsNot String.Empty) Then
                .Item(8).Value = size
            End If

            value = xmlProperty.SelectSingleNode("ApproximateValue").InnerText

            If (value IsNot String.Empty) Then
                .Item(9).Value = Decimal.Parse(value)
            End If

            quantity = xmlProperty.SelectSingleNode("Quantity").InnerText
            If (quantity IsNot String.Empty) Then
                .Item(10).Value = Integer.Parse(quantity)
            End If

            note = xmlProperty.SelectSingleNode("Note").InnerText
            If (note IsNot String.Empty) Then
                .Item(11).Value = note
            End If


            Dim propertyDisposition As System.Xml.XmlElement = xmlProperty.SelectSingleNode("PropertyDisposition")

            disposition = propertyDisposition.GetAttribute("Id")

            If Not disposition = "-1" Then
                .Item(12).Value = CInt(disposition)
            End If

            Dim propertyType As System.Xml.XmlElement = xmlProperty.SelectSingleNode("PropertyType")

            type = propertyType.GetAttribute("Id")

            If Not type = "-1" Then
                .Item(13).Value = CInt(type)
            End If

            Dim propertyOwner As System.Xml.XmlElement = xmlProperty.SelectSingleNode("Owner")

            owner = propertyOwner.GetAttribute("Id")

            If Not owner = "-1" Then

                Dim myNewContacts As XmlElement = xmlReport.SelectSingleNode("Contacts/Contact[@entityId ='" & owner & "']")

                If Not myNewContacts Is Nothing Then
                    If myNewContacts.GetAttribute("IsNewContact") = "True" Then

                        Dim newEntityId As String = myNewContacts.GetAttribute("NewentityId")

                        If newEntityId Is Nothing = False Then

                            owner = newEntityId

                        End If

                    End If
                End If


                .Item(14).Value = CInt(owner)
            End If

            PropertyOnHand = xmlProperty.SelectSingleNode("IsPropertyOnHand").InnerText
            If (PropertyOnHand = "True") Then
                .Item(15).Value = True
            Else
                .Item(15).Value = False
            End If

            Dim propertyLocation As System.Xml.XmlElement = xmlProperty.SelectSingleNode("PropertyLocation")

            location = propertyLocation.GetAttribute("Id")

            If Not location = "-1" Then
                .Item(16).Value = CInt(location)
            End If


            Dim propertyUcr As System.Xml.XmlElement = xmlProperty.SelectSingleNode("UCR")

            ucr = propertyUcr.GetAttribute("Id")

            If Not ucr = "-1" Then
                .Item(17).Value = CInt(ucr)
            End If

            propertyDamaged = xmlProperty.SelectSingleNode("IsDamaged").InnerText
            If (propertyDamaged = "True") Then
                .Item("@IsDamaged").Value = True
            Else
                .Item("@IsDamaged").Value = False
            End If

            propertySpecificDamage = xmlProperty.SelectSingleNode("SpecificDamage").InnerText
            If (propertySpecificDamage IsNot String.Empty) Then
                .Item("@Damage").Value = propertySpecificDamage
            Else
                ' Unlike most fields, a blank SpecificDamage is sent as an explicit DBNull.Value,
                ' so @Damage is always set to either the text or NULL.
                .Item("@Damage").Value = DBNull.Value
            End If

            Dim propertyRecoveredBy As System.Xml.XmlElement = xmlProperty.SelectSingleNode("TurnedInBy")

            recoveredBy = propertyRecoveredBy.GetAttribute("Id")

            If Not recoveredBy = "-1" Then

                Dim myNewContacts As XmlElement = xmlReport.SelectSingleNode("Contacts/Contact[@entityId ='" & recoveredBy & "']")

                If Not myNewContacts Is Nothing Then
                    If myNewContacts.GetAttribute("IsNewContact") = "True" Then

                        Dim newEntityId As String = myNewContacts.GetAttribute("NewentityId")

                        If newEntityId Is Nothing = False Then

                            recoveredBy = newEntityId

                        End If

                    End If
                End If


                .Item("@RecoveredBy").Value = CInt(recoveredBy)
            End If

            recoveredValue = xmlProperty.SelectSingleNode("RecoveredValue").InnerText
            If (recoveredValue IsNot String.Empty) Then
                .Item("@RecoveredValue").Value = Decimal.Parse(recoveredValue)
            End If

            recoveredDate = xmlProperty.SelectSingleNode("RecoveredDate").InnerText
            If (recoveredDate IsNot String.Empty) Then
                .Item("@RecoveredDate").Value = Date.Parse(recoveredDate)
            End If
        End With

        Try
            Sqlconnection1.Open()

            cmd.ExecuteNonQuery()

            Sqlconnection1.Close()
        Finally
            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Deletes one property item through PropertyDelete. It chooses NewId or Id with the same
    ''' IsNewProperty rule and the same strict Integer.Parse.
    ''' </summary>
    Private Sub DeletePropertyXml(ByVal xmlProperty As System.Xml.XmlElement, ByVal xmlReportMainInfo As System.Xml.XmlElement)

        Dim cmd As New SqlCommand

        cmd.CommandText = "dbo.[PropertyDelete]"
        cmd.CommandType = CommandType.StoredProcedure

        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        cmd.Connection = Sqlconnection1
        cmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@pk_Property", SqlDbType.Int, 4))


        Dim isNewProperty As String

        With cmd.Parameters

            .Item(0).Value = CInt(xmlReportMainInfo.GetAttribute("RecorderId"))
            isNewProperty = xmlProperty.GetAttribute("IsNewProperty")

            If isNewProperty = "True" Then
                .Item(1).Value = Integer.Parse(xmlProperty.GetAttribute("NewId"))
            Else
                .Item(1).Value = Integer.Parse(xmlProperty.GetAttribute("Id"))
            End If

        End With

        Try
            Sqlconnection1.Open()

            cmd.ExecuteNonQuery()

            Sqlconnection1.Close()
        Finally
            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try

    End Sub

#End Region

#Region "ExternalAgency"
    ''' <summary>
    ''' Reconciles the report's ExternalAgencyInformations list. An entry whose IsUpdatedDB is
    ''' "False" is inserted, which writes its new key to Id. Every entry is then updated by that Id,
    ''' and an entry with IsDeleted "True" is finally deleted by the same Id. Because of the
    ''' insert-then-update order, a new entry is sent twice, the second time with the key the first
    ''' call returned.
    ''' </summary>
    Private Sub SyncExternalAgencyXml(ByVal xmlReport As System.Xml.XmlElement)

        Dim externalAgencyInformations As System.Xml.XmlElement = xmlReport.SelectSingleNode("ExternalAgencyInformations")
        Dim reportMainInfo As System.Xml.XmlElement = xmlReport.SelectSingleNode("ReportMainInfo")


        Dim myExternalAgencyInfos As XmlNodeList = externalAgencyInformations.SelectNodes("ExternalAgencyInfo")
        Dim myExternalAgencyInfosCount As Object = myExternalAgencyInfos.Count
        Dim currentAgencyInfo As System.Xml.XmlElement
        Dim currentAgencyInfoIsDeleted As String
        Dim currentAgencyInfoIsUpdated As String

        Dim i As Integer

        ' The bound is late-bound because the count is held As Object. An empty list runs no
        ' iterations.
        For i = 0 To (myExternalAgencyInfosCount - 1)

            currentAgencyInfo = myExternalAgencyInfos(i)
            currentAgencyInfoIsUpdated = currentAgencyInfo.GetAttribute("IsUpdatedDB")
            currentAgencyInfoIsDeleted = currentAgencyInfo.GetAttribute("IsDeleted")

            If currentAgencyInfoIsUpdated = "False" Then
                InsertExternalAgencyXml(currentAgencyInfo, reportMainInfo)
            End If

            UpdateExternalAgencyXml(currentAgencyInfo, reportMainInfo)

            If currentAgencyInfoIsDeleted = "True" Then
                DeleteExternalAgencyXml(currentAgencyInfo, reportMainInfo)
            End If

        Next
    End Sub
#End Region


    ''' <summary>
    ''' Inserts one external agency entry through reportagencyinsert and writes the returned key
    ''' back as Id, with IsUpdatedDB "True". The first six parameters are filled by index and the
    ''' contact fields by name. Contacted, Arrived and Cleared are each Date/Time pairs that become
    ''' a SmallDateTime only when both parts are present.
    ''' </summary>
    Private Sub InsertExternalAgencyXml(ByVal xmlExternalAgencyInfo As XmlElement, ByVal xmlReportMainInfo As XmlElement)
        Dim InsertCmd As New SqlClient.SqlCommand
        Dim RetValue As String
        InsertCmd.CommandType = CommandType.StoredProcedure
        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        InsertCmd.Connection = Sqlconnection1
        InsertCmd.CommandText = "dbo.[reportagencyinsert]"

        'Variables used for the population of the working table
        InsertCmd.Parameters.Add(New SqlClient.SqlParameter("@fk_user", SqlDbType.Int, 4))
        InsertCmd.Parameters.Add(New SqlClient.SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))
        InsertCmd.Parameters.Add(New SqlClient.SqlParameter("@fk_Agency", SqlDbType.Int, 4))
        InsertCmd.Parameters.Add(New SqlClient.SqlParameter("@SpecificInfo", SqlDbType.VarChar, 100))
        InsertCmd.Parameters.Add(New SqlClient.SqlParameter("@CaseNumber", SqlDbType.VarChar, 50))
        InsertCmd.Parameters.Add(New SqlClient.SqlParameter("@Note", SqlDbType.VarChar, 500))
        InsertCmd.Parameters.Add(New SqlClient.SqlParameter("@ContactId", SqlDbType.VarChar, 20))
        InsertCmd.Parameters.Add(New SqlClient.SqlParameter("@ContactName", SqlDbType.VarChar, 50))
        InsertCmd.Parameters.Add(New SqlClient.SqlParameter("@ContactTime", SqlDbType.SmallDateTime, 4))
        InsertCmd.Parameters.Add(New SqlClient.SqlParameter("@ArrivalTime", SqlDbType.SmallDateTime, 4))
        InsertCmd.Parameters.Add(New SqlClient.SqlParameter("@ClearedTime", SqlDbType.SmallDateTime, 4))
        ' Indexes 0 to 5 follow the Add order: @fk_user, @fk_Report, @fk_Agency, @SpecificInfo,
        ' @CaseNumber, @Note.
        InsertCmd.Parameters(0).Value = CInt(xmlReportMainInfo.GetAttribute("RecorderId"))

        InsertCmd.Parameters(1).Value = New System.Guid(xmlReportMainInfo.GetAttribute("ReportId"))
        Dim xNode As XmlElement
        xNode = xmlExternalAgencyInfo.SelectSingleNode("ExternalAgency")
        ' AgencyId is declared without a type, so it is Object under Option Strict Off and the -1
        ' comparison is late-bound.
        Dim AgencyId = xNode.GetAttribute("Id")
        If Not (AgencyId = "-1") Then
            InsertCmd.Parameters(2).Value = CInt(AgencyId)
        End If
        Dim xSpecificInfo As String
        xSpecificInfo = xmlExternalAgencyInfo.SelectSingleNode("SpecificInformation").InnerText
        If xSpecificInfo IsNot String.Empty Then
            InsertCmd.Parameters(3).Value = xSpecificInfo
        End If
        Dim xCasenumber As String
        ' The ReferencedExternalReportNumber element feeds @CaseNumber, and blank leaves it unset.
        xCasenumber = xmlExternalAgencyInfo.SelectSingleNode("ReferencedExternalReportNumber").InnerText
        If xCasenumber IsNot String.Empty Then
            InsertCmd.Parameters(4).Value = xCasenumber
        End If
        Dim xNote As String
        xNote = xmlExternalAgencyInfo.SelectSingleNode("Note").InnerText
        If xNote IsNot String.Empty Then
            InsertCmd.Parameters(5).Value = xNote
        End If
        Dim BadgeNumber As String
        BadgeNumber = xmlExternalAgencyInfo.SelectSingleNode("BadgeNumber").InnerText
        If BadgeNumber IsNot String.Empty Then
            InsertCmd.Parameters("@ContactId").Value = BadgeNumber
        End If
        Dim xPersonContacted As String
        xPersonContacted = xmlExternalAgencyInfo.SelectSingleNode("PersonContacted").InnerText
        If xPersonContacted IsNot String.Empty Then
            InsertCmd.Parameters("@ContactName").Value = xPersonContacted
        End If
        Dim xContacted As XmlElement
        xContacted = xmlExternalAgencyInfo.SelectSingleNode("Contacted")
        Dim xContactedTime As String
        Dim xContactedDate As String
        xContactedDate = xContacted.SelectSingleNode("Date").InnerText
        xContactedTime = xContacted.SelectSingleNode("Time").InnerText
        xContactedTime = CheckTimeFormat(xContactedTime)
        ' Same two-part rule as elsewhere: CheckTimeFormat runs first, then both parts must pass
        ' the String.Empty test, and they are joined with & and a single space before
        ' DateTime.Parse.
        If Not xContactedDate Is String.Empty And Not xContactedTime Is String.Empty Then
            Dim ContactedDateTime
            ' ContactedDateTime has no declared type, so it is Object, and DateTime.Parse receives
            ' it through an implicit conversion allowed by Option Strict Off.
            ContactedDateTime = xContactedDate & " " & xContactedTime
            Dim xContactedDateTime As DateTime = DateTime.Parse(ContactedDateTime)
            InsertCmd.Parameters("@ContactTime").Value = xContactedDateTime
        End If
        Dim xArrived As XmlElement
        xArrived = xmlExternalAgencyInfo.SelectSingleNode("Arrived")
        Dim xArrivedDate As String
        Dim xArrivedTime As String
        xArrivedDate = xArrived.SelectSingleNode("Date").InnerText
        xArrivedTime = xArrived.SelectSingleNode("Time").InnerText
        xArrivedTime = CheckTimeFormat(xArrivedTime)
        If Not xArrivedDate Is String.Empty And Not xArrivedTime Is String.Empty Then
            Dim ArrivedDateTime
            ArrivedDateTime = xArrivedDate & " " & xArrivedTime
            Dim xArrivedDateTime As DateTime = DateTime.Parse(ArrivedDateTime)
            InsertCmd.Parameters("@ArrivalTime").Value = xArrivedDateTime
        End If
        Dim xCleared As XmlElement
        xCleared = xmlExternalAgencyInfo.SelectSingleNode("Cleared")
        Dim xClearedDate As String
        Dim xClearedTime As String
        xClearedDate = xCleared.SelectSingleNode("Date").InnerText
        xClearedTime = xCleared.SelectSingleNode("Time").InnerText
        xClearedTime = CheckTimeFormat(xClearedTime)
        If Not xClearedDate Is String.Empty And Not xClearedTime Is String.Empty Then
            Dim ClearedDateTime
            ClearedDateTime = xClearedDate & " " & xClearedTime
            Dim xClearedDateTime As DateTime = DateTime.Parse(ClearedDateTime)
            InsertCmd.Parameters("@ClearedTime").Value = xClearedDateTime
        End If
        Try
            Sqlconnection1.Open()
            ' The key returned in the first column is written to Id before IsUpdatedDB, and both
            ' are written only on success. The update that follows in SyncExternalAgencyXml
            ' depends on this Id.
            RetValue = InsertCmd.ExecuteScalar().ToString()
            xmlExternalAgencyInfo.SetAttribute("Id", RetValue)
            xmlExternalAgencyInfo.SetAttribute("IsUpdatedDB", "True")
            Sqlconnection1.Close()
        Finally
            If Sqlconnection1.State = Data.ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Re-sends one external agency entry through ReportAgencyUpdate, keyed by its Id, with no
    ''' report GUID. The key takes index 0 and the user index 1, while the agency and text fields
    ''' keep indexes 2 to 5 as in the insert. The three timestamps are named and follow the same
    ''' Date/Time pair rule.
    ''' </summary>
    Private Sub UpdateExternalAgencyXml(ByVal xmlExternalAgencyInfo As XmlElement, ByVal xmlReportMainInfo As XmlElement)
        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        Dim UpdateCmd As New SqlClient.SqlCommand
        UpdateCmd.Connection = Sqlconnection1
        UpdateCmd.CommandText = "dbo.[ReportAgencyUpdate]"
        UpdateCmd.CommandType = CommandType.StoredProcedure
        'Variables used for the population of the working table
        UpdateCmd.Parameters.Add(New SqlClient.SqlParameter("@pk_ReportAgency", SqlDbType.Int, 4))
        UpdateCmd.Parameters.Add(New SqlClient.SqlParameter("@fk_User", SqlDbType.Int, 4))
        UpdateCmd.Parameters.Add(New SqlClient.SqlParameter("@fk_Agency", SqlDbType.Int, 4))
        UpdateCmd.Parameters.Add(New SqlClient.SqlParameter("@SpecificInfo", SqlDbType.VarChar, 100))
        UpdateCmd.Parameters.Add(New SqlClient.SqlParameter("@CaseNumber", SqlDbType.VarChar, 50))
        UpdateCmd.Parameters.Add(New SqlClient.SqlParameter("@Note", SqlDbType.VarChar, 500))
        UpdateCmd.Parameters.Add(New SqlClient.SqlParameter("@ContactId", SqlDbType.VarChar, 50))
        UpdateCmd.Parameters.Add(New SqlClient.SqlParameter("@ContactName", SqlDbType.VarChar, 50))
        UpdateCmd.Parameters.Add(New SqlClient.SqlParameter("@ContactTime", SqlDbType.SmallDateTime, 4))
        UpdateCmd.Parameters.Add(New SqlClient.SqlParameter("@ArrivalTime", SqlDbType.SmallDateTime, 4))
        UpdateCmd.Parameters.Add(New SqlClient.SqlParameter("@ClearedTime", SqlDbType.SmallDateTime, 4))
        ' Id must be integer text by this point: either the key written by InsertExternalAgencyXml
        ' just before, or a key stored by an earlier sync.
        UpdateCmd.Parameters(0).Value = CInt(xmlExternalAgencyInfo.GetAttribute("Id"))
        UpdateCmd.Parameters(1).Value = CInt(xmlReportMainInfo.GetAttribute("RecorderId"))
        Dim xNode As XmlElement
        xNode = xmlExternalAgencyInfo.SelectSingleNode("ExternalAgency")
        Dim AgencyId = xNode.GetAttribute("Id")
        If Not (AgencyId = "-1") Then
            UpdateCmd.Parameters(2).Value = CInt(AgencyId)
        End If
        Dim xSpecificInfo As String
        xSpecificInfo = xmlExternalAgencyInfo.SelectSingleNode("SpecificInformation").InnerText
        If xSpecificInfo IsNot String.Empty Then
            UpdateCmd.Parameters(3).Value = xSpecificInfo
        End If
        Dim xCaseNumber As String
        xCaseNumber = xmlExternalAgencyInfo.SelectSingleNode("ReferencedExternalReportNumber").InnerText
        If xCaseNumber IsNot String.Empty Then
            UpdateCmd.Parameters(4).Value = xCaseNumber
        End If
        Dim xNote As String
        xNote = xmlExternalAgencyInfo.SelectSingleNode("Note").InnerText
        If xNote IsNot String.Empty Then
            UpdateCmd.Parameters(5).Value = xNote
        End If
        Dim BadgeNumber As String
        BadgeNumber = xmlExternalAgencyInfo.SelectSingleNode("BadgeNumber").InnerText
        If BadgeNumber IsNot String.Empty Then
            UpdateCmd.Parameters("@ContactId").Value = BadgeNumber
        End If
        Dim xPersonContacted As String
        xPersonContacted = xmlExternalAgencyInfo.SelectSingleNode("PersonContacted").InnerText
        If xPersonContacted IsNot String.Empty Then
            UpdateCmd.Parameters("@ContactName").Value = xPersonContacted
        End If
        Dim xContacted As XmlElement
        xContacted = xmlExternalAgencyInfo.SelectSingleNode("Contacted")
        Dim xContactedTime As String
        Dim xContactedDate As String
        xContactedDate = xContacted.SelectSingleNode("Date").InnerText
        xContactedTime = xContacted.SelectSingleNode("Time").InnerText
        xContactedTime = CheckTimeFormat(xContactedTime)
        If Not xContactedDate Is String.Empty And Not xContactedTime Is String.Empty Then
            Dim ContactedDateTime
            ContactedDateTime = xContactedDate & " " & xContactedTime
            Dim xContactedDateTime As DateTime = DateTime.Parse(ContactedDateTime)
            UpdateCmd.Parameters("@ContactTime").Value = xContactedDateTime
        End If
        Dim xArrived As XmlElement
        xArrived = xmlExternalAgencyInfo.SelectSingleNode("Arrived")
        Dim xArrivedDate As String
        Dim xArrivedTime As String
        xArrivedDate = xArrived.SelectSingleNode("Date").InnerText
        xArrivedTime = xArrived.SelectSingleNode("Time").InnerText
        xArrivedTime = CheckTimeFormat(xArrivedTime)
        If Not xArrivedDate Is String.Empty And Not xArrivedTime Is String.Empty Then
            Dim ArrivedDateTime
            ArrivedDateTime = xArrivedDate & " " & xArrivedTime
            Dim xArrivedDateTime As DateTime = DateTime.Parse(ArrivedDateTime)
            UpdateCmd.Parameters("@ArrivalTime").Value = xArrivedDateTime
        End If
        Dim xCleared As XmlElement
        xCleared = xmlExternalAgencyInfo.SelectSingleNode("Cleared")
        Dim xClearedDate As String
        Dim xClearedTime As String
        xClearedDate = xCleared.SelectSingleNode("Date").InnerText
        xClearedTime = xCleared.SelectSingleNode("Time").InnerText
        xClearedTime = CheckTimeFormat(xClearedTime)
        If Not xClearedDate Is String.Empty And Not xClearedTime Is String.Empty Then
            Dim ClearedDateTime
            ClearedDateTime = xClearedDate & " " & xClearedTime
            Dim xClearedDateTime As DateTime = DateTime.Parse(ClearedDateTime)
            UpdateCmd.Parameters("@ClearedTime").Value = xClearedDateTime
        End If
        Try
            Sqlconnection1.Open()
            UpdateCmd.ExecuteNonQuery()
            Sqlconnection1.Close()
        Finally
            If Sqlconnection1.State = Data.ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Deletes one external agency entry through ReportAgencyDelete by its Id, together with the
    ''' recording user. For an entry inserted in the same pass, that Id is the freshly returned key.
    ''' </summary>
    Private Sub DeleteExternalAgencyXml(ByVal xmlExternalAgencyInfo As XmlElement, ByVal xmlReportMainInfo As XmlElement)
        Dim DeleteCmd As New SqlClient.SqlCommand()
        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        DeleteCmd.Connection = Sqlconnection1
        DeleteCmd.CommandText = "dbo.[ReportAgencyDelete]"
        DeleteCmd.CommandType = CommandType.StoredProcedure
        DeleteCmd.Parameters.Add(New SqlClient.SqlParameter("@fk_user", SqlDbType.Int, 4))
        DeleteCmd.Parameters.Add(New SqlClient.SqlParameter("@fk_reportagency", SqlDbType.Int, 4))
        DeleteCmd.Parameters(0).Value = CInt(xmlReportMainInfo.GetAttribute("RecorderId"))
        DeleteCmd.Parameters(1).Value = CInt(xmlExternalAgencyInfo.GetAttribute("Id"))
        Try
            Sqlconnection1.Open()
            DeleteCmd.ExecuteNonQuery()
            Sqlconnection1.Close()
        Finally
            If Sqlconnection1.State = Data.ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Synchronizes the report's single Clerydata element and its two child lists. The incident is
    ''' inserted only when its Id attribute is empty. It is then always updated, the report's link
    ''' and review flag are updated, and finally the offender and crime lists are rebuilt. Every
    ''' step after the insert reads Clerydata's Id, so the insert must come first.
    ''' </summary>
    Private Sub SyncCleryDataXml(ByVal xmlReport As XmlElement)
        Dim xmlReportMainInfo As XmlElement
        xmlReportMainInfo = xmlReport.SelectSingleNode("ReportMainInfo")
        Dim xmlClerydata As XmlElement
        Dim xmlClerydataId As String
        xmlClerydata = xmlReport.SelectSingleNode("Clerydata")
        xmlClerydataId = xmlClerydata.GetAttribute("Id")
        ' GetAttribute returns String.Empty when the attribute is absent, so a Clerydata element
        ' without an Id counts as not yet stored.
        If xmlClerydataId Is String.Empty Then
            InsertCleryXml(xmlClerydata, xmlReportMainInfo)
        End If
        ' This runs right after a fresh insert as well, re-sending the same flags with the key
        ' just written.
        UpdateCleryxml(xmlClerydata, xmlReportMainInfo) 'Update clery incident
        UpdateReportCleryXml(xmlClerydata, xmlReportMainInfo) 'Update report clery info

        'Sync Clery offenders
        SyncCleryOffenderXml(xmlClerydata, xmlReportMainInfo)

        'Sync Clery offences
        SyncCleryCrimeXml(xmlClerydata, xmlReportMainInfo)

    End Sub
    ''' <summary>
    ''' Creates the Clery incident for the report through ReportCleryIncidentInsert. Six bias flags,
    ''' the student-housing flag and the Other flag are sent as True only for the exact text "True",
    ''' and the location code uses the -1 rule. The returned key becomes Clerydata's Id, which every
    ''' later Clery call uses.
    ''' </summary>
    Private Sub InsertCleryXml(ByVal xmlClerydata As XmlElement, ByVal xmlReportMainInfo As XmlElement)
        Dim InsertCmd As New SqlClient.SqlCommand
        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        With InsertCmd
            .Connection = Sqlconnection1
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ReportCleryIncidentInsert"
            Dim RetValue As String
            'Variables used for the population of the working table
            .Parameters.Add("@fk_User", SqlDbType.Int, 4)
            .Parameters.Add("@fk_Report", SqlDbType.UniqueIdentifier, 16)
            .Parameters.Add("@IsRaceRelated", SqlDbType.Bit, 1)
            .Parameters.Add("@IsSexualOrientRelated", SqlDbType.Bit, 1)
            .Parameters.Add("@IsGenderRelated", SqlDbType.Bit, 1)
            .Parameters.Add("@IsEthnicityRelated", SqlDbType.Bit, 1)
            .Parameters.Add("@IsReligionRelated", SqlDbType.Bit, 1)
            .Parameters.Add("@IsDisabilityRelated", SqlDbType.Bit, 1)
            .Parameters.Add("@IsStudentHousing", SqlDbType.Bit, 1)
            .Parameters.Add("@LocationCode", SqlDbType.Int, 4)
            .Parameters.Add("@IsOther", SqlDbType.Bit, 1)

            ' Indexes follow the Add order: 2 to 7 are the six bias flags, 8 is @IsStudentHousing,
            ' 9 is @LocationCode and 10 is @IsOther. The location code is set before the housing
            ' flag but still lands at index 9.
            .Parameters(0).Value = CInt(xmlReportMainInfo.GetAttribute("RecorderId"))
            .Parameters(1).Value = New System.Guid(xmlReportMainInfo.GetAttribute("ReportId"))
            Dim xRace As String
            xRace = xmlClerydata.SelectSingleNode("Race").InnerText
            If xRace = "True" Then
                .Parameters(2).Value = True
            Else
                .Parameters(2).Value = False
            End If
            Dim xSexualOrientation As String
            xSexualOrientation = xmlClerydata.SelectSingleNode("SexualOrientation").InnerText
            If xSexualOrientation = "True" Then
                .Parameters(3).Value = True
            Else
                .Parameters(3).Value = False
            End If
            Dim xGender As String
            xGender = xmlClerydata.SelectSingleNode("Gender").InnerText
            If xGender = "True" Then
                .Parameters(4).Value = True
            Else
                .Parameters(4).Value = False
            End If
            Dim xEthinicity As String
            xEthinicity = xmlClerydata.SelectSingleNode("Ethinicity").InnerText
            If xEthinicity = "True" Then
                .Parameters(5).Value = True
            Else
                .Parameters(5).Value = False
            End If
            Dim xReligion As String
            xReligion = xmlClerydata.SelectSingleNode("Religion").InnerText
            If xReligion = "True" Then
                .Parameters(6).Value = True
            Else
                .Parameters(6).Value = False
            End If
            Dim xDisability As String
            xDisability = xmlClerydata.SelectSingleNode("Disability").InnerText
            If xDisability = "True" Then
                .Parameters(7).Value = True
            Else
                .Parameters(7).Value = False
            End If

            Dim xmlLocationData As XmlElement
            xmlLocationData = xmlClerydata.SelectSingleNode("LocationData")
            Dim xmlLocationDataId = xmlLocationData.GetAttribute("Id")
            If Not (xmlLocationDataId = "-1") Then
                .Parameters(9).Value = CInt(xmlLocationDataId)
            End If
            Dim xIsStudentHousing As String
            xIsStudentHousing = xmlClerydata.SelectSingleNode("IsStudentHousing").InnerText
            If xIsStudentHousing = "True" Then
                .Parameters(8).Value = True
            Else
                .Parameters(8).Value = False
            End If
            Dim xOther As String
            xOther = xmlClerydata.SelectSingleNode("Other").InnerText
            If xOther = "True" Then
                .Parameters(10).Value = True
            Else
                .Parameters(10).Value = False
            End If

            Try
                Sqlconnection1.Open()
                ' The first column of the result becomes Id. No IsUpdatedDB flag is used for
                ' Clerydata; the presence of an Id is the only marker of a stored incident.
                RetValue = .ExecuteScalar().ToString()
                xmlClerydata.SetAttribute("Id", RetValue)
            Finally
                ' This method closes the connection only in the Finally, which runs on success as
                ' well as on failure.
                If Sqlconnection1.State = Data.ConnectionState.Open Then
                    Sqlconnection1.Close()
                End If
            End Try
        End With
    End Sub
    Private Sub UpdateCleryxml(ByVal xmlClerydata As XmlElement, ByVal xmlReportMainInfo As XmlElement)
        Dim UpdateCmd As New SqlClient.SqlCommand
        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        With UpdateCmd
            .Connection = Sqlconnection1
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ReportCleryIncidentUpdate"
            'Variables used for the population of the working table
            .Parameters.Add("@fk_User", SqlDbType.Int, 4)
            .Parameters.Add("@fk_Report", SqlDbType.UniqueIdentifier, 16)
            .Parameters.Add("@pk_CleryIncident", SqlDbType.Int, 4)
            .Parameters.Add("@IsRaceRelated", SqlDbType.Bit, 1)
            .Parameters.Add("@IsSexualOrientRelated", SqlDbType.Bit, 1)
            .Parameters.Add("@IsGenderRelated", SqlDbType.Bit, 1)
            .Parameters.Add("@IsEthnicityRelated", SqlDbType.Bit, 1)
            .Parameters.Add("@IsReligionRelated", SqlDbType.Bit, 1)
            .Parameters.Add("@IsDisabilityRelated", SqlDbType.Bit, 1)
            .Parameters.Add("@IsStudentHousing", SqlDbType.Bit, 1)
            .Parameters.Add("@LocationCode", SqlDbType.Int, 4)
            .Parameters.Add("@IsOther", SqlDbType.Bit, 1)
            .Parameters(0).Value = CInt(xmlReportMainInfo.GetAttribute("RecorderId"))
            .Parameters(1).Value = New System.Guid(xmlReportMainInfo.GetAttribute("ReportId"))
            ' Clerydata's Id must be integer text here. After a failed insert it is still empty,
            ' and CInt throws.
            .Parameters(2).Value = CInt(xmlClerydata.GetAttribute("Id"))
            Dim xRace As String
            xRace = xmlClerydata.SelectSingleNode("Race").InnerText
            If xRace = "True" Then
                .Parameters(3).Value = True
            Else
                .Parameters(3).Value = False
            End If
            Dim xSexualOrientation As String
            xSexualOrientation = xmlClerydata.SelectSingleNode("SexualOrientation").InnerText
            If xSexualOrientation = "True" Then
                .Parameters(4).Value = True
            Else
                .Parameters(4).Value = False
            End If
            Dim xGender As String
            xGender = xmlClerydata.SelectSingleNode("Gender").InnerText
            If xGender = "True" Then
                .Parameters(5).Value = True
            Else
                .Parameters(5).Value = False
            End If
            Dim xEthinicity As String
            xEthinicity = xmlClerydata.SelectSingleNode("Ethinicity").InnerText
            If xEthinicity = "True" Then
                .Parameters(6).Value = True
            Else
                .Parameters(6).Value = False
            End If
            Dim xReligion As String
            xReligion = xmlClerydata.SelectSingleNode("Religion").InnerText
            If xReligion = "True" Then
                .Parameters(7).Value = True
            Else
                .Parameters(7).Value = False
            End If
            Dim xDisability As String
            xDisability = xmlClerydata.SelectSingleNode("Disability").InnerText
            If xDisability = "True" Then
                .Parameters(8).Value = True
            Else
                .Parameters(8).Value = False
            End If
            Dim xmlLocationData As XmlElement
            xmlLocationData = xmlClerydata.SelectSingleNode("LocationData")
            Dim xmlLocationDataId = xmlLocationData.GetAttribute("Id")
            If Not (xmlLocationDataId = "-1") Then
                .Parameters(10).Value = CInt(xmlLocationDataId)
            End If
            Dim xIsStudentHousing As String
            xIsStudentHousing = xmlClerydata.SelectSingleNode("IsStudentHousing").InnerText
            If xIsStudentHousing = "True" Then
                .Parameters(9).Value = True
            Else
                .Parameters(9).Value = False
            End If
            Dim xOther As String
            xOther = xmlClerydata.SelectSingleNode("Other").InnerText
            If xOther = "True" Then
                .Parameters(11).Value = True
            Else
                .Parameters(11).Value = False
            End If

            Try
                Sqlconnection1.Open()
                .ExecuteNonQuery()
            Finally
                If Sqlconnection1.State = Data.ConnectionState.Open Then
                    Sqlconnection1.Close()
                End If
            End Try
        End With
    End Sub
    ''' <summary>
    ''' Updates the report's own Clery fields through ReportCleryUpdate. It sets the link to the
    ''' Clery incident by its Id and the reviewed flag taken from MarkCleryInformation, which is
    ''' True only for the exact text "True".
    ''' </summary>
    Private Sub UpdateReportCleryXml(ByVal xmlClerydata As XmlElement, ByVal xmlReportMainInfo As XmlElement)
        Dim UpdateCmd As New SqlClient.SqlCommand
        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        With UpdateCmd
            .Connection = Sqlconnection1
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ReportCleryUpdate"
            'Variables used for the population of the working table
            .Parameters.Add("@fk_User", SqlDbType.Int, 4)
            .Parameters.Add("@fk_Report", SqlDbType.UniqueIdentifier, 16)
            .Parameters.Add("@fk_CleryIncident", SqlDbType.Int, 4)
            .Parameters.Add("@IsCleryReviewed", SqlDbType.Bit, 1)
            .Parameters(0).Value = CInt(xmlReportMainInfo.GetAttribute("RecorderId"))
            .Parameters(1).Value = New System.Guid(xmlReportMainInfo.GetAttribute("ReportId"))
            .Parameters(2).Value = CInt(xmlClerydata.GetAttribute("Id"))
            Dim xMark As String
            xMark = xmlClerydata.SelectSingleNode("MarkCleryInformation").InnerText()
            If xMark = "True" Then
                .Parameters(3).Value = True
            Else
                .Parameters(3).Value = False
            End If
            Try
                Sqlconnection1.Open()
                .ExecuteNonQuery()
                Sqlconnection1.Close()
            Finally
                If Sqlconnection1.State = Data.ConnectionState.Open Then
                    Sqlconnection1.Close()
                End If
            End Try
        End With
    End Sub
    ''' <summary>
    ''' Rebuilds the Clery offender list rather than reconciling it item by item. The existing
    ''' offenders for the incident are cleared first, then every Person whose IsDeleted is exactly
    ''' "False" is inserted again. Clearing must come before the loop; otherwise rows from earlier
    ''' syncs would remain beside the re-inserted ones.
    ''' </summary>
    Private Sub SyncCleryOffenderXml(ByVal xmlClerydata As XmlElement, ByVal xmlReportMainInfo As XmlElement)
        Dim xOffenderList As XmlElement
        Dim xOffenderNodes As XmlNodeList
        Dim xOffenderNode As XmlElement
        Dim xOffenderCount As Object
        Dim i As Integer
        xOffenderList = xmlClerydata.SelectSingleNode("OffenderList")
        xOffenderNodes = xOffenderList.SelectNodes("Person")
        xOffenderCount = xOffenderNodes.Count()
        'First make all previous cleryoffenders inactive 
        DeleteCleryOffenderXml(xmlClerydata, xmlReportMainInfo)
        ' The count is Object, so CInt turns the late-bound subtraction back into an Integer
        ' bound. Zero offenders gives 0 To -1 and no inserts.
        For i = 0 To CInt(xOffenderCount - 1)
            xOffenderNode = xOffenderNodes(i)
            Dim xIsDeleted As String
            xIsDeleted = xOffenderNode.GetAttribute("IsDeleted")
            ' Only "False" re-inserts. A Person with no IsDeleted attribute reads as "" and is
            ' dropped along with the deleted ones.
            If xIsDeleted = "False" Then
                InsertCleryOffenderXml(xOffenderNode, xmlClerydata, xmlReportMainInfo)
            End If
        Next
    End Sub



    ''' <summary>
    ''' Inserts one Clery offender through CleryIncidentOffenderInsert. Each of the Alcohol, Drug
    ''' and Weapon children holds Arrested and Referred texts, giving six bits that are True only
    ''' for "True". The returned key is written to the Person's Id, and IsUpdatedDB is set to
    ''' "True".
    ''' </summary>
    Private Sub InsertCleryOffenderXml(ByVal xmlOffender As XmlElement, ByVal xmlClerydata As XmlElement, ByVal xmlReportMainInfo As XmlElement)

        Dim iCleryOffender As String

        Dim Sqlcommand1 As New SqlCommand
        Sqlconnection1.ConnectionString = Application("SQLConnectionString")

        Dim strAlchArresed As String
        Dim strAlchReferred As String
        Dim strDrugArrested As String
        Dim strDrugReferred As String
        Dim strWeaponArrested As String
        Dim strWeaponReferred As String

        Dim xmlAlchohol As XmlElement
        Dim xmlDrugs As XmlElement
        Dim xmlWeapons As XmlElement

        With Sqlcommand1
            .Connection = Sqlconnection1
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CleryIncidentOffenderInsert"
            .Parameters.Add("@fk_User", SqlDbType.Int, 4)
            .Parameters.Add("@fk_CleryIncident", SqlDbType.Int, 4)
            .Parameters.Add("@IsAlchArrest", SqlDbType.Bit, 1)
            .Parameters.Add("@IsAlchRefer", SqlDbType.Bit, 1)
            .Parameters.Add("@IsDrugArrest", SqlDbType.Bit, 1)
            .Parameters.Add("@IsDrugRefer", SqlDbType.Bit, 1)
            .Parameters.Add("@IsWeaponArrest", SqlDbType.Bit, 1)
            .Parameters.Add("@IsWeaponRefer", SqlDbType.Bit, 1)

            Try
                .Parameters(0).Value = CInt(xmlReportMainInfo.GetAttribute("RecorderId"))
                ' The offender is attached by Clerydata's Id, not by the report, so InsertCleryXml
                ' must already have produced that Id.
                .Parameters(1).Value = CInt(xmlClerydata.GetAttribute("Id"))

                xmlAlchohol = xmlOffender.SelectSingleNode("Alcohol")
                strAlchArresed = xmlAlchohol.SelectSingleNode("Arrested").InnerText
                strAlchReferred = xmlAlchohol.SelectSingleNode("Referred").InnerText

                If strAlchArresed = "True" Then

                    .Parameters(2).Value = True
                Else
                    .Parameters(2).Value = False
                End If

                If strAlchReferred = "True" Then
                    .Parameters(3).Value = True
                Else
                    .Parameters(3).Value = False
                End If

                xmlDrugs = xmlOffender.SelectSingleNode("Drug")
                strDrugArrested = xmlDrugs.SelectSingleNode("Arrested").InnerText
                strDrugReferred = xmlDrugs.SelectSingleNode("Referred").InnerText

                If strDrugArrested = "True" Then

                    .Parameters(4).Value = True
                Else
                    .Parameters(4).Value = False
                End If


                If strDrugReferred = "True" Then
                    .Parameters(5).Value = True
                Else
                    .Parameters(5).Value = False
                End If


                xmlWeapons = xmlOffender.SelectSingleNode("Weapon")
                strWeaponArrested = xmlWeapons.SelectSingleNode("Arrested").InnerText
                strWeaponReferred = xmlWeapons.SelectSingleNode("Referred").InnerText

                If strWeaponArrested = "True" Then

                    .Parameters(6).Value = True
                Else
                    .Parameters(6).Value = False
                End If


                If strWeaponReferred = "True" Then
                    .Parameters(7).Value = True
                Else
                    .Parameters(7).Value = False
                End If

                Sqlconnection1.Open()
                ' The first column of ExecuteScalar's result becomes the offender's Id. Since the
                ' list is cleared on every sync, this Id identifies only the row created now.
                iCleryOffender = Sqlcommand1.ExecuteScalar.ToString
                xmlOffender.SetAttribute("Id", iCleryOffender)
                xmlOffender.SetAttribute("IsUpdatedDB", "True")
                Sqlconnection1.Close()

            Finally
                If Sqlconnection1.State = ConnectionState.Open Then Sqlconnection1.Close()
            End Try

        End With

    End Sub


    ''' <summary>
    ''' Removes every offender of the Clery incident at once by calling CleryIncidentOffenderClear
    ''' with Clerydata's Id. This is what makes SyncCleryOffenderXml a clear-and-rebuild rather than
    ''' a per-item delete.
    ''' </summary>
    Private Sub DeleteCleryOffenderXml(ByVal xmlClerydata As XmlElement, ByVal xmlReportMainInfo As XmlElement)

        Dim Sqlcommand1 As New SqlCommand
        Sqlconnection1.ConnectionString = Application("SQLConnectionString")

        With Sqlcommand1
            .CommandText = "CleryIncidentOffenderClear"
            .Connection = Sqlconnection1
            .CommandType = CommandType.StoredProcedure

            .Parameters.Add("@fk_User", SqlDbType.Int, 4)
            .Parameters.Add("@fk_CleryIncident", SqlDbType.Int, 4)

            .Parameters(0).Value = CInt(xmlReportMainInfo.GetAttribute("RecorderId"))
            .Parameters(1).Value = CInt(xmlClerydata.GetAttribute("Id"))

            Try
                Sqlconnection1.Open()

                .ExecuteNonQuery()

                Sqlconnection1.Close()
            Finally
                If Sqlconnection1.State = ConnectionState.Open Then Sqlconnection1.Close()
            End Try
        End With
    End Sub

    ''' <summary>
    ''' Rebuilds the Clery crime list the same way as the offenders: it clears all crimes of the
    ''' incident, then inserts each Crime whose IsDeleted is exactly "False".
    ''' </summary>
    Private Sub SyncCleryCrimeXml(ByVal xmlClerydata As XmlElement, ByVal xmlReportMainInfo As XmlElement)

        Dim lCrimeCount As Integer
        Dim i As Integer
        Dim xmlCrimeList As XmlElement
        Dim xmlCleryCrime As XmlElement

        Dim strDelete As String

        xmlCrimeList = xmlClerydata.SelectSingleNode("CrimeList")

        Dim xmlCrimeAll As XmlNodeList = xmlCrimeList.SelectNodes("Crime")
        ' lCrimeCount is a typed Integer here, so the bound is computed directly. No crimes means
        ' no iterations.
        lCrimeCount = xmlCrimeAll.Count

        DeleteCleryCrimeXml(xmlClerydata, xmlReportMainInfo)

        For i = 0 To lCrimeCount - 1
            xmlCleryCrime = xmlCrimeAll(i)
            strDelete = xmlCleryCrime.GetAttribute("IsDeleted")
            If strDelete = "False" Then
                InsertCleryCrimeXml(xmlCleryCrime, xmlClerydata, xmlReportMainInfo)
            End If

        Next

    End Sub


    ''' <summary>
    ''' Inserts one Clery crime through CleryIncidentCrimeInsert. It sends the crime code from
    ''' CrimeCode's Id, where -1 leaves it unset, and the free-text description, where blank leaves
    ''' it unset. The returned key and IsUpdatedDB "True" are written back to the Crime element.
    ''' </summary>
    Private Sub InsertCleryCrimeXml(ByVal xmlCrime As XmlElement, ByVal xmlClerydata As XmlElement, ByVal xmlReportMainInfo As XmlElement)
        Dim iCleryCrimeId As String

        Dim Sqlcommand1 As New SqlCommand
        Sqlconnection1.ConnectionString = Application("SQLConnectionString")

        Dim lCrimeCode As Object
        Dim strCrimeDesc As String
        Dim xmlCrimeCode As XmlElement

        With Sqlcommand1
            .Connection = Sqlconnection1
            .CommandType = CommandType.StoredProcedure
            .CommandText = "CleryIncidentCrimeInsert"
            .Parameters.Add("@fk_User", SqlDbType.Int, 4)
            .Parameters.Add("@fk_CleryIncident", SqlDbType.Int, 4)
            .Parameters.Add("@CrimeCode", SqlDbType.Int, 4)
            .Parameters.Add("@CrimeDesc", SqlDbType.VarChar, 100)
            Try


                .Parameters(0).Value = CInt(xmlReportMainInfo.GetAttribute("RecorderId"))
                .Parameters(1).Value = CInt(xmlClerydata.GetAttribute("Id"))
                xmlCrimeCode = xmlCrime.SelectSingleNode("CrimeCode")

                'temporary fix.
                lCrimeCode = xmlCrimeCode.GetAttribute("Id")

                ' lCrimeCode is Object, so both the -1 comparison and the CInt are late-bound.
                If Not (lCrimeCode = "-1") Then
                    .Parameters(2).Value = CInt(lCrimeCode)
                End If

                strCrimeDesc = xmlCrime.SelectSingleNode("CrimeDesc").InnerText
                If strCrimeDesc IsNot String.Empty Then
                    .Parameters(3).Value = strCrimeDesc
                End If

                Sqlconnection1.Open()
                iCleryCrimeId = .ExecuteScalar.ToString
                xmlCrime.SetAttribute("Id", iCleryCrimeId)
                xmlCrime.SetAttribute("IsUpdatedDB", "True")
                Sqlconnection1.Close()
            Finally
                If Sqlconnection1.State = ConnectionState.Open Then Sqlconnection1.Close()
            End Try

        End With

    End Sub


    ''' <summary>
    ''' Clears every crime of the Clery incident through CleryIncidentCrimeClear, keyed by
    ''' Clerydata's Id. It is the first half of the rebuild in SyncCleryCrimeXml.
    ''' </summary>
    Private Sub DeleteCleryCrimeXml(ByVal xmlClerydata As XmlElement, ByVal xmlReportMainInfo As XmlElement)

        Dim Sqlcommand1 As New SqlCommand
        Sqlconnection1.ConnectionString = Application("SQLConnectionString")

        With Sqlcommand1
            .CommandText = "CleryIncidentCrimeClear"
            .Connection = Sqlconnection1
            .CommandType = CommandType.StoredProcedure

            .Parameters.Add("@fk_User", SqlDbType.Int, 4)
            .Parameters.Add("@fk_CleryIncident", SqlDbType.Int, 4)

            .Parameters(0).Value = CInt(xmlReportMainInfo.GetAttribute("RecorderId"))
            .Parameters(1).Value = CInt(xmlClerydata.GetAttribute("Id"))

            Try
                Sqlconnection1.Open()

                .ExecuteNonQuery()

                Sqlconnection1.Close()
            Finally
                If Sqlconnection1.State = ConnectionState.Open Then Sqlconnection1.Close()
            End Try
        End With

    End Sub


    ''' <summary>
    ''' Synchronizes every Contact of the report and the data hanging from it. For each contact it
    ''' inserts when IsNewContact is "True", which writes NewentityId, and always updates. For Type
    ''' "100" it syncs the injury, arrest, trespass and restraining details whose Has... flags are
    ''' "True", then the additional-info lists. It syncs phones for Types "100" and "101", and
    ''' deletes last when IsDeleted is "True". Other report sections read NewentityId, so this must
    ''' run before them.
    ''' </summary>
    Private Sub SyncContactsXml(ByVal xmlReport As XmlElement)
        Dim xmlReportMainInfo As XmlElement
        Dim lContactCount As Integer
        Dim i As Integer
        Dim xmlContactList As XmlElement
        Dim xmlContact As XmlElement
        Dim strEntityType As String
        Dim strEntityId As String
        Dim strNewContact As String
        Dim strDelete As String

        Dim xmlContactsEntity As XmlElement

        Dim xmlPersonPhone As XmlElement

        Dim strArrested As String
        Dim strInjuredInfo As String
        Dim strTressPasserInfo As String
        Dim strRestrainingInfo As String

        Dim xmlEntityArrested As XmlElement
        Dim xmlEntityInjuryInfo As XmlElement
        Dim xmlEntityTressPasserInfo As XmlElement
        Dim xmlEntityRestrainingInfo As XmlElement
        Dim xmlEntityAdditionalInfo As XmlElement

        Dim xmlEntityDistinguishingFeatures As XmlElement
        Dim xmlEntityKnownAssociates As XmlElement
        Dim xmlEntityCautions As XmlElement
        Dim xmlEntityNickNames As XmlElement
        Dim xmlEntityOtherIdNumbers As XmlElement

        xmlReportMainInfo = xmlReport.SelectSingleNode("ReportMainInfo")
        xmlContactList = xmlReport.SelectSingleNode("Contacts")

        ' The report must have a Contacts element; a missing one makes xmlContactList Nothing, and
        ' this call throws.
        Dim xmlContactListAll As XmlNodeList = xmlContactList.SelectNodes("Contact")
        lContactCount = xmlContactListAll.Count

        For i = 0 To lContactCount - 1
            xmlContact = xmlContactListAll(i)

            strEntityId = xmlContact.GetAttribute("entityId")
            strNewContact = xmlContact.GetAttribute("IsNewContact")
            strDelete = xmlContact.GetAttribute("IsDeleted")

            xmlContactsEntity = xmlContact.SelectSingleNode("Entity")
            ' Type is read from the Entity child and compared as text. Values other than "100" and
            ' "101" still get the insert, update and delete, but no sub-sections or phones.
            strEntityType = xmlContactsEntity.GetAttribute("Type")

            ' InsertEntityXml writes NewentityId on the Contact. The update just after and every
            ' sub-section call read that attribute for new contacts.
            If strNewContact = "True" Then
                InsertEntityXml(xmlContact, xmlReportMainInfo)
            End If

            ' This runs for every contact, new or not, so inserted contacts are immediately
            ' updated with the same fields.
            UpdateEntityXml(xmlContact, xmlReportMainInfo)


            ' Type "100" contacts must carry Arrested, InjuryInfo, TressPasserInfo,
            ' RestrainingInfo and AdditionalInfo children. If any is missing, the attribute reads
            ' below throw.
            If strEntityType = "100" Then

                xmlEntityArrested = xmlContact.SelectSingleNode("Arrested")
                xmlEntityInjuryInfo = xmlContact.SelectSingleNode("InjuryInfo")
                xmlEntityTressPasserInfo = xmlContact.SelectSingleNode("TressPasserInfo")
                xmlEntityRestrainingInfo = xmlContact.SelectSingleNode("RestrainingInfo")
                xmlEntityAdditionalInfo = xmlContact.SelectSingleNode("AdditionalInfo")

                strInjuredInfo = xmlEntityInjuryInfo.GetAttribute("HasInjuryInfo")
                If strInjuredInfo = "True" Then
                    ' Each detail section is sent only when its Has... attribute is exactly
                    ' "True". A section with any other value is skipped, and its stored data is
                    ' left untouched.
                    SyncInjuryXml(xmlEntityInjuryInfo, xmlContact, xmlReportMainInfo)
                End If

                strArrested = xmlEntityArrested.GetAttribute("HasArrestedInfo")

                If strArrested = "True" Then
                    ' SyncArrestXml also syncs the officer force list after updating the arrest.
                    SyncArrestXml(xmlEntityArrested, xmlContact, xmlReportMainInfo)
                End If

                strTressPasserInfo = xmlEntityTressPasserInfo.GetAttribute("HasTressPasserInfo")
                If strTressPasserInfo = "True" Then
                    SyncTressPasserXml(xmlEntityTressPasserInfo, xmlContact, xmlReportMainInfo)
                End If

                strRestrainingInfo = xmlEntityRestrainingInfo.GetAttribute("HasRestrainingInfo")
                If strRestrainingInfo = "True" Then
                    SyncRestrainingXml(xmlEntityRestrainingInfo, xmlContact, xmlReportMainInfo)
                End If

                xmlEntityDistinguishingFeatures = xmlEntityAdditionalInfo.SelectSingleNode("DistinguishingFeatures")
                xmlEntityKnownAssociates = xmlEntityAdditionalInfo.SelectSingleNode("KnownAssociates")
                xmlEntityCautions = xmlEntityAdditionalInfo.SelectSingleNode("Cautions")
                xmlEntityNickNames = xmlEntityAdditionalInfo.SelectSingleNode("NickNames")
                xmlEntityOtherIdNumbers = xmlEntityAdditionalInfo.SelectSingleNode("OtherIdNumbers")
                ' The five additional-info lists are synced for every Type "100" contact. Each
                ' call receives the contact, so new contacts can be keyed by NewentityId.
                SyncEntityDistinguishingFeature(xmlEntityDistinguishingFeatures, xmlContact, xmlReportMainInfo)
                SyncKnownAssociates(xmlEntityKnownAssociates, xmlContact, xmlReportMainInfo)
                SyncEntityCautions(xmlEntityCautions, xmlContact, xmlReportMainInfo)
                SyncEntityNickName(xmlEntityNickNames, xmlContact, xmlReportMainInfo)
                SyncEntityIdNumbers(xmlEntityOtherIdNumbers, xmlContact, xmlReportMainInfo)

            End If

            ' get the whole person contactinformation area (phones, cells, faxes )
            If strEntityType = "100" Then
                ' Phones live at different paths depending on type: under
                ' Person/ContactInformation for "100" and under Business for "101".
                xmlPersonPhone = xmlContactsEntity.SelectSingleNode("Person/ContactInformation/Phones")
                SyncEntityPhoneXml(xmlPersonPhone, xmlContact, xmlReportMainInfo)

            ElseIf strEntityType = "101" Then

                ' contactBusinessPhone has no declared type, so it is Object. It is passed to the
                ' XmlElement parameter through an implicit conversion allowed by Option Strict
                ' Off.
                Dim contactBusinessPhone = xmlContactsEntity.SelectSingleNode("Business/Phones")
                SyncEntityPhoneXml(contactBusinessPhone, xmlContact, xmlReportMainInfo)

            End If

            'deleted field =true
            If strDelete = "True" Then
                ' The delete comes last, after all updates for the contact have been sent. It
                ' chooses NewentityId or entityId with the IsNewContact rule.
                DeleteEntity(xmlContact, xmlReportMainInfo)
            End If
        Next
    End Sub



    ''' <summary>
    ''' Creates one entity row through EntityInsert and records its key on both the Contact
    ''' (NewentityId) and its Entity (NewId). The person, business and agency-representative
    ''' subtrees are all read whatever the Type, so each Entity must contain Person, Business and
    ''' AgencyRepresentatives elements. Blank text and -1 Ids stay unset, Has... flags become bits,
    ''' and Height and ForceComments fall back to an explicit DBNull.
    ''' </summary>
    Private Sub InsertEntityXml(ByVal xmlContact As XmlElement, ByVal xmlReportMainInfo As XmlElement)
        Dim strEntityType As String

        Dim sqlcmd As SqlCommand = New SqlCommand
        Sqlconnection1.ConnectionString = CType(Application("SQLConnectionString"), String)
        sqlcmd.CommandText = "dbo.[EntityInsert]"
        sqlcmd.CommandType = CommandType.StoredProcedure
        sqlcmd.Connection = Sqlconnection1
        sqlcmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        sqlcmd.Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))
        sqlcmd.Parameters.Add(New SqlParameter("@fk_ContactType", SqlDbType.Int, 4))
        sqlcmd.Parameters.Add(New SqlParameter("@fk_EntityType", SqlDbType.Int, 4))
        sqlcmd.Parameters.Add(New SqlParameter("@FirstName", SqlDbType.VarChar, 50))
        sqlcmd.Parameters.Add(New SqlParameter("@MiddleName", SqlDbType.VarChar, 50))
        sqlcmd.Parameters.Add(New SqlParameter("@LastName", SqlDbType.VarChar, 50))
        sqlcmd.Parameters.Add(New SqlParameter("@DateOfBirth", SqlDbType.VarChar, 50))
        sqlcmd.Parameters.Add(New SqlParameter("@AgencyFirstName", SqlDbType.VarChar, 50))
        sqlcmd.Parameters.Add(New SqlParameter("@AgencyMiddleName", SqlDbType.VarChar, 50))
        sqlcmd.Parameters.Add(New SqlParameter("@AgencyLastName", SqlDbType.VarChar, 50))
        sqlcmd.Parameters.Add(New SqlParameter("@StreetNumber", SqlDbType.VarChar, 20))
        sqlcmd.Parameters.Add(New SqlParameter("@fk_Direction", SqlDbType.Int, 4))
        sqlcmd.Parameters.Add(New SqlParameter("@Street", SqlDbType.VarChar, 50))
        sqlcmd.Parameters.Add(New SqlParameter("@fk_StreetType", SqlDbType.Int, 4))
        sqlcmd.Parameters.Add(New SqlParameter("@Apartment", SqlDbType.VarChar, 50))
        sqlcmd.Parameters.Add(New SqlParameter("@City", SqlDbType.VarChar, 50))
        sqlcmd.Parameters.Add(New SqlParameter("@State", SqlDbType.VarChar, 5))
        sqlcmd.Parameters.Add(New SqlParameter("@ZIP", SqlDbType.VarChar, 20))
        sqlcmd.Parameters.Add(New SqlParameter("@BusinessStreetNumber", SqlDbType.VarChar, 20))
        sqlcmd.Parameters.Add(New SqlParameter("@Businessfk_Direction", SqlDbType.Int, 4))
        sqlcmd.Parameters.Add(New SqlParameter("@BusinessStreet", SqlDbType.VarChar, 50))
        sqlcmd.Parameters.Add(New SqlParameter("@Businessfk_StreetType", SqlDbType.Int, 4))
        sqlcmd.Parameters.Add(New SqlParameter("@BusinessApartment", SqlDbType.VarChar, 50))
        sqlcmd.Parameters.Add(New SqlParameter("@BusinessCity", SqlDbType.VarChar, 50))
        sqlcmd.Parameters.Add(New SqlParameter("@BusinessState", SqlDbType.VarChar, 5))
        sqlcmd.Parameters.Add(New SqlParameter("@BusinessZIP", SqlDbType.VarChar, 20))
        sqlcmd.Parameters.Add(New SqlParameter("@fk_Gender", SqlDbType.Int, 4))
        sqlcmd.Parameters.Add(New SqlParameter("@fk_Race", SqlDbType.Int, 4))
        sqlcmd.Parameters.Add(New SqlParameter("@fk_HairColor", SqlDbType.Int, 4))
        sqlcmd.Parameters.Add(New SqlParameter("@fk_EyeColor", SqlDbType.Int, 4))
        sqlcmd.Parameters.Add(New SqlParameter("@Height", SqlDbType.Int, 4))
        sqlcmd.Parameters.Add(New SqlParameter("@Weight", SqlDbType.Int, 4))
        sqlcmd.Parameters.Add(New SqlParameter("@DriversLicenseNumber", SqlDbType.VarChar, 50))
        sqlcmd.Parameters.Add(New SqlParameter("@DriversLicenseState", SqlDbType.VarChar, 50))
        sqlcmd.Parameters.Add(New SqlParameter("@Business", SqlDbType.VarChar, 50))
        sqlcmd.Parameters.Add(New SqlParameter("@Title", SqlDbType.VarChar, 50))
        sqlcmd.Parameters.Add(New SqlParameter("@BadgeNumber", SqlDbType.VarChar, 50))
        sqlcmd.Parameters.Add(New SqlParameter("@fk_Agency", SqlDbType.Int, 4))
        ' @ProxyID receives a fresh random GUID on every insert; it is not taken from the XML.
        sqlcmd.Parameters.Add(New SqlParameter("@ProxyID", SqlDbType.UniqueIdentifier, 16))
        sqlcmd.Parameters.Add(New SqlParameter("@fk_OffenderForce", SqlDbType.Int, 4))
        sqlcmd.Parameters.Add(New SqlParameter("@IsInjured", SqlDbType.Bit, 1))
        sqlcmd.Parameters.Add(New SqlParameter("@IsArrested", SqlDbType.Bit, 1))
        sqlcmd.Parameters.Add(New SqlParameter("@IsForceUsed", SqlDbType.Bit, 1))
        sqlcmd.Parameters.Add(New SqlParameter("@IsTrespasser", SqlDbType.Bit, 1))
        sqlcmd.Parameters.Add(New SqlParameter("@IsRestrained", SqlDbType.Bit, 1))

        sqlcmd.Parameters.Add(New SqlParameter("@SSNumber", SqlDbType.VarChar, 40))

        sqlcmd.Parameters.Add(New SqlParameter("@ForceComments", SqlDbType.VarChar, 500))

        sqlcmd.Parameters.Add(New SqlParameter("@RecordDate", SqlDbType.SmallDateTime, 8))
        ' @EncryptionKey is filled from ZENMERELGlobals in both the insert and the update, so each
        ' call carries the key along with the entity fields.
        sqlcmd.Parameters.Add(New SqlParameter("@EncryptionKey", SqlDbType.VarChar, 50))

        Dim xmlEntity As XmlElement
        xmlEntity = CType(xmlContact.SelectSingleNode("Entity"), XmlElement)
        strEntityType = xmlEntity.GetAttribute("Type")

        Dim xmlPerson As XmlElement
        xmlPerson = CType(xmlEntity.SelectSingleNode("Person"), XmlElement)

        Dim xmlBusiness As XmlElement
        xmlBusiness = CType(xmlEntity.SelectSingleNode("Business"), XmlElement)

        Dim xmlAgencyRepresentative As XmlElement
        xmlAgencyRepresentative = CType(xmlEntity.SelectSingleNode("AgencyRepresentatives"), XmlElement)

        Dim intEntityId As Integer

        With sqlcmd.Parameters
            Dim xmlInjuryInfo As XmlElement
            Dim xmlArrestedInfo As XmlElement
            Dim xmlTressPasserInfo As XmlElement
            Dim xmlRestrainingInfo As XmlElement

            Dim strBadgeNumber As String
            Dim strAgencyID As String
            Dim strTitle As String
            Dim strEntityBusinessName As String
            Dim strBusinessState As String
            Dim strBusinessZip As String
            Dim strBusinessCity As String
            Dim strBusinessAppartment As String
            Dim strBusinessStreetType As String
            Dim strBusinessStreet As String
            Dim strBusinessDirection As String
            Dim strBusinessStreetNumber As String
            Dim strZipCode As String
            Dim strCity As String
            Dim strState As String
            Dim strApartment As String
            Dim strStreetType As String
            Dim strStreet As String
            Dim strDirection As String
            Dim strStreetNumber As String
            Dim strGenderId As String

            Dim strDOB As String
            Dim strStateId As String
            Dim strSSNumber As String
            Dim strEyeColorId As String
            Dim strHairColorId As String
            Dim strHeight As String
            Dim strWeight As String
            Dim strRaceId As String
            Dim strDriverLicense As String

            Dim strFirstName As String
            Dim strLastName As String
            Dim strMiddleName As String
            Dim strAgencyFirstName As String
            Dim strAgencyLastName As String
            Dim strAgencyMiddleName As String

            Dim strIsForcedUsed As String
            Dim strIsArrested As String
            Dim strIsInjured As String
            Dim strIsTrespasser As String
            Dim strIsRestrained As String

            Dim strForceUsedID As String

            'necessary fields 
            .Item("@EncryptionKey").Value = ZENMERELGlobals.EncryptionKey
            ' The named parameters are set first; .Item(0) and .Item(1) then address @fk_User and
            ' @fk_Report by position. Positions follow the Add order above: 2 is @fk_ContactType
            ' and 3 @fk_EntityType, 4 to 10 are names and birth date, and 11 to 26 the home and
            ' business address. Then 27 to 34 are the description, 35 to 38 business and agency,
            ' 39 @ProxyID, 40 @fk_OffenderForce, and 41 to 43 the injury, arrest and force flags.
            .Item("@RecordDate").Value = DateTime.Parse(xmlReportMainInfo.GetAttribute("RecordDate"))
            .Item(0).Value = CInt(xmlReportMainInfo.GetAttribute("RecorderId"))
            .Item(1).Value = New Guid(xmlReportMainInfo.GetAttribute("ReportId"))

            'fk_ContactType (internal/external)
            If strEntityType = "100" Then
                ' For Type "100" the contact type comes from Person/ContactType, and for "101"
                ' from Business/Type. Any other Type leaves @fk_ContactType unset.
                Dim xmlContactType As XmlElement
                xmlContactType = CType(xmlPerson.SelectSingleNode("ContactType"), XmlElement)

                Dim intContactTypeID As String
                intContactTypeID = xmlContactType.GetAttribute("Id")
                If intContactTypeID <> "-1" Then
                    .Item(2).Value = CInt(intContactTypeID)
                End If
            End If

            'fk_ContactType (internal/external)
            If strEntityType = "101" Then
                Dim xmlBusinessType As XmlElement
                xmlBusinessType = CType(xmlBusiness.SelectSingleNode("Type"), XmlElement)

                Dim intBusinessTypeID As String
                intBusinessTypeID = xmlBusinessType.GetAttribute("Id")

                If intBusinessTypeID <> "-1" Then
                    .Item(2).Value = CInt(intBusinessTypeID)

                End If
            End If

            ' Type must be integer text, since it is stored as @fk_EntityType through CInt.
            .Item(3).Value = CInt(strEntityType)

            strFirstName = xmlPerson.SelectSingleNode("ContactInformation/Name/FirstName").InnerText

            If strFirstName IsNot String.Empty Then
                .Item(4).Value = strFirstName
            End If

            strMiddleName = xmlPerson.SelectSingleNode("ContactInformation/Name/MiddleName").InnerText
            If strMiddleName IsNot String.Empty Then
                .Item(5).Value = strMiddleName
            End If

            strLastName = xmlPerson.SelectSingleNode("ContactInformation/Name/LastName").InnerText
            If strLastName IsNot String.Empty Then
                .Item(6).Value = strLastName
            End If

            strDOB = xmlPerson.SelectSingleNode("ContactInformation/DateOfBirth").InnerText
            If strDOB IsNot String.Empty Then
                ' The date of birth goes through DateTime.Parse, so unrecognized text throws
                ' before the insert is attempted.
                .Item(7).Value = DateTime.Parse(strDOB)
            End If

            strAgencyFirstName = xmlAgencyRepresentative.SelectSingleNode("Name/First").InnerText
            If strAgencyFirstName IsNot String.Empty Then
                .Item(8).Value = strAgencyFirstName
            End If

            strAgencyMiddleName = xmlAgencyRepresentative.SelectSingleNode("Name/Middle").InnerText
            If strAgencyMiddleName IsNot String.Empty Then
                .Item(9).Value = strAgencyMiddleName
            End If

            strAgencyLastName = xmlAgencyRepresentative.SelectSingleNode("Name/Last").InnerText
            If strAgencyLastName IsNot String.Empty Then
                .Item(10).Value = strAgencyLastName
            End If

            strStreetNumber = xmlPerson.SelectSingleNode("ContactInformation/Address/StreetNumber").InnerText
            If strStreetNumber IsNot String.Empty Then
                .Item(11).Value = strStreetNumber
            End If

            Dim xmlDirection As XmlElement
            xmlDirection = CType(xmlPerson.SelectSingleNode("ContactInformation/Address/Direction"), XmlElement)
            strDirection = xmlDirection.GetAttribute("Id")

            ' Lookup Ids in the address and description blocks are tested against both -1 and
            ' String.Empty. A missing Id attribute, which GetAttribute returns as String.Empty,
            ' therefore also leaves the parameter unset instead of reaching CInt.
            If strDirection <> "-1" AndAlso Not strDirection Is String.Empty Then
                .Item(12).Value = CInt(strDirection)
            End If

            strStreet = xmlPerson.SelectSingleNode("ContactInformation/Address/StreetName").InnerText
            If strStreet IsNot String.Empty Then
                .Item(13).Value = strStreet
            End If

            Dim xmlStreetType As XmlElement
            xmlStreetType = CType(xmlPerson.SelectSingleNode("ContactInformation/Address/StreetType"), XmlElement)
            strStreetType = xmlStreetType.GetAttribute("Id")

            If strStreetType <> "-1" AndAlso Not strStreetType Is String.Empty Then
                .Item(14).Value = CInt(strStreetType)
            End If

            strApartment = xmlPerson.SelectSingleNode("ContactInformation/Address/Appartment").InnerText
            If strApartment IsNot String.Empty Then
                .Item(15).Value = strApartment
            End If

            strCity = xmlPerson.SelectSingleNode("ContactInformation/Address/City").InnerText
            If strCity IsNot String.Empty Then
                .Item(16).Value = strCity
            End If

            strState = xmlPerson.SelectSingleNode("ContactInformation/Address/State").InnerText
            If strState IsNot String.Empty Then
                .Item(17).Value = strState
            End If

            strZipCode = xmlPerson.SelectSingleNode("ContactInformation/Address/ZipCode").InnerText
            If strZipCode IsNot String.Empty Then
                .Item(18).Value = strZipCode
            End If

            'Business address
            strBusinessStreetNumber = xmlBusiness.SelectSingleNode("Address/StreetNumber").InnerText
            ' The business address fields are read from Business/Address for every contact,
            ' whatever its Type.
            If strBusinessStreetNumber IsNot String.Empty Then
                .Item(19).Value = strBusinessStreetNumber
            End If

            Dim xmlBusinessDirection As XmlElement
            xmlBusinessDirection = CType(xmlBusiness.SelectSingleNode("Address/Direction"), XmlElement)
            strBusinessDirection = xmlBusinessDirection.GetAttribute("Id")

            If strBusinessDirection <> "-1" AndAlso Not strBusinessDirection Is String.Empty Then
                .Item(20).Value = CInt(strBusinessDirection)
            End If

            strBusinessStreet = xmlBusiness.SelectSingleNode("Address/StreetName").InnerText
            If strBusinessStreet IsNot String.Empty Then
                .Item(21).Value = strBusinessStreet
            End If

            Dim xmlBusinessStreetType As XmlElement
            xmlBusinessStreetType = CType(xmlBusiness.SelectSingleNode("Address/StreetType"), XmlElement)
            strBusinessStreetType = xmlBusinessStreetType.GetAttribute("Id")

            If strBusinessStreetType <> "-1" AndAlso Not strBusinessStreetType Is String.Empty Then
                .Item(22).Value = CInt(strBusinessStreetType)
            End If

            strBusinessAppartment = xmlBusiness.SelectSingleNode("Address/Apartment").InnerText
            If strBusinessAppartment IsNot String.Empty Then
                .Item(23).Value = strBusinessAppartment
            End If

            strBusinessCity = xmlBusiness.SelectSingleNode("Address/City").InnerText
            If strBusinessCity IsNot String.Empty Then
                .Item(24).Value = strBusinessCity
            End If

            strBusinessState = xmlBusiness.SelectSingleNode("Address/State").InnerText
            If strBusinessState IsNot String.Empty Then
                .Item(25).Value = strBusinessState
            End If

            strBusinessZip = xmlBusiness.SelectSingleNode("Address/ZipCode").InnerText
            If strBusinessZip IsNot String.Empty Then
                .Item(26).Value = strBusinessZip
            End If


            Dim xmlGenderId As XmlElement
            xmlGenderId = CType(xmlPerson.SelectSingleNode("Description/Gender"), XmlElement)
            strGenderId = xmlGenderId.GetAttribute("Id")

            If strGenderId <> "-1" AndAlso Not strGenderId Is String.Empty Then
                .Item(27).Value = CInt(strGenderId)
            End If

            Dim xmlRaceId As XmlElement
            xmlRaceId = CType(xmlPerson.SelectSingleNode("Description/Race"), XmlElement)
            strRaceId = xmlRaceId.GetAttribute("Id")

            If strRaceId <> "-1" AndAlso Not strRaceId Is String.Empty Then
                .Item(28).Value = CInt(strRaceId)
            End If

            Dim xmlHairColorId As XmlElement
            xmlHairColorId = CType(xmlPerson.SelectSingleNode("Description/HairColor"), XmlElement)
            strHairColorId = xmlHairColorId.GetAttribute("Id")

            If strHairColorId <> "-1" AndAlso Not strHairColorId Is String.Empty Then
                .Item(29).Value = CInt(strHairColorId)
            End If

            Dim xmlEyeColorId As XmlElement
            xmlEyeColorId = CType(xmlPerson.SelectSingleNode("Description/EyeColor"), XmlElement)
            strEyeColorId = xmlEyeColorId.GetAttribute("Id")

            If strEyeColorId <> "-1" AndAlso Not strEyeColorId Is String.Empty Then
                .Item(30).Value = CInt(strEyeColorId)
            End If

            strHeight = xmlPerson.SelectSingleNode("Description/Height").InnerText
            If strHeight IsNot String.Empty Then
                ' Height is sent as an explicit DBNull when blank, while Weight below is simply
                ' left unset.
                .Item(31).Value = CInt(strHeight)
            Else
                .Item(31).Value = DBNull.Value
            End If

            strWeight = xmlPerson.SelectSingleNode("Description/Weight").InnerText
            If strWeight IsNot String.Empty Then
                .Item(32).Value = CInt(strWeight)
            End If

            strDriverLicense = xmlPerson.SelectSingleNode("Description/DriverLicense/Number").InnerText
            If strDriverLicense IsNot String.Empty Then
                .Item(33).Value = strDriverLicense
            End If

            strStateId = xmlPerson.SelectSingleNode("Description/DriverLicense/State").InnerText
            If strStateId IsNot String.Empty Then
                .Item(34).Value = strStateId
            End If

            ' The social security text is read from under DriverLicense and filled by name, since
            ' it was added out of positional sequence.
            strSSNumber = xmlPerson.SelectSingleNode("Description/DriverLicense/SocialSecurityId").InnerText
            If strSSNumber IsNot String.Empty Then
                .Item("@SSNumber").Value = strSSNumber
            End If

            'Business name
            strEntityBusinessName = xmlBusiness.SelectSingleNode("Name").InnerText
            If strEntityBusinessName IsNot String.Empty Then
                .Item(35).Value = strEntityBusinessName
            End If

            strTitle = xmlAgencyRepresentative.SelectSingleNode("Title").InnerText
            If strTitle IsNot String.Empty Then
                .Item(36).Value = strTitle
            End If

            strBadgeNumber = xmlAgencyRepresentative.SelectSingleNode("BadgeNumber").InnerText
            If strBadgeNumber IsNot String.Empty Then
                .Item(37).Value = strBadgeNumber
            End If

            Dim xmlAgencyId As XmlElement
            xmlAgencyId = CType(xmlAgencyRepresentative.SelectSingleNode("Agency"), XmlElement)
            strAgencyID = xmlAgencyId.GetAttribute("Id")

            If strAgencyID <> "-1" AndAlso Not strAgencyID Is String.Empty Then
                .Item(38).Value = CInt(strAgencyID)
            End If

            ' Index 39 is @ProxyID.
            .Item(39).Value = System.Guid.NewGuid

            xmlArrestedInfo = CType(xmlContact.SelectSingleNode("Arrested"), XmlElement)
            xmlInjuryInfo = CType(xmlContact.SelectSingleNode("InjuryInfo"), XmlElement)
            xmlTressPasserInfo = CType(xmlContact.SelectSingleNode("TressPasserInfo"), XmlElement)
            xmlRestrainingInfo = CType(xmlContact.SelectSingleNode("RestrainingInfo"), XmlElement)

            Dim xmlForceUsed As XmlElement
            ' Arrested/OffenderForceUsed/ForceUsedByOffender must exist for every contact inserted
            ' here, whatever its Type. Its Id, unless -1, becomes @fk_OffenderForce.
            xmlForceUsed = CType(xmlArrestedInfo.SelectSingleNode("OffenderForceUsed/ForceUsedByOffender"), XmlElement)
            strForceUsedID = xmlForceUsed.GetAttribute("Id")

            ' Only -1 is excluded here, so the Id attribute must be present and hold integer text.
            If strForceUsedID <> "-1" Then
                .Item(40).Value = CInt(strForceUsedID)
            End If

            Dim strForceComment As String
            strForceComment = xmlArrestedInfo.SelectSingleNode("ForceComment").InnerText

            ' A blank comment is sent as an explicit DBNull rather than left unset.
            If strForceComment IsNot String.Empty Then
                .Item("@ForceComments").Value = strForceComment
            Else
                .Item("@ForceComments").Value = DBNull.Value
            End If

            ' The five bits are driven by the Has... attributes of the detail sections: exactly
            ' "True" sends True, anything else False. The same attributes decide in
            ' SyncContactsXml whether the detail sections are synced.
            strIsInjured = xmlInjuryInfo.GetAttribute("HasInjuryInfo")
            If strIsInjured = "True" Then
                .Item(41).Value = True
            Else : .Item(41).Value = False
            End If

            strIsArrested = xmlArrestedInfo.GetAttribute("HasArrestedInfo")
            If strIsArrested = "True" Then
                .Item(42).Value = True
            Else : .Item(42).Value = False
            End If

            strIsForcedUsed = xmlArrestedInfo.GetAttribute("HasForcedInfo")
            If strIsForcedUsed = "True" Then
                .Item(43).Value = True
            Else : .Item(43).Value = False
            End If

            strIsTrespasser = xmlTressPasserInfo.GetAttribute("HasTressPasserInfo")
            If strIsTrespasser = "True" Then
                .Item("@IsTrespasser").Value = True
            Else : .Item("@IsTrespasser").Value = False
            End If

            strIsRestrained = xmlRestrainingInfo.GetAttribute("HasRestrainingInfo")
            If strIsRestrained = "True" Then
                .Item("@IsRestrained").Value = True
            Else : .Item("@IsRestrained").Value = False
            End If

        End With


        Try
            Sqlconnection1.Open()

            ' CInt converts the first column. A Nothing result, meaning no row, becomes 0, while
            ' DBNull throws; the key is then written as text.
            intEntityId = CInt(sqlcmd.ExecuteScalar())
            ' NewentityId on the Contact is the attribute every later lookup reads, both in this
            ' section and in the other report sections that resolve person references through
            ' Contacts.
            xmlContact.SetAttribute("NewentityId", CStr(intEntityId))

            ' The same key is mirrored on the Entity element as NewId.
            xmlEntity.SetAttribute("NewId", CStr(intEntityId))

            Sqlconnection1.Close()
        Finally
            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try

    End Sub


    Private Sub UpdateEntityXml(ByVal xmlContact As XmlElement, ByVal xmlReportMainInfo As XmlElement)

        Sqlconnection1.ConnectionString = Application("SQLConnectionString")

        Dim EntityUpdateCmd As SqlCommand = New SqlCommand()
        With EntityUpdateCmd
            .CommandText = "dbo.[EntityUpdate]"
            .CommandType = CommandType.StoredProcedure
            .Connection = Sqlconnection1
            .Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@pk_entity", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@fk_ContactType", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@pk_EntityType", SqlDbType.Int, 4))

            .Parameters.Add(New SqlParameter("@FirstName", SqlDbType.VarChar, 50))
            .Parameters.Add(New SqlParameter("@MiddleName", SqlDbType.VarChar, 50))
            .Parameters.Add(New SqlParameter("@LastName", SqlDbType.VarChar, 50))
            .Parameters.Add(New SqlParameter("@DateOfBirth", SqlDbType.VarChar, 50))
            .Parameters.Add(New SqlParameter("@StreetNumber", SqlDbType.VarChar, 20))
            .Parameters.Add(New SqlParameter("@fk_Direction", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@Street", SqlDbType.VarChar, 50))
            .Parameters.Add(New SqlParameter("@fk_StreetType", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@Apartment", SqlDbType.VarChar, 50))
            .Parameters.Add(New SqlParameter("@City", SqlDbType.VarChar, 50))
            .Parameters.Add(New SqlParameter("@State", SqlDbType.VarChar, 5))
            .Parameters.Add(New SqlParameter("@ZIP", SqlDbType.VarChar, 20))

            .Parameters.Add(New SqlParameter("@BusinessStreetNumber", SqlDbType.VarChar, 20))
            .Parameters.Add(New SqlParameter("@Businessfk_Direction", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@BusinessStreet", SqlDbType.VarChar, 50))
            .Parameters.Add(New SqlParameter("@Businessfk_StreetType", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@BusinessApartment", SqlDbType.VarChar, 50))
            .Parameters.Add(New SqlParameter("@BusinessCity", SqlDbType.VarChar, 50))
            .Parameters.Add(New SqlParameter("@BusinessState", SqlDbType.VarChar, 5))
            .Parameters.Add(New SqlParameter("@BusinessZIP", SqlDbType.VarChar, 20))

            .Parameters.Add(New SqlParameter("@fk_Gender", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@fk_Race", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@fk_HairColor", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@fk_EyeColor", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@Height", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@Weight", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@DriversLicenseNumber", SqlDbType.VarChar, 50))
            .Parameters.Add(New SqlParameter("@DriversLicenseState", SqlDbType.VarChar, 50))
            .Parameters.Add(New SqlParameter("@Business", SqlDbType.VarChar, 50))

            .Parameters.Add(New SqlParameter("@Title", SqlDbType.VarChar, 50))
            .Parameters.Add(New SqlParameter("@AgencyFirstName", SqlDbType.VarChar, 50))
            .Parameters.Add(New SqlParameter("@AgencyMiddleName", SqlDbType.VarChar, 50))
            .Parameters.Add(New SqlParameter("@AgencyLastName", SqlDbType.VarChar, 50))
            .Parameters.Add(New SqlParameter("@BadgeNumber", SqlDbType.VarChar, 50))
            .Parameters.Add(New SqlParameter("@fk_Agency", SqlDbType.Int, 4))

            .Parameters.Add(New SqlParameter("@fk_OffenderForce", SqlDbType.Int, 4))

            .Parameters.Add(New SqlParameter("@timeArrived", SqlDbType.DateTime, 8))
            .Parameters.Add(New SqlParameter("@TimeDeparted", SqlDbType.DateTime, 8))
            .Parameters.Add(New SqlParameter("@ArrivalNote", SqlDbType.VarChar, 500))
            .Parameters.Add(New SqlParameter("@IsInjured", SqlDbType.Bit, 1))
            .Parameters.Add(New SqlParameter("@IsArrested", SqlDbType.Bit, 1))
            .Parameters.Add(New SqlParameter("@IsForceUsed", SqlDbType.Bit, 1))
            .Parameters.Add(New SqlParameter("@IsTrespasser", SqlDbType.Bit, 1))
            .Parameters.Add(New SqlParameter("@IsRestrained", SqlDbType.Bit, 1))
            .Parameters.Add(New SqlParameter("@SSNumber", SqlDbType.VarChar, 40))
            .Parameters.Add(New SqlParameter("@ForceComments", SqlDbType.VarChar, 500))
            .Parameters.Add(New SqlParameter("@EncryptionKey", SqlDbType.VarChar, 50))
        End With

        Dim xmlEntity As XmlElement
        ' The Entity node is assigned from SelectSingleNode without a cast, which Option Strict
        ' Off permits as a narrowing from XmlNode.
        xmlEntity = xmlContact.SelectSingleNode("Entity")

        Dim EntityType As String
        EntityType = xmlEntity.GetAttribute("Type")
        Dim xmlPerson As XmlElement, xmlBusiness As XmlElement, xmlAgencyRep As XmlElement
        xmlPerson = xmlEntity.SelectSingleNode("Person")
        xmlBusiness = xmlEntity.SelectSingleNode("Business")
        xmlAgencyRep = xmlEntity.SelectSingleNode("AgencyRepresentatives")

        With EntityUpdateCmd.Parameters
            .Item("@EncryptionKey").Value = ZENMERELGlobals.EncryptionKey

            .Item(0).Value = CInt(xmlReportMainInfo.GetAttribute("RecorderId"))
            'Check if It's a newly created Person
            Dim IsNewContact As String
            'If IsNewContact is true then store new PK for Contact Business and AgencyRep
            IsNewContact = xmlContact.GetAttribute("IsNewContact")

            ' Only the exact value "False" uses entityId. "True", a missing attribute or any other
            ' value uses NewentityId, which InsertEntityXml must have written.
            If IsNewContact = "False" Then
                .Item(1).Value = CInt(xmlContact.GetAttribute("entityId"))
            Else
                .Item(1).Value = CInt(xmlContact.GetAttribute("NewentityId"))
            End If
            Dim xmlContactType As XmlElement
            Dim ContactTypeId As String
            ' Person Contact Type  and primary key Id
            If EntityType = "100" Then
                xmlContactType = xmlPerson.SelectSingleNode("ContactType")
                ContactTypeId = xmlContactType.GetAttribute("Id")
                If ContactTypeId <> "-1" Then
                    .Item(2).Value = CInt(ContactTypeId)
                End If
            Else
                ' A Type other than "100" or "101" leaves @fk_ContactType unset.
                Dim xmlBusinessType As XmlElement
                Dim BusinessTypeId As String
                ' Business Primary Key PK Business Type
                If EntityType = "101" Then
                    xmlBusinessType = xmlBusiness.SelectSingleNode("Type")
                    BusinessTypeId = xmlBusinessType.GetAttribute("Id")
                    If BusinessTypeId <> "-1" Then
                        .Item(2).Value = CInt(BusinessTypeId)
                    End If
                End If
            End If
            .Item(3).Value = CInt(EntityType)

            Dim strFirstName As String = xmlPerson.SelectSingleNode("ContactInformation/Name/FirstName").InnerText
            If strFirstName IsNot String.Empty Then
                .Item(4).Value = strFirstName
            End If
            Dim strMiddleName As String = xmlPerson.SelectSingleNode("ContactInformation/Name/MiddleName").InnerText
            If strMiddleName IsNot String.Empty Then
                .Item(5).Value = strMiddleName
            End If
            Dim strLastName As String = xmlPerson.SelectSingleNode("ContactInformation/Name/LastName").InnerText
            If strLastName IsNot String.Empty Then
                .Item(6).Value = strLastName
            End If
            Dim DateOfBirth As String = xmlPerson.SelectSingleNode("ContactInformation/DateOfBirth").InnerText
            If DateOfBirth IsNot String.Empty Then
                .Item(7).Value = DateTime.Parse(DateOfBirth)
            End If

            Dim strStreetNumber As String
            strStreetNumber = xmlPerson.SelectSingleNode("ContactInformation/Address/StreetNumber").InnerText
            If strStreetNumber IsNot String.Empty Then
                .Item(8).Value = strStreetNumber
            End If
            Dim xmlDirection As XmlElement
            Dim DirectionId As String
            xmlDirection = xmlPerson.SelectSingleNode("ContactInformation/Address/Direction")
            DirectionId = xmlDirection.GetAttribute("Id")
            ' As in the insert, both -1 and an empty Id keep the lookup parameter unset.
            If DirectionId <> "-1" AndAlso DirectionId IsNot String.Empty Then
                .Item(9).Value = CInt(DirectionId)
            End If
            Dim strStreet As String = xmlPerson.SelectSingleNode("ContactInformation/Address/StreetName").InnerText
            If strStreet IsNot String.Empty Then
                .Item(10).Value = strStreet
            End If

            Dim xmlStreetType As XmlElement
            Dim StreetTypeId As String
            xmlStreetType = xmlPerson.SelectSingleNode("ContactInformation/Address/StreetType")
            StreetTypeId = xmlStreetType.GetAttribute("Id")
            If StreetTypeId <> "-1" AndAlso StreetTypeId IsNot String.Empty Then
                .Item(11).Value = CInt(StreetTypeId)
            End If
            Dim strApartment As String = xmlPerson.SelectSingleNode("ContactInformation/Address/Appartment").InnerText
            If strApartment IsNot String.Empty Then
                .Item(12).Value = strApartment
            End If
            Dim strCity As String = xmlPerson.SelectSingleNode("ContactInformation/Address/City").InnerText
            If strCity IsNot String.Empty Then
                .Item(13).Value = strCity
            End If
            Dim strState As String = xmlPerson.SelectSingleNode("ContactInformation/Address/State").InnerText
            If strState IsNot String.Empty Then
                .Item(14).Value = strState
            End If
            Dim strZipCode As String = xmlPerson.SelectSingleNode("ContactInformation/Address/ZipCode").InnerText
            If strZipCode IsNot String.Empty Then
                .Item(15).Value = strZipCode
            End If

            Dim BusinessStreetNumber As String = xmlBusiness.SelectSingleNode("Address/StreetNumber").InnerText
            If BusinessStreetNumber IsNot String.Empty Then
                .Item(16).Value = BusinessStreetNumber
            End If

            Dim xmlBusinessDirection As XmlElement
            Dim BusinessDirectionId As String
            xmlBusinessDirection = xmlBusiness.SelectSingleNode("Address/Direction")

            BusinessDirectionId = xmlBusinessDirection.GetAttribute("Id")
            If BusinessDirectionId <> "-1" AndAlso BusinessDirectionId IsNot String.Empty Then
                .Item(17).Value = CInt(BusinessDirectionId)
            End If

            Dim strBusinessStreet As String = xmlBusiness.SelectSingleNode("Address/StreetName").InnerText
            If strBusinessStreet IsNot String.Empty Then
                .Item(18).Value = strBusinessStreet
            End If

            Dim xmlBussStreetType As XmlElement
            Dim BusStreetTypeId As String
            xmlBussStreetType = xmlBusiness.SelectSingleNode("Address/StreetType")

            BusStreetTypeId = xmlBussStreetType.GetAttribute("Id")
            If BusStreetTypeId <> "-1" AndAlso BusStreetTypeId IsNot String.Empty Then
                .Item(19).Value = CInt(BusStreetTypeId)
            End If

            Dim BusinessApartment As String = xmlBusiness.SelectSingleNode("Address/Apartment").InnerText
            If BusinessApartment IsNot String.Empty Then
                .Item(20).Value = BusinessApartment
            End If
            Dim strBusinessCity As String = xmlBusiness.SelectSingleNode("Address/City").InnerText
            If strBusinessCity IsNot String.Empty Then
                .Item(21).Value = strBusinessCity
            End If
            Dim strBusinessState As String = xmlBusiness.SelectSingleNode("Address/State").InnerText
            If strBusinessState IsNot String.Empty Then
                .Item(22).Value = strBusinessState
            End If
            Dim strBusinessZipCode As String = xmlBusiness.SelectSingleNode("Address/ZipCode").InnerText
            If strBusinessZipCode IsNot String.Empty Then
                .Item(23).Value = strBusinessZipCode
            End If

            Dim xmlGender As XmlElement
            Dim genderId As String
            xmlGender = xmlPerson.SelectSingleNode("Description/Gender")
            genderId = xmlGender.GetAttribute("Id")
            If genderId <> "-1" AndAlso genderId IsNot String.Empty Then
                .Item(24).Value = CInt(genderId)
            End If
            Dim xmlRace As XmlElement
            Dim raceId As String
            xmlRace = xmlPerson.SelectSingleNode("Description/Race")
            raceId = xmlRace.GetAttribute("Id")
            If raceId <> "-1" AndAlso raceId IsNot String.Empty Then
                .Item(25).Value = CInt(raceId)
            End If
            Dim xmlHairColor As XmlElement
            Dim HairColorId As String
            xmlHairColor = xmlPerson.SelectSingleNode("Description/HairColor")
            HairColorId = xmlHairColor.GetAttribute("Id")
            If HairColorId <> "-1" AndAlso HairColorId IsNot String.Empty Then
                .Item(26).Value = CInt(HairColorId)
            End If
            Dim xmlEyeColor As XmlElement
            Dim EyeColorId As String
            xmlEyeColor = xmlPerson.SelectSingleNode("Description/EyeColor")
            EyeColorId = xmlEyeColor.GetAttribute("Id")
            If EyeColorId <> "-1" AndAlso EyeColorId IsNot String.Empty Then
                .Item(27).Value = CInt(EyeColorId)
            End If
            Dim strHeight As String = xmlPerson.SelectSingleNode("Description/Height").InnerText
            If strHeight IsNot String.Empty Then
                .Item(28).Value = CInt(strHeight)
            Else
                ' A blank height is sent as an explicit DBNull, matching the insert.
                .Item(28).Value = DBNull.Value
            End If
            Dim strWeight As String
            strWeight = xmlPerson.SelectSingleNode("Description/Weight").InnerText
            If strWeight IsNot String.Empty Then
                .Item(29).Value = CInt(strWeight)
            End If
            Dim strDriversLicenseNumber As String = xmlPerson.SelectSingleNode("Description/DriverLicense/Number").InnerText
            If strDriversLicenseNumber IsNot String.Empty Then
                .Item(30).Value = strDriversLicenseNumber
            End If
            Dim strDriverLicenseState As String = xmlPerson.SelectSingleNode("Description/DriverLicense/State").InnerText
            If strDriverLicenseState IsNot String.Empty Then
                .Item(31).Value = strDriverLicenseState
            End If
            Dim ssNumber As String = xmlPerson.SelectSingleNode("Description/DriverLicense/SocialSecurityId").InnerText
            If ssNumber IsNot String.Empty Then
                .Item("@SSNumber").Value = ssNumber
            End If
            Dim strBusinessName As String = xmlBusiness.SelectSingleNode("Name").InnerText
            If strBusinessName IsNot String.Empty Then
                .Item(32).Value = strBusinessName
            End If

            ' Agency Representative
            Dim strTitle As String = xmlAgencyRep.SelectSingleNode("Title").InnerText
            If strTitle IsNot String.Empty Then
                .Item(33).Value = strTitle
            End If
            Dim strAgencyRepFirstName As String = xmlAgencyRep.SelectSingleNode("Name/First").InnerText
            If strAgencyRepFirstName IsNot String.Empty Then
                .Item(34).Value = strAgencyRepFirstName
            End If
            Dim strAgencyRepMiddleName As String = xmlAgencyRep.SelectSingleNode("Name/Middle").InnerText
            If strAgencyRepMiddleName IsNot String.Empty Then
                .Item(35).Value = strAgencyRepMiddleName
            End If
            Dim strAgencyRepLastName As String = xmlAgencyRep.SelectSingleNode("Name/Last").InnerText
            If strAgencyRepLastName IsNot String.Empty Then
                .Item(36).Value = strAgencyRepLastName
            End If
            Dim strBadgeNumber As String = xmlAgencyRep.SelectSingleNode("BadgeNumber").InnerText
            If strBadgeNumber IsNot String.Empty Then
                .Item(37).Value = strBadgeNumber
            End If

            Dim xmlAgencyNumber As XmlElement
            Dim AgencyNumberId As String
            xmlAgencyNumber = xmlAgencyRep.SelectSingleNode("Agency")
            AgencyNumberId = xmlAgencyNumber.GetAttribute("Id")
            If AgencyNumberId <> "-1" AndAlso AgencyNumberId IsNot String.Empty Then
                .Item(38).Value = CInt(AgencyNumberId)
            End If

            ' Arrested Tab, ForcedUsed Element
            Dim xmlArrestedElmt As XmlElement
            ' The four detail elements are read for every contact regardless of Type, so all must
            ' be present for the Has... attributes below.
            xmlArrestedElmt = xmlContact.SelectSingleNode("Arrested")

            Dim xmlInjuryInfoElmt As XmlElement
            xmlInjuryInfoElmt = xmlContact.SelectSingleNode("InjuryInfo")

            Dim xmlTressPasserInfoElmt As XmlElement
            xmlTressPasserInfoElmt = xmlContact.SelectSingleNode("TressPasserInfo")

            Dim xmlRestrainingInfoElmt As XmlElement
            xmlRestrainingInfoElmt = xmlContact.SelectSingleNode("RestrainingInfo")

            Dim xmlForceUsedByOffender As XmlElement
            xmlForceUsedByOffender = xmlArrestedElmt.SelectSingleNode("OffenderForceUsed/ForceUsedByOffender")

            Dim ForceUsedByOffenderId As String
            ForceUsedByOffenderId = xmlForceUsedByOffender.GetAttribute("Id")
            ' Both -1 and an empty Id leave @fk_OffenderForce unset.
            If ForceUsedByOffenderId <> "-1" AndAlso ForceUsedByOffenderId IsNot String.Empty Then
                .Item(39).Value = CInt(ForceUsedByOffenderId)
            End If

            Dim strForceComments As String = xmlArrestedElmt.SelectSingleNode("ForceComment").InnerText
            If strForceComments IsNot String.Empty Then
                .Item("@ForceComments").Value = strForceComments
            Else
                .Item("@ForceComments").Value = DBNull.Value
            End If

            Dim HasInjuryInfo As String
            HasInjuryInfo = xmlInjuryInfoElmt.GetAttribute("HasInjuryInfo")
            ' These flags mirror the insert's, but sit at this method's indexes 43 to 45, while
            ' the trespasser and restrained flags are set by name.
            If HasInjuryInfo = "True" Then
                .Item(43).Value = True
            Else
                .Item(43).Value = False
            End If
            Dim HasArrestedInfo As String
            HasArrestedInfo = xmlArrestedElmt.GetAttribute("HasArrestedInfo")
            If HasArrestedInfo = "True" Then
                .Item(44).Value = True
            Else
                .Item(44).Value = False
            End If
            Dim HasForcedInfo As String
            HasForcedInfo = xmlArrestedElmt.GetAttribute("HasForcedInfo")
            If HasForcedInfo = "True" Then
                .Item(45).Value = True
            Else
                .Item(45).Value = False
            End If
            Dim HasTressPasserInfo As String
            HasTressPasserInfo = xmlTressPasserInfoElmt.GetAttribute("HasTressPasserInfo")
            If HasTressPasserInfo = "True" Then
                .Item("@IsTrespasser").Value = True
            Else
                .Item("@IsTrespasser").Value = False
            End If

            Dim HasRestrainingInfo As String
            HasRestrainingInfo = xmlRestrainingInfoElmt.GetAttribute("HasRestrainingInfo")
            If HasRestrainingInfo = "True" Then
                .Item("@IsRestrained").Value = True
            Else
                .Item("@IsRestrained").Value = False
            End If
        End With

        Try
            Sqlconnection1.Open()
            EntityUpdateCmd.ExecuteNonQuery()
            Sqlconnection1.Close()
        Finally
            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Deletes one entity through EntityDelete, keyed by entityId or, for contacts created offline,
    ''' NewentityId. SyncContactsXml calls it only after all updates for the contact have been sent.
    ''' </summary>
    Private Sub DeleteEntity(ByVal xmlContact As XmlElement, ByVal xmlReportMainInfo As XmlElement)
        Dim EntityDeleteCmd As SqlCommand = New SqlCommand()
        With EntityDeleteCmd
            .CommandText = "dbo.[EntityDelete]"
            ' The connection string is reassigned inside the With block. No command is running
            ' yet, so the connection is still closed at this point.
            Sqlconnection1.ConnectionString = Application("SQLConnectionString")
            .CommandType = CommandType.StoredProcedure
            .Connection = Sqlconnection1
            .Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@pk_Entity", SqlDbType.Int, 4))
        End With
        With EntityDeleteCmd.Parameters
            .Item(0).Value = CInt(xmlReportMainInfo.GetAttribute("RecorderId"))

            Dim IsNewContact As String
            'If IsNewContact is true then store new PK for Contact Business and AgencyRep
            IsNewContact = xmlContact.GetAttribute("IsNewContact")

            If IsNewContact = "False" Then
                .Item(1).Value = CInt(xmlContact.GetAttribute("entityId"))
            Else
                .Item(1).Value = CInt(xmlContact.GetAttribute("NewentityId"))
            End If
        End With

        Try
            Sqlconnection1.Open()
            EntityDeleteCmd.ExecuteNonQuery()
            Sqlconnection1.Close()
        Finally
            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Updates a contact's arrest details through EntityArrestUpdate, then syncs the officer force
    ''' list for the same contact. The entity key follows the IsNewContact rule and the reason is
    ''' free text. The resisted, handcuffs and arrested answers use the -1 rule, and the arrest time
    ''' accepts a date alone.
    ''' </summary>
    Private Sub SyncArrestXml(ByVal xmlArrested As XmlElement, ByVal xmlContact As XmlElement, ByVal xmlReportMainInfo As XmlElement)
        Dim EntityArrestUpdateCmd As SqlCommand = New SqlCommand()
        With EntityArrestUpdateCmd
            .CommandText = "dbo.[EntityArrestUpdate]"
            Sqlconnection1.ConnectionString = Application("SQLConnectionString")
            .CommandType = CommandType.StoredProcedure
            .Connection = Sqlconnection1
            .Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@fk_Entity", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@ArrestReason", SqlDbType.VarChar, 200))
            .Parameters.Add(New SqlParameter("@ArrestResisted", SqlDbType.Bit, 1))
            .Parameters.Add(New SqlParameter("@ArrestHandcuffsUsed", SqlDbType.Bit, 1))
            .Parameters.Add(New SqlParameter("@ArrestTime", SqlDbType.SmallDateTime, 4))
            .Parameters.Add(New SqlParameter("@Arrested", SqlDbType.Bit, 1))
        End With

        With EntityArrestUpdateCmd.Parameters
            .Item(0).Value = CInt(xmlReportMainInfo.GetAttribute("RecorderId"))
            Dim IsNewContact As String
            'If IsNewContact is true then store new PK for Contact Business and AgencyRep
            IsNewContact = xmlContact.GetAttribute("IsNewContact")

            If IsNewContact = "False" Then
                .Item(1).Value = CInt(xmlContact.GetAttribute("entityId"))
            Else
                .Item(1).Value = CInt(xmlContact.GetAttribute("NewentityId"))
            End If
        End With

        Dim xmlArrestInfo As XmlElement
        ' ArrestInfo must be present under Arrested, because all the remaining reads hang from it.
        xmlArrestInfo = xmlArrested.SelectSingleNode("ArrestInfo")

        Dim strReasonForArrest As String
        strReasonForArrest = xmlArrestInfo.SelectSingleNode("ReasonForArrest").InnerText

        If strReasonForArrest IsNot String.Empty Then
            EntityArrestUpdateCmd.Parameters.Item(2).Value = strReasonForArrest
        End If

        Dim subjectResistId As String
        Dim xmlSubjectResist As XmlElement
        xmlSubjectResist = xmlArrestInfo.SelectSingleNode("SubjectResist")

        subjectResistId = xmlSubjectResist.GetAttribute("Id")

        If subjectResistId <> "-1" Then
            ' The SubjectResist Id is given as an integer to a Bit parameter.
            EntityArrestUpdateCmd.Parameters.Item(3).Value = CInt(subjectResistId)
        End If

        Dim handCuffsId As String
        Dim xmlHandCuffsUsed As XmlElement
        xmlHandCuffsUsed = xmlArrestInfo.SelectSingleNode("HandcuffsUsed")

        handCuffsId = xmlHandCuffsUsed.GetAttribute("Id")

        If handCuffsId <> "-1" Then
            EntityArrestUpdateCmd.Parameters.Item(4).Value = CInt(handCuffsId)
        End If

        Dim paramSmallDateTime As Object
        Dim xmlDayOfArrest As XmlElement
        xmlDayOfArrest = xmlArrestInfo.SelectSingleNode("DateOfArrest")

        Dim strDate As String
        strDate = xmlDayOfArrest.SelectSingleNode("Date").InnerText

        Dim strTime As String
        strTime = xmlDayOfArrest.SelectSingleNode("Time").InnerText

        strTime = CheckTimeFormat(strTime)

        ' Two cases fill @ArrestTime. With both parts, "D T" is parsed; with only a date, the date
        ' alone is parsed and the time becomes midnight. A time without a date leaves the
        ' parameter unset, and AndAlso skips the time test once the date is already empty.
        If strDate IsNot String.Empty AndAlso strTime IsNot String.Empty Then
            Dim strDateTime As String = strDate + " " + strTime
            paramSmallDateTime = DateTime.Parse(strDateTime)
            EntityArrestUpdateCmd.Parameters.Item(5).Value = paramSmallDateTime
        ElseIf strDate IsNot String.Empty Then
            Dim strDateTime As String = strDate
            paramSmallDateTime = DateTime.Parse(strDateTime)
            EntityArrestUpdateCmd.Parameters.Item(5).Value = paramSmallDateTime
        End If

        Dim isArrested As String
        Dim xmlWasSubjectArrested As XmlElement
        xmlWasSubjectArrested = xmlArrestInfo.SelectSingleNode("WasSubjectArrested")

        isArrested = xmlWasSubjectArrested.GetAttribute("Id")

        If isArrested <> "-1" Then
            EntityArrestUpdateCmd.Parameters.Item(6).Value = CInt(isArrested)
        End If

        Try
            Sqlconnection1.Open()
            EntityArrestUpdateCmd.ExecuteNonQuery()
            Sqlconnection1.Close()
        Finally
            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try

        ' The force list is synced only after the arrest update has succeeded; an exception above
        ' skips it.
        SyncOfficerForceUsed(xmlArrested, xmlContact, xmlReportMainInfo)
    End Sub

    ''' <summary>
    ''' Reconciles Arrested/OfficerForceUsed/Force for one contact: IsUpdatedDB "False" inserts and
    ''' IsDeleted "True" deletes. The insert writes the new key to the Force's Id, which the delete
    ''' then sends, so a force added and removed offline is inserted and deleted in one pass.
    ''' </summary>
    Private Sub SyncOfficerForceUsed(ByVal xmlArrested As XmlElement, ByVal xmlContact As XmlElement, ByVal xmlReportMainInfo As XmlElement)

        Dim xmlOfficerForceElmt As XmlElement
        xmlOfficerForceElmt = xmlArrested.SelectSingleNode("OfficerForceUsed")

        Dim xmlListForce As XmlNodeList
        xmlListForce = xmlOfficerForceElmt.SelectNodes("Force")

        ' iCouExp is Object, which makes the bound late-bound. No Force elements means no
        ' iterations.
        Dim iCouExp As Object = xmlListForce.Count
        Dim iCou As Integer
        For iCou = 0 To iCouExp - 1
            Dim xmlForce As XmlElement
            xmlForce = xmlListForce.Item(iCou)

            Dim IsUpdateDB As String
            IsUpdateDB = xmlForce.GetAttribute("IsUpdatedDB")

            Dim bIsDeleted As String
            bIsDeleted = xmlForce.GetAttribute("IsDeleted")

            If IsUpdateDB = "False" Then
                InsertOfficerForce(xmlForce, xmlContact, xmlReportMainInfo)
            End If

            If bIsDeleted = "True" Then
                DeleteOfficerForce(xmlForce, xmlReportMainInfo)
            End If
        Next
    End Sub



#Region "Force Xml"

    ''' <summary>
    ''' Links one force type to the contact through EntityOfficerForceInsert. The entity key uses
    ''' Select Case on IsNewContact, which behaves like the If used elsewhere: "False" picks
    ''' entityId and every other value NewentityId. The force type comes from the Force's fk_Force
    ''' attribute, not its Id.
    ''' </summary>
    Private Sub InsertOfficerForce(ByVal xmlForce As XmlElement, ByVal xmlContact As XmlElement, ByVal xmlReportMainInfo As XmlElement)

        Dim SQLcmd As New SqlCommand
        Dim pk_EntityOffenderForceUsedByOfficer As String

        Sqlconnection1.ConnectionString = Application("SQLConnectionString")

        SQLcmd.CommandText = "dbo.[EntityOfficerForceInsert]"
        SQLcmd.CommandType = CommandType.StoredProcedure
        SQLcmd.Connection = Sqlconnection1
        SQLcmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        SQLcmd.Parameters.Add(New SqlParameter("@fk_Entity", SqlDbType.Int, 4))
        SQLcmd.Parameters.Add(New SqlParameter("@fk_Force", SqlDbType.Int, 4))

        'Bind properties to paramaters
        SQLcmd.Parameters(0).Value = CType(xmlReportMainInfo.GetAttribute("RecorderId"), Integer)

        Select Case xmlContact.GetAttribute("IsNewContact")
            Case "False"
                SQLcmd.Parameters(1).Value = CType(xmlContact.GetAttribute("entityId"), Integer)
            Case Else
                SQLcmd.Parameters(1).Value = CType(xmlContact.GetAttribute("NewentityId"), Integer)
        End Select

        ' fk_Force goes through CType without a -1 test, so it must be integer text.
        SQLcmd.Parameters(2).Value = CType(xmlForce.GetAttribute("fk_Force"), Integer)


        Try
            'execute query
            Sqlconnection1.Open()
            ' The key is read as text and written to the Force's Id, where DeleteOfficerForce will
            ' look for it.
            pk_EntityOffenderForceUsedByOfficer = SQLcmd.ExecuteScalar().ToString()
            Sqlconnection1.Close()
            xmlForce.SetAttribute("Id", pk_EntityOffenderForceUsedByOfficer)

        Finally
            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Deletes one officer force link through EntityOfficerForceDelete by the Force's Id. That Id
    ''' must be the stored key, for example the one InsertOfficerForce wrote just before.
    ''' </summary>
    Private Sub DeleteOfficerForce(ByVal xmlForce As XmlElement, ByVal xmlReportMainInfo As XmlElement)
        Dim SqlCmd As New SqlCommand

        SqlCmd.CommandText = "dbo.[EntityOfficerForceDelete]"
        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        SqlCmd.CommandType = CommandType.StoredProcedure
        SqlCmd.Connection = Sqlconnection1
        SqlCmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        SqlCmd.Parameters.Add(New SqlParameter("@pk_EntityOffenderForceUsedByOfficer", SqlDbType.Int, 4))

        SqlCmd.Parameters(0).Value = CType(xmlReportMainInfo.GetAttribute("RecorderId"), Integer)
        SqlCmd.Parameters(1).Value = CType(xmlForce.GetAttribute("Id"), Integer)

        Try
            'execute query
            Sqlconnection1.Open()
            SqlCmd.ExecuteNonQuery()

            Sqlconnection1.Close()

        Finally
            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try
    End Sub

#End Region

#Region "Injury Xml"


    ''' <summary>
    ''' Updates a contact's injury details through EntityInjuryUpdate in one call. List answers use
    ''' the -1 rule and go to Bit or Int parameters as integers. The four CheckThoseThatApply flags
    ''' are always True or False, free text is left unset when blank, and TimeOfTransport is a
    ''' single time value. The first fourteen values are set by index and the rest by name.
    ''' </summary>
    Private Sub SyncInjuryXml(ByVal xmlInjuryInfo As XmlElement, ByVal xmlContact As XmlElement, ByVal xmlReportMainInfo As XmlElement)

        Dim SqlCmd As New SqlCommand

        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        SqlCmd.CommandText = "dbo.[EntityInjuryUpdate]"
        SqlCmd.CommandType = CommandType.StoredProcedure
        SqlCmd.Connection = Sqlconnection1

        SqlCmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        SqlCmd.Parameters.Add(New SqlParameter("@fk_Entity", SqlDbType.Int, 4))
        SqlCmd.Parameters.Add(New SqlParameter("@IsWearingGlasses", SqlDbType.Bit, 1)) 'nullable para
        SqlCmd.Parameters.Add(New SqlParameter("@IsCarryingPackages", SqlDbType.Bit, 1)) 'nullable para
        SqlCmd.Parameters.Add(New SqlParameter("@NumberOfPackages", SqlDbType.Int, 4)) 'nullable para
        SqlCmd.Parameters.Add(New SqlParameter("@ShoeType", SqlDbType.VarChar, 50)) 'nullable para
        SqlCmd.Parameters.Add(New SqlParameter("@HeelType", SqlDbType.VarChar, 50)) 'nullable para
        SqlCmd.Parameters.Add(New SqlParameter("@fk_InjuryType", SqlDbType.Int, 4)) 'nullable para
        SqlCmd.Parameters.Add(New SqlParameter("@WasFamilyFriendNotified", SqlDbType.Bit, 1)) 'nullable para
        SqlCmd.Parameters.Add(New SqlParameter("@HasSlurredSpeech", SqlDbType.Bit, 1)) 'nullable para
        SqlCmd.Parameters.Add(New SqlParameter("@HasStaggeredGait", SqlDbType.Bit, 1)) 'nullable para
        SqlCmd.Parameters.Add(New SqlParameter("@HasOdorOfAlcohol", SqlDbType.Bit, 1)) 'nullable para
        SqlCmd.Parameters.Add(New SqlParameter("@HasBloodshotEyes", SqlDbType.Bit, 1)) 'nullable para
        SqlCmd.Parameters.Add(New SqlParameter("@fk_PhysicalDevice", SqlDbType.Int, 4)) 'nullable para
        SqlCmd.Parameters.Add(New SqlParameter("@WasMedicalOffered", SqlDbType.Bit, 1)) 'nullable para
        SqlCmd.Parameters.Add(New SqlParameter("@WasPhysicianReferred", SqlDbType.Bit, 1)) 'nullable para
        SqlCmd.Parameters.Add(New SqlParameter("@NoReferralReason", SqlDbType.VarChar, 250)) 'nullable para
        SqlCmd.Parameters.Add(New SqlParameter("@IsWearingContacts", SqlDbType.Bit, 1)) 'nullable para
        SqlCmd.Parameters.Add(New SqlParameter("@HeelHeight", SqlDbType.VarChar, 10)) 'nullable para
        SqlCmd.Parameters.Add(New SqlParameter("@WasTakenToHospital", SqlDbType.Bit, 1)) 'nullable para
        SqlCmd.Parameters.Add(New SqlParameter("@fk_Hospital", SqlDbType.Int, 4)) 'nullable para
        SqlCmd.Parameters.Add(New SqlParameter("@TransportTime", SqlDbType.DateTime, 8))
        SqlCmd.Parameters.Add(New SqlParameter("@fk_TransportingAgency", SqlDbType.Int, 4)) 'nullable para
        SqlCmd.Parameters.Add(New SqlParameter("@TransportingUnitNumber", SqlDbType.VarChar, 30)) 'nullable para
        SqlCmd.Parameters.Add(New SqlParameter("@SpouseOrCompanionName", SqlDbType.VarChar, 50)) 'nullable para
        SqlCmd.Parameters.Add(New SqlParameter("@InjuryDescription", SqlDbType.VarChar, 200)) 'nullable para
        SqlCmd.Parameters.Add(New SqlParameter("@WasMedicalRefused", SqlDbType.Bit, 1)) 'nullable para
        SqlCmd.Parameters.Add(New SqlParameter("@fk_InjuryStatus", SqlDbType.Int, 4)) 'nullable para


        'Bind properties to paramaters

        SqlCmd.Parameters(0).Value = CType(xmlReportMainInfo.GetAttribute("RecorderId"), Integer)

        ' Select Case on IsNewContact sends entityId for "False" and NewentityId for anything
        ' else.
        Select Case xmlContact.GetAttribute("IsNewContact")
            Case "False"
                SqlCmd.Parameters(1).Value = CType(xmlContact.GetAttribute("entityId"), Integer)
            Case Else
                SqlCmd.Parameters(1).Value = CType(xmlContact.GetAttribute("NewentityId"), Integer)
        End Select

        Dim strName As String
        Dim strTime As String
        Dim strUnitNo As String
        Dim heelType As String
        Dim glasses As String
        Dim packages As String
        Dim noOfpackages As String
        Dim shoetype As String
        Dim injury As String
        Dim notified As String
        Dim slurred As String
        Dim gait As String
        Dim alcohol As String
        Dim eyes As String
        Dim injuryType As String
        Dim hasThings As String
        Dim medicalOffered As String
        Dim referred As String
        Dim taken As String
        Dim refused As String
        Dim hospital As String
        Dim transport As String
        Dim status As String

        Dim xmlIsWearing As XmlElement = xmlInjuryInfo.SelectSingleNode("WearingGlasses")
        glasses = xmlIsWearing.GetAttribute("Id")
        If Not glasses = "-1" Then
            SqlCmd.Parameters(2).Value = CType(glasses, Integer)
        End If


        Dim xmlIfPackages As XmlElement = xmlInjuryInfo.SelectSingleNode("CarryingPackages")
        packages = xmlIfPackages.GetAttribute("Id")
        If Not packages = "-1" Then
            SqlCmd.Parameters(3).Value = CType(packages, Integer)
        End If


        ' NoOfPackages is raw text in an Int parameter. SqlClient converts it when the command
        ' runs, so non-numeric text fails at ExecuteNonQuery.
        noOfpackages = xmlInjuryInfo.SelectSingleNode("NoOfPackages").InnerText
        If Not noOfpackages Is String.Empty Then
            SqlCmd.Parameters(4).Value = noOfpackages
        End If


        shoetype = xmlInjuryInfo.SelectSingleNode("ShoeType").InnerText
        If Not shoetype Is String.Empty Then
            SqlCmd.Parameters(5).Value = shoetype
        End If


        heelType = xmlInjuryInfo.SelectSingleNode("HeelType").InnerText
        If Not heelType Is String.Empty Then
            SqlCmd.Parameters(6).Value = heelType
        End If


        Dim xmlInjuryType As XmlElement = xmlInjuryInfo.SelectSingleNode("InjuryType")
        injury = xmlInjuryType.GetAttribute("Id")
        If Not injury = "-1" Then
            SqlCmd.Parameters(7).Value = CType(injury, Integer)
        End If

        Dim xmlIsFamilyNotified As XmlElement = xmlInjuryInfo.SelectSingleNode("WasFamilyFriendNotified")
        notified = xmlIsFamilyNotified.GetAttribute("Id")
        If Not notified = "-1" Then
            SqlCmd.Parameters(8).Value = CType(notified, Integer)
        End If

        ' The four CheckThoseThatApply children are exact-"True" flags and are always set, unlike
        ' the list answers around them.
        slurred = xmlInjuryInfo.SelectSingleNode("CheckThoseThatApply/SlurredSpeech").InnerText
        If slurred = "True" Then
            SqlCmd.Parameters(9).Value = True
        Else
            SqlCmd.Parameters(9).Value = False
        End If

        gait = xmlInjuryInfo.SelectSingleNode("CheckThoseThatApply/StaggeredGait").InnerText
        If gait = "True" Then
            SqlCmd.Parameters(10).Value = True
        Else
            SqlCmd.Parameters(10).Value = False
        End If

        alcohol = xmlInjuryInfo.SelectSingleNode("CheckThoseThatApply/OdorOfAlcohol").InnerText
        If alcohol = "True" Then
            SqlCmd.Parameters(11).Value = True
        Else
            SqlCmd.Parameters(11).Value = False
        End If

        eyes = xmlInjuryInfo.SelectSingleNode("CheckThoseThatApply/BloodShotEyes").InnerText
        If eyes = "True" Then
            SqlCmd.Parameters(12).Value = True
        Else
            SqlCmd.Parameters(12).Value = False
        End If

        Dim xmlDevices As XmlElement = xmlInjuryInfo.SelectSingleNode("PhysicalDevice")
        hasThings = xmlDevices.GetAttribute("Id")
        If Not hasThings = "-1" Then
            SqlCmd.Parameters(13).Value = CType(hasThings, Integer)
        End If

        Dim xmlMedicalOffered As XmlElement = xmlInjuryInfo.SelectSingleNode("WasTreatmentOffered")
        medicalOffered = xmlMedicalOffered.GetAttribute("Id")
        If Not medicalOffered = "-1" Then
            SqlCmd.Parameters("@WasMedicalOffered").Value = CType(medicalOffered, Integer)
        End If

        Dim xmlphysicianReferred As XmlElement = xmlInjuryInfo.SelectSingleNode("PhysicianReferred")
        referred = xmlphysicianReferred.GetAttribute("Id")
        If Not referred = "-1" Then
            SqlCmd.Parameters("@WasPhysicianReferred").Value = CType(referred, Integer)
        End If

        Dim referralReason As String = xmlInjuryInfo.SelectSingleNode("ReferredReason").InnerText
        If Not referralReason Is String.Empty Then
            SqlCmd.Parameters("@NoReferralReason").Value = referralReason
        End If

        Dim xmlWearingContacts As XmlElement = xmlInjuryInfo.SelectSingleNode("WearingContacts")
        ' The eyes variable is reused for WearingContacts. Its earlier value was already copied
        ' into @HasBloodshotEyes, so the overwrite does not affect that parameter.
        eyes = xmlWearingContacts.GetAttribute("Id")
        If Not eyes = "-1" Then
            SqlCmd.Parameters("@IsWearingContacts").Value = CType(eyes, Integer)
        End If

        Dim shoeHeelHeight As String = xmlInjuryInfo.SelectSingleNode("HeelHeight").InnerText
        If Not shoeHeelHeight Is String.Empty Then
            SqlCmd.Parameters("@HeelHeight").Value = shoeHeelHeight
        End If

        Dim xmlTaken As XmlElement = xmlInjuryInfo.SelectSingleNode("TakenToHospital")
        taken = xmlTaken.GetAttribute("Id")
        If Not taken = "-1" Then
            SqlCmd.Parameters("@WasTakenToHospital").Value = CType(taken, Integer)
        End If

        Dim xmlWhatHospital As XmlElement = xmlInjuryInfo.SelectSingleNode("WhatHospital")
        hospital = xmlWhatHospital.GetAttribute("Id")
        If Not hospital = "-1" Then
            SqlCmd.Parameters("@fk_Hospital").Value = CType(hospital, Integer)
        End If

        ' TimeOfTransport has no date part. If CheckTimeFormat returns a time alone,
        ' DateTime.Parse places it on the current day.
        strTime = xmlInjuryInfo.SelectSingleNode("TimeOfTransport").InnerText
        strTime = CheckTimeFormat(strTime)
        If Not strTime Is String.Empty Then
            Dim parsedTime As DateTime = DateTime.Parse(strTime)
            SqlCmd.Parameters("@TransportTime").Value = parsedTime
        End If

        Dim xmlTransportAgency As XmlElement = xmlInjuryInfo.SelectSingleNode("TransportingAgency")
        transport = xmlTransportAgency.GetAttribute("Id")
        If Not transport = "-1" Then
            SqlCmd.Parameters("@fk_TransportingAgency").Value = CType(transport, Integer)
        End If

        strUnitNo = xmlInjuryInfo.SelectSingleNode("UnitNo").InnerText
        If Not strUnitNo Is String.Empty Then
            SqlCmd.Parameters("@TransportingUnitNumber").Value = strUnitNo
        End If

        strName = xmlInjuryInfo.SelectSingleNode("NameOfSpouseOrCompanion").InnerText
        If Not strName Is String.Empty Then
            SqlCmd.Parameters("@SpouseOrCompanionName").Value = strName
        End If

        ' The Description element fills @InjuryDescription, held in the local named injuryType.
        injuryType = xmlInjuryInfo.SelectSingleNode("Description").InnerText
        If Not injuryType Is String.Empty Then
            SqlCmd.Parameters("@InjuryDescription").Value = injuryType
        End If

        Dim xmlWasMedicalRefused As XmlElement = xmlInjuryInfo.SelectSingleNode("Refused")
        refused = xmlWasMedicalRefused.GetAttribute("Id")
        If Not refused = "-1" Then
            SqlCmd.Parameters("@WasMedicalRefused").Value = CType(refused, Integer)
        End If

        Dim xmlInjuryStatus As XmlElement = xmlInjuryInfo.SelectSingleNode("InjuryStatus")
        status = xmlInjuryStatus.GetAttribute("Id")
        If Not status = "-1" Then
            SqlCmd.Parameters("@fk_InjuryStatus").Value = CType(status, Integer)
        End If


        Try

            Sqlconnection1.Open()
            SqlCmd.ExecuteNonQuery()
            Sqlconnection1.Close()
        Finally
            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try

    End Sub

#End Region

#Region "Trespass Xml"

    ''' <summary>
    ''' Updates a contact's trespass details through EntityTrespassUpdate. It is the only contact
    ''' detail call that also sends the report GUID. The expiry date is parsed from a single text
    ''' value, the barring reason uses the -1 rule, and the three texts stay unset when blank.
    ''' </summary>
    Private Sub SyncTressPasserXml(ByVal xmlTressPasserInfo As XmlElement, ByVal xmlContact As XmlElement, ByVal xmlReportMainInfo As XmlElement)
        Dim SqlCmd As New SqlCommand

        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        With SqlCmd
            .CommandText = "dbo.[EntityTrespassUpdate]"
            .CommandType = CommandType.StoredProcedure
            .Connection = Sqlconnection1
            .Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@fk_Entity", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@ExpirationDate", SqlDbType.SmallDateTime, 4))
            .Parameters.Add(New SqlParameter("@BarredFrom", SqlDbType.VarChar, 50)) 'nullable para
            .Parameters.Add(New SqlParameter("@PoliceRefNum", SqlDbType.VarChar, 50)) 'nullable para
            .Parameters.Add(New SqlParameter("@PoliceOfficer", SqlDbType.VarChar, 50)) 'nullable para
            .Parameters.Add(New SqlParameter("@Reason", SqlDbType.Int, 4)) 'nullable para
            .Parameters.Add(New SqlParameter("@Conditions", SqlDbType.VarChar, 200)) 'nullable para
            .Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))

            'Bind properties to paramaters
            .Parameters(0).Value = CType(xmlReportMainInfo.GetAttribute("RecorderId"), Integer)

            Dim strIsNewContact As String = xmlContact.GetAttribute("IsNewContact")
            If strIsNewContact = "False" Then
                .Parameters(1).Value = CType(xmlContact.GetAttribute("entityId"), Integer)
            Else
                .Parameters(1).Value = CType(xmlContact.GetAttribute("NewentityId"), Integer)
            End If

            ' ExpireDate is parsed as it stands, with no CheckTimeFormat step, so a date alone
            ' becomes midnight.
            Dim strDates As String = xmlTressPasserInfo.SelectSingleNode("ExpireDate").InnerText
            If Not strDates Is String.Empty Then
                Dim parsedBeatDateTime As DateTime = DateTime.Parse(strDates)
                .Parameters(2).Value = parsedBeatDateTime
            End If

            Dim beatGUID As New System.Guid(xmlReportMainInfo.GetAttribute("ReportId"))
            ' @fk_Report is index 8, the last parameter added, even though it is filled before
            ' indexes 3 to 7.
            .Parameters(8).Value = beatGUID

            Dim barred As String
            barred = xmlTressPasserInfo.SelectSingleNode("BarredFrom").InnerText
            If Not barred Is String.Empty Then
                .Parameters(3).Value = barred
            End If

            Dim refNo As String
            refNo = xmlTressPasserInfo.SelectSingleNode("PoliceReferencedNo").InnerText
            If Not refNo Is String.Empty Then
                .Parameters(4).Value = refNo
            End If

            Dim oficcer As String
            oficcer = xmlTressPasserInfo.SelectSingleNode("PrimaryPoliceOfficer").InnerText
            If Not oficcer Is String.Empty Then
                .Parameters(5).Value = oficcer
            End If

            Dim xmlEntityTrespassReason As XmlElement = xmlTressPasserInfo.SelectSingleNode("ReasonForBarring")
            Dim strEntityTrespassReason As String = xmlEntityTrespassReason.GetAttribute("Id")
            If Not strEntityTrespassReason = "-1" Then
                .Parameters(6).Value = CType(strEntityTrespassReason, Integer)
            End If

            Dim additionalCmnt As String
            additionalCmnt = xmlTressPasserInfo.SelectSingleNode("AdditionalComments").InnerText
            If Not additionalCmnt Is String.Empty Then
                .Parameters(7).Value = additionalCmnt
            End If

            Try
                'execute query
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

#End Region

#Region "Restraining Order Xml"

    ''' <summary>
    ''' Updates a contact's restraining order details through EntityRestrainUpdate. The order-issued
    ''' answer and the victim use the -1 rule. The victim Id is sent as found, without the Contacts
    ''' lookup applied to person references in other sections.
    ''' </summary>
    Private Sub SyncRestrainingXml(ByVal xmlRestrainingInfo As XmlElement, ByVal xmlContact As XmlElement, ByVal xmlReportMainInfo As XmlElement)
        Dim SqlCmd As New SqlCommand

        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        With SqlCmd
            .CommandText = "dbo.[EntityRestrainUpdate]"
            .CommandType = CommandType.StoredProcedure
            .Connection = Sqlconnection1
            .Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@fk_Entity", SqlDbType.Int, 4))
            .Parameters.Add(New SqlParameter("@HasRestrainingOrder", SqlDbType.Bit, 1)) 'nullable para
            .Parameters.Add(New SqlParameter("@IssuingCourt", SqlDbType.VarChar, 30)) 'nullable para
            .Parameters.Add(New SqlParameter("@OrderNumber", SqlDbType.VarChar, 30)) 'nullable para
            .Parameters.Add(New SqlParameter("@ExpirationDate", SqlDbType.SmallDateTime, 4))
            .Parameters.Add(New SqlParameter("@Conditions", SqlDbType.VarChar, 200)) 'nullable para
            .Parameters.Add(New SqlParameter("@fk_Victim", SqlDbType.Int, 4))


            'Bind properties to paramaters

            .Parameters(0).Value = CType(xmlReportMainInfo.GetAttribute("RecorderId"), Integer)

            Dim strIsNewContact As String = xmlContact.GetAttribute("IsNewContact")
            If strIsNewContact = "False" Then
                .Parameters(1).Value = CType(xmlContact.GetAttribute("entityId"), Integer)
            Else
                .Parameters(1).Value = CType(xmlContact.GetAttribute("NewentityId"), Integer)
            End If

            Dim issued As String
            Dim xmlRestraining As XmlElement = xmlRestrainingInfo.SelectSingleNode("RestrainingOrderIssued")
            issued = xmlRestraining.GetAttribute("Id")
            If Not issued = "-1" Then
                .Parameters(2).Value = CType(issued, Integer)
            End If
            Dim issuing As String
            issuing = xmlRestrainingInfo.SelectSingleNode("IssuingCourt").InnerText
            If Not issuing Is String.Empty Then
                .Parameters(3).Value = issuing
            End If


            Dim orderNumber As String
            orderNumber = xmlRestrainingInfo.SelectSingleNode("RestrainingOrderNo").InnerText
            If Not orderNumber Is String.Empty Then
                .Parameters(4).Value = orderNumber
            End If

            Dim expiredDate As String
            expiredDate = xmlRestrainingInfo.SelectSingleNode("DateRestrainingExpire").InnerText
            If Not expiredDate Is String.Empty Then
                Dim parsedTime As DateTime = DateTime.Parse(expiredDate)
                .Parameters(5).Value = parsedTime
            End If

            Dim conditions As String
            conditions = xmlRestrainingInfo.SelectSingleNode("ConditionsOfRestainingOrder").InnerText
            If Not conditions Is String.Empty Then
                .Parameters(6).Value = conditions
            End If

            Dim victim As String 'last para
            Dim xmlVictim As XmlElement = xmlRestrainingInfo.SelectSingleNode("Victim")
            victim = xmlVictim.GetAttribute("Id")
            If Not victim = "-1" Then
                .Parameters(7).Value = CType(victim, Integer)
            End If


            Try
                'execute query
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

#End Region

#Region "Phone Xml"


    ''' <summary>
    ''' Reconciles one contact's Phones list. A Phone with IsUpdatedDB "False" is inserted, which
    ''' writes its key to Id, and a Phone with IsDeleted "True" is then deleted through
    ''' DeleteEntityPhone. A phone carrying both flags is inserted first and then deleted by the key
    ''' just written.
    ''' </summary>
    Private Sub SyncEntityPhoneXml(ByVal xmlPhones As XmlElement, ByVal xmlContact As XmlElement, ByVal xmlReportMainInfo As XmlElement)
        Dim xmlPhone As XmlElement
        Dim i As Integer
        ' xmlPhones comes from SelectSingleNode in SyncContactsXml. When the Phones element is
        ' missing it is Nothing, and SelectNodes throws.
        Dim xmlPhoneList As XmlNodeList = xmlPhones.SelectNodes("Phone")
        Dim pCount = xmlPhoneList.Count

        For i = 0 To pCount - 1

            xmlPhone = xmlPhoneList(i)

            Dim bIsNewPhone As String = xmlPhone.GetAttribute("IsUpdatedDB")
            Dim bIsDeleted As String = xmlPhone.GetAttribute("IsDeleted")

            If bIsNewPhone = "False" Then
                InsertPhoneXml(xmlPhone, xmlContact, xmlReportMainInfo)
            End If

            If bIsDeleted = "True" Then
                DeleteEntityPhone(xmlPhone, xmlReportMainInfo)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Adds one phone number to a contact through EntityPhoneInsert and stores the returned key in
    ''' the Phone's Id, with IsUpdatedDB "True". The entity key follows the IsNewContact rule, the
    ''' phone type uses the -1 rule, and the number and extension stay unset when blank.
    ''' </summary>
    Private Sub InsertPhoneXml(ByVal xmlPhone As XmlElement, ByVal xmlContact As XmlElement, ByVal xmlReportMainInfo As XmlElement)

        Dim SqlCmd As New SqlCommand

        Sqlconnection1.ConnectionString = Application("SQLConnectionString")
        SqlCmd.CommandText = "dbo.[EntityPhoneInsert]"
        SqlCmd.CommandType = CommandType.StoredProcedure
        SqlCmd.Connection = Sqlconnection1
        SqlCmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        SqlCmd.Parameters.Add(New SqlParameter("@fk_Entity", SqlDbType.Int, 4))
        SqlCmd.Parameters.Add(New SqlParameter("@fk_PhoneType", SqlDbType.Int, 4)) 'nullable para
        SqlCmd.Parameters.Add(New SqlParameter("@PhoneNumber", SqlDbType.VarChar, 20)) 'nullable para
        SqlCmd.Parameters.Add(New SqlParameter("@Extension", SqlDbType.VarChar, 10)) 'nullable para


        'Bind properties to paramaters

        SqlCmd.Parameters(0).Value = CType(xmlReportMainInfo.GetAttribute("RecorderId"), Integer)

        Dim pkReturned As String
        Dim pNumber As String
        Dim pType As String
        Dim pExt As String


        Dim strIsNewContact As String = xmlContact.GetAttribute("IsNewContact")
        If strIsNewContact = "False" Then
            SqlCmd.Parameters(1).Value = CType(xmlContact.GetAttribute("entityId"), Integer)
        Else
            SqlCmd.Parameters(1).Value = CType(xmlContact.GetAttribute("NewentityId"), Integer)
        End If

        Dim xmlType As XmlElement = xmlPhone.SelectSingleNode("Type")
        pType = xmlType.GetAttribute("Id")
        If Not pType = "-1" Then
            SqlCmd.Parameters(2).Value = CType(pType, Integer)
        End If


        pNumber = xmlPhone.SelectSingleNode("Number").InnerText
        If Not pNumber Is String.Empty Then
            SqlCmd.Parameters(3).Value = pNumber
        End If

        pExt = xmlPhone.SelectSingleNode("Extension").InnerText
        If Not pExt Is String.Empty Then
            SqlCmd.Parameters(4).Value = pExt
        End If

        Try
            'execute query
            Sqlconnection1.Open()

            ' ToString on a Nothing result throws, so both attributes are written only when the
            ' procedure returns a row.
            pkReturned = SqlCmd.ExecuteScalar().ToString()
            xmlPhone.SetAttribute("Id", pkReturned)
            xmlPhone.SetAttribute("IsUpdatedDB", "True")
            Sqlconnection1.Close()

        Finally
            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try

    End Sub

#End Region

End Class
