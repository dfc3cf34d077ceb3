' Lets a user pick an incident type and shows its full name in a text box, while the chosen id is
' kept as text in fk_IncidentType. The button opens a client dialog on tree.aspx, and a numeric
' argument arriving through an AJAX request on RadAjaxPanel2 becomes the new id. LoadIncident then
' looks up the name through the IncidentFullNameGet procedure. It also runs on every PreRender, so
' the shown name is refreshed from the stored id each time, and an id with no name is reset to -1.
' ViewState carries the read-only flag, report id and group id across postbacks.
Imports System.Web.UI.WebControls
Imports Telerik.WebControls
Imports System.Data
Imports System.Data.SqlClient

Public Class IncidentType
    Inherits System.Web.UI.UserControl

#Region " Web Form Designer Generated Code "

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private designerPlaceholderDeclaration As System.Object

#End Region

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' The id is read from fk_IncidentType's text, and empty text reads as -1: "" gives -1 and "12"
    ''' gives 12, while non-numeric text would make Convert.ToInt32 throw.
    ''' </summary>
    Public Property SelectedValue() As Integer
        Get
            If fk_IncidentType.Text <> "" Then
                Return Convert.ToInt32(fk_IncidentType.Text)
            Else
                Return -1
            End If
        End Get
        Set(ByVal Value As Integer)
            fk_IncidentType.Text = Value

        End Set
    End Property

#Region "Properties"
    ''' <summary>
    ''' False unless a true value has been stored; it is only read in PreRender, where it disables
    ''' the button.
    ''' </summary>
    Public Property IsReadOnly() As Boolean
        Get
            Return Me.ViewState.Item("isreadonly") IsNot Nothing AndAlso CBool(Me.ViewState.Item("isreadonly"))
        End Get
        Set(ByVal Value As Boolean)
            Me.ViewState.Item("isreadonly") = Value
        End Set
    End Property

    Public Property Text() As String
        Get

            Return Me.tbIncidentType.Text
        End Get
        Set(ByVal Value As String)

            tbIncidentType.Text = Value

        End Set
    End Property

    ''' <summary>
    ''' Setting the width also sizes RadAjaxPanel2, so the panel stays as wide as the text box.
    ''' </summary>
    Public Property TBWidth() As Unit
        Get

            Return Me.tbIncidentType.Width
        End Get
        Set(ByVal Value As Unit)

            tbIncidentType.Width = Value
            RadAjaxPanel2.Width = Value

        End Set
    End Property
#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Put user code to initialize the page here
    End Sub

    Private Sub Page_PreRender(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.PreRender
        btnIncidentType.Text = "Set Incident"
        LoadIncident()
        btnIncidentType.Enabled = Not IsReadOnly
        ' The text box is styled read-only on every render; only the button's enabled state
        ' depends on IsReadOnly.
        tbIncidentType.CssClass = "ReadOnlyFlat"
        tbIncidentType.Width = TBWidth
    End Sub

    ''' <summary>
    ''' Opens a new connection on each call and asks for the name that matches SelectedValue. A
    ''' non-null first column sets the name and writes the id back. A missing row or a null name
    ''' clears the text and stores -1: for example, id 5 with no row leaves SelectedValue reading -1
    ''' afterwards.
    ''' </summary>
    Sub LoadIncident()
        Dim v_DataReader As SqlDataReader
        Dim cmd_Incident As New System.Data.SqlClient.SqlCommand
        SqlConnection1 = New SqlConnection(CType(Application.Item("SQLConnectionString"), String))

        cmd_Incident.CommandText = "dbo.[IncidentFullNameGet]"
        cmd_Incident.CommandType = CommandType.StoredProcedure
        cmd_Incident.Connection = SqlConnection1
        cmd_Incident.Parameters.Add(New System.Data.SqlClient.SqlParameter("@incident", SqlDbType.Int, 4))
        cmd_Incident.Parameters(0).Value = SelectedValue

        Try
            SqlConnection1.Open()
            v_DataReader = cmd_Incident.ExecuteReader()
            If v_DataReader.Read = True Then
                If Not v_DataReader.Item(0) Is DBNull.Value Then
                    tbIncidentType.Text = CStr(v_DataReader.Item(0))
                    fk_IncidentType.Text = CStr(SelectedValue)
                Else
                    tbIncidentType.Text = ""
                    fk_IncidentType.Text = "-1"
                End If
            Else
                tbIncidentType.Text = ""
                fk_IncidentType.Text = "-1"
            End If
            v_DataReader.Close()
            SqlConnection1.Close()
        Catch e As SqlException

        Finally
            ' Handles the case where Open or ExecuteReader failed and the reader was never
            ' assigned, then closes the connection.
            If v_DataReader IsNot Nothing AndAlso Not v_DataReader.IsClosed Then v_DataReader.Close()
            SqlConnection1.Close()
        End Try
        ' The onclick handler ends with return false, so clicking the button does not submit the
        ' form; the dialog's close callback is named OnClientClose2.
        btnIncidentType.Attributes.Add("onclick", "OpenDialog('tree.aspx?tablename=IncidentType&parentitem=&reportid=',450,350,'Select an item','OnClientClose2');return false;")
    End Sub

    ''' <summary>
    ''' Returns the control to the no-selection state: the name is empty and the stored id is -1.
    ''' </summary>
    Sub ClearValue()
        tbIncidentType.Text = ""
        SelectedValue = -1
        fk_IncidentType.Text = "-1"
    End Sub


    Private Sub RadAjaxPanel2_AjaxRequest(ByVal source As Object, ByVal e As Telerik.WebControls.AjaxRequestEventArgs) Handles RadAjaxPanel2.AjaxRequest
        ' Only numeric arguments are accepted; any other argument leaves the current selection and
        ' name unchanged.
        If IsNumeric(e.Argument) Then
            SelectedValue = e.Argument
            LoadIncident()
        End If
    End Sub

    Private Sub btnIncidentType_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIncidentType.Click
    End Sub

    ''' <summary>
    ''' Returns an empty string when nothing has been stored in ViewState.
    ''' </summary>
    Public Property ReportID() As String
        Get
            If Not Me.ViewState.Item("reportid") Is Nothing Then
                Return CType(Me.ViewState.Item("reportid"), String)
            Else
                Return ""
            End If
        End Get
        Set(ByVal Value As String)
            Me.ViewState.Item("reportid") = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns -1 until a value has been stored; the value is kept only in ViewState.
    ''' </summary>
    Public Property GroupID() As Integer
        Get
            If Not Me.ViewState.Item("groupid") Is Nothing Then
                Return CType(Me.ViewState.Item("groupid"), Integer)
            Else
                Return -1
            End If
        End Get
        Set(ByVal Value As Integer)
            Me.ViewState.Item("groupid") = Value

        End Set
    End Property


End Class
