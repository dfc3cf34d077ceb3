' Shows a print page for one report, where the user picks the contacts tied to that report and
' prints either a trespass letter or a barring notice for them. On first load the report id from
' the query string is kept in ViewState, and GetContacts binds the report's contacts into
' DataList1 as checkboxes. Each postback, Page_Load uses RadioButtonList2 and the "oldrb"
' ViewState flag to restrict checkboxes to a single contact or release them. The printtype and
' entityid query values print one entity directly, and btnPrint_Click prints the checked contacts;
' both run a report and hand it to WebViewer1 while hiding the input panel.
Imports System.Data
Imports System.Data.Common
Imports System.Data.SqlClient
Imports DataDynamics.ActiveReports.Export.Pdf

Partial Public Class TrespassLetterPrint
    Inherits BasePage

    ''' <summary>
    ''' Overridden with an empty body and no call to MyBase, so whatever BasePage does in PreInit is
    ''' skipped for this page.
    ''' </summary>
    Protected Overrides Sub Page_PreInit(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub
#Region "Page events"
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        NavMenu1_Style1.Href = "~/App_Themes/" + ThemeName + "/Skins/DayTime/AppStyle.css"
        Style1.Href = "~/App_Themes/" + ThemeName + "/Skins/DayTime/ReportPrint/Style.css"

        Image2.ImageUrl = "~/App_Themes/" + ThemeName + "/Skins/DayTime/ReportPrint/reportprintlayout_02new.jpg"
        Image3.ImageUrl = "~/App_Themes/" + ThemeName + "/Skins/DayTime/ReportPrint/reportprintlayout_04new.jpg"
        Image4.ImageUrl = "~/App_Themes/" + ThemeName + "/Skins/DayTime/ReportPrint/reportprintlayout_12new.jpg"
        Image5.ImageUrl = "~/App_Themes/" + ThemeName + "/Skins/DayTime/ReportPrint/reportprintlayout_06new.jpg"
        Image6.ImageUrl = "~/App_Themes/" + ThemeName + "/Skins/DayTime/ReportPrint/reportprintlayout_15new.jpg"


        ' Without a reportid there is nothing to list or print, so the page redirects instead of
        ' binding contacts; every later GUID built from ViewState("reportid") depends on this
        ' value being set.
        If Not Page.IsPostBack Then

            'store reportid in viewstate
            If Request.Params("reportid") IsNot Nothing Then
                Me.ViewState.Add("reportid", Request.Params("reportid"))
            Else
                Response.Redirect("closeme.aspx")
            End If

            RadioButtonList1.SelectedIndex = 0
            WebViewer1.Visible = False

            GetContacts()
            Me.ViewState.Add("oldrb", 1)
        End If

        ' The second option of RadioButtonList2 allows one contact, so the first checked box locks
        ' out the rest. "oldrb" remembers that mode was active, so that switching back to the
        ' first option re-enables (and unchecks) every box exactly once.
        If RadioButtonList2.Items(1).Selected = True Then
            If ContactWasSelected() Then
                DisableContactsButTheSelectedOne()
            Else 'no contact was selected
                EnableAllContacts()
            End If
            Me.ViewState("oldrb") = 2
        ElseIf Me.ViewState("oldrb") = 2 Then
            EnableAllContacts()
            Me.ViewState("oldrb") = 1
        End If

        ' Direct printing by query string. CInt then CStr forces entityid to be numeric before it
        ' reaches the report, so a non-numeric value throws rather than being passed through.
        If Request.Params("printtype") IsNot Nothing Then
            Dim printtype As String = Request.Params("printtype")
            Select Case printtype
                Case "1"
                    PrintBarringNotice(CStr(CInt(Request.Params("entityid"))))
                Case "2"
                    PrintTrespassLetter(CStr(CInt(Request.Params("entityid"))))
            End Select
        End If

    End Sub

    Private Sub Page_PreRender(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.PreRender

    End Sub

    ''' <summary>
    ''' Runs the barring report for one entity and also exports it to PDF in memory, keeping the
    ''' stream in Session("PDFStream") for later use; the viewer still shows the HTML rendering.
    ''' </summary>
    Private Sub PrintBarringNotice(ByVal entityid As String)

        WebViewer1.Visible = True
        inputpanel.Visible = False
        WebViewer1.ViewerType = DataDynamics.ActiveReports.Web.ViewerType.RawHtml
        Dim rpt As New TrespassBarring With {.ClientDateTime = GetClientDate, .ServerMappedPath = Server.MapPath("~") + "\Data"}
        rpt.CONNECTIONSTRING = Application("SQLConnectionString")
        rpt.FK_USER = CInt(Session("userguid"))
        rpt.SESSIONID = Session.SessionID

        rpt.PK_REPORT = New Guid(Me.ViewState("reportid").ToString)

        rpt.ENTITYLIST = entityid
        rpt.UserName = Session("UserFirstName") & " " & Session("Userlastname")
        rpt.ISSHOWHEADER = True
        rpt.Run()

        Dim mstream As New System.IO.MemoryStream
        Dim pdf As New PdfExport
        pdf.ImageQuality = ImageQuality.High
        pdf.Export(rpt.Document, mstream)
        ' Either branch leaves the new stream in the session, replacing any stream from an earlier
        ' print.
        If Session("PDFStream") Is Nothing Then
            Session.Add("PDFStream", mstream)
        Else
            Session("PDFStream") = mstream
        End If
        ' Rewound after storing, so whatever later reads the session stream starts at the
        ' beginning of the PDF.
        mstream.Position = 0

        WebViewer1.Report = rpt
    End Sub

    Private Sub PrintTrespassLetter(ByVal entityid As String)
        WebViewer1.Visible = True
        inputpanel.Visible = False
        Dim rpt As New TrespassLetter
        WebViewer1.ViewerType = DataDynamics.ActiveReports.Web.ViewerType.RawHtml

        rpt.ClientDateTime = GetClientDate()
        rpt.CONNECTIONSTRING = Application("SQLConnectionString")
        rpt.FK_USER = CInt(Session("userguid"))
        rpt.SESSIONID = Session.SessionID

        rpt.PK_REPORT = New Guid(Me.ViewState("reportid").ToString)

        rpt.ENTITYLIST = entityid
        rpt.UserName = Session("UserFirstName") & " " & Session("Userlastname")
        ' The header flag comes from RadioButtonList1's selected value, which Page_Load sets to
        ' the first item on first load.
        rpt.ISSHOWHEADER = RadioButtonList1.SelectedValue
        rpt.Run()
        WebViewer1.Report = rpt
    End Sub

    ''' <summary>
    ''' Relies on ViewState("contactindex"), which ContactWasSelected sets, so it must only be
    ''' called after that function has returned True.
    ''' </summary>
    Private Sub DisableContactsButTheSelectedOne()
        Dim i As Integer
        For i = 0 To DataList1.Items.Count - 1
            Dim item As DataListItem = DataList1.Items(i)
            Dim cb As JalteNor.ZENMERELCheckbox = item.FindControl("cbIncludeInLetter")
            cb.Checked = False
            cb.Enabled = False
        Next

        Dim selected As DataListItem = DataList1.Items(Me.ViewState("contactindex"))
        Dim selectedcb As JalteNor.ZENMERELCheckbox = selected.FindControl("cbIncludeInLetter")
        selectedcb.Checked = True
        selectedcb.Enabled = True
    End Sub

    ''' <summary>
    ''' Unchecks as well as enables, so leaving single-contact mode clears any earlier selection.
    ''' </summary>
    Private Sub EnableAllContacts()
        Dim i As Integer
        For i = 0 To DataList1.Items.Count - 1
            Dim item As DataListItem = DataList1.Items(i)
            Dim cb As JalteNor.ZENMERELCheckbox = item.FindControl("cbIncludeInLetter")
            cb.Checked = False
            cb.Enabled = True
        Next
    End Sub

    ''' <summary>
    ''' Scans every item without stopping early. With several boxes checked, each Add overwrites
    ''' "contactindex", so the last checked index is the one kept.
    ''' </summary>
    Private Function ContactWasSelected() As Boolean
        Dim flag As Boolean
        Dim i As Integer
        For i = 0 To DataList1.Items.Count - 1
            Dim item As DataListItem = DataList1.Items(i)
            Dim cb As JalteNor.ZENMERELCheckbox = item.FindControl("cbIncludeInLetter")
            If cb.Checked Then
                flag = True
                Me.ViewState.Add("contactindex", i)
            End If

        Next
        Return flag
    End Function

    ''' <summary>
    ''' Loads the report's contacts through the ReportEntityList stored procedure, keyed by the
    ''' report GUID, and binds the reader straight to DataList1, which raises ItemDataBound for each
    ''' row.
    ''' </summary>
    Private Sub GetContacts()
        Dim myreader As SqlDataReader = Nothing
        Dim myConn As New SqlConnection(Application("SQLConnectionString"))
        Dim myCmd As New SqlCommand
        myCmd.CommandText = "dbo.[ReportEntityList]"
        myCmd.CommandType = CommandType.StoredProcedure
        myCmd.Connection = myConn
        myCmd.Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))
        myCmd.Parameters(0).Value = New Guid(Me.ViewState("reportid").ToString)

        Try
            myConn.Open()
            ' CloseConnection ties the connection's lifetime to the reader, so closing the reader
            ' also closes the connection; the Finally block covers a failure during binding.
            myreader = myCmd.ExecuteReader(CommandBehavior.CloseConnection)
            DataList1.DataSource = myreader
            DataList1.DataBind()
            myreader.Close()
        Finally
            If myreader IsNot Nothing Then
                If Not myreader.IsClosed Then
                    myreader.Close()
                End If
            End If
            If myConn.State = ConnectionState.Open Then
                myConn.Close()
            End If

        End Try
    End Sub

#End Region


    ''' <summary>
    ''' RadioButtonList2 index 0 prints the trespass letter and any other selection prints the
    ''' barring notice. Both branches build the same comma-separated list of the checked contacts'
    ''' HiddenTag ids. Nothing is printed if no box is checked.
    ''' </summary>
    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        Dim contactids As New System.Text.StringBuilder
        Dim cb As JalteNor.ZENMERELCheckbox
        If RadioButtonList2.SelectedIndex = 0 Then
            Dim j As Integer
            For j = 0 To DataList1.Items.Count - 1
                Dim dlitem As DataListItem = DataList1.Items(j)
                ' Casts the item's second child control directly, so the item template must keep
                ' the checkbox at that position.
                cb = dlitem.Controls(1)
                If cb.Checked Then
                    ' A comma is skipped only after the final list item. For four items with items
                    ' 1 and 2 checked, the loop builds "a,b,", and the check below trims it to
                    ' "a,b".
                    If j = DataList1.Items.Count - 1 Then
                        contactids.Append(cb.HiddenTag)
                    Else
                        contactids.Append(cb.HiddenTag & ",")
                    End If
                End If
            Next
            ' With no contact checked, the handler returns and the input panel stays visible.
            If contactids.Length < 1 Then
                Exit Sub
            End If
            If contactids.Chars(contactids.Length - 1) = "," Then
                contactids.Remove(contactids.Length - 1, 1)
            End If
            WebViewer1.Visible = True
            inputpanel.Visible = False
            Dim rpt As New TrespassLetter
            WebViewer1.Report = rpt


            rpt.ClientDateTime = GetClientDate()
            WebViewer1.ViewerType = DataDynamics.ActiveReports.Web.ViewerType.RawHtml
            rpt.CONNECTIONSTRING = Application("SQLConnectionString")
            rpt.FK_USER = CInt(Session("userguid"))
            rpt.SESSIONID = Session.SessionID

            rpt.PK_REPORT = New Guid(Me.ViewState("reportid").ToString)

            rpt.ENTITYLIST = contactids.ToString
            rpt.UserName = Session("UserFirstName") & " " & Session("Userlastname")
            rpt.ISSHOWHEADER = RadioButtonList1.SelectedValue
            rpt.Run()
        Else
            ' This branch repeats the id-list building above, but feeds the list to the barring
            ' report, which also needs the server Data folder path.
            Dim j As Integer
            For j = 0 To DataList1.Items.Count - 1
                Dim dlitem As DataListItem = DataList1.Items(j)
                cb = dlitem.Controls(1)
                If cb.Checked Then
                    If j = DataList1.Items.Count - 1 Then
                        contactids.Append(cb.HiddenTag)
                    Else
                        contactids.Append(cb.HiddenTag & ",")
                    End If
                End If
            Next
            If contactids.Length < 1 Then
                Exit Sub
            End If
            If contactids.Chars(contactids.Length - 1) = "," Then
                contactids.Remove(contactids.Length - 1, 1)
            End If

            WebViewer1.Visible = True
            inputpanel.Visible = False
            Dim rpt As New TrespassBarring
            rpt.ServerMappedPath = Server.MapPath("~") + "\Data"
            Dim dt As DateTime = DateTime.Now

            WebViewer1.Report = rpt

            WebViewer1.ViewerType = DataDynamics.ActiveReports.Web.ViewerType.RawHtml
            rpt.ClientDateTime = GetClientDate()
            rpt.CONNECTIONSTRING = Application("SQLConnectionString")
            rpt.FK_USER = CInt(Session("userguid"))
            rpt.SESSIONID = Session.SessionID

            rpt.PK_REPORT = New Guid(Me.ViewState("reportid").ToString)

            rpt.ENTITYLIST = contactids.ToString
            rpt.UserName = Session("UserFirstName") & " " & Session("Userlastname")
            rpt.ISSHOWHEADER = RadioButtonList1.SelectedValue
            rpt.Run()
        End If

    End Sub

    ''' <summary>
    ''' Fills each contact checkbox as the reader rows bind. Header, footer and separator items are
    ''' skipped because they carry no data row.
    ''' </summary>
    Private Sub DataList1_ItemDataBound(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.DataListItemEventArgs) Handles DataList1.ItemDataBound

        If e.Item.ItemType = ListItemType.AlternatingItem Or e.Item.ItemType = ListItemType.Item Then
            ' DataItem is a DbDataRecord here because GetContacts binds a SqlDataReader rather
            ' than a table.
            Dim rowView As DbDataRecord = e.Item.DataItem
            Dim cb As JalteNor.ZENMERELCheckbox = e.Item.Controls(1)
            ' Relies on the column order of ReportEntityList. Column 3 is the name, and column 0
            ' is the id sent in ENTITYLIST.
            cb.Text = rowView(3)
            cb.HiddenTag = rowView(0)
        End If
    End Sub

End Class
