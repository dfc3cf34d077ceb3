' Displays one contact's stored details, looked up by Entity_ID, which the caller must set before
' the form loads. On Load, a clsEntityContact is filled for that ID and its values are copied into
' the text boxes. Each lookup dropdown and street combo box gets its item list before its selected
' value is set, so the entity's value can be matched against those items. The phone and other-ID
' grids are bound to collections on the same entity object. The call-history grid is bound to the
' result of a Data_Fetcher query run with the same ID, and the OK button only sets the dialog
' result.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmContactDetails
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Designer-declared controls; WithEvents lets the Handles clauses below attach handlers to
    ''' them, such as btnOK's Click.
    ''' </summary>
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents TabPage_General As System.Windows.Forms.TabPage
    Friend WithEvents tpPhoneNumbers As System.Windows.Forms.TabPage
    Friend WithEvents dgvPhoneNumbers As System.Windows.Forms.DataGridView
    Friend WithEvents PhoneNumber As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PhoneExtention As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PhoneType As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PhoneTypeID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents EntityPhoneID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btnRemovePhone As System.Windows.Forms.Button
    Friend WithEvents btnPhoneAdd As System.Windows.Forms.Button
    Friend WithEvents ctlPhoneType As Dispatch.ctlAbbreviatedDropDown
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents tbPhoneExt As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents tbPhone As System.Windows.Forms.TextBox
    Friend WithEvents tpOtherIDs As System.Windows.Forms.TabPage
    Friend WithEvents dgvOther As System.Windows.Forms.DataGridView
    Friend WithEvents NumberTypeID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NumberType As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Number As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents EntityOtherID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btnOtherRemove As System.Windows.Forms.Button
    Friend WithEvents btnOtherAdd As System.Windows.Forms.Button
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents tbOtherNumber As System.Windows.Forms.TextBox
    Friend WithEvents ctlOtherType As Dispatch.ctlAbbreviatedDropDown
    Friend WithEvents gbAddress As System.Windows.Forms.GroupBox
    Friend WithEvents tbZip As System.Windows.Forms.TextBox
    Friend WithEvents tbState As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents tbCity As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents cbStreetType As System.Windows.Forms.ComboBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents cbDirection As System.Windows.Forms.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents tbAptNumber As System.Windows.Forms.TextBox
    Friend WithEvents tbStreet As System.Windows.Forms.TextBox
    Friend WithEvents tbStreetNumber As System.Windows.Forms.TextBox
    Friend WithEvents gbPersonalInformation As System.Windows.Forms.GroupBox
    Friend WithEvents ctlEyeColor As Dispatch.ctlAbbreviatedDropDown
    Friend WithEvents ctlHairColor As Dispatch.ctlAbbreviatedDropDown
    Friend WithEvents ctlRace As Dispatch.ctlAbbreviatedDropDown
    Friend WithEvents ctlGender As Dispatch.ctlAbbreviatedDropDown
    Friend WithEvents tbHeight As System.Windows.Forms.TextBox
    Friend WithEvents tbWeight As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents tbLicState As System.Windows.Forms.TextBox
    Friend WithEvents tbLicenseNumber As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents tbDOB As System.Windows.Forms.TextBox
    Friend WithEvents tbMiddleName As System.Windows.Forms.TextBox
    Friend WithEvents tbFirstName As System.Windows.Forms.TextBox
    Friend WithEvents tbLastName As System.Windows.Forms.TextBox
    Friend WithEvents TabPage_Additional As System.Windows.Forms.TabPage
    Friend WithEvents TabPage_History As System.Windows.Forms.TabPage
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn9 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgvFeatures As System.Windows.Forms.DataGridView
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents dgvAlias As System.Windows.Forms.DataGridView
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents dgvCautions As System.Windows.Forms.DataGridView
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents dgvAssociates As System.Windows.Forms.DataGridView
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents CautionType As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Note As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents KnownAssociateType As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Associate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn10 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn11 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DistinguishingFeature As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Description As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents OtherNameType As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Name As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgvReports As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridViewTextBoxColumn12 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn13 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn14 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn15 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn16 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn17 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn18 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn19 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn20 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn21 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn22 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TabControl_Entity As Dispatch.CustomTabControl
    Friend WithEvents TabControl1 As Dispatch.CustomTabControl
    Friend WithEvents Button1 As System.Windows.Forms.Button
    ''' <summary>
    ''' These five fields are declared as TextBox despite the label prefix, so code must treat them
    ''' as text boxes.
    ''' </summary>
    Friend WithEvents labelContactZip As System.Windows.Forms.TextBox
    Friend WithEvents labelContactState As System.Windows.Forms.TextBox
    Friend WithEvents labelContactWeight As System.Windows.Forms.TextBox
    Friend WithEvents labelContactHeight As System.Windows.Forms.TextBox
    Friend WithEvents labelContactDLState As System.Windows.Forms.TextBox
    Friend WithEvents pk_Report As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ReportDate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ReportType As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Location As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ContactType As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents pk_DispatchCall As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents pk_Group As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents IsCompleted As System.Windows.Forms.DataGridViewTextBoxColumn

    ''' <summary>
    ''' Set True at the start of Load and False as its last step, so it is True only while the
    ''' fields are being filled; if any step in Load throws, it stays True.
    ''' </summary>
    Private _First_Load As Boolean
    ''' <summary>
    ''' Becomes True as soon as Load_Entity returns, before any control is filled, and nothing in
    ''' this class sets it back to False.
    ''' </summary>
    Private _Person_Loaded As Boolean
    ''' <summary>
    ''' A separate clsMasterContact is created with each form instance, when the form is
    ''' constructed.
    ''' </summary>
    Private Master As New clsMasterContact

    ''' <summary>
    ''' InitializeComponent builds every control declared above; Load reads and writes those
    ''' controls, so it must have run first.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' The contact of the call's report shown (pk_Entity).
    ''' </summary>
    Public Property Entity_ID As Integer

    ''' <summary>
    ''' Shows the person's details, phone numbers, other numbers and history (the calls the person was recorded on).
    ''' </summary>
    Private Sub frmContactDetails_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Raised before any control is touched, so it covers the whole fill sequence below.
        _First_Load = True
        Dim Entity As New clsEntityContact
        ' Every property read below comes from this one object, so Load_Entity must run before any
        ' of them are assigned.
        Entity.Load_Entity(Entity_ID)
        _Person_Loaded = True
        tbFirstName.Text = Entity.First_Name
        tbMiddleName.Text = Entity.Middle_Name
        tbLastName.Text = Entity.Last_Name
        tbDOB.Text = Entity.Date_Of_Birth
        tbLicenseNumber.Text = Entity.Drivers_License
        tbLicState.Text = Entity.License_State
        tbHeight.Text = Entity.Personal_Height
        tbWeight.Text = Entity.Personal_Weight
        tbStreetNumber.Text = Entity.Street_Number
        tbStreet.Text = Entity.Street
        tbAptNumber.Text = Entity.AptSuite
        tbCity.Text = Entity.City
        tbState.Text = Entity.State
        tbZip.Text = Entity.Zip
        ' Each lookup list is loaded first, and the Selected_Value assignments below come after,
        ' so the entity's values are set on controls that already hold their items.
        ctlGender.Load_Data("Gender")
        ctlRace.Load_Data("Race")
        ctlHairColor.Load_Data("Haircolor")
        ctlEyeColor.Load_Data("EyeColor")
        ' The phone-type and other-ID-type lists are loaded, but no value from the entity is
        ' selected in them.
        ctlPhoneType.Load_Data("PhoneType")
        ctlOtherType.Load_Data("OtherIDSType")
        ctlGender.Selected_Value = Entity.Gender
        ctlRace.Selected_Value = Entity.Race
        ctlHairColor.Selected_Value = Entity.Hair_Color
        ctlEyeColor.Selected_Value = Entity.Eye_Color
        ' The street lists as the call window's address lists.
        frmAddEditContact.Bind_Street_List(cbDirection, "Direction")
        frmAddEditContact.Bind_Street_List(cbStreetType, "StreetType")
        ' SelectedValue on a bound ComboBox is matched against the bound items, so binding must
        ' come first; a value with no matching item leaves the box with no selection.
        cbDirection.SelectedValue = Entity.Street_Direction
        cbStreetType.SelectedValue = Entity.Street_Type
        ' The grid binds directly to the entity's collection, so the columns it shows depend on
        ' what that collection exposes.
        dgvPhoneNumbers.DataSource = Entity.Entity_Phone_Information
        dgvOther.DataSource = Entity.Entity_Other_Information
        Dim Parameters As New ArrayList
        ' Each parameter is an object array of name, SqlDbType, size and value; the size is 4
        ' because a SQL int is four bytes, and the value is the same Entity_ID used for
        ' Load_Entity.
        Parameters.Add(New Object() {"@pk_Entity", SqlDbType.Int, 4, Entity_ID})
        ' Get_Data receives the name and the parameter list, and whatever it returns becomes the
        ' reports grid's data source; the history is queried separately from the entity object.
        dgvReports.DataSource = Data_Fetcher.Get_Data("Dispatch_V2_EntityCallHistory", Parameters)
        ' Cleared only after the history grid is bound, so _First_Load is False from here on.
        _First_Load = False
    End Sub

    ''' <summary>
    ''' Setting DialogResult on a form shown with ShowDialog closes the dialog, and ShowDialog
    ''' returns OK to the caller.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.DialogResult = DialogResult.OK
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try block makes sure the Finally step still runs if disposing the components throws.
        Try
            ' The components container is disposed only on an explicit Dispose call (disposing
            ' True) and only if the designer created it.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Runs in Finally, so the base Form always releases its window and controls, even
            ' after an exception above.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
