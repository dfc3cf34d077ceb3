Imports System.Web.UI
Imports System.Web.UI.WebControls

''' <summary>
''' The Edit / Save / Cancel bar of a record page. Out of edit mode it offers Edit, in edit mode
''' Save and Cancel; each button raises its UserRequested event for the page to handle.
''' </summary>
Public Class CESIvistazo
    Inherits WebControl
    Implements INamingContainer

    ''' <summary>
    ''' Who may edit through the bar: view shows no Edit button, adminview does.
    ''' </summary>
    Public Enum vistazzoPermission
        view = 0
        adminview = 1
    End Enum

    Private WithEvents btnEdit As Button
    Private WithEvents btnSave As Button
    Private WithEvents btnCancel As Button

    Public Event UserRequestedEdit()
    Public Event UserRequestedCancel()
    Public Event UserRequestedSave()

    Public Property Permissions() As vistazzoPermission
        Get
            If Not (Me.ViewState("permissions") Is Nothing) Then
                Return CType(Me.ViewState("permissions"), vistazzoPermission)
            End If
            Return vistazzoPermission.view
        End Get
        Set(ByVal Value As vistazzoPermission)
            Me.ViewState("permissions") = Value
        End Set
    End Property

    Public Property inEditMode() As Boolean
        Get
            If Not (Me.ViewState("inEditMode") Is Nothing) Then
                Return CBool(Me.ViewState("inEditMode"))
            End If
            Return False
        End Get
        Set(ByVal Value As Boolean)
            Me.ViewState("inEditMode") = Value
        End Set
    End Property

    Protected Overrides Sub OnInit(ByVal e As EventArgs)
        MyBase.OnInit(e)
        EnsureChildControls()
    End Sub

    Protected Overrides Sub CreateChildControls()
        btnEdit = New Button
        btnEdit.ID = "btnEdit"
        btnEdit.Text = "Edit"
        btnEdit.CausesValidation = False
        Controls.Add(btnEdit)

        btnSave = New Button
        btnSave.ID = "btnSave"
        btnSave.Text = "Save"
        Controls.Add(btnSave)

        btnCancel = New Button
        btnCancel.ID = "btnCancel"
        btnCancel.Text = "Cancel"
        btnCancel.CausesValidation = False
        Controls.Add(btnCancel)
    End Sub

    Private Sub btnEdit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnEdit.Click
        inEditMode = True
        RaiseEvent UserRequestedEdit()
    End Sub

    ''' <summary>
    ''' Save is raised only when the page's validators pass.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSave.Click
        If Page.IsValid Then
            RaiseEvent UserRequestedSave()
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        inEditMode = False
        RaiseEvent UserRequestedCancel()
    End Sub

    Protected Overrides Sub OnPreRender(ByVal e As EventArgs)
        MyBase.OnPreRender(e)
        btnEdit.Visible = Not inEditMode AndAlso Permissions = vistazzoPermission.adminview
        btnSave.Visible = inEditMode
        btnCancel.Visible = inEditMode
    End Sub

    Protected Overrides ReadOnly Property TagKey() As HtmlTextWriterTag
        Get
            Return HtmlTextWriterTag.Div
        End Get
    End Property

End Class
