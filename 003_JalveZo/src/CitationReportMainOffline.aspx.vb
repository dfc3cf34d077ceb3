''' <summary>
''' Edits one citation report in the offline flow. A first request without reportid inserts a new
''' report row, stamps its record date and redirects back with reportid and newreport=1. That second
''' request builds the citation's XML skeleton in the hidden field hdnXML, which then travels with
''' every postback. Each save the master page raises copies the entered values into that XML and
''' writes it as the ReportMainInfo of the report's file in the network path, leaving the file's
''' other sections in place. PreRender limits officer changes to dispatchers and shows the paid date
''' only when one is set.
''' </summary>
Public Class CitationReportMainOffline
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Used by CreateCitationReport with the connection string set in Page_Load;
    ''' UpdateReportDateTime later replaces it with a fresh connection.
    ''' </summary>
    Dim SqlConnection1 As New SqlClient.SqlConnection()
    ''' <summary>
    ''' Assigned from Master on every load, so the Handles clause on MPR_ReportSave is wired before
    ''' the master raises its save events.
    ''' </summary>
    Private WithEvents MPR As MasterPageReportOffline 'Master Page Report object
    ''' <summary>
    ''' Runs on every request. The picker settings are set again each time, while report creation,
    ''' the officer list binding and the XML skeleton happen only on a first, non-postback request.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        attViolation.groupId = Request.Params("groupid")
        Location1.groupId = Request.Params("groupid")
        Location1.PopUpTitle = "Select Location"
        attViolation.PopUpTitle = "Violation Tree List"
        Location1.Title = "Type Abbreviation or Description for Location"
        attViolation.Title = "Type a quick code, statute, or description of the statute"
        MPR = Master
        cbIsWarning.Attributes.Add("onclick", "OncbWarningClick();")
        SqlConnection1.ConnectionString = Application("SQLConnectionString")
        PeterBlum.PetersDatePackage.Globals.Page.Licensing = "YOUR-LICENSE-KEY"

        attViolation.NextFocusControl = tbPermit.TextBox1.ClientID 'Set autotypebox next focus

        attViolation.IsRequired = True
        'Set Violation Xml File Name
        attViolation.XMLFile = "ViolationXml.xml"
        'Set Location Xml File Name
        Location1.XMLFile = "LocationXml.xml"

        ' Both pickers get the client ids of the street direction and street type drop-downs as
        ' one comma-joined string.
        attViolation.DropDownsList = ddStreetDirection.DropDown.ClientID & "," & ddStreetType.DropDown.ClientID
        Location1.DropDownsList = ddStreetDirection.DropDown.ClientID & "," & ddStreetType.DropDown.ClientID
        If Not IsPostBack Then
            ' No reportid means a brand-new citation: the report row is created now, so every
            ' later request works on an existing report id.
            If Request.Params("reportid") = String.Empty Then
                Me.ViewState.Add("groupid", Request.Params("groupid"))

                If Request.Params("trafficstopid") <> String.Empty Then
                    Me.ViewState("trafficstopid") = Request.Params("trafficstopid")
                End If

                CreateCitationReport()

                ' Response.Redirect ends the request here, so nothing below runs on this pass.
                ' ViewState does not survive a redirect, which is why reportid and groupid go in
                ' the query and newreport=1 tells the next request to set the officer again.
                Response.Redirect("CitationReportMainOffline.aspx?reportid=" + ViewState("reportid").ToString() + "&groupid=" + Request.Params("groupid") + "&newreport=1")

            Else
                ' New Guid throws a FormatException when reportid is not in a GUID format.
                Me.ViewState.Add("reportid", New Guid(Request.Params("reportid")))
                Me.ViewState.Add("groupid", Request.Params("groupid"))
                If Request.Params("newreport") = "1" Then
                    ' Only the request right after creation preselects the current user as
                    ' officer; a report opened later has no officerid in ViewState.
                    Me.ViewState("officerid") = Session("userguid")
                End If
                lblStatus.Visible = True
            End If
            ' Bound once per page visit. For example, user 42 in group 7 gives "SQL:Exec
            ' GroupUserListAll 42, 7"; CInt throws when groupid is not numeric.
            ddUserList.TableName = "SQL:Exec GroupUserListAll " & Session("userguid") & ", " & CInt(Me.ViewState("groupid"))
            ddUserList.DataBind()
            ddUserList.SelectedValue = Me.ViewState("officerid")
        End If

        Location1.Table = "LOCATION"
        attViolation.Table = "VIOLATION"


        ' Evaluated on every load, postbacks included, so a checked warning box leaves the fine
        ' field disabled after each round trip.
        attViolation.tbFineAmount.Enabled = Not cbIsWarning.Checked

        HideShowReportAddress()

        MPR.GetScreenPermission()

        MPR.BodyPage.Attributes("onload") = "WindowResize()"

        ' Only the first load builds the skeleton; after that hdnXML carries the XML, including
        ' what SaveXML wrote into it, across postbacks. Because the creating request has already
        ' redirected, this runs on the request that carries reportid.
        If Not IsPostBack Then
            MakeInitialXML()
        End If

    End Sub

    Protected WithEvents hdnXML As System.Web.UI.HtmlControls.HtmlInputHidden

    Protected WithEvents lblStatus As System.Web.UI.WebControls.Label

    Protected WithEvents ddUserList As JalteNor.ZENMERELDropDownOffline

    Protected WithEvents dateDateOfCitation As JalteNor.ZENMERELDatePicker

    Protected WithEvents timeDateOfCitation As JalteNor.ZENMERELNewTimePicker

    Protected WithEvents tbCitationNumber As JalteNor.ZENMERELTextBox

    Protected WithEvents dateOverDueDate As JalteNor.ZENMERELDatePicker

    Protected WithEvents ddDisposition As JalteNor.ZENMERELDropDownOffline

    Protected WithEvents lblPaidDate As System.Web.UI.WebControls.Label

    Protected WithEvents datePaidDate As JalteNor.ZENMERELDatePicker

    Protected WithEvents Location1 As AutoTypeTextboxOffline

    Protected WithEvents attViolation As AutoTypeTextboxOffline

    Protected WithEvents cbIsWarning As JalteNor.ZENMERELCheckbox

    Protected WithEvents citationmoneylbl As System.Web.UI.WebControls.Label

    Protected WithEvents tbPermit As JalteNor.ZENMERELTextBox

    Protected WithEvents AddressTable As System.Web.UI.HtmlControls.HtmlTable

    Protected WithEvents AH1 As System.Web.UI.HtmlControls.HtmlTableCell

    Protected WithEvents AH2 As System.Web.UI.HtmlControls.HtmlTableCell

    Protected WithEvents AH3 As System.Web.UI.HtmlControls.HtmlTableCell

    Protected WithEvents AH4 As System.Web.UI.HtmlControls.HtmlTableCell

    Protected WithEvents AH5 As System.Web.UI.HtmlControls.HtmlTableCell

    Protected WithEvents H1 As System.Web.UI.HtmlControls.HtmlTableCell

    Protected WithEvents tbStreetNumber As JalteNor.ZENMERELTextBox

    Protected WithEvents H2 As System.Web.UI.HtmlControls.HtmlTableCell

    Protected WithEvents ddStreetDirection As JalteNor.ZENMERELDropDownOffline

    Protected WithEvents tbStreetName As JalteNor.ZENMERELTextBox

    Protected WithEvents H3 As System.Web.UI.HtmlControls.HtmlTableCell

    Protected WithEvents ddStreetType As JalteNor.ZENMERELDropDownOffline

    Protected WithEvents H4 As System.Web.UI.HtmlControls.HtmlTableCell

    Protected WithEvents tbAptSuite As JalteNor.ZENMERELTextBox

    Protected WithEvents lblError As System.Web.UI.WebControls.Label

    Private Sub Page_PreRender(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.PreRender
        ' First focus is set only on the initial render, so a postback does not pull focus back to
        ' the citation date.
        If Not IsPostBack Then

            'Set focus to requested control
            MPR.ReportMenu.FirstFocusControl = dateDateOfCitation

        End If

        ' Applies only when a report id is in the query; the creating request never gets this far
        ' because it redirects during Load.
        If Request.Params("reportid") <> String.Empty Then
            ddDisposition.TableName = "SQL:Exec dispositionlist 111"
            ' The role is looked up again on every render, and ViewState.Add overwrites the
            ' earlier value.
            ViewState.Add("IsDispatcher", IsUserDispatcher())
            ' On a read-only screen the officer list keeps whatever state it has; otherwise only a
            ' dispatcher may change the officer.
            If Not MPR.IsScreenReadOnly Then
                If ViewState("IsDispatcher") = False Then
                    ddUserList.IsReadOnly = True
                Else
                    ddUserList.IsReadOnly = False
                End If
            End If
            ' DateTime.MinValue stands for no paid date, so the label and the picker are hidden
            ' together.
            If datePaidDate.xDate = DateTime.MinValue Then
                datePaidDate.Visible = False
                lblPaidDate.Visible = False
            Else
                lblPaidDate.Visible = True
                datePaidDate.Visible = True
            End If


        End If

        ' These side buttons are shown on every request, with or without a report id.
        MPR.SideBtnPaid.Visible = True
        MPR.SideBtnUnPaid.Visible = True
        MPR.SideBtnCancelTicket.Visible = True

    End Sub

    ''' <summary>
    ''' PreRenderComplete runs after every control's PreRender, the master's included, so this
    ''' setting for toolbar button 2 is the final one.
    ''' </summary>
    Private Sub Page_PreRenderComplete(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.PreRenderComplete
        MPR.ReportToolBar.ButtonVisibility(2, False)

    End Sub

    ''' <summary>
    ''' Reads the EnableReportAddress setting on every load, case-insensitively through UCase.
    ''' "TRUE" shows the table and cells H1 to H4. "FALSE" hides H1 to H4 and AH1 to AH5, but the
    ''' table itself stays visible. Any other value leaves the cells as the markup has them.
    ''' </summary>
    Private Sub HideShowReportAddress()
        ' Reached through the master's root control and its ContentPlaceHolder1; when AddressTable
        ' is not found there, nothing changes.
        Dim addrTable As System.Web.UI.HtmlControls.HtmlTable = CType(Page.Controls(0).FindControl("ContentPlaceHolder1").FindControl("AddressTable"), System.Web.UI.HtmlControls.HtmlTable)
        If Not addrTable Is Nothing Then
            Dim valReportAdd As String = UCase(ZENMERELGlobals.LoadSystemSetting("EnableReportAddress", True, Nothing))
            If valReportAdd = "TRUE" Then
                addrTable.Visible = True
                addrTable.FindControl("H1").Visible = True
                addrTable.FindControl("H2").Visible = True
                addrTable.FindControl("H3").Visible = True
                addrTable.FindControl("H4").Visible = True
            ElseIf valReportAdd = "FALSE" Then
                addrTable.FindControl("H1").Visible = False
                addrTable.FindControl("H2").Visible = False
                addrTable.FindControl("H3").Visible = False
                addrTable.FindControl("H4").Visible = False
                addrTable.FindControl("AH1").Visible = False
                addrTable.FindControl("AH2").Visible = False
                addrTable.FindControl("AH3").Visible = False
                addrTable.FindControl("AH4").Visible = False
                addrTable.FindControl("AH5").Visible = False
            End If

        End If
    End Sub

    ''' <summary>
    ''' Builds the empty citation XML, with every id set to -1, every text element empty, a blank
    ''' ReportId, IsNewReport True and ReportStatus 102. SaveXML fills it by these exact element
    ''' paths, so renaming an element here breaks the matching SelectSingleNode there.
    ''' </summary>
    Private Sub MakeInitialXML()
        Dim ReportType As Integer
        ' A reporttype in the query wins over the citation type; Convert.ToInt32 throws when it is
        ' not a number.
        If Request.Params("reporttype") IsNot Nothing Then
            ReportType = Convert.ToInt32(Request.Params("reporttype"))
        Else
            ReportType = JalteNor.ReportType.CitationReport
        End If

        ' The group name goes into an attribute value, so each & becomes &amp; to keep the string
        ' loadable by LoadXml, e.g. "Parks & Rec" becomes "Parks &amp; Rec".
        hdnXML.Value = "<ReportMainInfo " &
        "ReportId=""" & "" & """ GroupId=""" & ViewState("groupid").ToString & """ GroupName=""" & ZENMERELGlobals.GetGroupName(Convert.ToInt32(ViewState("groupid"))).Replace("&", "&amp;") & """ ReportType=""" & ReportType.ToString & """ " &
           "ReportName=""" & ZENMERELGlobals.GetReportName(ReportType) & """ RecordDate= """ & ZENMERELGlobals.GetClientDate & """ IsNewReport= ""True""" &
           "  ReportStatus=""" & "102" & """  " &
            "Recorder=""" & Session("userfirstName") & Session("userlastName") & """ RecorderId=""" & Session("userguid") & """ " &
            "IsDeleted=""" & "False" & """ IsFinished=""" & "False" & """ " & ">" &
            vbTab & "<CitationMainInfo " & "paid=""" & "" & """ unpaid = """ & "" & """>" &
            vbTab & vbTab & "<Officer Id=""-1""" & " >" & "</Officer>" &
            vbTab & vbTab & "<CitationOccured>" & "<Date>" & "</Date>" & "<Time>" & "</Time>" & "</CitationOccured>" &
            vbTab & vbTab & "<CitationNumber>" & "</CitationNumber>" &
            vbTab & vbTab & "<PaymentDueDate>" & "</PaymentDueDate>" &
            vbTab & vbTab & "<CitationDisposition Id=""-1""" & "></CitationDisposition>" &
            vbTab & vbTab & "<Violation Id=""-1"" HasWarning=""""></Violation>" &
            vbTab & vbTab & "<FineAmount>" & "</FineAmount>" &
            vbTab & vbTab & "<PermitNumber>" & "</PermitNumber>" &
            vbTab & vbTab & "<Location Id=""-1""" & "></Location>" &
            vbTab & vbTab & "<SpecificLocation>" &
            vbTab & vbTab & vbTab & "<StreetNumber>" & "</StreetNumber>" &
            vbTab & vbTab & vbTab & "<Direction Id=""-1""" & "></Direction>" &
            vbTab & vbTab & vbTab & "<StreetName>" & "</StreetName>" &
            vbTab & vbTab & vbTab & "<StreetType Id=""-1""" & "></StreetType>" &
            vbTab & vbTab & vbTab & "<Appartment>" & "</Appartment>" &
            vbTab & vbTab & "</SpecificLocation>" &
            vbTab & "</CitationMainInfo>" & "  </ReportMainInfo>"
    End Sub

    ''' <summary>
    ''' Every save the master raises (toolbar, side button, navigation) lands here.
    ''' </summary>
    Private Sub MPR_ReportSave() Handles MPR.ReportSave, MPR.SideButtonSaveClick, MPR.NavigateSave
        SaveXML()
    End Sub

    ''' <summary>
    ''' Writes what was entered into the citation's XML and files it, as the offline client does,
    ''' as the report's file in NetworkPath, where ReportSync reads it. The report was created when
    ''' the page opened, so the file updates that report.
    ''' </summary>
    Private Sub SaveXML()
        ' hdnXML holds either the skeleton or the XML of the last save, so a value written earlier
        ' and not overwritten now stays.
        Dim xDoc As New System.Xml.XmlDocument
        xDoc.LoadXml(hdnXML.Value)
        Dim root As System.Xml.XmlElement = xDoc.DocumentElement
        Dim info As System.Xml.XmlElement = CType(root.SelectSingleNode("CitationMainInfo"), System.Xml.XmlElement)

        ' ReportId comes from the ViewState value that Page_Load took from the query, and
        ' IsNewReport is False from the first save on.
        root.SetAttribute("ReportId", ViewState("reportid").ToString())
        root.SetAttribute("IsNewReport", "False")
        CType(info.SelectSingleNode("Officer"), System.Xml.XmlElement).SetAttribute("Id", CStr(ddUserList.SelectedValue))
        ' Empty dates are skipped rather than cleared, so a date saved earlier stays in the XML
        ' after the picker is emptied.
        If Not dateDateOfCitation.xIsEmpty Then info.SelectSingleNode("CitationOccured/Date").InnerText = dateDateOfCitation.xDate.ToShortDateString()
        info.SelectSingleNode("CitationOccured/Time").InnerText = timeDateOfCitation.Text
        info.SelectSingleNode("CitationNumber").InnerText = tbCitationNumber.Text
        If Not dateOverDueDate.xIsEmpty Then info.SelectSingleNode("PaymentDueDate").InnerText = dateOverDueDate.xDate.ToShortDateString()
        CType(info.SelectSingleNode("CitationDisposition"), System.Xml.XmlElement).SetAttribute("Id", CStr(ddDisposition.SelectedValue))
        Dim violation As System.Xml.XmlElement = CType(info.SelectSingleNode("Violation"), System.Xml.XmlElement)
        ' CStr of a Boolean writes "True" or "False".
        violation.SetAttribute("HasWarning", CStr(cbIsWarning.Checked))
        ' -1 means no violation is picked, so no item is added or changed.
        If attViolation.SelectedValue <> -1 Then
            ' ReportSync adds each violation listed under Violation, with its fine; a violation
            ' listed by an earlier Save keeps its one item.
            Dim item As System.Xml.XmlElement = CType(violation.SelectSingleNode("Violation[@Id='" & CStr(attViolation.SelectedValue) & "']"), System.Xml.XmlElement)
            ' For example, picking violation 12 and saving twice gives one Violation item with Id
            ' 12, whose FineAmount the second save overwrites. Picking 15 afterwards appends a
            ' second item, and 12 stays.
            If item Is Nothing Then
                item = xDoc.CreateElement("Violation")
                item.SetAttribute("Id", CStr(attViolation.SelectedValue))
                item.SetAttribute("IsDeleted", "False")
                item.AppendChild(xDoc.CreateElement("FineAmount"))
                violation.AppendChild(item)
            End If
            item.SelectSingleNode("FineAmount").InnerText = attViolation.tbFineAmount.Text
        End If
        ' The top-level FineAmount takes the fine field on every save, even when no violation is
        ' picked.
        info.SelectSingleNode("FineAmount").InnerText = attViolation.tbFineAmount.Text
        info.SelectSingleNode("PermitNumber").InnerText = tbPermit.Text
        ' With no location picked, CStr(-1) writes "-1", the same value the skeleton starts with.
        CType(info.SelectSingleNode("Location"), System.Xml.XmlElement).SetAttribute("Id", CStr(Location1.SelectedValue))
        info.SelectSingleNode("SpecificLocation/StreetNumber").InnerText = tbStreetNumber.Text
        CType(info.SelectSingleNode("SpecificLocation/Direction"), System.Xml.XmlElement).SetAttribute("Id", CStr(ddStreetDirection.SelectedValue))
        info.SelectSingleNode("SpecificLocation/StreetName").InnerText = tbStreetName.Text
        CType(info.SelectSingleNode("SpecificLocation/StreetType"), System.Xml.XmlElement).SetAttribute("Id", CStr(ddStreetType.SelectedValue))
        info.SelectSingleNode("SpecificLocation/Appartment").InnerText = tbAptSuite.Text
        ' Written back so the next save, after a postback, starts from this XML.
        hdnXML.Value = root.OuterXml

        ' The items already filed in the report's file (its property, ...) stay.
        Dim fileName As String = System.IO.Path.Combine(ZENMERELGlobals.GetNetworkPath(), ViewState("reportid").ToString() & ".xml")
        Dim report As New System.Xml.XmlDocument
        ' An existing file keeps its other sections, such as contacts or vehicles; without one, a
        ' skeleton with empty sections is started.
        If System.IO.File.Exists(fileName) Then
            report.Load(fileName)
        Else
            report.LoadXml("<Report><ReportMainInfo/><Contacts/><Animals/><Vehicles/><Properties/><ExternalAgencyInformations/></Report>")
        End If
        ' ImportNode copies root into the report document, because ReplaceChild cannot take a node
        ' that belongs to another document. The file's root must also have a ReportMainInfo child
        ' to be replaced.
        report.DocumentElement.ReplaceChild(report.ImportNode(root, True), report.DocumentElement.SelectSingleNode("ReportMainInfo"))
        report.Save(fileName)
    End Sub

    ''' <summary>
    ''' True when the user holds Company_Dispatcher or Company_Dispatcher_Admin in the page's group,
    ''' otherwise False.
    ''' </summary>
    Private Function IsUserDispatcher() As Boolean
        Dim userPermission As JalteNor.UserPermissions
        userPermission = JalteNor.UserPermissionsLoader.GetUserPermissions(Session("userguid"), Application("SQLConnectionString"), Page.Cache)

        If userPermission.HasRole(ViewState("groupid"), JalteNor.UserRoleType.Company_Dispatcher) Then
            Return True
        End If

        If userPermission.HasRole(ViewState("groupid"), JalteNor.UserRoleType.Company_Dispatcher_Admin) Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Inserts the report row through ReportNew with a new GUID, keeps that GUID in ViewState for
    ''' the redirect that follows, and then stamps the record date. Page_Load calls it only on a
    ''' first request without reportid.
    ''' </summary>
    Private Sub CreateCitationReport()

        Dim SqlCmd As New SqlClient.SqlCommand

        SqlCmd.CommandText = "dbo.[ReportNew]"
        SqlCmd.CommandType = CommandType.StoredProcedure
        SqlCmd.Connection = SqlConnection1

        ' The values below are filled by position, so this order must match the Item indexes.
        SqlCmd.Parameters.Add(New SqlClient.SqlParameter("@fk_User", SqlDbType.Int, 4))
        SqlCmd.Parameters.Add(New SqlClient.SqlParameter("@pk_Report", SqlDbType.UniqueIdentifier, 16))
        SqlCmd.Parameters.Add(New SqlClient.SqlParameter("@fk_ReportType", SqlDbType.Int, 4))
        SqlCmd.Parameters.Add(New SqlClient.SqlParameter("@fk_Group", SqlDbType.Int, 4))

        With SqlCmd.Parameters
            .Item(0).Value = Session("userguid")
            ' The id is made here rather than by the database, so ViewState("reportid") is known
            ' before the insert runs.
            .Item(1).Value = Guid.NewGuid
            Me.ViewState.Add("reportid", SqlCmd.Parameters(1).Value) ' must update doc id 
            .Item(2).Value = 111
            .Item(3).Value = Request.Params("groupid")
        End With

        Try
            SqlConnection1.Open()

            SqlCmd.ExecuteNonQuery()

            SqlCmd.CommandText = "dbo.[ReportTrackingNumberGet]"
            SqlCmd.Parameters.Clear()
            SqlCmd.Parameters.Add(New SqlClient.SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))
            SqlCmd.Parameters(0).Value = ViewState("reportid")

            SqlConnection1.Close()

            Me.ViewState("officerid") = Session("userguid")

        Finally
            ' The Try already closes the connection; this check closes it only when an exception
            ' left it open.
            If SqlConnection1.State = ConnectionState.Open Then
                SqlConnection1.Close()
            End If
        End Try
        ' Runs after the Finally, so it is reached only when the insert succeeded; it uses its own
        ' connection.
        UpdateReportDateTime()
    End Sub
    ''' <summary>
    ''' Sets the report's record date to the client date. It reads reportid from ViewState, so
    ''' CreateCitationReport must have stored the id first.
    ''' </summary>
    Public Sub UpdateReportDateTime()
        Dim dtRecDate As DateTime
        Dim SqlCmd As New SqlClient.SqlCommand

        dtRecDate = ZENMERELGlobals.GetClientDate()

        ' A new connection replaces the shared one, so this works after CreateCitationReport has
        ' closed it.
        SqlConnection1 = New SqlClient.SqlConnection(Application("SQLConnectionString"))


        SqlCmd.CommandText = "dbo.[ReportRecordDateUpdate]"
        SqlCmd.CommandType = CommandType.StoredProcedure
        SqlCmd.Connection = SqlConnection1

        SqlCmd.Parameters.Add(New SqlClient.SqlParameter("@pk_Report", SqlDbType.UniqueIdentifier, 16))
        ' SmallDateTime keeps whole minutes only, so the seconds of the client date are rounded,
        ' e.g. 10:15:40 is stored as 10:16.
        SqlCmd.Parameters.Add(New SqlClient.SqlParameter("@RecordDate", SqlDbType.SmallDateTime, 4))


        With SqlCmd.Parameters
            .Item(0).Value = New Guid(ViewState("reportid").ToString)
            .Item(1).Value = dtRecDate
        End With

        Try
            SqlConnection1.Open()
            SqlCmd.ExecuteNonQuery()

            SqlConnection1.Close()

        Finally
            If SqlConnection1.State = ConnectionState.Open Then
                SqlConnection1.Close()
            End If
        End Try
    End Sub

End Class
