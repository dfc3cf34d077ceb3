' Lets a page pick a Force record and show its name: the numeric key is kept as text in fk_Force
' and the displayed name in tbForce. The button opens a tree dialog through client script, and the
' choice comes back through the AJAX panel's request event. That event stores the key, then calls
' LoadForce to fetch the name from the ForceGet stored procedure. Read-only, report, group and
' abbreviation settings live in ViewState so they survive postbacks, and PreRender applies the
' read-only flag to the button.
Imports System.Data.SqlClient
Imports System.Web.UI.WebControls

Partial Public Class Force
    Inherits System.Web.UI.UserControl

    Dim SqlConnection1 As New SqlConnection

    Public Property SelectedValue() As Integer
        Get
            ' Empty key text means nothing is chosen, so -1 is returned; any other non-numeric
            ' text makes Convert.ToInt32 throw.
            If fk_Force.Text <> "" Then
                Return Convert.ToInt32(fk_Force.Text)
            End If
            Return -1
        End Get
        Set(ByVal Value As Integer)
            fk_Force.Text = CStr(Value)
        End Set
    End Property

    Public Property IsReadOnly() As Boolean
        Get
            ' A missing ViewState entry reads as False, so a control whose flag was never set
            ' stays editable.
            Return (ViewState("isreadonly") IsNot Nothing) AndAlso CBool(ViewState("isreadonly"))
        End Get
        Set(ByVal Value As Boolean)
            ViewState("isreadonly") = Value
        End Set
    End Property

    Public Property ReportID() As String
        Get
            If ViewState("reportid") IsNot Nothing Then
                Return CStr(ViewState("reportid"))
            End If
            Return ""
        End Get
        Set(ByVal Value As String)
            Me.ViewState("reportid") = Value
        End Set
    End Property

    Public Property GroupID() As Integer
        Get
            If ViewState("groupid") IsNot Nothing Then
                Return CInt(ViewState("groupid"))
            End If
            Return -1
        End Get
        Set(ByVal Value As Integer)
            ViewState("groupid") = Value
        End Set
    End Property

    Public Property Text() As String
        Get
            Return tbForce.Text
        End Get
        Set(ByVal Value As String)
            tbForce.Text = Value
        End Set
    End Property

    Public Property TBWidth() As System.Web.UI.WebControls.Unit
        Get
            Return tbForce.Width
        End Get
        Set(ByVal value As System.Web.UI.WebControls.Unit)
            ' The AJAX panel is given the same width so it and the text box stay aligned.
            tbForce.Width = value
            RadAjaxPanel2.Width = value
        End Set
    End Property

    Public Property IsAbbreviation() As System.Boolean
        Get
            If Not ViewState("isabbreviation") Then
                Return False
            Else
                Return CBool(ViewState("isabbreviation"))
            End If
        End Get
        Set(ByVal Value As System.Boolean)
            ViewState("isabbreviation") = Value
        End Set
    End Property

    Public ReadOnly Property button() As System.Web.UI.WebControls.Button
        Get
            Return btnForce
        End Get
    End Property

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    
        If Not IsPostBack Then
            ' Runs only on the first load, because control attributes are kept in ViewState across
            ' postbacks; the trailing return false keeps the click from posting the page back.
            btnForce.Attributes.Remove("onclick")
            btnForce.Attributes.Add("onclick", "OpenDialog('../Admin/WebTreePage/Tree.aspx?tablename=Force&parentitem=&reportid=',450,350,'Select an item','OnClientClose2');return false;")
            LoadForce()
        End If
        
    End Sub

    Private Sub Page_PreRender(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.PreRender
        ' Evaluated at every render, so a change to IsReadOnly made during the postback still
        ' reaches the button; the CSS class is applied whatever the flag is.
        btnForce.Enabled = Not IsReadOnly
        tbForce.CssClass = "ReadOnlyFlat"
        tbForce.Width = TBWidth
    End Sub

    Public Sub LoadForce()
        ' Declared before the Try so the Finally block can close it even when ExecuteReader fails.
        Dim SqlDataReader1 As SqlDataReader = Nothing

        ' 1. Initialize the connection and command object
        Dim SqlCommand1 As New SqlCommand

        ' 2. Set the connection to the instance of the SQL Server
        SqlConnection1 = New SqlConnection(CStr(Application("SQLConnectionString")))

        '3. Set CommandText to the stored procedure name
        SqlCommand1.CommandText = "dbo.[ForceGet]"

        ' 4. Set CommandType  as StoredProcedure
        SqlCommand1.CommandType = CommandType.StoredProcedure

        ' 5. Set the connection to command object
        SqlCommand1.Connection = SqlConnection1

        ' 6. Add the stored procedure parameters
        SqlCommand1.Parameters.Add(New SqlParameter("@fk_Force", SqlDbType.Int, 4))

        ' 7. Define the parameter variables
        SqlCommand1.Parameters(0).Value = SelectedValue


        ' The parameter carries SelectedValue, so with nothing chosen the procedure is called with
        ' -1.
        Try
            ' 8. Open the connection
            SqlConnection1.Open()
            ' 9. Execute the query
            SqlDataReader1 = SqlCommand1.ExecuteReader()

            ' 10. Load data into the TextBox controls
            If SqlDataReader1.Read() Then
                ' Only the first column of the first row is read; a NULL name or no row at all
                ' blanks the name and resets the key, e.g. key 7 with no row returned leaves
                ' fk_Force at -1.
                If SqlDataReader1.Item(0) IsNot DBNull.Value Then
                    tbForce.Text = CType(SqlDataReader1.Item(0), String)
                    fk_Force.Text = CStr(SelectedValue)
                Else
                    tbForce.Text = ""
                    fk_Force.Text = "-1"
                End If
            Else
                tbForce.Text = ""
                fk_Force.Text = "-1"
            End If

        Catch SqlExceptionError As SqlException
        Finally
            ' 11. Close the connections
            If SqlDataReader1 IsNot Nothing Then
                SqlDataReader1.Close()
            End If
            ' An SqlException is caught and ignored, leaving both text boxes as they were, while
            ' the reader and connection are still closed.
            SqlConnection1.Close()
        End Try
    End Sub

    Public Sub ClearValue()
        tbForce.Text = ""
        ' Setting the property already writes "-1" into fk_Force through its setter.
        SelectedValue = -1
        fk_Force.Text = "-1"
    End Sub

    Private Sub RadAjaxPanel2_AjaxRequest(ByVal source As Object, ByVal e As Telerik.WebControls.AjaxRequestEventArgs) Handles RadAjaxPanel2.AjaxRequest
        ' Arguments that are not numeric are ignored, so nothing changes and no lookup runs.
        If IsNumeric(e.Argument) Then
            'Prendre la valeur sélectionnée du contrôle
            SelectedValue = CInt(e.Argument)

            ' A -1 argument blanks the fields first; LoadForce still runs afterwards with -1 as
            ' its key.
            If SelectedValue = -1 Then
                tbForce.Text = ""
                fk_Force.Text = "-1"
            End If

            ' Charge le titre de la force
            LoadForce()
        End If
    End Sub
End Class
