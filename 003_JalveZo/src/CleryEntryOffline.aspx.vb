' Code-behind for the offline Clery entry page, which records a report's Clery incident along with
' its crimes and offenders. On first load it seeds a hidden field with an XML skeleton. The Add
' Crime and Add Person buttons parse that XML, append a node and write it back, so the lists
' survive postbacks without any database calls. On save, if a Clery report is needed, the incident
' row is inserted first and its new id is kept in ViewState. The listed crimes and offenders are
' then stored under that id, and the report is finally updated with the id, or null when no Clery
' report is needed.
Option Explicit On

Imports System.Data
Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.UI
Imports JalteNor


Partial Public Class CleryEntryOffline
    Inherits System.Web.UI.Page

    Private _reportId As Guid
    Private _cleryIncidentId As Integer
    ''' <summary>
    ''' Declared WithEvents so the Handles clauses on the save handler can attach to the master's
    ''' ReportSave and SideButtonSaveClick events; it is assigned on every request in Page_Load.
    ''' </summary>
    Private WithEvents MPR As MasterPageReportOffline

    Public Sub New()
        ' Page_Load has no Handles clause, so this AddHandler is what ties it to the Load event.
        AddHandler Me.Load, AddressOf Page_Load
    End Sub

    ''' <summary>
    ''' Joined to Load in the constructor: binds the report master and the report id, and starts
    ''' the hidden-field data on first load.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' This runs on every request, postbacks included, and it comes before postback control
        ' events in the page lifecycle, so MPR and _reportId are set before the button and save
        ' handlers read them.
        MPR = CType(Me.Master, MasterPageReportOffline)
        MPR.GetScreenPermission()
        ' The Guid constructor throws if the reportid parameter is missing or not in a Guid
        ' format, which stops the page before any save.
        _reportId = New Guid(Request.Params("reportid"))
        If Not IsPostBack Then
            ' The skeleton is built on the first request only; after that the hidden field carries
            ' the accumulated XML from one postback to the next.
            MakeInitialXML()
        End If
    End Sub

    'Disable the Add button until page has finished loading
    Private Sub Page_PreRenderComplete(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.PreRenderComplete

        ' Both PreRenderComplete handlers run on every render, so New and Finish are hidden and
        ' Save is shown each time, whatever state earlier steps left them in.
        MPR.ReportToolBar.ButtonVisibility(ReportToolBarOffline.ToolBarButton.New, False)
        MPR.ReportToolBar.ButtonVisibility(ReportToolBarOffline.ToolBarButton.Finish, False)
    End Sub
    Private Sub CleryEntry_PreRenderComplete(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.PreRenderComplete
        MPR.ReportToolBar.ButtonVisibility(ReportToolBarOffline.ToolBarButton.Save, True)
    End Sub

    Private Sub MPR_ReportSave() Handles MPR.ReportSave, MPR.SideButtonSaveClick
        ' The order matters: InsertCleryIncident stores the new incident id in ViewState, and
        ' UpdateReportClery reads it from there on the same request when the radio value is "1".
        If rdoCleryNeeded.SelectedValue = "1" Then InsertCleryIncident()
        UpdateReportClery()
    End Sub

    ''' <summary>
    ''' Stores the report's Clery answers where ReportSync does (ReportCleryUpdate): its incident
    ''' when a Clery report is needed, none otherwise, and Mark Reviewed.
    ''' </summary>
    Private Sub UpdateReportClery()
        Dim sqlConnection As New SqlConnection(CStr(Application("SQLConnectionString")))
        Dim cmd As New SqlCommand("ReportCleryUpdate", sqlConnection)
        cmd.CommandType = CommandType.StoredProcedure
        ' Session and ViewState values are passed as Object, and SqlClient converts them to the
        ' declared parameter type when the command runs.
        cmd.Parameters.Add("@fk_User", SqlDbType.Int, 4).Value = Session("userguid")
        cmd.Parameters.Add("@fk_Report", SqlDbType.UniqueIdentifier, 16).Value = _reportId
        cmd.Parameters.Add("@fk_CleryIncident", SqlDbType.Int, 4).Value = If(rdoCleryNeeded.SelectedValue = "1", ViewState("cleryincidentid"), DBNull.Value)
        cmd.Parameters.Add("@IsCleryReviewed", SqlDbType.Bit, 1).Value = cbMarkReviewed.Checked
        Try
            sqlConnection.Open()
            cmd.ExecuteNonQuery()
        Finally
            ' The connection is closed in Finally, so it is released even when the stored
            ' procedure throws.
            sqlConnection.Close()
        End Try
    End Sub

    Private Sub InsertCleryIncident()


        Dim cmdInsertCleryIncident As New SqlCommand
        Dim sqlConnection As New System.Data.SqlClient.SqlConnection(CStr(Application("SQLConnectionString")))

        With cmdInsertCleryIncident
            .Connection = sqlConnection
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ReportCleryIncidentInsert"


            ' Parameters are added here and then set by index below, so indexes 0 to 10 rely on
            ' this exact order: 8 is IsStudentHousing, 9 is LocationCode and 10 is IsOther.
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

            .Parameters(0).Value = Session("userguid")
            .Parameters(1).Value = _reportId
            .Parameters(2).Value = cbRace.Checked
            .Parameters(3).Value = cbSexOrient.Checked
            .Parameters(4).Value = cbGender.Checked
            .Parameters(5).Value = cbEthnicity.Checked
            .Parameters(6).Value = cbReligion.Checked
            .Parameters(7).Value = cbDisability.Checked
            ' The student-housing and other flags get a value only when the location type's
            ' selected value is "1".
            If ddLocationType.SelectedValue = "1" Then
                .Parameters(8).Value = cbIsStudentHousing.Checked
                .Parameters(10).Value = cbOther.Checked
            End If
            ' The selected value is a string, which is converted to the declared Int type when the
            ' command executes.
            .Parameters(9).Value = ddLocationType.SelectedValue


            Try
                sqlConnection.Open()
                ' ExecuteScalar returns the first column of the first row the procedure produces,
                ' and that value is kept as the new incident's id.
                ViewState("cleryincidentid") = .ExecuteScalar()
            Finally
                If sqlConnection.State = ConnectionState.Open Then
                    sqlConnection.Close()
                End If
            End Try
        End With
        ' Crimes and offenders are written only after the incident row exists, because each one is
        ' keyed to the id just returned.
        InsertCleryCrimesAndOffenders(CInt(ViewState("cleryincidentid")))

    End Sub
    ''' <summary>
    ''' Add Crime: a crime of the chosen type, with its description, joins the entry's CrimeList.
    ''' </summary>
    Private Sub btnAddCrime_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAddCrime.ServerClick
        Dim doc As New System.Xml.XmlDocument
        doc.LoadXml(hdnXML.Value)
        Dim crime As System.Xml.XmlElement = doc.CreateElement("Crime")
        ' The new node gets Id -1 and IsDeleted False; only nodes whose IsDeleted is 'False' are
        ' stored on save.
        crime.SetAttribute("Id", "-1")
        crime.SetAttribute("IsDeleted", "False")
        Dim code As System.Xml.XmlElement = CType(crime.AppendChild(doc.CreateElement("CrimeCode")), System.Xml.XmlElement)
        code.SetAttribute("Id", CStr(ddCleryCrimeType.SelectedValue))
        code.InnerText = ddCleryCrimeType.SelectedText
        crime.AppendChild(doc.CreateElement("CrimeDesc")).InnerText = tbCleryCrimeDesc.Text
        doc.DocumentElement.SelectSingleNode("CrimeList").AppendChild(crime)
        ' Writing back the document element's OuterXml keeps the added crime across the next
        ' postback.
        hdnXML.Value = doc.DocumentElement.OuterXml
    End Sub

    ''' <summary>
    ''' Add Person: an offender joins the entry's OffenderList, with no arrest or referral marked.
    ''' </summary>
    Private Sub btnAddPerson_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAddPerson.ServerClick
        Dim doc As New System.Xml.XmlDocument
        doc.LoadXml(hdnXML.Value)
        Dim offenders As System.Xml.XmlNode = doc.DocumentElement.SelectSingleNode("OffenderList")
        Dim person As System.Xml.XmlElement = doc.CreateElement("Person")
        person.SetAttribute("Id", "-1")
        person.SetAttribute("IsDeleted", "False")
        ' ChildNodes counts every Person in the list, deleted ones included; with two persons
        ' already listed, the new one is named "Person 3".
        person.AppendChild(doc.CreateElement("Name")).InnerText = "Person " & (offenders.ChildNodes.Count + 1).ToString()
        For Each offence As String In New String() {"Alcohol", "Drug", "Weapon"}
            Dim item As System.Xml.XmlNode = person.AppendChild(doc.CreateElement(offence))
            item.AppendChild(doc.CreateElement("Arrested")).InnerText = "False"
            item.AppendChild(doc.CreateElement("Referred")).InnerText = "False"
        Next
        offenders.AppendChild(person)
        hdnXML.Value = doc.DocumentElement.OuterXml
    End Sub

    ''' <summary>
    ''' Stores the crimes and offenders of the entry's lists under the incident just saved.
    ''' </summary>
    Private Sub InsertCleryCrimesAndOffenders(ByVal cleryIncidentId As Integer)
        Dim doc As New System.Xml.XmlDocument
        doc.LoadXml(hdnXML.Value)
        Dim sqlConnection As New SqlConnection(CStr(Application("SQLConnectionString")))
        Try
            ' A single open connection serves every crime and offender insert, and the Finally
            ' block closes it even if one insert fails partway through.
            sqlConnection.Open()
            For Each crime As System.Xml.XmlElement In doc.DocumentElement.SelectNodes("CrimeList/Crime[@IsDeleted='False']")
                Dim cmd As New SqlCommand("CleryIncidentCrimeInsert", sqlConnection)
                cmd.CommandType = CommandType.StoredProcedure
                cmd.Parameters.Add("@fk_User", SqlDbType.Int, 4).Value = Session("userguid")
                cmd.Parameters.Add("@fk_CleryIncident", SqlDbType.Int, 4).Value = cleryIncidentId
                ' The crime code is read from the Id attribute that Add Crime copied from the
                ' dropdown's selected value, and CInt turns that string into the Int parameter.
                cmd.Parameters.Add("@CrimeCode", SqlDbType.Int, 4).Value = CInt(CType(crime.SelectSingleNode("CrimeCode"), System.Xml.XmlElement).GetAttribute("Id"))
                ' An empty description is sent as DBNull; CObj gives both branches of If the
                ' common type Object.
                cmd.Parameters.Add("@CrimeDesc", SqlDbType.VarChar, 100).Value = If(crime.SelectSingleNode("CrimeDesc").InnerText = "", CObj(DBNull.Value), crime.SelectSingleNode("CrimeDesc").InnerText)
                cmd.ExecuteNonQuery()
            Next
            For Each person As System.Xml.XmlElement In doc.DocumentElement.SelectNodes("OffenderList/Person[@IsDeleted='False']")
                Dim cmd As New SqlCommand("CleryIncidentOffenderInsert", sqlConnection)
                cmd.CommandType = CommandType.StoredProcedure
                cmd.Parameters.Add("@fk_User", SqlDbType.Int, 4).Value = Session("userguid")
                cmd.Parameters.Add("@fk_CleryIncident", SqlDbType.Int, 4).Value = cleryIncidentId
                ' The parameter names use "Alch" while the XML element is "Alcohol", so this is
                ' the one flag that is mapped; this gives @IsAlchArrest, @IsAlchRefer,
                ' @IsDrugArrest and so on.
                For Each flag As String In New String() {"Alch", "Drug", "Weapon"}
                    Dim item As System.Xml.XmlNode = person.SelectSingleNode(If(flag = "Alch", "Alcohol", flag))
                    ' A flag is true only when the element's text is exactly "True"; anything
                    ' else, including "False" or empty text, is sent as false.
                    cmd.Parameters.Add("@Is" & flag & "Arrest", SqlDbType.Bit, 1).Value = (item.SelectSingleNode("Arrested").InnerText = "True")
                    cmd.Parameters.Add("@Is" & flag & "Refer", SqlDbType.Bit, 1).Value = (item.SelectSingleNode("Referred").InnerText = "True")
                Next
                cmd.ExecuteNonQuery()
            Next
        Finally
            If sqlConnection.State = ConnectionState.Open Then
                sqlConnection.Close()
            End If
        End Try
    End Sub

    Private Sub MakeInitialXML()
        'Build our XML for the various controls that need to keep track of data over several post back

        hdnXML.Value = "<Clerydata><NoClery></NoClery><YesClery></YesClery><LocationData Id= """" ></LocationData><IsStudentHousing></IsStudentHousing><Other></Other><Race></Race><Gender></Gender><Religion></Religion><SexualOrientation></SexualOrientation><Ethinicity></Ethinicity><Disability></Disability><CrimeList></CrimeList><OffenderList></OffenderList><TotalOffences><AlcoholOffence><Arrested></Arrested><Referred></Referred></AlcoholOffence><DrugOffence><Arrested></Arrested><Referred></Referred></DrugOffence><WeaponOffence><Arrested></Arrested><Referred></Referred></WeaponOffence></TotalOffences><MarkCleryInformation></MarkCleryInformation></Clerydata>"

    End Sub

End Class
