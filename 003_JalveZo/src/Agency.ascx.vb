' Lets a page pick an agency by id and shows its name. The id lives in the fk_Agency text box, and
' LoadAgency looks up the name through the AgencyGet stored procedure to fill tbAgency and
' TextBox1. The button opens a client-side tree dialog, and its choice returns as an AJAX request
' on RadAjaxPanel2, which stores the id and reloads. PreRender reloads on every request, so the
' shown name follows the current id.
Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports Telerik.WebControls

Partial Class Agency
    Inherits System.Web.UI.UserControl

    Dim SqlConnection1 As New SqlClient.SqlConnection

#Region "Variables"
    Public Property IsAbbreviation() As Boolean
        Get
            If Not ViewState("isabbreviation") Then
                Return False
            End If
            Return ViewState("isabbreviation")
        End Get
        Set(ByVal Value As Boolean)
            ViewState("isabbreviation") = Value
        End Set
    End Property
    Public ReadOnly Property button() As Button
        Get
            Return Me.btnAgency
        End Get
    End Property
    ''' <summary>
    ''' The id is read from the fk_Agency text, so it persists through that control. Empty text
    ''' means no selection and gives -1. Any other text must be an integer.
    ''' </summary>
    Public Property SelectedValue() As Int32
        Get
            If Not fk_Agency.Text = "" Then
                Return Convert.ToInt32(fk_Agency.Text)
            Else
                Return -1
            End If


        End Get
        Set(ByVal Value As Int32)
            fk_Agency.Text = Value
        End Set
    End Property
    ''' <summary>
    ''' Defaults to False until set. PreRender uses it to decide whether the select button is
    ''' enabled.
    ''' </summary>
    Public Property IsReadOnly() As Boolean
        Get
            Return If(ViewState("isreadonly") Is Nothing, False, CType(ViewState("isreadonly"), Boolean))

        End Get
        Set(ByVal Value As Boolean)
            ViewState("isreadonly") = Value
        End Set
    End Property
    Public Property ReportID() As String
        Get
            If ViewState("reportid") Is Nothing Then Return ""
            Return CType(ViewState("reportid"), String)
        End Get
        Set(ByVal Value As String)
            ViewState("reportid") = Value
        End Set
    End Property
    Public Property GroupID() As Integer
        Get
            If ViewState("groupid") Is Nothing Then Return -1
            Return CType(ViewState("groupid"), Integer)

        End Get
        Set(ByVal Value As Integer)
            ViewState("groupid") = Value
        End Set
    End Property
    Public Property Text() As String
        Get
            Return tbAgency.Text
        End Get
        Set(ByVal Value As String)
            tbAgency.Text = Value
        End Set
    End Property
    ''' <summary>
    ''' Setting the width also resizes the AJAX panel so the two stay aligned.
    ''' </summary>
    Public Property TBWidth() As Unit
        Get
            Return tbAgency.Width
        End Get
        Set(ByVal value As Unit)
            tbAgency.Width = value
            RadAjaxPanel2.Width = value
        End Set
    End Property
#End Region

#Region "Page Event"
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
    ''' <summary>
    ''' Runs after any AJAX handler has changed the id, so the lookup reflects the latest selection.
    ''' </summary>
    Private Sub Page_PreRender(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.PreRender

        LoadAgency()

        btnAgency.Enabled = Me.IsReadOnly = False
        tbAgency.CssClass = "ReadOnlyFlat"
        tbAgency.Width = Me.TBWidth
        Me.SetTBHeight()
    End Sub
#End Region

#Region "Methods"
    ''' <summary>
    ''' If the first column of the returned row is not null, it becomes the shown name and the id is
    ''' kept. A null name or no row clears both text boxes and resets the id to -1. For example, an
    ''' id of 0 that matches nothing becomes -1.
    ''' </summary>
    Public Sub LoadAgency()
        Dim SqlCommand1 As New SqlCommand
        Dim sdr As SqlDataReader
        SqlConnection1 = New SqlConnection(CType(Application.Item("SQLConnectionString"), String))
        SqlCommand1.CommandText = "dbo.[AgencyGet]"
        SqlCommand1.CommandType = CommandType.StoredProcedure
        SqlCommand1.Connection = SqlConnection1
        SqlCommand1.Parameters.Add(New SqlParameter("@fk_Agency", SqlDbType.Int, 4))
        SqlCommand1.Parameters(0).Value = Me.SelectedValue
        Try
            SqlConnection1.Open()
            sdr = SqlCommand1.ExecuteReader()
            If sdr.Read() Then
                If sdr.Item(0) IsNot DBNull.Value Then
                    tbAgency.Text = sdr.Item(0)
                    TextBox1.Text = sdr.Item(0)
                    fk_Agency.Text = Me.SelectedValue
                Else
                    tbAgency.Text = ""
                    TextBox1.Text = ""
                    fk_Agency.Text = "-1"
                End If
            Else
                tbAgency.Text = ""
                fk_Agency.Text = "-1"
                TextBox1.Text = ""
            End If
        Catch ex0 As SqlException

        Finally
            ' Closing in Finally releases the reader and connection even when the query throws.
            If sdr IsNot Nothing Then sdr.Close()
            SqlConnection1.Close()
        End Try

        ' Opens the tree page for the Agency table in a 450 by 350 dialog. The trailing return
        ' false stops the button from posting back, and OnClientClose2 is the client function
        ' called when the dialog closes.
        btnAgency.Attributes.Add("onclick", "OpenDialog('../Admin/WebTreePage/Tree.aspx?tablename=Agency&parentitem=&reportid=',450,350,'Select an item','OnClientClose2');return false;")

    End Sub
    ''' <summary>
    ''' Leaves the control in the same state LoadAgency produces when no row is found.
    ''' </summary>
    Public Sub ClearValue()
        tbAgency.Text = ""
        Me.SelectedValue = -1
        fk_Agency.Text = "-1"
        TextBox1.Text = ""

    End Sub
#End Region

#Region "Javascript related code"
    ''' <summary>
    ''' Non-numeric arguments are ignored. An argument of -1 clears the display first, and any other
    ''' number is looked up, with its name copied into TextBox1.
    ''' </summary>
    Private Sub RadAjaxPanel2_AjaxRequest(ByVal source As Object, ByVal e As AjaxRequestEventArgs) Handles RadAjaxPanel2.AjaxRequest
        If IsNumeric(e.Argument) Then
            Me.SelectedValue = CInt(e.Argument)
            If Me.SelectedValue = -1 Then
                tbAgency.Text = ""
                fk_Agency.Text = -1
            End If
            LoadAgency()
            TextBox1.Text = tbAgency.Text
        End If
    End Sub
#End Region

#Region " Misc "

    ''' <summary>
    ''' Sets the height to 18 when the session IEVersion is "8" and to 20 for any other stored
    ''' value. The height is left unchanged when no version is stored.
    ''' </summary>
    Private Sub SetTBHeight()
        If Not (Session("IEVersion") Is Nothing) Then
            If Session("IEVersion") = "8" Then
                If HttpContext.Current.Request.Browser.Type = "IE7" Then
                    Me.tbAgency.Height = 18
                Else
                    Me.tbAgency.Height = 18
                End If

            Else
                Me.tbAgency.Height = 20
            End If

        End If
    End Sub

#End Region

End Class
