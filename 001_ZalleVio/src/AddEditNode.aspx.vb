Imports JalteNor
Public Class AddEditNode
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Starts with one empty string, so Array.IndexOf always gets an array even when no
    ''' newAbbreviationsAdded value was posted.
    ''' </summary>
    Private _newAbbreviationsArray As String() = {""}
    Public Property NewAbbreviationsArray() As String()
        Get
            Return _newAbbreviationsArray
        End Get
        Set(ByVal value As String())
            _newAbbreviationsArray = value
        End Set
    End Property

#Region " Web Form Designer Generated Code "

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    'NOTE: The following placeholder declaration is required by the Web Form Designer.
    'Do not delete or move it.
    Private designerPlaceholderDeclaration As System.Object

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()
    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        btnCancel.Attributes.Add("onclick", "CancelDialogWindow();")

        ' If a third level (values) node is being edited, get the parent node's options:
        If Request.Params("parentOptions") IsNot Nothing Then
            hdnOptions.Visible = True
            hdnOptions.Value = Request.Params("parentOptions")
        Else
            hdnOptions.Visible = False
        End If

        ' Get the node text and abbreviation (once: a postback keeps what the user typed):
        If Request.Params("text") IsNot Nothing Then
            If Not IsPostBack Then
                tbNode.Text = Request.Params("text")
                tbAbr.Text = Request.Params("abr")
                tbValue.Text = Request.Params("value")
                tbFineAmount.Text = Request.Params("fineamount")
                tbDescription.Text = Request.Params("description")
            End If

            ' The literal text "undefined" in fineamount or description is treated as no value.
            If tbFineAmount.Text = "undefined" Then
                tbFineAmount.Text = ""
            End If

            If tbDescription.Text = "undefined" Then
                tbDescription.Text = ""
            End If
            ' provide the EnterButton Property for its self.
            tbNode.EnterButton = Me.btnFinish.ID
            ' In edit mode Enter submits btnFinish; in add mode it submits btnFinishAdd.
            tbAbr.EnterButton = Me.btnFinish.ID
        Else
            ' Provide the EnterButton Property value other than Self.Control in which Property was invoked.
            tbNode.EnterButton = Me.btnFinishAdd.ID
            tbAbr.EnterButton = Me.btnFinishAdd.ID
        End If

        ' Display the fine amount and desciption textboxes if this is the violation treeview:
        If Not (Session("treesetup_tablename") = "VIOLATION") Then
            tbFineAmount.Visible = False
            tbDescription.Visible = False
            lblFineAmount.Visible = False
            lblDescription.Visible = False
        End If

        ' Get the root node if None was selected in 1st window:
        If Request.Params("addroot") IsNot Nothing Then
            tbAddRoot.Text = Request.Params("addroot")
        Else
            tbAddRoot.Text = String.Empty

        End If

        ' If a root is being added offer chance to add another:
        If Request.Params("value") = "" Then
            btnFinishAdd.Visible = True
        End If

        ' Get any new abbreviations submitted to Treesetup.aspx with this request to see if any more 
        ' new abbreviations should be allowed to be passed to treesetup.aspx.
        If Request.Params("newAbbreviationsAdded") IsNot Nothing Then
            Dim newAbbreviationsAdded As String = Request.Params("newAbbreviationsAdded").ToString()
            ' The split keeps spaces, so "AB, CD" gives "AB" and " CD", and " CD" will not match
            ' "CD".
            NewAbbreviationsArray = newAbbreviationsAdded.Split(","c)
        End If

    End Sub

    Private Sub Page_PreRender(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.PreRender
        If Not IsPostBack Then
            tbNode.SetFocus()
        End If
    End Sub

    Private Sub btnFinish_Click(sender As Object, e As System.EventArgs) Handles btnFinish.Click
        If TreeAbbreviationExists() = False Then
            lblMsg.Text = ""
            SaveNode()
            Page.ClientScript.RegisterStartupScript(GetType(String), "", "<Script>CloseDialogWindow(0);</script>")
        Else
            ' An empty original abbreviation means a new node, so any match is a duplicate.
            If Request("abr") = "" Then
                lblMsg.Text = "This Abbreviation already exists. Please use another abbreviation."
            Else
                ' An unchanged abbreviation matches the node's own entry and is accepted.
                If Request("abr") = tbAbr.Text Then
                    SaveNode()
                    Page.ClientScript.RegisterStartupScript(GetType(String), "", "<Script>CloseDialogWindow(0);</script>")
                Else
                    If TreeAbbreviationExists() = False Then
                        lblMsg.Text = ""
                        SaveNode()
                        Page.ClientScript.RegisterStartupScript(GetType(String), "", "<Script>CloseDialogWindow(0);</script>")
                    Else
                        lblMsg.Text = "This Abbreviation already exists. Please use another abbreviation."
                    End If
                End If

            End If
        End If

    End Sub

    Private Sub btnFinishAdd_Click(sender As Object, e As System.EventArgs) Handles btnFinishAdd.Click
        If TreeAbbreviationExists() = False Then
            lblMsg.Text = ""
            ' Argument 1 marks the add-another path; btnFinish passes 0.
            SaveNode()
            Page.ClientScript.RegisterStartupScript(GetType(String), "", "<Script>CloseDialogWindow(1);</script>")
        Else
            lblMsg.Text = "This Abbreviation already exists. Please use another abbreviation."
            ' When the dialog was opened with an abbreviation, an unchanged one matches its own entry
            ' and is accepted, as in btnFinish; a changed one is a duplicate.
            If Request("abr") <> tbAbr.Text Then
                lblMsg.Text = "This Abbreviation already exists. Please use another abbreviation."

            Else
                SaveNode()
                Page.ClientScript.RegisterStartupScript(GetType(String), "", "<Script>CloseDialogWindow(1);</script>")
            End If

        End If


    End Sub

    Private Sub Page_PreRenderComplete(sender As Object, e As System.EventArgs) Handles Me.PreRenderComplete
        ' Add java code to first box on page to initiate uppercasing of the text and reject special characters:
        tbNode.TextBox1.Attributes.Add("onkeypress", "ZENMERELTextBoxToUpper(event); BlockKeys(event);")

        ' Add java code to abbreviation box to initiate uppercasing of the text and reject special characters:
        tbAbr.TextBox1.Attributes.Add("onkeypress", "ZENMERELTextBoxToUpper(event); BlockKeys(event);")

        ' Add java code to description box to initiate uppercasing of the text and reject special characters:
        tbDescription.TextBox1.Attributes.Add("onkeypress", "ZENMERELTextBoxToUpper(event); BlockKeys(event);")

    End Sub

    ''' <summary>
    ''' Saves the node in the tree of Session("treesetup_tablename"): the node of tbValue gets the new text and
    ''' abbreviation; without a value a new node is added under the item of addroot (the tree's hidden top
    ''' node 1 when none is given).
    ''' </summary>
    Private Sub SaveNode()
        Dim myCmd As New SqlClient.SqlCommand
        Dim myConnection As New SqlClient.SqlConnection(CStr(Application("SQLConnectionString")))

        With myCmd
            .Connection = myConnection
            .CommandType = System.Data.CommandType.StoredProcedure
            .Parameters.Add(New SqlClient.SqlParameter("@fk_User", SqlDbType.Int, 4)).Value = Session("userguid")
            .Parameters.Add(New SqlClient.SqlParameter("@TableName", SqlDbType.VarChar, 50)).Value = Session("treesetup_tablename")
            If tbValue.Text <> "" Then
                .CommandText = "dbo.[HierarchicalTableItemUpdate]"
                .Parameters.Add(New SqlClient.SqlParameter("@pk_Item", SqlDbType.Int, 4)).Value = CInt(tbValue.Text)
            Else
                .CommandText = "dbo.[HierarchicalTableItemInsert]"
                .Parameters.Add(New SqlClient.SqlParameter("@fk_ParentItem", SqlDbType.Int, 4)).Value = If(IsNumeric(tbAddRoot.Text), CInt(tbAddRoot.Text), 1)
            End If
            .Parameters.Add(New SqlClient.SqlParameter("@Item", SqlDbType.VarChar, 200)).Value = tbNode.Text
            .Parameters.Add(New SqlClient.SqlParameter("@Abbreviation", SqlDbType.VarChar, 10)).Value = If(tbAbr.Text = "", DBNull.Value, CObj(tbAbr.Text))
        End With

        myConnection.Open()
        myCmd.ExecuteNonQuery()
        myConnection.Close()
    End Sub

    Private Function TreeAbbreviationExists() As Boolean
        Dim bReturn As Boolean
        ' An empty abbreviation never counts as a duplicate and skips the database query.
        If tbAbr.TextBox1.Text = "" Then
            Return False
        End If
        ' Since for some reason we're modifying viewstate elements and this is in the wrong lifecycle, jerry rigged this:
        If Array.IndexOf(NewAbbreviationsArray, tbAbr.Text) <> -1 Then
            Return True
        Else
            bReturn = False
        End If

        Dim myCmd As New SqlClient.SqlCommand
        Dim myConnection As New SqlClient.SqlConnection

        Dim myDR As SqlClient.SqlDataReader
        Dim h As Integer

        myConnection = New SqlClient.SqlConnection(CStr(Application("SQLConnectionString")))

        With myCmd
            .CommandText = "dbo.[TreeAbbreviationExists]"
            .CommandType = System.Data.CommandType.StoredProcedure
            .Connection = myConnection

            ' Size 10 means a longer abbreviation is compared by its first 10 characters only.
            .Parameters.Add(New SqlClient.SqlParameter("@Abbr", SqlDbType.VarChar, 10))
            .Parameters.Add(New SqlClient.SqlParameter("@TableName", SqlDbType.VarChar, 50))

            .Parameters("@Abbr").Value = tbAbr.Text
            ' The session table name selects which tree is searched.
            .Parameters("@TableName").Value = Session("treesetup_tablename")
        End With

        myConnection.Open()
        myDR = myCmd.ExecuteReader
        myDR.Read()
        ' A DBNull result is treated as 0, meaning not found.
        If Not myDR.Item(0) Is System.DBNull.Value Then
            h = (CType(myDR(0), Integer))
        Else
            h = 0
        End If

        myConnection.Close()

        ' Any nonzero value from the procedure counts as an existing abbreviation.
        If h = 0 Then
            bReturn = False
        Else
            bReturn = True
        End If

        Return bReturn

    End Function

End Class
