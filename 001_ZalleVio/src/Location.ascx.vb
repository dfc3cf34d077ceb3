' Code-behind for a user control that lets a page pick a location, or an incident type through
' LoadIncident. The chosen id lives in the fk_location text box and its display string in
' tbLocation and TextBox1. Settings such as report, group and parent ids sit in ViewState, so they
' survive postbacks. On every PreRender, LoadLocation fills the text from either the report's
' stored location or the selected id, and wires btnLocation to open a tree dialog. The dialog's
' choice comes back through the Ajax panel's request handler, which stores the id and reloads.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Web.UI
Imports System.Web.UI.WebControls

Partial Class Location
    Inherits System.Web.UI.UserControl

#Region " Web Form Designer Generated Code "

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private designerPlaceholderDeclaration As System.Object

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        InitializeComponent()
    End Sub

#End Region

    Public Property ParentID() As Integer
        Get
            ' An unset parent comes back as Nothing, which an Integer property turns into 0;
            ' LoadLocation treats values below 1 as "no parent".
            If ViewState("parentid") Is Nothing Then Return Nothing
            Return CInt(ViewState("parentid"))
        End Get
        Set(ByVal value As Integer)
            ViewState("parentid") = value
        End Set
    End Property

    Public Property SelectedValue() As Integer
        Get
            ' The selection is kept in a text box, not ViewState, so it posts back with the form;
            ' an empty box means no selection and yields -1, while "42" yields 42 and non-numeric
            ' text makes Convert throw.
            If fk_location.Text <> "" Then
                Return Convert.ToInt32(fk_location.Text)
            Else
                Return -1
            End If
        End Get
        Set(ByVal Value As Integer)
            fk_location.Text = (Value)
        End Set
    End Property

    Public Property IsReadOnly() As Boolean
        Get
            If ViewState("isreadonly") Is Nothing Then
                Return False
            Else
                Return CBool(ViewState("isreadonly"))
            End If
        End Get
        Set(ByVal value As Boolean)
            ViewState("isreadonly") = value
        End Set
    End Property

    Public Property ReportID() As String
        Get
            If ViewState("reportid") Is Nothing Then
                Return ""
            Else
                Return CStr(ViewState("reportid"))
            End If
        End Get
        Set(ByVal value As String)
            ViewState("reportid") = value
        End Set
    End Property

    Public Property GroupID() As Integer
        Get
            ' Returns -1 when no group has been set; that value is still passed to the group
            ' lookup in LoadLocation.
            If ViewState("groupid") Is Nothing Then Return -1 Else Return CInt(ViewState("groupid"))
        End Get
        Set(ByVal value As Integer)
            ViewState("groupid") = value
        End Set
    End Property

    Public Property Text() As String
        Get
            Return tbLocation.Text
        End Get
        Set(ByVal value As String)
            tbLocation.Text = value
        End Set
    End Property

    ''' <summary>
    ''' Setting the width resizes both the text box and the Ajax panel, so the two stay the same
    ''' size.
    ''' </summary>
    Public Property TBWidth() As Unit
        Get
            Return tbLocation.Width
        End Get
        Set(ByVal value As Unit)
            tbLocation.Width = value
            RadAjaxPanel1.Width = value
        End Set
    End Property

    Public Property IsRequired() As Boolean
        Get
            ' Unlike the other flags, this one defaults to True, so the validator shows until a
            ' page turns it off.
            If ViewState("isrequired") Is Nothing Then
                Return True
            Else
                Return CBool(ViewState("isrequired"))
            End If
        End Get
        Set(ByVal value As Boolean)
            ViewState("isrequired") = value
        End Set
    End Property
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' Runs on every request, postbacks included, so the display is rebuilt from the database after
    ''' any change to the properties or the selection.
    ''' </summary>
    Private Sub Page_PreRender(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.PreRender
        LoadLocation()
        ' Runs after LoadLocation, so it reads the id that LoadLocation may just have written into
        ' fk_location.
        If SelectedValue > 0 Then GetLocationName()
        btnLocation.Enabled = Not IsReadOnly
        tbLocation.CssClass = "ReadOnlyFlat"
        tbLocation.Width = TBWidth

        RFV1.Visible = IsRequired

    End Sub
    ''' <summary>
    ''' A report id in ViewState takes priority: the location stored for that report is loaded, and
    ''' the selected id is ignored. Without a report id, the location is looked up by SelectedValue.
    ''' Either way, btnLocation's client onclick is then rebuilt.
    ''' </summary>
    Private Sub LoadLocation()
        Dim itemparentid As Integer = ParentID
        Dim rptid As String
        ' The ViewState entry is tested directly, not through ReportID, because ReportID returns
        ' "" when unset.
        If Not ViewState("reportid") Is Nothing Then
            Dim sdr As SqlDataReader
            Dim cmd As New SqlCommand
            SqlConnection1 = New SqlConnection(Application("SQLConnectionString"))

            cmd.CommandText = "dbo.[ReportLocationGet]"
            cmd.CommandType = CommandType.StoredProcedure
            cmd.Connection = SqlConnection1
            cmd.Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))
            ' The report id must be a GUID string, or the Guid constructor throws before the query
            ' runs.
            cmd.Parameters(0).Value = New Guid(ViewState("reportid").ToString)

            Try
                SqlConnection1.Open()
                sdr = cmd.ExecuteReader()
                If sdr.Read() Then
                    ' A report row with a null location leaves the current text and id untouched;
                    ' only a missing row clears them to the -1 state.
                    If sdr("fk_Location") IsNot DBNull.Value Then
                        fk_Location.Text = CStr(sdr("fk_Location"))
                        tbLocation.Text = CStr(sdr("FullString"))
                        TextBox1.Text = CStr(sdr("FullString"))
                    End If
                Else
                    tbLocation.Text = ""
                    fk_Location.Text = "-1"
                    TextBox1.Text = ""
                End If
                sdr.Close()
                SqlConnection1.Close()
            Catch ex As SqlException
                Throw
            Finally
                ' Repeats the closes in Finally so the connection is released even when Open,
                ' ExecuteReader or Read throws; sdr is Nothing if ExecuteReader never ran.
                If sdr IsNot Nothing Then sdr.Close()
                SqlConnection1.Close()
            End Try
            ' With no explicit parent, the tree's root is taken from the group lookup, using
            ' GroupID and the hosting page.
            If itemparentid < 1 Then
                Dim hierarchialparent As New JalteNor.HierarchialParentItem
                itemparentid = hierarchialparent.GetLocationByGroup(GroupID, Me.Parent.Page)
            End If
            rptid = ViewState("reportid").ToString

        Else
            ' rptid stays unassigned on this path, so it adds nothing to the URL below and the
            ' dialog gets an empty reportid.
            LoadLocationByValue()
        End If


        ' A parent of 7 and report "abc" give parentitem=7&reportid=abc; a parent of 0 sends an
        ' empty parentitem. A negative parent, say -1 when no report is set, is not 0 and so is
        ' sent as is.
        If itemparentid <> 0 Then
            btnLocation.Attributes.Add("onclick", _
            "OpenDialog('tree.aspx?tablename=location&parentitem=" & itemparentid & "&reportid=" & rptid & "',450,350,'Select an item','OnClientClose');return false;")
        Else

            btnLocation.Attributes.Add("onclick", _
                "OpenDialog('tree.aspx?tablename=location&parentitem=&reportid=" & rptid & "',450,350,'Select an item','OnClientClose');return false;")
        End If
        ' Keeps the second text box in step with the display text after either branch has run.
        TextBox1.Text = tbLocation.Text
    End Sub

    Public Sub LoadLocationByValue()


        Dim sdr As SqlDataReader
        Dim cmd As New SqlCommand
        SqlConnection1 = New SqlConnection(Application("SQLConnectionString"))

        cmd.CommandText = "dbo.[LocationGet]"
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Connection = SqlConnection1
        cmd.Parameters.Add(New SqlParameter("@fk_location", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@TableName", SqlDbType.VarChar, 50))
        ' SelectedValue is -1 when nothing is chosen, so the procedure is then asked for id -1,
        ' and an empty result clears the fields.
        cmd.Parameters(0).Value = SelectedValue
        cmd.Parameters(1).Value = "location"
        Try
            SqlConnection1.Open()
            sdr = cmd.ExecuteReader()
            If sdr.Read() Then
                If sdr("pk_Location") IsNot DBNull.Value Then
                    fk_Location.Text = CStr(sdr("pk_Location"))
                    tbLocation.Text = CStr(sdr("FullString"))
                    TextBox1.Text = CStr(sdr("FullString"))
                End If
            Else
                tbLocation.Text = ""
                fk_Location.Text = "-1"
                TextBox1.Text = ""
            End If
            sdr.Close()
            SqlConnection1.Close()
        Catch ex As SqlException
            Throw
        Finally
            If sdr IsNot Nothing Then sdr.Close()
            SqlConnection1.Close()
        End Try


    End Sub
    ''' <summary>
    ''' Reuses the location fields to show an incident type, looked up by SelectedValue. The dialog
    ''' then opens the IncidentType tree, and its onclick passes the panel's client id in the place
    ''' of the close-callback name.
    ''' </summary>
    Public Sub LoadIncident()
        Dim sdr As SqlDataReader
        Dim cmd As New SqlCommand
        SqlConnection1 = New SqlConnection(Application("SQLConnectionString"))

        cmd.CommandText = "dbo.[IncidentFullNameGet]"
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Connection = SqlConnection1
        cmd.Parameters.Add(New SqlParameter("@incident", SqlDbType.Int, 4))
        cmd.Parameters(0).Value = SelectedValue
        Try
            SqlConnection1.Open()
            sdr = cmd.ExecuteReader()
            If sdr.Read() Then
                ' Here a null type and a missing row both clear the fields to -1, unlike the
                ' location loaders, which leave them as they were on a null.
                If sdr("fk_IncidentType") IsNot DBNull.Value Then
                    tbLocation.Text = CStr(sdr("FullString"))
                    fk_Location.Text = SelectedValue
                    TextBox1.Text = CStr(sdr("fullstring"))
                Else
                    TextBox1.Text = ""
                    tbLocation.Text = ""
                    fk_Location.Text = "-1"
                End If
            Else
                TextBox1.Text = ""
                tbLocation.Text = ""
                fk_Location.Text = "-1"
            End If
            sdr.Close()
            SqlConnection1.Close()
        Catch ex As SqlException
            Throw
        Finally
            If sdr IsNot Nothing Then sdr.Close()
            SqlConnection1.Close()
        End Try
        btnLocation.Attributes.Add("onclick", _
        "OpenDialog('tree.aspx?tablename=IncidentType&parentitem=&reportid=',450,350,'Select an item'," & RadAjaxPanel1.ClientID & ");return false;")
        TextBox1.Text = tbLocation.Text
    End Sub

    ''' <summary>
    ''' Resets every field to the "no selection" state that SelectedValue reports as -1.
    ''' </summary>
    Public Sub ClearValue()
        tbLocation.Text = ""
        SelectedValue = -1
        fk_Location.Text = "-1"
        TextBox1.Text = ""
    End Sub
    ''' <summary>
    ''' Refreshes the id and display string for the current selection. TextBox1 is not updated here,
    ''' and SQL errors are caught and dropped, so the fields keep whatever LoadLocation wrote.
    ''' </summary>
    Private Sub GetLocationName()


        Dim sdr As SqlDataReader
        Dim cmd As New SqlCommand
        SqlConnection1 = New SqlConnection(Application("SQLConnectionString"))

        cmd.CommandText = "dbo.[LocationGet]"
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Connection = SqlConnection1
        cmd.Parameters.Add(New SqlParameter("@fk_location", SqlDbType.Int, 4))
        cmd.Parameters(0).Value = SelectedValue
        Try
            SqlConnection1.Open()
            sdr = cmd.ExecuteReader()
            If sdr.Read() Then
                If sdr("pk_Location") IsNot DBNull.Value Then
                    fk_Location.Text = CStr(sdr("pk_Location"))
                    tbLocation.Text = CStr(sdr("FullString"))
                End If
            End If
            sdr.Close()
            SqlConnection1.Close()
        Catch ex As SqlException
        Finally
            If sdr IsNot Nothing Then sdr.Close()
            SqlConnection1.Close()
        End Try


    End Sub


    ''' <summary>
    ''' Receives the id picked in the tree dialog. A numeric argument becomes the selection and
    ''' triggers an immediate reload; a non-numeric one leaves the selection unchanged.
    ''' </summary>
    Private Sub RadAjaxPanel1_AjaxRequest(ByVal source As Object, ByVal e As Telerik.WebControls.AjaxRequestEventArgs) Handles RadAjaxPanel1.AjaxRequest
        If IsNumeric(e.Argument) Then
            SelectedValue = e.Argument
            LoadLocation()
        End If
        ' With no selection, both text boxes are emptied; otherwise TextBox1 gets a non-empty
        ' marker in place of the display string.
        If SelectedValue = -1 Then
            tbLocation.Text = ""
            TextBox1.Text = ""
        Else
            TextBox1.Text = "A"
        End If
    End Sub
End Class
