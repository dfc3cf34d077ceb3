Imports System.Data.Sql
Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Imports PeterBlum.PetersDatePackage

''' <summary>
''' Page for creating or editing a group's shift supervisor narrative with start and end times. A
''' request with no id is a new record for the query-string groupid. With an id, the record is
''' loaded and its key is kept in ViewState as fkShift, and that key is what makes Save update
''' instead of insert. The toolbar's Save and Delete are wired on every load. When offline support
''' is on, a copy of the form is kept as XML in a hidden field, created on first load and refreshed
''' by SaveXML.
''' </summary>
Public Class ShiftInformationGroup
    Inherits BasePage

    Protected WithEvents hdnXML As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents ModuleToolBar1 As ModuleToolBarOffline
    Protected WithEvents lblGroupName As System.Web.UI.WebControls.Label
    Protected WithEvents lblShiftStartTime As System.Web.UI.WebControls.Label
    Protected WithEvents dateShiftStartTime As JalteNor.ZENMERELDatePicker
    Protected WithEvents lblAtShiftStartTime As System.Web.UI.WebControls.Label
    Protected WithEvents timeShiftStartTime As JalteNor.ZENMERELNewTimePicker
    Protected WithEvents lblShiftEndTime As System.Web.UI.WebControls.Label
    Protected WithEvents dateShiftEndTime As JalteNor.ZENMERELDatePicker
    Protected WithEvents lblAtShiftEndTime As System.Web.UI.WebControls.Label
    Protected WithEvents timeShiftEndTime As JalteNor.ZENMERELNewTimePicker
    Protected WithEvents lblNarrative As System.Web.UI.WebControls.Label
    Protected WithEvents tbNarrative As JalteNor.ZENMERELTextBox
    Protected WithEvents RapidSpellWebLauncher1 As Com.Keyoti.RapidSpell.RapidSpellWebLauncher
    Protected WithEvents SqlConnection1 As SqlConnection
    Private WithEvents MPM As MasterPageModule

    Protected Overrides Sub Page_PreInit(ByVal sender As Object, ByVal e As EventArgs) Handles Me.PreInit
    End Sub

    Private Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '***has been converted to master page***

        MPM = Master
        ' ModuleType is set next to 9998, the same ModuleId that MakeInitialXML writes into the
        ' offline XML.
        MPM.PageUrl = "/Modules/EventShift/ShiftInformationGroup.aspx"
        'set page module type for offline support
        MPM.ModuleType = 9998


        Globals.Page.Licensing = "YOUR-LICENSE-KEY"

        SqlConnection1 = New SqlConnection(Application("SQLConnectionString"))

        ' Handlers added with AddHandler do not carry over between requests, so they are attached
        ' on every load; toolbar postback events fire after Load, so these must already be in
        ' place.
        AddHandler ModuleToolBar1.MenuSave, AddressOf ShiftInformationSave
        AddHandler ModuleToolBar1.MenuDelete, AddressOf ShiftInformationDelete

        ModuleToolBar1.SetButtonVisibility("Print", False)
        ModuleToolBar1.SetButtonVisibility("Close", False)

        Dim zenmerelPermissions As New JalteNor.ZENMERELPermissions(Session("userguid"), Application("SQLConnectionString"))

        Dim nonDefUpdateAllowed As Boolean
        nonDefUpdateAllowed = zenmerelPermissions.GetRolePermission(JalteNor.UserRoleType.SS_Permission)
        ' Delete is shown only when the user's groups have read-write access to this module.
        Dim groupsHasPermissions As Boolean = zenmerelPermissions.CheckGroupsForModule(JalteNor.ModuleType.ShiftInformationGroupSS, JalteNor.ReadWritePrintType.ReadWrite)

        If groupsHasPermissions = True Then
            ModuleToolBar1.SetButtonVisibility("Delete", True)
        Else
            ModuleToolBar1.SetButtonVisibility("Delete", False)

        End If

        ' This runs on every request that carries groupid; Integer.Parse throws if the value is
        ' not numeric.
        If Request.Params("groupid") <> String.Empty Then
            GetGroupName(Integer.Parse(Request.Params("groupid")))
        End If

        'Set the Window title and Image
        If Not IsPostBack Then
            CType(Master, MasterPageModule).WindowTitle = "Shift Supervisor Narrative"
            CType(Master, MasterPageModule).WindowImageUrl = "~/App_Themes/" + ThemeName + "/Skins/DayTime/Form/Images/Shift_Log.jpg"


            'if the id is given then this page is in edit mode. Bring up the name and group and UTC time and display it on this page.
            If Request.Params("id") = String.Empty Then
                ' Without an id this is a new record, so groupid must come from the query string;
                ' with an id, GetShiftInfo sets groupid from the record's fk_Group column.
                Me.ViewState.Add("groupid", Integer.Parse(Request.Params("groupid").ToString))
                controlsreadonly(False)
            Else
                Me.ViewState.Add("fkShift", Integer.Parse(Request.Params("id").ToString))
                GetShiftInfo()
                controlsreadonly(False)

            End If

        End If
        tbNarrative.MaxLength = 500000

        'check if XML will be created/Updated in Page_PreRender
        If Not IsPostBack Then
            MPM.CheckOfflineSupport(MPM.ModuleType)
            ' The initial XML is built only on the first request and reads groupid from ViewState,
            ' which the branches above set before this point when a record is found.
            If MPM.HasOfflineSupport Then
                'create initial empty XML
                MakeInitialXML()
            End If
        End If

    End Sub
    ''' <summary>
    ''' PreRender runs after the toolbar event handlers, so the XML picks up the values posted in
    ''' this request; it is skipped for a new record because fkShift is set only in edit mode.
    ''' </summary>
    Private Sub Page_PreRender(ByVal sender As Object, ByVal e As EventArgs) Handles Me.PreRender
        If MPM.HasOfflineSupport AndAlso Not Me.ViewState("fkShift") Is Nothing Then
            'modify XML identical to save method
            SaveXML()
        End If
    End Sub

    ''' <summary>
    ''' False makes all five inputs editable and shows the spell-check launcher; True hides the
    ''' launcher.
    ''' </summary>
    Private Sub controlsreadonly(ByVal value As Boolean)

        tbNarrative.IsReadOnly = value
        dateShiftEndTime.IsReadOnly = value
        dateShiftStartTime.IsReadOnly = value
        timeShiftEndTime.IsReadOnly = value
        timeShiftStartTime.IsReadOnly = value
        RapidSpellWebLauncher1.Visible = Not value

    End Sub

    ''' <summary>
    ''' Reads the shift row for fkShift and the current user into the controls. Only the time
    ''' pickers receive the start and end values; the date pickers are left as they are.
    ''' </summary>
    Private Sub GetShiftInfo()
        Dim shiftCMD As New SqlCommand
        Dim dr As SqlDataReader


        shiftCMD.CommandText = "dbo.[GroupShiftInformationGet]"
        shiftCMD.CommandType = CommandType.StoredProcedure
        shiftCMD.Connection = SqlConnection1
        shiftCMD.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        shiftCMD.Parameters.Add(New SqlParameter("@fk_GroupShiftInformation", SqlDbType.Int, 4))


        shiftCMD.Parameters(0).Value = Session("userguid")
        shiftCMD.Parameters(1).Value = Me.ViewState("fkShift")
        dr = Nothing

        Try
            SqlConnection1.Open()
            ' CloseConnection makes closing the reader close SqlConnection1 as well.
            dr = shiftCMD.ExecuteReader(CommandBehavior.CloseConnection)
            ' If no row comes back, neither the controls nor groupid are set.
            If dr.Read() Then
            Me.ViewState.Add("groupid", dr.Item("fk_Group"))

            ' Columns 4 and 5 are read by position, so the procedure's column order must stay
            ' fixed; a DBNull leaves the control as it was.
            If dr.Item(4) IsNot DBNull.Value Then
                timeShiftStartTime.xDateTime = dr.Item(4)
            End If

            If dr.Item(5) IsNot DBNull.Value Then

                tbNarrative.Text = dr.Item(5)
            End If
            If dr.Item("Group") IsNot DBNull.Value Then

                lblGroupName.Text = dr.Item("Group")
            End If
            If dr.Item("ShiftEnd") IsNot DBNull.Value Then
                timeShiftEndTime.xDateTime = dr.Item("ShiftEnd")
            End If
            End If

            dr.Close()
        Finally
            ' If an exception occurs, the reader and the connection are still closed here.
            If dr IsNot Nothing AndAlso dr.IsClosed = False Then dr.Close()

            If SqlConnection1.State = ConnectionState.Open Then SqlConnection1.Close()

        End Try


    End Sub
    ''' <summary>
    ''' Creates a new row for the ViewState groupid under the current user.
    ''' </summary>
    Private Sub InsertShiftInfo()
        Dim shiftCMD As New SqlCommand

        '@fk_user int,
        '@fk_Group int,
        '@ShiftStart datetime,
        '@Narrative varchar(max),
        '@RecordDate datetime

        shiftCMD.CommandText = "dbo.[GroupShiftInformationInsert]"
        shiftCMD.CommandType = CommandType.StoredProcedure
        shiftCMD.Connection = SqlConnection1

        ' Values are assigned below by index, so these Add calls fix the order: 0 user, 1 group, 2
        ' start, 3 narrative, 4 record date, 5 end.
        shiftCMD.Parameters.Add(New SqlParameter("@fk_user", SqlDbType.Int, 4))
        shiftCMD.Parameters.Add(New SqlParameter("@fk_Group", SqlDbType.Int, 4))
        shiftCMD.Parameters.Add(New SqlParameter("@ShiftStart", SqlDbType.DateTime, 8))
        shiftCMD.Parameters.Add(New SqlParameter("@Narrative", SqlDbType.VarChar, Integer.MaxValue))
        shiftCMD.Parameters.Add(New SqlParameter("@RecordDate", SqlDbType.DateTime, 8))
        shiftCMD.Parameters.Add(New SqlParameter("@ShiftEnd", SqlDbType.DateTime, 8))

        With shiftCMD.Parameters
            .Item(0).Value = Session("userguid")
            .Item(1).Value = Me.ViewState("groupid")
            ' An empty picker leaves the parameter Value as Nothing, and ADO.NET does not send
            ' such a parameter, so the procedure's default for it applies.
            If Not timeShiftStartTime.xIsEmpty Then
                .Item(2).Value = timeShiftStartTime.xDateTime
            End If
            .Item(3).Value = tbNarrative.Text
            ' RecordDate is taken from ZENMERELGlobals.GetClientDate, not from the picker values.
            .Item(4).Value = ZENMERELGlobals.GetClientDate
            If Not timeShiftEndTime.xIsEmpty Then
                .Item(5).Value = timeShiftEndTime.xDateTime
            End If

        End With
        Try
            SqlConnection1.Open()
            shiftCMD.ExecuteNonQuery()
            SqlConnection1.Close()
        Finally
            If SqlConnection1.State = ConnectionState.Open Then SqlConnection1.Close()
        End Try

    End Sub
    ''' <summary>
    ''' Rewrites the times and narrative of the record keyed by fkShift; the group is not passed, so
    ''' it cannot change here. The indices follow the Add order: 0 key, 1 start, 2 narrative, 3
    ''' user, 4 end.
    ''' </summary>
    Private Sub UpdateShiftInfo()
        Dim shiftCMD As New SqlCommand

        shiftCMD.CommandText = "dbo.[GroupShiftInformationUpdate]"
        shiftCMD.CommandType = CommandType.StoredProcedure
        shiftCMD.Connection = SqlConnection1

        shiftCMD.Parameters.Add(New SqlParameter("@fk_GroupShiftInformation", SqlDbType.Int, 4))
        shiftCMD.Parameters.Add(New SqlParameter("@ShiftStart", SqlDbType.DateTime, 8))
        shiftCMD.Parameters.Add(New SqlParameter("@Narrative", SqlDbType.VarChar, Integer.MaxValue))
        shiftCMD.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        shiftCMD.Parameters.Add(New SqlParameter("@ShiftEnd", SqlDbType.DateTime, 8))

        With shiftCMD.Parameters
            .Item(0).Value = Me.ViewState("fkShift")
            If Not timeShiftStartTime.xIsEmpty Then
                .Item(1).Value = timeShiftStartTime.xDateTime
            End If
            .Item(2).Value = tbNarrative.Text
            .Item(3).Value = Session("userguid")
            ' As in the insert, an empty end time leaves its parameter unsent.
            If Not timeShiftEndTime.xIsEmpty Then
                .Item(4).Value = timeShiftEndTime.xDateTime
            End If

        End With
        Try
            SqlConnection1.Open()
            shiftCMD.ExecuteNonQuery()
            SqlConnection1.Close()
        Finally
            If SqlConnection1.State = ConnectionState.Open Then SqlConnection1.Close()
        End Try

    End Sub
    ''' <summary>
    ''' Looks up the name for groupId and shows it in the label; in edit mode, GetShiftInfo runs
    ''' after this and may overwrite it from the record's Group column.
    ''' </summary>
    Private Sub GetGroupName(ByVal groupId As Integer)
        Dim groupName As String

        Dim commentCMD As New SqlCommand
        With commentCMD
            .Connection = SqlConnection1
            .CommandType = CommandType.StoredProcedure
            .CommandText = "Groupnameget"
            .Parameters.AddWithValue("@fk_Group", groupId)
        End With
        Try
            SqlConnection1.Open()
            groupName = commentCMD.ExecuteScalar
            SqlConnection1.Close()
        Finally
            If SqlConnection1.State = ConnectionState.Open Then SqlConnection1.Close()
        End Try


        lblGroupName.Text = groupName
    End Sub
    Private Sub ShiftInformationSave()

        ' fkShift exists only in edit mode, so its absence selects an insert.
        If Me.ViewState("fkShift") Is Nothing Then
            InsertShiftInfo()
        Else
            UpdateShiftInfo()
        End If
        ' The offline XML is refreshed from the saved values before the page is left.
        If MPM.HasOfflineSupport Then SaveXML()
        ' The query value is converted to Boolean for the comparison, so "true" or "True" matches
        ' and a non-Boolean string throws. Windowed pages refresh the opener's list and close;
        ' other pages go to the dashboard.
        If Request.Params("windowed") IsNot Nothing AndAlso Request.Params("windowed") = True Then
            Page.ClientScript.RegisterStartupScript(GetType(String), "navigateEventSearch", "<script language=javascript>window.opener.OnWindowCloseRefreshList('');window.close();</script>")
        Else
            ' Response.Redirect ends the response, so PreRender does not run after this.
            Response.Redirect("~/DashBoard.aspx")
        End If
    End Sub
    Private Sub ShiftInformationDelete()
        ' With no saved record there is nothing to delete, so it just returns to the dashboard.
        If Me.ViewState("fkShift") Is Nothing Then
            Response.Redirect("~/DashBoard.aspx")
        Else
            DeleteShiftInfo()
            If Request.Params("windowed") IsNot Nothing AndAlso Request.Params("windowed") = True Then
                Page.ClientScript.RegisterStartupScript(GetType(String), "navigateEventSearch", "<script language=javascript>window.opener.OnWindowCloseRefreshList('');window.close();</script>")
            Else
                Response.Redirect("~/DashBoard.aspx")
            End If
        End If
    End Sub
    Private Sub DeleteShiftInfo()
        Dim shiftCMD As New SqlCommand

        '@fk_user int,
        '@pk_groupshiftinformation int

        shiftCMD.CommandText = "dbo.[GroupShiftInformationDelete]"
        shiftCMD.CommandType = CommandType.StoredProcedure
        shiftCMD.Connection = SqlConnection1

        ' Index 0 is the record key and index 1 is the user.
        shiftCMD.Parameters.Add(New SqlParameter("@PK_GroupShiftInformation", SqlDbType.Int, 4))
        shiftCMD.Parameters.Add(New SqlParameter("@fk_user", SqlDbType.Int, 4))

        With shiftCMD.Parameters
            .Item(0).Value = Me.ViewState("fkShift")
            .Item(1).Value = Session("userguid")
        End With
        Try
            SqlConnection1.Open()
            shiftCMD.ExecuteNonQuery()
            SqlConnection1.Close()
        Finally
            If SqlConnection1.State = ConnectionState.Open Then SqlConnection1.Close()
        End Try
    End Sub


    Private Sub MakeInitialXML()

        ' Id="-1" and IsNew="True" mark an unsaved record until SaveXML copies fkShift in. The
        ' group name has & turned into &amp; so the attribute stays well-formed. Recorder joins
        ' the first and last names with no space, e.g. Ann and Lee give "AnnLee". The Date, Time
        ' and Narrative elements start empty for SaveXML to fill.
        hdnXML.Value _
            = "<ModuleMainInfo Id=""-1""  GroupId=""" & Me.ViewState("groupid").ToString & """ " _
            & "GroupName=""" & ZENMERELGlobals.GetGroupName(Convert.ToInt32(Me.ViewState("groupid"))).Replace("&", "&amp;") & """ " _
            & "ModuleType=""Shift Information Group"" ModuleId=""9998"" IsNew= ""True"" Recorder=""" & Session("userfirstName") _
            & Session("userlastName") & """ RecorderId=""" & Session("userguid") & """ " _
            & "IsDeleted=""False"" ClientRecordDate="""" >" _
            & "	<ShiftInformationGroup>" _
            & "		<ShiftStart><Date></Date><Time></Time></ShiftStart>" _
            & "      <ShiftEnd><Date></Date><Time></Time></ShiftEnd>" _
            & "		<Narrative></Narrative>" _
            & "	</ShiftInformationGroup>" _
            & "  </ModuleMainInfo>"

    End Sub

    Private Sub SaveXML()
        Dim xmlDoc As New System.Xml.XmlDocument
        ' With no resolver, no external resources are fetched while the posted XML is parsed.
        xmlDoc.XmlResolver = Nothing
        ' hdnXML comes back from the browser, so this expects the shape built by MakeInitialXML;
        ' if an element is missing, SelectSingleNode returns Nothing and the InnerText line after
        ' it throws.
        xmlDoc.LoadXml(hdnXML.Value)
        Dim rootElement As System.Xml.XmlElement = xmlDoc.DocumentElement
        Dim xn As System.Xml.XmlElement

        ' The root element is ModuleMainInfo, so the absolute paths and the paths relative to the
        ' root below reach the same nodes.
        xn = rootElement.SelectSingleNode("/ModuleMainInfo")

        If Not Me.ViewState("fkShift") Is Nothing Then
            xn.SetAttribute("Id", Me.ViewState("fkShift"))
            xn.SetAttribute("IsNew", "False")
        End If


        'end generic code

        xn = rootElement.SelectSingleNode("ShiftInformationGroup/ShiftStart/Date")
        ' Dates and times are written as separate elements holding each picker's display text, not
        ' as a combined DateTime.
        xn.InnerText = dateShiftStartTime.Text
        xn = rootElement.SelectSingleNode("/ModuleMainInfo/ShiftInformationGroup/ShiftStart/Time")
        xn.InnerText = timeShiftStartTime.Text
        xn = rootElement.SelectSingleNode("/ModuleMainInfo/ShiftInformationGroup/ShiftEnd/Date")
        xn.InnerText = dateShiftEndTime.Text
        xn = rootElement.SelectSingleNode("ShiftInformationGroup/ShiftEnd/Time")
        xn.InnerText = timeShiftEndTime.Text
        xn = rootElement.SelectSingleNode("/ModuleMainInfo/ShiftInformationGroup/Narrative")
        xn.InnerText = tbNarrative.Text


        'modify hdnXML 
        hdnXML.Value = rootElement.OuterXml
    End Sub

End Class
