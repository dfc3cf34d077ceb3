<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmAddEditContact
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Every control field is WithEvents, so handlers bound with a Handles clause follow whatever
    ''' instance the field holds. Renaming a field breaks those Handles clauses, and assigning a new
    ''' control moves the handlers to it. Friend scope lets other code in the same assembly reach
    ''' these controls directly.
    ''' </summary>
    Friend WithEvents cbContactType As System.Windows.Forms.ComboBox
    Friend WithEvents lblContactType As System.Windows.Forms.Label
    Friend WithEvents TabPage_Person As System.Windows.Forms.TabPage
    Friend WithEvents TabPage_Business As System.Windows.Forms.TabPage
    Friend WithEvents TabPage_Agency As System.Windows.Forms.TabPage
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents gbPersonalInformation As System.Windows.Forms.GroupBox
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents tbMiddleName As System.Windows.Forms.TextBox
    Friend WithEvents tbFirstName As System.Windows.Forms.TextBox
    Friend WithEvents tbLastName As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents tbWeight As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents tbLicState As System.Windows.Forms.TextBox
    Friend WithEvents tbLicenseNumber As System.Windows.Forms.TextBox
    Friend WithEvents tbHeight As System.Windows.Forms.TextBox
    ''' <summary>
    ''' ctlAbbreviatedDropDown is a project control, not a stock ComboBox, so members used on
    ''' cbStreetType or cbDirection may not exist on it.
    ''' </summary>
    Friend WithEvents ctlRace As Dispatch.ctlAbbreviatedDropDown
    Friend WithEvents ctlEyeColor As Dispatch.ctlAbbreviatedDropDown
    Friend WithEvents ctlHairColor As Dispatch.ctlAbbreviatedDropDown
    Friend WithEvents gbAddress As System.Windows.Forms.GroupBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents tbAptNumber As System.Windows.Forms.TextBox
    Friend WithEvents tbStreet As System.Windows.Forms.TextBox
    Friend WithEvents tbStreetNumber As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents cbStreetType As System.Windows.Forms.ComboBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents cbDirection As System.Windows.Forms.ComboBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents tbCity As System.Windows.Forms.TextBox
    Friend WithEvents tbZip As System.Windows.Forms.TextBox
    Friend WithEvents tbState As System.Windows.Forms.TextBox
    Friend WithEvents tpPhoneNumbers As System.Windows.Forms.TabPage
    Friend WithEvents tpOtherIDs As System.Windows.Forms.TabPage
    Friend WithEvents ctlPhoneType As Dispatch.ctlAbbreviatedDropDown
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents tbPhoneExt As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents tbPhone As System.Windows.Forms.TextBox
    Friend WithEvents btnPhoneAdd As System.Windows.Forms.Button
    Friend WithEvents btnRemovePhone As System.Windows.Forms.Button
    Friend WithEvents dgvPhoneNumbers As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btnOtherRemove As System.Windows.Forms.Button
    Friend WithEvents btnOtherAdd As System.Windows.Forms.Button
    Friend WithEvents ctlOtherType As Dispatch.ctlAbbreviatedDropDown
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents tbOtherNumber As System.Windows.Forms.TextBox
    Friend WithEvents dgvOther As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridViewTextBoxColumn7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents tbBusinessZip As System.Windows.Forms.TextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents tbBusinessState As System.Windows.Forms.TextBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents tbBusinessCity As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents cbBusinessStreetType As System.Windows.Forms.ComboBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents cbBusinessStreetDirection As System.Windows.Forms.ComboBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents tbBusinessApartment As System.Windows.Forms.TextBox
    Friend WithEvents tbBusinessStreet As System.Windows.Forms.TextBox
    Friend WithEvents tbBusinessStreetNumber As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents labelContactWeight As Windows.Forms.TextBox
    Friend WithEvents labelContactHeight As Windows.Forms.TextBox
    Friend WithEvents labelContactDLState As Windows.Forms.TextBox

#Region "Global Variables"

    ''' <summary>
    ''' This starts as False, the Boolean default, because nothing here assigns it.
    ''' </summary>
    Private _First_Load As Boolean

    ' Controls
    Private Agency As New ctlAgency
    ''' <summary>
    ''' Field initializers run before the constructor body, so these two controls exist before
    ''' InitializeComponent is called. Each form instance creates its own pair.
    ''' </summary>
    Private Business As New ctlBusiness

    ' Class Variables
    Private Entity As New clsEntityContact
    ''' <summary>
    ''' A fresh Entity and Master are created with every form instance, so a new form never shares
    ''' them with another window.
    ''' </summary>
    Private Master As New clsMasterContact

    ''' <summary>
    ''' This starts at -1 rather than the Integer default of 0, so any check that treats 0 as unset
    ''' will not treat a fresh form as unset.
    ''' </summary>
    Private _Master_ID As Integer = -1
    ''' <summary>
    ''' Unlike _Master_ID, this starts at 0.
    ''' </summary>
    Private _Entity_ID As Integer
    ''' <summary>
    ''' This stays Nothing until assigned. VB's = operator treats Nothing and "" as equal, but
    ''' calling a method on it before assignment throws NullReferenceException.
    ''' </summary>
    Private _Entity_Type As String

    ' Measurement Systems
    Private strMeasurementSystem As String

    'Editing Contact
    Private _Editing_Current_Contact As Boolean
    Private _Date_Formatting As String = ""

#End Region

    ''' <summary>
    ''' Every designer control field is Nothing until InitializeComponent returns, so any setup
    ''' added to this constructor must come after that call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' With Just My Code enabled, the debugger steps over this method instead of into it.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' When disposing is False, the call comes from the finalizer, and other managed objects
        ' may already have been collected, so they are left alone. components is Nothing when the
        ' designer created no container-owned component.
        If disposing AndAlso components IsNot Nothing Then
            ' Disposing the container disposes every component that was added to it in
            ' InitializeComponent.
            components.Dispose()
        End If
        ' The base call always runs, even when the finalizer calls this, so the form releases its
        ' window handle and child controls in both cases.
        MyBase.Dispose(disposing)
    End Sub


    ''' <summary>
    ''' Brings up the selected contact tab with the focus on its first field.
    ''' </summary>
    Private Sub Load_Tab_Data()
        InitialTabFocus()
    End Sub

End Class
