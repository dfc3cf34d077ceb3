Imports System.Data.SqlClient
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports Telerik.WebControls

''' <summary>
''' Drop-down list of a lookup: a RadComboBox (DropDown) whose first item is the empty choice
''' with value -1. TableName names a lookup table, or with the prefix "SQL:" gives a statement
''' such as "SQL:Exec GetUsersByGroup 5"; the first column of its rows is the value and the
''' second the text. Items and the selection are kept in the combo box's view state.
''' </summary>
Public Class ZENMERELDropDown
    Inherits ZENMERELEntryControl

    Private WithEvents _dropDown As RadComboBox
    Private WithEvents _requiredValidator As CustomValidator

    Public Event SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)

#Region " properties "

    Public ReadOnly Property DropDown() As RadComboBox
        Get
            EnsureChildControls()
            Return _dropDown
        End Get
    End Property

    Public Property TableName() As String
        Get
            Return CStr(Me.ViewState("tablename"))
        End Get
        Set(ByVal Value As String)
            Me.ViewState("tablename") = Value
            Me.ViewState("loaded") = Nothing
        End Set
    End Property

    ''' <summary>
    ''' The chosen item's value, -1 when the empty item (or nothing) is chosen.
    ''' </summary>
    Public Property SelectedValue() As Integer
        Get
            Dim result As Integer
            If Integer.TryParse(DropDown.SelectedValue, result) Then Return result
            Return -1
        End Get
        Set(ByVal Value As Integer)
            DropDown.SelectedValue = Value.ToString()
        End Set
    End Property

    Public ReadOnly Property SelectedText() As String
        Get
            If SelectedValue = -1 Then Return String.Empty
            Return DropDown.Text
        End Get
    End Property

    ''' <summary>
    ''' With True a new choice posts the page and raises SelectedIndexChanged.
    ''' </summary>
    Public Property CausesPostBack() As Boolean
        Get
            Return DropDown.AutoPostBack
        End Get
        Set(ByVal Value As Boolean)
            DropDown.AutoPostBack = Value
        End Set
    End Property

#End Region

    Public Sub ClearValue()
        SelectedValue = -1
    End Sub

    Public Sub SetFocus()
        If Not Page Is Nothing Then Page.SetFocus(DropDown)
    End Sub

    ''' <summary>
    ''' Fills the list from TableName again; the chosen value is kept when the new list has it.
    ''' </summary>
    Public Overridable Sub LoadData()
        Dim selected As String = DropDown.SelectedValue
        Dim table As DataTable = GetData()

        DropDown.Items.Clear()
        DropDown.Items.Add(New RadComboBoxItem("", "-1"))
        If Not table Is Nothing Then
            For Each row As DataRow In table.Rows
                DropDown.Items.Add(New RadComboBoxItem(Convert.ToString(row(1)), Convert.ToString(row(0))))
            Next
        End If
        DropDown.SelectedValue = selected
        Me.ViewState("loaded") = True
    End Sub

    Public Overrides Sub DataBind()
        If Not String.IsNullOrEmpty(TableName) Then LoadData()
        MyBase.DataBind()
    End Sub

    ''' <summary>
    ''' The rows for the list: a "SQL:" statement runs as written, a table name goes through
    ''' DropDownListGet.
    ''' </summary>
    Protected Overridable Function GetData() As DataTable
        Dim conn As New SqlConnection(CStr(HttpContext.Current.Application("SQLConnectionString")))
        Dim cmd As New SqlCommand
        Dim result As New DataTable

        cmd.Connection = conn
        If TableName.Trim().ToUpper().StartsWith("SQL:") Then
            cmd.CommandType = CommandType.Text
            cmd.CommandText = TableName.Trim().Substring(4).Trim()
        Else
            cmd.CommandType = CommandType.StoredProcedure
            cmd.CommandText = "dbo.[DropDownListGet]"
            cmd.Parameters.Add(New SqlParameter("@tableName", SqlDbType.VarChar, 50)).Value = TableName
        End If

        Dim adapter As New SqlDataAdapter(cmd)
        adapter.Fill(result)
        Return result
    End Function

    Protected Overrides Sub CreateChildControls()
        _dropDown = New RadComboBox
        _dropDown.ID = "Item"
        Controls.Add(_dropDown)

        _requiredValidator = AddRequiredValidator(Of CustomValidator)("RequiredValidator", String.Empty, "A choice is required.")
    End Sub

    ''' <summary>
    ''' A list that was given a TableName and not loaded since is filled at Load, after the page's own
    ''' Load has set TableName, or at PreRender where an event handler or the page's PreRender set it.
    ''' </summary>
    Private Sub LoadIfNotLoaded()
        If Me.ViewState("loaded") Is Nothing AndAlso Not String.IsNullOrEmpty(TableName) Then
            LoadData()
        End If
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        MyBase.OnLoad(e)
        LoadIfNotLoaded()
    End Sub

    Private Sub _dropDown_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles _dropDown.SelectedIndexChanged
        RaiseEvent SelectedIndexChanged(Me, e)
    End Sub

    Private Sub _requiredValidator_ServerValidate(ByVal source As Object, ByVal args As ServerValidateEventArgs) Handles _requiredValidator.ServerValidate
        args.IsValid = SelectedValue <> -1
    End Sub

    Protected Overrides Sub OnPreRender(ByVal e As EventArgs)
        MyBase.OnPreRender(e)
        LoadIfNotLoaded()
        If ValidateClientSide Then
            _requiredValidator.ClientValidationFunction = "ZENMERELDropDownRequired"
            _requiredValidator.Attributes("dropdownid") = _dropDown.ClientID
            Page.ClientScript.RegisterClientScriptBlock(GetType(ZENMERELDropDown), "ZENMERELDropDownRequired", _
                "function ZENMERELDropDownRequired(source, args) { var s = document.getElementById(source.getAttribute('dropdownid')); args.IsValid = (s == null || s.value != '-1'); }", True)
        End If
        _dropDown.Enabled = Me.Enabled AndAlso Not IsReadOnly
        ApplyLook(_dropDown)
        _dropDown.ToolTip = Me.ToolTip
    End Sub

End Class
