Imports CrystalDecisions.Shared
Imports System.Data
Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls


''' <summary>
''' Page for recording the personal-property items of the contact chosen for the report named in the
''' query string. ViewState carries the chosen contact, the new-or-edit flag and the last contact
''' choice across postbacks, and the hidden gridPKID field holds the key of the record being edited.
''' </summary>
Public Class PersonalProperty
    Inherits BasePage

    Private WithEvents MPR As MasterPageReport

    ''' <summary>
    ''' Last contact value that Page_Load saw, kept in ViewState so a postback can tell whether the
    ''' contact choice changed. It reads -1 when nothing is stored yet, and no positive contact
    ''' value matches that.
    ''' </summary>
    Public Property LastSelectedIndex() As Integer
        Get

            If ViewState("LastSelectedIndex") Is Nothing Then

                Return -1
                
            End If

            Return Convert.ToInt32(ViewState("LastSelectedIndex"))
            
        End Get

        Set(ByVal value As Integer)

            ViewState("LastSelectedIndex") = value

        End Set
    End Property

    Private Sub Page_PreRender(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.PreRender

        Dim reportId As String = Request.Params("reportid")

        ' The contact list is rebuilt from reportid on every request, postbacks included. Single
        ' quotes are doubled so a value such as O'Neil stays inside the string literal.
        ddContact.TableName = "SQL: Exec EntityContact_get '" & Replace(reportId, "'", "''") & "',100"
        ddContact.LoadData()

    End Sub

    Private Sub Page_PreRenderComplete(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.PreRenderComplete

        ' Runs after PreRender and hides these master toolbar buttons, because this page uses its
        ' own save, cancel and print buttons.
        MPR.ReportToolBar.ButtonVisibility(ReportToolBar.Button.Add, False)
        MPR.ReportToolBar.ButtonVisibility(ReportToolBar.Button.Edit, False)
        MPR.ReportToolBar.ButtonVisibility(ReportToolBar.Button.Save, False)
        MPR.ReportToolBar.ButtonVisibility(ReportToolBar.Button.Delete, False)
        MPR.ReportToolBar.ButtonVisibility(ReportToolBar.Button.Cancel, False)
        MPR.ReportToolBar.ButtonVisibility(ReportToolBar.Button.Spacer, False)
        MPR.ReportToolBar.ButtonVisibility(ReportToolBar.Button.Close, False)
        MPR.ReportToolBar.ButtonVisibility(ReportToolBar.Button.Forward, False)
        MPR.ReportToolBar.ButtonVisibility(ReportToolBar.Button.Search, False)

    End Sub

    ''' <summary>
    ''' The override has an empty body, so the base page's PreInit logic does not run for this page.
    ''' </summary>
    Protected Overrides Sub Page_PreInit(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The master must be a MasterPageReport. The field is not kept across postbacks, so it is
        ' set again on each request before the save and PreRenderComplete handlers use it.
        MPR = Page.Master

        If Not IsPostBack Then
            ' groupid is stored only on the first request, so every later postback filters the
            ' entered-by list with the same value.
            ViewState.Add("groupId", Request.Params("groupid"))

            ddEnteredBy.TableName = "SQL:Exec VisibleUsersListByGroup " & Session("userguid") & ", '" & Replace(Convert.ToString(ViewState("groupId")), "'", "''") & "'"
            ddEnteredBy.LoadData()
        End If
        Me.ddContact.DropDown.OnClientSelectedIndexChanged = "ContactChange"

        'checks if the client selected the same value as the last time or not
        If ddContact.SelectedValue <> 0 And ddContact.SelectedValue > 0 And LastSelectedIndex <> ddContact.SelectedValue Then

            ' Reached only for a positive contact that differs from LastSelectedIndex. For
            ' example, if the last value was 5 and the user now picks 7, the form goes to
            ' new-record mode and the grid shows contact 7's rows. Picking 7 again skips this
            ' block, which keeps any edit in progress.
            ViewState.Add("contactId", ddContact.SelectedValue)

            ddContact.SelectedValue = ddContact.SelectedValue
            ViewState.Add("IsNewRecord", True)
            gridPKID.Value = String.Empty
            ClearFields()
            BindGrid()
        End If

        ' This is recorded after the comparison, so the next postback compares against this
        ' request's choice. On the first request the stored value is still -1.
        LastSelectedIndex = Me.ddContact.SelectedValue


    End Sub

    ''' <summary>
    ''' Applies the connection info to every table of one report and stops with False at the first
    ''' table that fails its connectivity test. Earlier tables keep the new logon. For a table that
    ''' connects, anything up to the last dot in Location is dropped, so "db.dbo.Items" becomes
    ''' "Items". A report with no tables returns True.
    ''' </summary>
    Public Function ApplyLogon(ByVal cr As CrystalDecisions.CrystalReports.Engine.ReportDocument, ByVal ci As ConnectionInfo) As Boolean
        Dim t As CrystalDecisions.CrystalReports.Engine.Table
        For Each t In cr.Database.Tables
            Dim tli As CrystalDecisions.Shared.TableLogOnInfo = t.LogOnInfo
            tli.ConnectionInfo = ci
            t.ApplyLogOnInfo(tli)
            If t.TestConnectivity() Then
                If t.Location.IndexOf(".") > 0 Then
                    t.Location = t.Location.Substring(t.Location.LastIndexOf(".") + 1)
                Else
                    t.Location = t.Location
                End If
            Else
                Return False
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Builds one ConnectionInfo and applies it to the main report, then to each subreport found
    ''' among the report definition's objects. It returns False as soon as any report fails. Callers
    ''' must treat False as meaning that only part of the report was logged on.
    ''' </summary>
    Public Function Logon(ByVal cr As CrystalDecisions.CrystalReports.Engine.ReportDocument, ByVal server As String, ByVal db As String, ByVal id As String, ByVal pass As String) As Boolean
        Dim sub_r As CrystalDecisions.CrystalReports.Engine.ReportDocument

        Dim ci As New CrystalDecisions.Shared.ConnectionInfo

        ci.ServerName = server
        ci.DatabaseName = db
        ci.UserID = id
        ci.Password = pass

        If Not (ApplyLogon(cr, ci)) Then
            Return False
        End If

        Dim repObj As CrystalDecisions.CrystalReports.Engine.ReportObject
        For Each repObj In cr.ReportDefinition.ReportObjects
            If repObj.Kind = CrystalDecisions.Shared.ReportObjectKind.SubreportObject Then
                Dim sec As CrystalDecisions.CrystalReports.Engine.SubreportObject
                sec = repObj
                sub_r = cr.OpenSubreport(sec.SubreportName)
                If Not ApplyLogon(sub_r, ci) Then
                    Return False
                End If
            End If
        Next

        Return True
    End Function
    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click

        Dim report As CrystalDecisions.CrystalReports.Engine.ReportDocument = New CrystalDecisions.CrystalReports.Engine.ReportDocument()

        report.Load(Server.MapPath("..\crystalreports\Jail_Personal_Property.rpt"))

        ' Parameters are set by position, so 0 must be the contact and 1 the company name in the
        ' report's own parameter order.
        report.SetParameterValue(0, ddContact.SelectedValue)
        report.SetParameterValue(1, Session("CompanyName"))


        ' The application connection string is used only to read the server and database names.
        ' The user id and password come from ZENMERELGlobals.
        Dim conn As New SqlClient.SqlConnection(HttpContext.Current.Application("SQLConnectionString"))
        If Not Logon(report, conn.DataSource, conn.Database, ZENMERELGlobals.GetConnectionUserId(), ZENMERELGlobals.GetConnectionPassword()) Then
            ' The report is closed before the throw, so a failed logon leaves no document in the
            ' session.
            report.Close()
            Throw New InvalidOperationException("Unable to log on to the report database tables.")
        End If

        ' The previous session report is cleared before the new one is stored under MyReport, and
        ' only then is the viewer window opened.
        ZENMERELGlobals.ClearSessionReport()
        Session("MyReport") = report

        ZENMERELGlobals.OpenStandardWindow(Page, "CrystalreportViewer.aspx")

    End Sub


    Private Sub Save_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click

        ' Both the page validators and ValidataData must pass. The master validation summary is
        ' shown only when they fail.
        Me.Page.Validate()

        If Page.IsValid And ValidataData() Then

            If (CType(ViewState("IsNewRecord"), Boolean)) Then

                ' InsertPersonalProperty clears the form itself. The contact list stays enabled,
                ' so the user can keep adding items for the same contact.
                InsertPersonalProperty()
            Else

                UpdatePersonalProperty()
                ' After an update the page returns to new-record mode: the key is cleared, the
                ' contact list is unlocked and the form is emptied.
                ViewState.Add("IsNewRecord", True)
                gridPKID.Value = String.Empty
                ddContact.Enabled = True
                ClearFields()

            End If

            ' The grid is rebound in both branches so it shows the row that was just saved.
            BindGrid()

            MPR.vsMaster.Style.Add("display", "none")

        Else
            MPR.vsMaster.Style.Add("display", "block")


        End If

    End Sub

    ''' <summary>
    ''' Rejects an empty item name, and rejects a quantity or value that is unparsable or zero;
    ''' TryParse turns both "abc" and "0" into 0. It also rejects a negative entered-by value. A
    ''' negative quantity such as "-2" passes.
    ''' </summary>
    Private Function ValidataData() As Boolean

        If txtPropertyItem.Text = String.Empty Then
            Return False
        End If
        ' c is never assigned, so the two Return c statements yield False.
        Dim c As Boolean
        Dim q As Integer
        Integer.TryParse(txtQuantity.Text, q)
        If q = 0 Then
            Return c
        End If

        Dim f As Double
        Double.TryParse(txtItemValue.Text, f)
        If f = 0 Then
            Return c
        End If

        If ddEnteredBy.SelectedValue < 0 Then
            Return False
        End If

        Return True
    End Function

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Cancel only resets the form to new-record mode and makes no database call.
        ClearFields()
        ddContact.Enabled = True
        ViewState.Add("IsNewRecord", True)
        gridPKID.Value = String.Empty
    End Sub

    Private Sub InsertPersonalProperty()

        Dim cmd As New SqlCommand
        Dim conn As New SqlConnection(Application("SQLConnectionString"))

        ' Parameters are filled by index below, so the value order must match the order of the Add
        ' calls.
        cmd.CommandText = "dbo.[ArrestPersonalProperty_Insert]"
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Connection = conn

        cmd.Parameters.Add(New SqlParameter("@fk_ReportID", SqlDbType.UniqueIdentifier, 16))
        cmd.Parameters.Add(New SqlParameter("@fk_MasterName", SqlDbType.Int))
        cmd.Parameters.Add(New SqlParameter("@PropertyItem", SqlDbType.VarChar, 50))
        cmd.Parameters.Add(New SqlParameter("@ItemColor", SqlDbType.VarChar, 50))
        cmd.Parameters.Add(New SqlParameter("@Description", SqlDbType.VarChar, 200))
        cmd.Parameters.Add(New SqlParameter("@ItemValue", SqlDbType.Float))
        cmd.Parameters.Add(New SqlParameter("@Quantity", SqlDbType.Int))
        cmd.Parameters.Add(New SqlParameter("@PropertyStored", SqlDbType.VarChar, 200))
        cmd.Parameters.Add(New SqlParameter("@fk_EnteredBy", SqlDbType.Int))


        With cmd.Parameters
            ' reportid must be a GUID string, or the Guid constructor throws before any database
            ' work.
            .Item(0).Value = New Guid(Request.Params("reportid"))
            .Item(1).Value = ddContact.SelectedValue
            .Item(2).Value = txtPropertyItem.Text
            .Item(3).Value = txtItemColor.Text
            .Item(4).Value = txtDescription.Text
            ' Value and quantity are passed as text, and SqlClient converts them to Float and Int
            ' when the command runs.
            .Item(5).Value = txtItemValue.Text
            .Item(6).Value = txtQuantity.Text
            .Item(7).Value = txtPropertyStored.Text
            .Item(8).Value = ddEnteredBy.SelectedValue
        End With


        Try

            conn.Open()

            cmd.ExecuteNonQuery()

            conn.Close()

            ' The form is cleared only after the insert succeeds. The Finally block closes the
            ' connection when ExecuteNonQuery throws.
            ClearFields()

        Finally

            If conn.State = ConnectionState.Open Then

                conn.Close()

            End If

        End Try

    End Sub

    Private Sub UpdatePersonalProperty()

        Dim cmd As New SqlCommand
        Dim conn As New SqlConnection(Application("SQLConnectionString"))

        cmd.CommandText = "dbo.[ArrestPersonalProperty_Update]"
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Connection = conn

        cmd.Parameters.Add(New SqlParameter("@pk_RecordID", SqlDbType.Int))
        cmd.Parameters.Add(New SqlParameter("@PropertyItem", SqlDbType.VarChar, 50))
        cmd.Parameters.Add(New SqlParameter("@ItemColor", SqlDbType.VarChar, 50))
        cmd.Parameters.Add(New SqlParameter("@Description", SqlDbType.VarChar, 200))
        cmd.Parameters.Add(New SqlParameter("@ItemValue", SqlDbType.Float))
        cmd.Parameters.Add(New SqlParameter("@Quantity", SqlDbType.Int))
        cmd.Parameters.Add(New SqlParameter("@PropertyStored", SqlDbType.VarChar, 200))
        cmd.Parameters.Add(New SqlParameter("@fk_EnteredBy", SqlDbType.Int))


        With cmd.Parameters

            ' gridPKID is set by btn_EditClick. An empty value makes Convert.ToInt32 throw, so
            ' this runs only in edit mode.
            .Item(0).Value = Convert.ToInt32(gridPKID.Value)
            .Item(1).Value = txtPropertyItem.Text
            .Item(2).Value = txtItemColor.Text
            .Item(3).Value = txtDescription.Text
            .Item(4).Value = txtItemValue.Text
            .Item(5).Value = txtQuantity.Text
            .Item(6).Value = txtPropertyStored.Text
            .Item(7).Value = ddEnteredBy.SelectedValue

        End With

        Try

            conn.Open()

            cmd.ExecuteNonQuery()

            conn.Close()

        Finally

            If conn.State = ConnectionState.Open Then

                conn.Close()

            End If

        End Try

    End Sub

    Private Sub BindGrid()

        Dim cmd As New SqlCommand
        Dim conn As New SqlConnection(Application("SQLConnectionString"))

        ' Loads every row for the contact that Page_Load stored in ViewState("contactId").
        cmd.CommandText = "dbo.[ArrestPersonalProperty_GetAllByContactID]"
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Connection = conn

        cmd.Parameters.Add(New SqlParameter("@fk_MasterName", SqlDbType.Int, 4))
        cmd.Parameters(0).Value = ViewState("contactId")

        Dim dtb As New DataTable("DataTable")
        Dim dad As New SqlDataAdapter(cmd)
        ' The adapter opens and closes the connection on its own while filling the table.
        dad.Fill(dtb)

        conn.Open()
        gvPropertyList.DataSource = dtb
        gvPropertyList.DataBind()
        conn.Close()

    End Sub

    Protected Sub gvPropertyList_RowBound(ByVal sender As Object, ByVal e As GridViewRowEventArgs) Handles gvPropertyList.RowDataBound
        If (e.Row.RowType = DataControlRowType.DataRow) Then

            ' Column visibility applies to the whole grid, so the first column is hidden once any
            ' data row is bound.
            gvPropertyList.Columns(0).Visible = False

        End If

    End Sub

    Protected Sub gvPropertyList_RowCommand(ByVal sender As Object, ByVal e As GridViewCommandEventArgs) Handles gvPropertyList.RowCommand

    End Sub

    Protected Sub gvPropertyList_PageIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles gvPropertyList.PageIndexChanged

        ' PageIndexChanging has already set the new index, so rebinding here shows that page.
        BindGrid()

    End Sub

    Protected Sub gvPropertyList_PageIndexChanging(ByVal sender As Object, ByVal e As GridViewPageEventArgs) Handles gvPropertyList.PageIndexChanging

        gvPropertyList.PageIndex = e.NewPageIndex

    End Sub

    ''' <summary>
    ''' ClearFields does not reset ddContact or gridPKID; each caller does that as needed. Index 0
    ''' selects the first entry of the entered-by list.
    ''' </summary>
    Private Sub ClearFields()


        txtPropertyItem.Text = String.Empty
        txtItemColor.Text = String.Empty
        txtDescription.Text = String.Empty
        txtItemValue.Text = String.Empty
        txtQuantity.Text = String.Empty
        txtPropertyStored.Text = String.Empty
        ddEnteredBy.DropDown.SelectedIndex = 0

    End Sub

    Private Sub LoadData(ByVal pkId As String)

        Dim sdr As SqlDataReader

        Dim cmd As New SqlCommand
        Dim conn As New SqlConnection(Application("SQLConnectionString"))

        ' Columns are read by ordinal. The procedure must return, in order, item, color,
        ' description, value as float, quantity as int, place stored and entered-by as int.
        cmd.CommandText = "dbo.[ArrestPersonalProperty_Get]"
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Connection = conn

        cmd.Parameters.Add(New SqlParameter("@pk_RecordID", SqlDbType.Int, 4))
        cmd.Parameters(0).Value = pkId

        Try

            conn.Open()
            ' CloseConnection makes closing the reader also close the connection.
            sdr = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            If sdr.HasRows Then

                sdr.Read()

                ' A null column leaves that control's current text as it was.
                If sdr(0) IsNot DBNull.Value Then

                    txtPropertyItem.Text = sdr.GetString(0)

                End If

                If sdr(1) IsNot DBNull.Value Then

                    txtItemColor.Text = sdr.GetString(1)

                End If

                If sdr(2) IsNot DBNull.Value Then

                    txtDescription.Text = sdr.GetString(2)

                End If

                If sdr(3) IsNot DBNull.Value Then

                    txtItemValue.Text = sdr.GetDouble(3).ToString()

                End If

                If sdr(4) IsNot DBNull.Value Then

                    txtQuantity.Text = sdr.GetInt32(4).ToString()

                End If

                If sdr(5) IsNot DBNull.Value Then

                    txtPropertyStored.Text = sdr.GetString(5)

                End If

                If sdr(6) IsNot DBNull.Value Then

                    
                    ddEnteredBy.SelectedValue = sdr.GetInt32(6)

                End If

            End If

            sdr.Close()

        Finally

            If (sdr IsNot Nothing AndAlso Not sdr.IsClosed) Then

                sdr.Close()

            End If

            If conn.State = ConnectionState.Open Then

                conn.Close()

            End If

        End Try

    End Sub

    ''' <summary>
    ''' No Handles clause, so this is wired from the markup. The row is found through the button's
    ''' naming container, and the grid's DataKeys must include pk_RecordID.
    ''' </summary>
    Protected Sub btnDelete_Click(ByVal sender As Object, ByVal e As ImageClickEventArgs)

        Try

            Dim btn As ImageButton = TryCast(sender, ImageButton)
            Dim gridViewID As GridViewRow = TryCast(btn.NamingContainer, GridViewRow)

            Dim pk_RecordID As Integer = Integer.Parse(gvPropertyList.DataKeys(gridViewID.RowIndex)("pk_RecordID").ToString())

            DeleteData(pk_RecordID)

            ' If the deleted row is the one being edited, the form returns to new-record mode and
            ' the contact list is unlocked.
            If gridPKID.Value = pk_RecordID.ToString() Then
                ClearFields()
                ViewState.Add("IsNewRecord", True)
                ddContact.Enabled = True
            End If

            BindGrid()
            
        Catch ex As Exception

            Throw ex

        End Try

    End Sub

    Protected Sub btn_EditClick(ByVal sender As Object, ByVal e As ImageClickEventArgs)

        Try

            ' The button's naming container is the grid row, whose index selects the data key.
            Dim btn As ImageButton = TryCast(sender, ImageButton)
            Dim gridViewID As GridViewRow = TryCast(btn.NamingContainer, GridViewRow)

            Dim pk_RecordID As Integer = Integer.Parse(gvPropertyList.DataKeys(gridViewID.RowIndex)("pk_RecordID").ToString())

            ' Switches to edit mode and keeps the key in the hidden field for
            ' UpdatePersonalProperty.
            ViewState.Add("IsNewRecord", False)

            gridPKID.Value = pk_RecordID.ToString()

            LoadData(gridPKID.Value)
            ' The contact list is locked so the edited record stays with the contact whose rows
            ' the grid shows.
            ddContact.Enabled = False


        Catch ex As Exception

            Throw ex

        End Try

    End Sub

    ''' <summary>
    ''' The integer key from btnDelete_Click arrives as a string, and SqlClient converts it to Int
    ''' when the command runs.
    ''' </summary>
    Private Sub DeleteData(ByVal pkId As String)

        Dim cmd As New SqlCommand
        Dim conn As New SqlConnection(Application("SQLConnectionString"))

        Try

            cmd.CommandText = "dbo.[ArrestPersonalProperty_DeleteByID]"
            cmd.CommandType = CommandType.StoredProcedure
            cmd.Connection = conn

            cmd.Parameters.Add(New SqlParameter("@pk_RecordID", SqlDbType.Int, 4))
            cmd.Parameters(0).Value = pkId

        Catch ex As Exception

        Finally

            ' The command runs in the Finally block, and the inner Finally closes the connection
            ' even when ExecuteNonQuery throws.
            conn.Open()
            Try
                cmd.ExecuteNonQuery()
            Finally
                conn.Close()
            End Try

        End Try

        If conn.State = ConnectionState.Open Then
            conn.Close()
        End If

    End Sub

End Class
