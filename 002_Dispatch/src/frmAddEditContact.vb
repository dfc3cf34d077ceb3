' Dialog that adds or edits one call contact: a person, a business or an agency representative,
' each on its own tab. The caller sets Editing_Current_Contact, Entity_Type, Entity_ID and
' Master_ID before showing it. Load themes the form, fills the dropdowns and captions, trims the
' tabs to the edited type and fills them through Load_Contact. The phone and other-ID grids are
' bound to tables held by the Entity and Business objects. For a new contact their rows wait there
' until OK; for an edited one each change is written at once and the table reloaded. OK copies the
' shown tab into its object and saves or updates it.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmAddEditContact
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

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
    ''' <summary>
    ''' These three caption boxes, like the state and zip captions used below, are text boxes rather
    ''' than labels so a double click can make them editable; their text comes from MasterLabelData
    ''' at load and goes back through Update_Label.
    ''' </summary>
    Friend WithEvents labelContactWeight As Windows.Forms.TextBox
    Friend WithEvents labelContactHeight As Windows.Forms.TextBox
    Friend WithEvents labelContactDLState As Windows.Forms.TextBox

#Region "Global Variables"

    ''' <summary>
    ''' True only while the Load handler runs; it stops the tab-change handler and the business-name
    ''' lookup from acting on the changes made during setup.
    ''' </summary>
    Private _First_Load As Boolean

    ' Controls
    Private Agency As New ctlAgency
    ''' <summary>
    ''' Agency, Business and Entity are created once per dialog and shared by every handler, so
    ''' fields and phone tables set on them carry across clicks until OK saves them.
    ''' </summary>
    Private Business As New ctlBusiness

    ' Class Variables
    Private Entity As New clsEntityContact
    Private Master As New clsMasterContact

    ''' <summary>
    ''' Stays -1 unless the caller or a search sets it; the value it holds at OK goes into the saved
    ''' person's or business's Master_ID and is also passed to each immediate phone save.
    ''' </summary>
    Private _Master_ID As Integer = -1
    Private _Entity_ID As Integer
    Private _Entity_Type As String

    ' Measurement Systems
    Private strMeasurementSystem As String

    'Editing Contact
    Private _Editing_Current_Contact As Boolean
    Private _Date_Formatting As String = ""

#End Region

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Frees the components container only on an explicit dispose, when disposing is True, then
    ''' lets the base form release its own resources; on finalization only the base call runs.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub


    ''' <summary>
    ''' Brings up the selected contact tab with the focus on its first field.
    ''' </summary>
    Private Sub Load_Tab_Data()
        InitialTabFocus()
    End Sub


#Region " Form Variables "

#Region " Control Binding "
    Private Listing_Window_Contact_Name_Format As String
    Private Question As String
    ''' <summary>
    ''' Must be set before the form is shown: Load reads it once to choose the new-contact path (all
    ''' three tabs, Person selected) or the edit path, and every add, edit and remove handler uses
    ''' it to choose between writing to the store now and keeping rows for OK.
    ''' </summary>
    Public Property Editing_Current_Contact() As Boolean
        Get
            Return _Editing_Current_Contact
        End Get
        Set(ByVal value As Boolean)
            _Editing_Current_Contact = value
        End Set
    End Property

    ''' <summary>
    ''' Id of the stored person, business or representative that Load_Contact loads in edit mode;
    ''' for a business it is also passed to each immediate phone save.
    ''' </summary>
    Public Property Entity_ID() As Integer
        Get
            Return _Entity_ID
        End Get
        Set(ByVal value As Integer)
            _Entity_ID = value
        End Set
    End Property
    ''' <summary>
    ''' Starts at -1; the person search and the business quick search overwrite it with the picked
    ''' record's master id.
    ''' </summary>
    Public Property Master_ID() As Integer
        Get
            Return _Master_ID
        End Get
        Set(ByVal value As Integer)
            _Master_ID = value
        End Set
    End Property
    ''' <summary>
    ''' Compared case-sensitively with "PERSON", "BUSINESS" and "AGENCY REPRESENTATIVE" in Load and
    ''' Load_Contact; any other value in edit mode leaves all three tabs in place and fills nothing.
    ''' </summary>
    Public Property Entity_Type() As String
        Get
            Return _Entity_Type
        End Get
        Set(ByVal value As String)
            _Entity_Type = value
        End Set
    End Property
#End Region
#End Region

#Region " Form Load "
    Private ContactName As String
    Private Sub frmAddEdit_Contact_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Set first so the SelectedIndex changes below do not run Load_Tab_Data through the
        ' tab-change handler, and so the business-name lookup stays idle while fields are filled.
        _First_Load = True
        ' Read through the DataGet procedure and kept in upper case.
        strMeasurementSystem = LoadSystemSetting("MeasurementSystem")
        Refresh_Theme()
        Contact_Address_Adjustment()
        ' All four caution labels, on the person and business tabs, start hidden.
        lblCautionType.Visible = False
        lblCautionNote.Visible = False
        lblCautionTypeB.Visible = False
        lblCautionNoteB.Visible = False
        ' With automatic columns off, each grid shows only its designed columns, even though the
        ' bound tables also carry key and type-id columns.
        dgvPhoneNumbers.AutoGenerateColumns = False
        dgvBusinessPhoneNumbers.AutoGenerateColumns = False
        dgvOther.AutoGenerateColumns = False
        ' The lists come from their lookup tables, the street lists as the call window's address lists.
        ctlGender.Load_Data("Gender")
        ctlRace.Load_Data("Race")
        ctlHairColor.Load_Data("Haircolor")
        ctlEyeColor.Load_Data("EyeColor")
        ctlPhoneType.Load_Data("PhoneType")
        ctlBPhoneType.Load_Data("PhoneType")
        CtlAbbreviatedDropDown1.Load_Data("PhoneType")
        ctlOtherType.Load_Data("OtherIDSType")
        CtlAbbreviatedDropDown2.Load_Data("OtherIDSType")
        ' Each address combo gets its own binding to the shared Direction or StreetType list, and
        ' each starts with nothing selected.
        Bind_Street_List(cbDirection, "Direction")
        Bind_Street_List(cbBusinessStreetDirection, "Direction")
        Bind_Street_List(cbStreetType, "StreetType")
        Bind_Street_List(cbBusinessStreetType, "StreetType")
        ' Each MasterLabelData row whose Label names one of the five caption boxes sets that
        ' caption: CustomValue when it is not null, otherwise DefaultValue. A row for
        ' "labelContactZip" with a null CustomValue therefore shows its DefaultValue. Rows for any
        ' other label are ignored.
        Dim R As DataRow
        For Each R In Group_Generic_Call_Data.Group_Generic_Call_DataSet.Tables("MasterLabelData").Rows
            Select Case R("Label")
                Case "labelContactDLState"
                    If R.Item("CustomValue") Is DBNull.Value Then
                        Me.labelContactDLState.Text = R.Item("DefaultValue")
                    Else
                        Me.labelContactDLState.Text = R.Item("CustomValue")
                    End If
                Case "labelContactHeight"
                    If R.Item("CustomValue") Is DBNull.Value Then
                        Me.labelContactHeight.Text = R.Item("DefaultValue")
                    Else
                        Me.labelContactHeight.Text = R.Item("CustomValue")
                    End If

                Case "labelContactWeight"
                    If R.Item("CustomValue") Is DBNull.Value Then
                        Me.labelContactWeight.Text = R.Item("DefaultValue")
                    Else
                        Me.labelContactWeight.Text = R.Item("CustomValue")
                    End If

                Case "labelContactState"
                    If R.Item("CustomValue") Is DBNull.Value Then
                        Me.labelContactState.Text = R.Item("DefaultValue")
                    Else
                        Me.labelContactState.Text = R.Item("CustomValue")
                    End If
                Case "labelContactZip"
                    If R.Item("CustomValue") Is DBNull.Value Then
                        Me.labelContactZip.Text = R.Item("DefaultValue")
                    Else
                        Me.labelContactZip.Text = R.Item("CustomValue")
                    End If
            End Select
        Next
        ' New contact: all three tabs stay, and Person is selected.
        If _Editing_Current_Contact = False Then 'This will be a new contact 
            TabControl_Entity.SelectedIndex = 0 'Person tab
            Load_Tab_Data()
        Else 'This is editing a contact 

            ' Edit: the other two tabs are removed so OK can only save the stored type. Removing a
            ' page shifts the later ones down, so PERSON removes index 1 twice (business, then the
            ' agency page that moved to 1), BUSINESS removes 0 then 1, and AGENCY REPRESENTATIVE
            ' removes 0 twice. This relies on the page order Person, Business, Agency.
            Select Case _Entity_Type
                Case "PERSON"
                    TabControl_Entity.SelectedIndex = 0
                    TabControl_Entity.TabPages.RemoveAt(1) ' business
                    TabControl_Entity.TabPages.RemoveAt(1) 'agency
                    Load_Tab_Data()
                Case "BUSINESS"
                    TabControl_Entity.SelectedIndex = 1
                    TabControl_Entity.TabPages.RemoveAt(0) ' person
                    TabControl_Entity.TabPages.RemoveAt(1) 'agency
                    Load_Tab_Data()
                Case "AGENCY REPRESENTATIVE"
                    TabControl_Entity.SelectedIndex = 2
                    TabControl_Entity.TabPages.RemoveAt(0) 'person
                    TabControl_Entity.TabPages.RemoveAt(0) 'business

                    Load_Tab_Data()
            End Select
            ' Runs after the tabs are trimmed; for an unmatched type it fills nothing.
            Load_Contact()
        End If
        ' The no-records notice and its timer start off; once _First_Load is cleared, later tab
        ' switches move the focus.
        lblNoRecords.Visible = False
        tmrNoRecords.Enabled = False
        _First_Load = False
        ' Focus is set again now that the contact's fields are filled.
        InitialTabFocus()
    End Sub

    ''' <summary>
    ''' Binds a combo to a dictionary list from ctlAbbreviatedDropDown: SelectedValue yields ItemID
    ''' and the shown text is Item. DataSource is set before the members, and SelectedIndex -1
    ''' leaves nothing chosen, so an untouched combo hands Nothing to the save in btnOK. Being
    ''' Shared, it needs no form instance.
    ''' </summary>
    Friend Shared Sub Bind_Street_List(ByVal list As ComboBox, ByVal tableName As String)
        list.DataSource = ctlAbbreviatedDropDown.Dictionary_List(tableName)
        list.ValueMember = "ItemID"
        list.DisplayMember = "Item"
        list.SelectedIndex = -1
    End Sub
#End Region

#Region "Format"
    ''' <summary>
    ''' Paints the form from UserSettings. Plain labels, group boxes and tab pages take the call
    ''' background and font colors, input boxes and combos take the control colors, and the three
    ''' grids take header, selection and row colors, with separate alternating-row colors. Buttons
    ''' keep black text. Only the controls named here change.
    ''' </summary>
    Private Sub Refresh_Theme()
        Me.BackColor = UserSettings.Call_Background_Color
        TabControl1.BackColor = UserSettings.Call_Background_Color
        gbPersonalInformation.ForeColor = UserSettings.Call_Font_Color
        gbAddress.ForeColor = UserSettings.Call_Font_Color
        btnSearch.ForeColor = Color.Black

        lblCautionType.BackColor = UserSettings.Call_Background_Color
        lblCautionType.ForeColor = UserSettings.Call_Font_Color
        lblCautionNote.BackColor = UserSettings.Call_Background_Color
        lblCautionNote.ForeColor = UserSettings.Call_Font_Color

        lblContactType.BackColor = UserSettings.Call_Background_Color
        lblContactType.ForeColor = UserSettings.Call_Font_Color
        cbContactType.BackColor = UserSettings.Call_Control_Background_Color
        cbContactType.ForeColor = UserSettings.Call_Control_Font_Color

        TabControl_Entity.BackColor = UserSettings.Call_Background_Color

        gbPersonalInformation.BackColor = UserSettings.Call_Background_Color
        gbAddress.BackColor = UserSettings.Call_Background_Color

        Label1.BackColor = UserSettings.Call_Background_Color
        Label1.ForeColor = UserSettings.Call_Font_Color
        Label2.BackColor = UserSettings.Call_Background_Color
        Label2.ForeColor = UserSettings.Call_Font_Color
        Label3.BackColor = UserSettings.Call_Background_Color
        Label3.ForeColor = UserSettings.Call_Font_Color
        Label4.BackColor = UserSettings.Call_Background_Color
        Label4.ForeColor = UserSettings.Call_Font_Color
        labelContactDLState.BackColor = UserSettings.Call_Background_Color
        labelContactDLState.ForeColor = UserSettings.Call_Font_Color
        labelContactHeight.BackColor = UserSettings.Call_Background_Color
        labelContactHeight.ForeColor = UserSettings.Call_Font_Color
        Label8.BackColor = UserSettings.Call_Background_Color
        Label8.ForeColor = UserSettings.Call_Font_Color
        labelContactWeight.BackColor = UserSettings.Call_Background_Color
        labelContactWeight.ForeColor = UserSettings.Call_Font_Color
        Label10.BackColor = UserSettings.Call_Background_Color
        Label10.ForeColor = UserSettings.Call_Font_Color
        Label11.BackColor = UserSettings.Call_Background_Color
        Label11.ForeColor = UserSettings.Call_Font_Color
        Label12.BackColor = UserSettings.Call_Background_Color
        Label12.ForeColor = UserSettings.Call_Font_Color
        Label13.BackColor = UserSettings.Call_Background_Color
        Label13.ForeColor = UserSettings.Call_Font_Color
        Label14.BackColor = UserSettings.Call_Background_Color
        Label14.ForeColor = UserSettings.Call_Font_Color
        Label15.BackColor = UserSettings.Call_Background_Color
        Label15.ForeColor = UserSettings.Call_Font_Color
        labelContactState.BackColor = UserSettings.Call_Background_Color
        labelContactState.ForeColor = UserSettings.Call_Font_Color
        labelContactZip.BackColor = UserSettings.Call_Background_Color
        labelContactZip.ForeColor = UserSettings.Call_Font_Color

        tbFirstName.BackColor = UserSettings.Call_Control_Background_Color
        tbFirstName.ForeColor = UserSettings.Call_Control_Font_Color
        tbMiddleName.BackColor = UserSettings.Call_Control_Background_Color
        tbMiddleName.ForeColor = UserSettings.Call_Control_Font_Color
        tbLastName.BackColor = UserSettings.Call_Control_Background_Color
        tbLastName.ForeColor = UserSettings.Call_Control_Font_Color
        tbDOB.BackColor = UserSettings.Call_Control_Background_Color
        tbDOB.ForeColor = UserSettings.Call_Control_Font_Color
        tbLicenseNumber.BackColor = UserSettings.Call_Control_Background_Color
        tbLicenseNumber.ForeColor = UserSettings.Call_Control_Font_Color
        tbLicState.BackColor = UserSettings.Call_Control_Background_Color
        tbLicState.ForeColor = UserSettings.Call_Control_Font_Color
        tbHeight.BackColor = UserSettings.Call_Control_Background_Color
        tbHeight.ForeColor = UserSettings.Call_Control_Font_Color
        tbWeight.BackColor = UserSettings.Call_Control_Background_Color
        tbWeight.ForeColor = UserSettings.Call_Control_Font_Color
        tbStreetNumber.BackColor = UserSettings.Call_Control_Background_Color
        tbStreetNumber.ForeColor = UserSettings.Call_Control_Font_Color
        cbDirection.BackColor = UserSettings.Call_Control_Background_Color
        cbDirection.ForeColor = UserSettings.Call_Control_Font_Color
        tbStreet.BackColor = UserSettings.Call_Control_Background_Color
        tbStreet.ForeColor = UserSettings.Call_Control_Font_Color
        cbStreetType.BackColor = UserSettings.Call_Control_Background_Color
        cbStreetType.ForeColor = UserSettings.Call_Control_Font_Color
        tbAptNumber.BackColor = UserSettings.Call_Control_Background_Color
        tbAptNumber.ForeColor = UserSettings.Call_Control_Font_Color
        tbCity.BackColor = UserSettings.Call_Control_Background_Color
        tbCity.ForeColor = UserSettings.Call_Control_Font_Color
        tbState.BackColor = UserSettings.Call_Control_Background_Color
        tbState.ForeColor = UserSettings.Call_Control_Font_Color
        tbZip.BackColor = UserSettings.Call_Control_Background_Color
        tbZip.ForeColor = UserSettings.Call_Control_Font_Color


        Label18.BackColor = UserSettings.Call_Background_Color
        Label18.ForeColor = UserSettings.Call_Font_Color
        Label19.BackColor = UserSettings.Call_Background_Color
        Label19.ForeColor = UserSettings.Call_Font_Color
        Label20.BackColor = UserSettings.Call_Background_Color
        Label20.ForeColor = UserSettings.Call_Font_Color
        tbPhone.BackColor = UserSettings.Call_Control_Background_Color
        tbPhone.ForeColor = UserSettings.Call_Control_Font_Color
        tbPhoneExt.BackColor = UserSettings.Call_Control_Background_Color
        tbPhoneExt.ForeColor = UserSettings.Call_Control_Font_Color
        tbOtherNumber.BackColor = UserSettings.Call_Control_Background_Color
        tbOtherNumber.ForeColor = UserSettings.Call_Control_Font_Color

        ' Grid rows use the Active_Security list colors, and selected rows take the selection
        ' colors on both plain and alternating rows.
        dgvPhoneNumbers.BackgroundColor = UserSettings.Call_Background_Color
        dgvPhoneNumbers.ColumnHeadersDefaultCellStyle.BackColor = UserSettings.List_Header_Background_Color
        dgvPhoneNumbers.ColumnHeadersDefaultCellStyle.ForeColor = UserSettings.List_Header_Font_Color
        dgvPhoneNumbers.DefaultCellStyle.SelectionBackColor = UserSettings.List_Selection_Background_Color
        dgvPhoneNumbers.DefaultCellStyle.SelectionForeColor = UserSettings.List_Selection_Font_Color
        dgvPhoneNumbers.AlternatingRowsDefaultCellStyle.SelectionBackColor = UserSettings.List_Selection_Background_Color
        dgvPhoneNumbers.AlternatingRowsDefaultCellStyle.SelectionForeColor = UserSettings.List_Selection_Font_Color
        dgvPhoneNumbers.DefaultCellStyle.BackColor = UserSettings.Active_Security_List_Background_Color
        dgvPhoneNumbers.DefaultCellStyle.ForeColor = UserSettings.Active_Security_List_Font_Color
        dgvPhoneNumbers.AlternatingRowsDefaultCellStyle.BackColor = UserSettings.Active_Security_Alternating_List_Background_Color
        dgvPhoneNumbers.AlternatingRowsDefaultCellStyle.ForeColor = UserSettings.Active_Security_Alternating_List_Font_Color

        dgvOther.BackgroundColor = UserSettings.Call_Background_Color
        dgvOther.ColumnHeadersDefaultCellStyle.BackColor = UserSettings.List_Header_Background_Color
        dgvOther.ColumnHeadersDefaultCellStyle.ForeColor = UserSettings.List_Header_Font_Color
        dgvOther.DefaultCellStyle.SelectionBackColor = UserSettings.List_Selection_Background_Color
        dgvOther.DefaultCellStyle.SelectionForeColor = UserSettings.List_Selection_Font_Color
        dgvOther.AlternatingRowsDefaultCellStyle.SelectionBackColor = UserSettings.List_Selection_Background_Color
        dgvOther.AlternatingRowsDefaultCellStyle.SelectionForeColor = UserSettings.List_Selection_Font_Color
        dgvOther.DefaultCellStyle.BackColor = UserSettings.Active_Security_List_Background_Color
        dgvOther.DefaultCellStyle.ForeColor = UserSettings.Active_Security_List_Font_Color
        dgvOther.AlternatingRowsDefaultCellStyle.BackColor = UserSettings.Active_Security_Alternating_List_Background_Color
        dgvOther.AlternatingRowsDefaultCellStyle.ForeColor = UserSettings.Active_Security_Alternating_List_Font_Color

        tpOtherIDs.BackColor = UserSettings.Call_Background_Color
        tpPhoneNumbers.BackColor = UserSettings.Call_Background_Color
        GroupBox1.ForeColor = UserSettings.Call_Font_Color
        GroupBox1.BackColor = UserSettings.Call_Background_Color
        tpBusinessContact.BackColor = UserSettings.Call_Background_Color
        btnBPhoneAdd.ForeColor = Color.Black
        btnBPhoneEdit.ForeColor = Color.Black
        btnBPhoneRemove.ForeColor = Color.Black
        Label43.BackColor = UserSettings.Call_Background_Color
        Label43.ForeColor = UserSettings.Call_Font_Color
        ' Only the background of the business tab's caution labels is themed; their text color
        ' stays as designed.
        lblCautionTypeB.BackColor = UserSettings.Call_Background_Color
        lblCautionNoteB.BackColor = UserSettings.Call_Background_Color
        Label21.BackColor = UserSettings.Call_Background_Color
        Label21.ForeColor = UserSettings.Call_Font_Color
        Label29.BackColor = UserSettings.Call_Background_Color
        Label29.ForeColor = UserSettings.Call_Font_Color
        Label26.BackColor = UserSettings.Call_Background_Color
        Label26.ForeColor = UserSettings.Call_Font_Color
        Label28.BackColor = UserSettings.Call_Background_Color
        Label28.ForeColor = UserSettings.Call_Font_Color
        Label25.BackColor = UserSettings.Call_Background_Color
        Label25.ForeColor = UserSettings.Call_Font_Color
        Label27.BackColor = UserSettings.Call_Background_Color
        Label27.ForeColor = UserSettings.Call_Font_Color
        Label24.BackColor = UserSettings.Call_Background_Color
        Label24.ForeColor = UserSettings.Call_Font_Color
        Label23.BackColor = UserSettings.Call_Background_Color
        Label23.ForeColor = UserSettings.Call_Font_Color
        Label22.BackColor = UserSettings.Call_Background_Color
        Label22.ForeColor = UserSettings.Call_Font_Color
        Label34.BackColor = UserSettings.Call_Background_Color
        Label34.ForeColor = UserSettings.Call_Font_Color
        Label33.BackColor = UserSettings.Call_Background_Color
        Label33.ForeColor = UserSettings.Call_Font_Color

        cbContactTypeB.BackColor = UserSettings.Call_Control_Background_Color
        cbContactTypeB.ForeColor = UserSettings.Call_Control_Font_Color


        tbBusinessName.BackColor = UserSettings.Call_Control_Background_Color
        tbBusinessName.ForeColor = UserSettings.Call_Control_Font_Color
        tbBusinessStreetNumber.BackColor = UserSettings.Call_Control_Background_Color
        tbBusinessStreetNumber.ForeColor = UserSettings.Call_Control_Font_Color
        cbBusinessStreetDirection.BackColor = UserSettings.Call_Control_Background_Color
        cbBusinessStreetDirection.ForeColor = UserSettings.Call_Control_Font_Color
        tbBusinessStreet.BackColor = UserSettings.Call_Control_Background_Color
        tbBusinessStreet.ForeColor = UserSettings.Call_Control_Font_Color
        cbBusinessStreetType.BackColor = UserSettings.Call_Control_Background_Color
        cbBusinessStreetType.ForeColor = UserSettings.Call_Control_Font_Color
        tbBusinessApartment.BackColor = UserSettings.Call_Control_Background_Color
        tbBusinessApartment.ForeColor = UserSettings.Call_Control_Font_Color
        tbBusinessCity.BackColor = UserSettings.Call_Control_Background_Color
        tbBusinessCity.ForeColor = UserSettings.Call_Control_Font_Color
        tbBusinessState.BackColor = UserSettings.Call_Control_Background_Color
        tbBusinessState.ForeColor = UserSettings.Call_Control_Font_Color
        tbBusinessZip.BackColor = UserSettings.Call_Control_Background_Color
        tbBusinessZip.ForeColor = UserSettings.Call_Control_Font_Color
        tbBPhone.BackColor = UserSettings.Call_Control_Background_Color
        tbBPhone.ForeColor = UserSettings.Call_Control_Font_Color
        tbBExt.BackColor = UserSettings.Call_Control_Background_Color
        tbBExt.ForeColor = UserSettings.Call_Control_Font_Color

        dgvBusinessPhoneNumbers.BackgroundColor = UserSettings.Call_Background_Color
        dgvBusinessPhoneNumbers.ColumnHeadersDefaultCellStyle.BackColor = UserSettings.List_Header_Background_Color
        dgvBusinessPhoneNumbers.ColumnHeadersDefaultCellStyle.ForeColor = UserSettings.List_Header_Font_Color
        dgvBusinessPhoneNumbers.DefaultCellStyle.SelectionBackColor = UserSettings.List_Selection_Background_Color
        dgvBusinessPhoneNumbers.DefaultCellStyle.SelectionForeColor = UserSettings.List_Selection_Font_Color
        dgvBusinessPhoneNumbers.AlternatingRowsDefaultCellStyle.SelectionBackColor = UserSettings.List_Selection_Background_Color
        dgvBusinessPhoneNumbers.AlternatingRowsDefaultCellStyle.SelectionForeColor = UserSettings.List_Selection_Font_Color
        dgvBusinessPhoneNumbers.DefaultCellStyle.BackColor = UserSettings.Active_Security_List_Background_Color
        dgvBusinessPhoneNumbers.DefaultCellStyle.ForeColor = UserSettings.Active_Security_List_Font_Color
        dgvBusinessPhoneNumbers.AlternatingRowsDefaultCellStyle.BackColor = UserSettings.Active_Security_Alternating_List_Background_Color
        dgvBusinessPhoneNumbers.AlternatingRowsDefaultCellStyle.ForeColor = UserSettings.Active_Security_Alternating_List_Font_Color

        GroupBox2.ForeColor = UserSettings.Call_Font_Color
        Label35.BackColor = UserSettings.Call_Background_Color
        Label35.ForeColor = UserSettings.Call_Font_Color
        Label36.BackColor = UserSettings.Call_Background_Color
        Label36.ForeColor = UserSettings.Call_Font_Color
        Label39.BackColor = UserSettings.Call_Background_Color
        Label39.ForeColor = UserSettings.Call_Font_Color
        Label38.BackColor = UserSettings.Call_Background_Color
        Label38.ForeColor = UserSettings.Call_Font_Color
        Label37.BackColor = UserSettings.Call_Background_Color
        Label37.ForeColor = UserSettings.Call_Font_Color
        tbRepBadge.BackColor = UserSettings.Call_Control_Background_Color
        tbRepBadge.ForeColor = UserSettings.Call_Control_Font_Color
        tbRepTitle.BackColor = UserSettings.Call_Control_Background_Color
        tbRepTitle.ForeColor = UserSettings.Call_Control_Font_Color
        tbRepLastName.BackColor = UserSettings.Call_Control_Background_Color
        tbRepLastName.ForeColor = UserSettings.Call_Control_Font_Color
        tbRepFirstName.BackColor = UserSettings.Call_Control_Background_Color
        tbRepFirstName.ForeColor = UserSettings.Call_Control_Font_Color
        tbRepMiddleName.BackColor = UserSettings.Call_Control_Background_Color
        tbRepMiddleName.ForeColor = UserSettings.Call_Control_Font_Color
    End Sub
#End Region

#Region "Load Settings"
    Private Function LoadSystemSetting(ByVal FieldText As String) As String
        Dim Cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand
        Dim ReturnValue As String
        Dim cn As SqlClient.SqlConnection = New SqlClient.SqlConnection
        cn = Database_Utilities.GetSQLConnection()
        With Cmd
            .Connection = cn
            .CommandType = CommandType.StoredProcedure
            .CommandText = "DataGet"
            .Parameters.Add("@dataType", SqlDbType.VarChar, 50)
            cn.Open()
            .Parameters(0).Value = FieldText
            ReturnValue = .ExecuteScalar
            If Not ReturnValue Is Nothing Then
                ReturnValue = ReturnValue.ToUpper
            End If
            cn.Close()
        End With
        Return ReturnValue
    End Function
#End Region

#Region "Contact Address Adjustment"
    ''' <summary>
    ''' Switches the person address between one free-text street line and separate parts, from
    ''' GroupSettings.Use_Single_Contact_Address; the business address is not touched.
    ''' </summary>
    Private Sub Contact_Address_Adjustment()
        If GroupSettings.Use_Single_Contact_Address Then
            tbStreetNumber.Visible = False
            cbDirection.Visible = False
            cbStreetType.Visible = False
            tbAptNumber.Visible = False
            ' In single mode the number, direction, type and apartment boxes are hidden and the
            ' street box moves to x 6 and widens to 607 to span the row; otherwise it goes back to
            ' x 190 at width 235, leaving room for the other parts.
            tbStreet.Size = New Size(607, 21)
            tbStreet.Location = New Point(6, 42)
        Else
            tbStreetNumber.Visible = True
            cbDirection.Visible = True
            cbStreetType.Visible = True
            tbAptNumber.Visible = True
            tbStreet.Size = New Size(235, 21)
            tbStreet.Location = New Point(190, 42)
        End If
    End Sub
#End Region

#Region "Focus"
    ''' <summary>
    ''' Moves the focus to the first focusable control reached in tab order from each contact tab
    ''' whose key control is visible. Visible reads False when a parent is hidden, so controls on an
    ''' unselected or removed page are skipped; if more than one check passes, the last call
    ''' decides. SelectNextControl goes forward, tab stops only, into nested controls and wraps.
    ''' </summary>
    Private Sub InitialTabFocus()
        Dim C As Control
        If cbContactType.Visible Then
            C = Me.TabPage_Person
            Me.SelectNextControl(C, True, True, True, True)
        End If
        If cbContactTypeB.Visible Then
            C = Me.TabPage_Business
            Me.SelectNextControl(C, True, True, True, True)
        End If
        If ctlRepAgency.Visible Then
            C = Me.TabPage_Agency
            Me.SelectNextControl(C, True, True, True, True)
        End If

    End Sub
#End Region

#Region "Dictionary Add Abbreviation"
    ''' <summary>
    ''' Appends each row's abbreviation to its Item text in place, so Item "North" with Abbreviation
    ''' "N" becomes "North (N)"; rows with a null Abbreviation are left alone. The same table is
    ''' returned changed, and running it twice appends the code twice.
    ''' </summary>
    Private Function DictionaryAddQuickCode(ByVal T As DataTable) As DataTable
        Dim I As Integer
        For I = 0 To T.Rows.Count - 1
            If Not T.Rows(I).Item("Abbreviation") Is DBNull.Value Then
                T.Rows(I).Item("Item") = T.Rows(I).Item("Item") & " (" & T.Rows(I).Item("Abbreviation") & ")"
            End If
        Next


        Return T
    End Function
#End Region


    ''' <summary>
    ''' Enter ends editing of the height caption: the box turns read-only with the theme colors
    ''' again and the text is stored.
    ''' </summary>
    Private Sub labelContactHeight_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles labelContactHeight.KeyDown
        If (e.KeyCode = Keys.Return) Then
            labelContactHeight.ReadOnly = True
            labelContactHeight.BackColor = UserSettings.Call_Background_Color
            labelContactHeight.ForeColor = UserSettings.Call_Font_Color
            Update_Label("labelContactHeight", labelContactHeight.Text)
        End If
    End Sub
    ''' <summary>
    ''' Leaving the box stores the caption as well, whether or not it was put into edit mode, so
    ''' after Enter the same text is written again when the focus moves on.
    ''' </summary>
    Private Sub labelContactHeight_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles labelContactHeight.LostFocus
        labelContactHeight.ReadOnly = True
        labelContactHeight.BackColor = UserSettings.Call_Background_Color
        labelContactHeight.ForeColor = UserSettings.Call_Font_Color
        Update_Label("labelContactHeight", labelContactHeight.Text)
    End Sub
    ''' <summary>
    ''' A double click opens the caption for editing, marked by a green background with black text
    ''' until Enter or leaving the box stores it.
    ''' </summary>
    Private Sub labelContactWeight_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles labelContactWeight.DoubleClick
        labelContactWeight.ReadOnly = False
        labelContactWeight.BackColor = Color.LawnGreen
        labelContactWeight.ForeColor = Color.Black
    End Sub
    Private Sub labelContactWeight_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles labelContactWeight.KeyDown
        If (e.KeyCode = Keys.Return) Then
            labelContactWeight.ReadOnly = True
            labelContactWeight.BackColor = UserSettings.Call_Background_Color
            labelContactWeight.ForeColor = UserSettings.Call_Font_Color
            Update_Label("labelContactWeight", labelContactWeight.Text)
        End If
    End Sub
    Private Sub labelContactWeight_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles labelContactWeight.LostFocus
        labelContactWeight.ReadOnly = True
        labelContactWeight.BackColor = UserSettings.Call_Background_Color
        labelContactWeight.ForeColor = UserSettings.Call_Font_Color
        Update_Label("labelContactWeight", labelContactWeight.Text)
    End Sub
    ''' <summary>
    ''' The state and zip captions follow the same double-click, Enter and leave cycle as height and
    ''' weight.
    ''' </summary>
    Private Sub labelContactState_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles labelContactState.DoubleClick
        labelContactState.ReadOnly = False
        labelContactState.BackColor = Color.LawnGreen
        labelContactState.ForeColor = Color.Black
    End Sub
    Private Sub labelContactState_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles labelContactState.KeyDown
        If (e.KeyCode = Keys.Return) Then
            labelContactState.ReadOnly = True
            labelContactState.BackColor = UserSettings.Call_Background_Color
            labelContactState.ForeColor = UserSettings.Call_Font_Color
            Update_Label("labelContactState", labelContactState.Text)
        End If
    End Sub
    Private Sub labelContactState_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles labelContactState.LostFocus
        labelContactState.ReadOnly = True
        labelContactState.BackColor = UserSettings.Call_Background_Color
        labelContactState.ForeColor = UserSettings.Call_Font_Color
        Update_Label("labelContactState", labelContactState.Text)
    End Sub
    Private Sub labelContactZip_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles labelContactZip.DoubleClick
        labelContactZip.ReadOnly = False
        labelContactZip.BackColor = Color.LawnGreen
        labelContactZip.ForeColor = Color.Black
    End Sub
    Private Sub labelContactZip_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles labelContactZip.KeyDown
        If (e.KeyCode = Keys.Return) Then
            labelContactZip.ReadOnly = True
            labelContactZip.BackColor = UserSettings.Call_Background_Color
            labelContactZip.ForeColor = UserSettings.Call_Font_Color
            Update_Label("labelContactZip", labelContactZip.Text)
        End If
    End Sub
    Private Sub labelContactZip_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles labelContactZip.LostFocus
        labelContactZip.ReadOnly = True
        labelContactZip.BackColor = UserSettings.Call_Background_Color
        labelContactZip.ForeColor = UserSettings.Call_Font_Color
        Update_Label("labelContactZip", labelContactZip.Text)
    End Sub
    Private Sub Update_Label(ByVal label As String, ByVal val As String)
        Dim ParamItem As Object()
        Dim Parameters As New ArrayList
        Dim QUERY As String = ""
        QUERY = QUERY & "UPDATE DispatchLabelTitles SET CustomValue = '" & Replace(val, "'", "''") & "' WHERE Label = '" & label & "'"
        ParamItem = New Object() {"@strSQL", SqlDbType.Text, 2147483647, QUERY}
        Parameters.Add(ParamItem)
        Data_Fetcher.Execute("Dispatch_V2_Master_SQL_Engine_Select", Parameters)
        ' The cached MasterLabelData rows get the new value too, so later reads of the captions
        ' from that cache show it without another query.
        For Each LR As DataRow In Group_Generic_Call_Data.Group_Generic_Call_DataSet.Tables("MasterLabelData").Rows
            If LR("Label") = label Then LR("CustomValue") = val
        Next
    End Sub
#Region "Save"
    ''' <summary>
    ''' Fills the shown tab from the stored contact when editing.
    ''' </summary>
    Private Sub Load_Contact()
        ' Each branch loads the stored record by _Entity_ID into its shared object and copies it
        ' into that tab's fields; the combos and abbreviated dropdowns are set by value rather
        ' than by text.
        Select Case _Entity_Type
            Case "PERSON"
                Entity.Load_Entity(_Entity_ID)
                tbFirstName.Text = Entity.First_Name
                tbMiddleName.Text = Entity.Middle_Name
                tbLastName.Text = Entity.Last_Name
                ' An empty stored date stays empty; anything else is parsed with CDate and shown
                ' as two-digit month, two-digit day and four-digit year to fit the date mask.
                tbDOB.Text = If(Entity.Date_Of_Birth = "", "", CDate(Entity.Date_Of_Birth).ToString("MM/dd/yyyy"))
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
                ctlGender.Selected_Value = Entity.Gender
                ctlRace.Selected_Value = Entity.Race
                ctlHairColor.Selected_Value = Entity.Hair_Color
                ctlEyeColor.Selected_Value = Entity.Eye_Color
                cbDirection.SelectedValue = Entity.Street_Direction
                cbStreetType.SelectedValue = Entity.Street_Type
                ' Binds the person's phone and other-ID grids to the tables Load_Entity left on
                ' Entity, building empty ones when there are none.
                Show_Numbers()
            Case "BUSINESS"
                ' Load_Entity fills the business fields; Show_Business_Phones then binds its phone
                ' table, or an empty one.
                Business.Load_Entity(_Entity_ID)
                tbBusinessName.Text = Business.Business
                tbBusinessStreetNumber.Text = Business.Street_Number
                tbBusinessStreet.Text = Business.Street
                tbBusinessApartment.Text = Business.AptSuite
                tbBusinessCity.Text = Business.City
                tbBusinessState.Text = Business.State
                tbBusinessZip.Text = Business.Zip
                cbBusinessStreetDirection.SelectedValue = Business.Street_Direction
                cbBusinessStreetType.SelectedValue = Business.Street_Type
                Show_Business_Phones()
            Case "AGENCY REPRESENTATIVE"
                ' The representative tab has no phone or other-ID lists; only names, badge, title
                ' and agency are filled.
                Agency.Load_Entity(_Entity_ID)
                tbRepFirstName.Text = Agency.First_Name
                tbRepMiddleName.Text = Agency.Middle_Name
                tbRepLastName.Text = Agency.Last_Name
                tbRepBadge.Text = Agency.Badge_Number
                tbRepTitle.Text = Agency.Title
                ' Agency_ID is an Object that may hold DBNull; the agency picker is filled only
                ' when an id is stored.
                If Agency.Agency_ID IsNot DBNull.Value Then ctlRepAgency.Load_Agency_Location(CInt(Agency.Agency_ID))
        End Select
    End Sub

    ''' <summary>
    ''' Saves the contact of the shown tab (a person, a business or an agency representative) on the
    ''' active call's report, new or edited.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' The selected tab decides what is saved. In edit mode with a known type only that tab
        ' remains; for a new contact it is whichever tab is showing, and entries on the other tabs
        ' are not saved.
        If TabControl_Entity.SelectedTab Is TabPage_Person Then
            With Entity
                .First_Name = tbFirstName.Text
                .Middle_Name = tbMiddleName.Text
                .Last_Name = tbLastName.Text
                ' The date is kept only when the mask is filled and the text is a real date; a day
                ' past the month's end fills the mask but fails IsDate, so it is saved as empty.
                .Date_Of_Birth = If(tbDOB.MaskCompleted AndAlso IsDate(tbDOB.Text), tbDOB.Text, "")
                .Drivers_License = tbLicenseNumber.Text
                .License_State = tbLicState.Text
                .Personal_Height = tbHeight.Text
                .Personal_Weight = tbWeight.Text
                .Gender = ctlGender.Selected_Value
                .Race = ctlRace.Selected_Value
                .Hair_Color = ctlHairColor.Selected_Value
                .Eye_Color = ctlEyeColor.Selected_Value
                .Street_Number = tbStreetNumber.Text
                ' SelectedValue is Nothing when no direction or street type was picked.
                .Street_Direction = cbDirection.SelectedValue
                .Street = tbStreet.Text
                .Street_Type = cbStreetType.SelectedValue
                .AptSuite = tbAptNumber.Text
                .City = tbCity.Text
                .State = tbState.Text
                .Zip = tbZip.Text
                ' Links the person to the master record picked by search, or to whatever the
                ' caller set, -1 by default.
                .Master_ID = _Master_ID
                If _Editing_Current_Contact Then
                    .Entity_ID = _Entity_ID
                    .Update_Entity()
                Else
                    .Save_New_Entity()
                End If
            End With
        ElseIf TabControl_Entity.SelectedTab Is TabPage_Business Then
            ' The fields go onto the shared Business object, which for a new entry may already
            ' hold a record loaded by the quick search.
            With Business
                .Business = tbBusinessName.Text
                .Street_Number = tbBusinessStreetNumber.Text
                .Street_Direction = cbBusinessStreetDirection.SelectedValue
                .Street = tbBusinessStreet.Text
                .Street_Type = cbBusinessStreetType.SelectedValue
                .AptSuite = tbBusinessApartment.Text
                .City = tbBusinessCity.Text
                .State = tbBusinessState.Text
                .Zip = tbBusinessZip.Text
                .Master_ID = _Master_ID
                If _Editing_Current_Contact Then
                    .Update_Entity(_Entity_ID)
                Else
                    ' A new business gets its id from Save_New_Entity before its pending phone
                    ' rows are written; each row is then saved with the current user's id, that
                    ' new id, its type id, number, extension and the master id.
                    .Entity_ID = .Save_New_Entity()
                    If .Business_Phone_Information IsNot Nothing Then
                        For Each phone As DataRow In .Business_Phone_Information.Rows
                            .Save_Business_Phone_Data(GlobalSettings.Authentication.ActiveUser.Id, .Entity_ID, CInt(phone("fk_PhoneType")), phone("PhoneNumber").ToString, phone("Extension").ToString, _Master_ID)
                        Next
                    End If
                End If
            End With
        Else
            With Agency
                ' A picker id of zero or less is stored as DBNull; CObj makes both branches of If
                ' typed as Object, so an Integer and DBNull can share one result.
                .Agency_ID = If(ctlRepAgency.Selected_Agency_ID > 0, CObj(ctlRepAgency.Selected_Agency_ID), DBNull.Value)
                .First_Name = tbRepFirstName.Text
                .Middle_Name = tbRepMiddleName.Text
                .Last_Name = tbRepLastName.Text
                .Badge_Number = tbRepBadge.Text
                .Title = tbRepTitle.Text
                If _Editing_Current_Contact Then
                    .Entity_ID = _Entity_ID
                    .Update_Entity()
                Else
                    .Save_New_Entity()
                End If
            End With
        End If
        ' Setting DialogResult on a form shown modally closes it and returns OK to the caller.
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Closes without saving the fields, but in edit mode phone, other-ID and business phone
        ' changes were already written when their buttons were clicked, and they stay.
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub TabControl_Entity_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl_Entity.SelectedIndexChanged
        ' Skipped during Load, where the tab index changes before any data is filled; afterwards
        ' each tab switch moves the focus into the new tab.
        If Not _First_Load Then Load_Tab_Data()
    End Sub

    Private Sub ctlRepAgency_EnterKeyDownChangeFocus() Handles ctlRepAgency.EnterKeyDownChangeFocus
        ' Enter in the agency picker moves on to the badge box.
        tbRepBadge.Focus()
    End Sub

    Private Sub labelContactHeight_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles labelContactHeight.DoubleClick
        labelContactHeight.ReadOnly = False
        labelContactHeight.BackColor = Color.LawnGreen
        labelContactHeight.ForeColor = Color.Black
    End Sub
    Private Sub labelContactDLState_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles labelContactDLState.DoubleClick
        labelContactDLState.ReadOnly = False
        labelContactDLState.BackColor = Color.LawnGreen
        labelContactDLState.ForeColor = Color.Black
    End Sub
    Private Sub labelContactDLState_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles labelContactDLState.KeyDown
        If (e.KeyCode = Keys.Return) Then labelContactDLState_LostFocus(sender, e)
    End Sub
    Private Sub labelContactDLState_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles labelContactDLState.LostFocus
        labelContactDLState.ReadOnly = True
        labelContactDLState.BackColor = UserSettings.Call_Background_Color
        labelContactDLState.ForeColor = UserSettings.Call_Font_Color
        Update_Label("labelContactDLState", labelContactDLState.Text)
    End Sub
#End Region
#Region "Phone and Other Numbers"
    ''' <summary>
    ''' A new contact keeps its numbers in Entity's tables until OK saves them with it; an edited
    ''' contact's numbers are saved and removed at once.
    ''' </summary>
    Private Sub Show_Numbers()
        ' Empty tables are built in the column order that Rows.Add in the add handlers relies on:
        ' key, type id, number, extension, type text for phones; key, type id, number, type text
        ' for other IDs.
        If Entity.Entity_Phone_Information Is Nothing Then
            Entity.Entity_Phone_Information = New DataTable
            Entity.Entity_Phone_Information.Columns.Add("pk_EntityPhone", GetType(Integer))
            Entity.Entity_Phone_Information.Columns.Add("fk_PhoneType", GetType(Integer))
            Entity.Entity_Phone_Information.Columns.Add("PhoneNumber", GetType(String))
            Entity.Entity_Phone_Information.Columns.Add("Extension", GetType(String))
            Entity.Entity_Phone_Information.Columns.Add("PhoneType", GetType(String))
        End If
        If Entity.Entity_Other_Information Is Nothing Then
            Entity.Entity_Other_Information = New DataTable
            Entity.Entity_Other_Information.Columns.Add("pk_EntityOtherID", GetType(Integer))
            Entity.Entity_Other_Information.Columns.Add("fk_IDNumberType", GetType(Integer))
            Entity.Entity_Other_Information.Columns.Add("Number", GetType(String))
            Entity.Entity_Other_Information.Columns.Add("IDNumberType", GetType(String))
        End If
        ' Rebinding on each call makes the grids show a table that a reload has just replaced on
        ' Entity.
        dgvPhoneNumbers.DataSource = Entity.Entity_Phone_Information
        dgvOther.DataSource = Entity.Entity_Other_Information
    End Sub

    Private Sub btnPhoneAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPhoneAdd.Click
        ' A blank or whitespace-only number is ignored; Show_Numbers runs first so the table
        ' exists before a row is added.
        If tbPhone.Text.Trim = "" Then Exit Sub
        Show_Numbers()
        If _Editing_Current_Contact Then
            ' In edit mode the number is written now under the current master id, and the whole
            ' table is reloaded from the store.
            Entity.Save_Entity_Phone_Data(ctlPhoneType.Selected_Value, tbPhone.Text, tbPhoneExt.Text, _Master_ID)
            Entity.Entity_Phone_Information = Entity.Load_Entity_Phone_Information()
        Else
            ' For a new contact the row waits with a null key until OK; the type text is kept for
            ' the grid.
            Entity.Entity_Phone_Information.Rows.Add(DBNull.Value, ctlPhoneType.Selected_Value, tbPhone.Text, tbPhoneExt.Text, ctlPhoneType.Selected_Text)
        End If
        tbPhone.Clear()
        tbPhoneExt.Clear()
        Show_Numbers()
    End Sub

    Private Sub btnRemovePhone_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRemovePhone.Click
        If dgvPhoneNumbers.CurrentRow Is Nothing Then Exit Sub
        ' The grid is bound to a DataTable, so the current row's bound item is a DataRowView, and
        ' its Row is the table row.
        Dim row As DataRow = CType(dgvPhoneNumbers.CurrentRow.DataBoundItem, DataRowView).Row
        If _Editing_Current_Contact Then
            ' In edit mode the number is deleted by its stored key, with the master id and number,
            ' and the table is reloaded.
            Entity.Delete_Entity_Phone_Data(CInt(row("pk_EntityPhone")), _Master_ID, row("PhoneNumber").ToString)
            Entity.Entity_Phone_Information = Entity.Load_Entity_Phone_Information()
        Else
            ' Rows.Remove drops the pending row outright instead of marking it deleted, so no
            ' deleted-state row stays in the table.
            row.Table.Rows.Remove(row)
        End If
        Show_Numbers()
    End Sub

    Private Sub btnOtherAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOtherAdd.Click
        ' Other IDs follow the same pending-or-immediate rule as phones; in edit mode they are
        ' saved with type and number only.
        If tbOtherNumber.Text.Trim = "" Then Exit Sub
        Show_Numbers()
        If _Editing_Current_Contact Then
            Entity.Save_Entity_Other_Data(ctlOtherType.Selected_Value, tbOtherNumber.Text)
            Entity.Entity_Other_Information = Entity.Load_Entity_OtherID()
        Else
            Entity.Entity_Other_Information.Rows.Add(DBNull.Value, ctlOtherType.Selected_Value, tbOtherNumber.Text, ctlOtherType.Selected_Text)
        End If
        tbOtherNumber.Clear()
        Show_Numbers()
    End Sub

    Private Sub btnOtherRemove_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOtherRemove.Click
        If dgvOther.CurrentRow Is Nothing Then Exit Sub
        Dim row As DataRow = CType(dgvOther.CurrentRow.DataBoundItem, DataRowView).Row
        If _Editing_Current_Contact Then
            Entity.Delete_Entity_Other_Data(CInt(row("pk_EntityOtherID")))
            Entity.Entity_Other_Information = Entity.Load_Entity_OtherID()
        Else
            row.Table.Rows.Remove(row)
        End If
        Show_Numbers()
    End Sub
#End Region
#Region "Business Quick Search"
    ''' <summary>
    ''' A business name that was recorded before offers its earlier records (frmBusinessQuickSearch);
    ''' the chosen one fills the address.
    ''' </summary>
    Private Sub tbBusinessName_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbBusinessName.LostFocus
        ' The lookup runs only after Load, only for a new contact and only for a non-blank name.
        If _First_Load OrElse _Editing_Current_Contact OrElse tbBusinessName.Text.Trim = "" Then Exit Sub
        Dim Parameters As New ArrayList
        Parameters.Add(New Object() {"@Business", SqlDbType.VarChar, 100, tbBusinessName.Text.Trim})
        ' Matches are fetched by the trimmed name (up to 100 characters); with none, the name
        ' stays as typed and nothing opens.
        Dim found As DataTable = Data_Fetcher.Get_Data("Dispatch_V3_Master_List_Business", Parameters)
        If found.Rows.Count = 0 Then Exit Sub
        Dim search As New frmBusinessQuickSearch With {.MasterData = found}
        ' Any result but OK from the picker leaves the form unchanged.
        If search.ShowDialog() <> DialogResult.OK Then Exit Sub
        Business.Load_Entity_From_Master(search.Selected_Business)
        ' The picked master id becomes _Master_ID, which OK writes into the new business to link
        ' it to that earlier record. The direction and street-type combos and the phone list are
        ' not filled from it.
        _Master_ID = search.Selected_Business
        tbBusinessName.Text = Business.Business
        tbBusinessStreetNumber.Text = Business.Street_Number
        tbBusinessStreet.Text = Business.Street
        tbBusinessApartment.Text = Business.AptSuite
        tbBusinessCity.Text = Business.City
        tbBusinessState.Text = Business.State
        tbBusinessZip.Text = Business.Zip
    End Sub
#End Region
#Region "Edit Numbers, Business Phones, Search"
    ''' <summary>
    ''' Edit writes the number fields into the selected number.
    ''' </summary>
    Private Sub btnPhoneEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPhoneEdit.Click
        ' Needs a selected row and a non-blank number. In edit mode the stored number is updated
        ' by its key and the table reloaded; for a new contact the pending row is overwritten in
        ' place, type id and type text included.
        If dgvPhoneNumbers.CurrentRow Is Nothing OrElse tbPhone.Text.Trim = "" Then Exit Sub
        Dim row As DataRow = CType(dgvPhoneNumbers.CurrentRow.DataBoundItem, DataRowView).Row
        If _Editing_Current_Contact Then
            Entity.Update_Entity_Phone_Data(ctlPhoneType.Selected_Value, tbPhone.Text, tbPhoneExt.Text, CInt(row("pk_EntityPhone")), _Master_ID)
            Entity.Entity_Phone_Information = Entity.Load_Entity_Phone_Information()
        Else
            row("fk_PhoneType") = ctlPhoneType.Selected_Value
            row("PhoneType") = ctlPhoneType.Selected_Text
            row("PhoneNumber") = tbPhone.Text
            row("Extension") = tbPhoneExt.Text
        End If
        Show_Numbers()
    End Sub

    Private Sub btnOtherEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOtherEdit.Click
        ' In edit mode the row's fk_IDNumberType and the new number are passed to the update; for
        ' a new contact only the Number cell changes, and the chosen type is not applied.
        If dgvOther.CurrentRow Is Nothing OrElse tbOtherNumber.Text.Trim = "" Then Exit Sub
        Dim row As DataRow = CType(dgvOther.CurrentRow.DataBoundItem, DataRowView).Row
        If _Editing_Current_Contact Then
            Entity.Update_Entity_Other_Data(CInt(row("fk_IDNumberType")), tbOtherNumber.Text)
            Entity.Entity_Other_Information = Entity.Load_Entity_OtherID()
        Else
            row("Number") = tbOtherNumber.Text
        End If
        Show_Numbers()
    End Sub

    ''' <summary>
    ''' A business's phones: kept until OK saves a new business, saved at once for an edited one.
    ''' </summary>
    Private Sub Show_Business_Phones()
        ' Same column layout as the person phone table, so the Rows.Add order in
        ' btnBPhoneAdd_Click matches it.
        If Business.Business_Phone_Information Is Nothing Then
            Business.Business_Phone_Information = New DataTable
            Business.Business_Phone_Information.Columns.Add("pk_EntityPhone", GetType(Integer))
            Business.Business_Phone_Information.Columns.Add("fk_PhoneType", GetType(Integer))
            Business.Business_Phone_Information.Columns.Add("PhoneNumber", GetType(String))
            Business.Business_Phone_Information.Columns.Add("Extension", GetType(String))
            Business.Business_Phone_Information.Columns.Add("PhoneType", GetType(String))
        End If
        dgvBusinessPhoneNumbers.DataSource = Business.Business_Phone_Information
    End Sub

    ''' <summary>
    ''' Business phones follow the same pending-or-immediate rule as person phones, using
    ''' ctlBPhoneType and the business phone boxes.
    ''' </summary>
    Private Sub btnBPhoneAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBPhoneAdd.Click
        If tbBPhone.Text.Trim = "" Then Exit Sub
        Show_Business_Phones()
        If _Editing_Current_Contact Then
            ' In edit mode the phone is saved at once with the current user's id, the business's
            ' id and the master id, then the table is reloaded.
            Business.Save_Business_Phone_Data(GlobalSettings.Authentication.ActiveUser.Id, _Entity_ID, ctlBPhoneType.Selected_Value, tbBPhone.Text, tbBExt.Text, _Master_ID)
            Business.Business_Phone_Information = Business.Load_Business_Phone_Information()
        Else
            Business.Business_Phone_Information.Rows.Add(DBNull.Value, ctlBPhoneType.Selected_Value, tbBPhone.Text, tbBExt.Text, ctlBPhoneType.Selected_Text)
        End If
        tbBPhone.Clear()
        tbBExt.Clear()
        Show_Business_Phones()
    End Sub

    Private Sub btnBPhoneEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBPhoneEdit.Click
        If dgvBusinessPhoneNumbers.CurrentRow Is Nothing OrElse tbBPhone.Text.Trim = "" Then Exit Sub
        Dim row As DataRow = CType(dgvBusinessPhoneNumbers.CurrentRow.DataBoundItem, DataRowView).Row
        If _Editing_Current_Contact Then
            Business.Update_Entity_Phone_Data(GlobalSettings.Authentication.ActiveUser.Id, _Entity_ID, ctlBPhoneType.Selected_Value, tbBPhone.Text, tbBExt.Text, CInt(row("pk_EntityPhone")), _Master_ID)
            Business.Business_Phone_Information = Business.Load_Business_Phone_Information()
        Else
            row("fk_PhoneType") = ctlBPhoneType.Selected_Value
            row("PhoneType") = ctlBPhoneType.Selected_Text
            row("PhoneNumber") = tbBPhone.Text
            row("Extension") = tbBExt.Text
        End If
        Show_Business_Phones()
    End Sub

    Private Sub btnBPhoneRemove_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBPhoneRemove.Click
        If dgvBusinessPhoneNumbers.CurrentRow Is Nothing Then Exit Sub
        Dim row As DataRow = CType(dgvBusinessPhoneNumbers.CurrentRow.DataBoundItem, DataRowView).Row
        If _Editing_Current_Contact Then
            ' In edit mode the phone is deleted by its stored key, with the user id, master id and
            ' number, and the table reloaded; a pending row is simply removed.
            Business.Delete_Business_Phone_Data(GlobalSettings.Authentication.ActiveUser.Id, CInt(row("pk_EntityPhone")), _Master_ID, row("PhoneNumber").ToString)
            Business.Business_Phone_Information = Business.Load_Business_Phone_Information()
        Else
            row.Table.Rows.Remove(row)
        End If
        Show_Business_Phones()
    End Sub

    ''' <summary>
    ''' Enter in the date of birth goes on to the next field.
    ''' </summary>
    Private Sub tbDOB_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tbDOB.KeyDown
        ' Enter moves to the next tab stop after the date box, wrapping at the end of the tab
        ' order.
        If e.KeyCode = Keys.Return Then Me.SelectNextControl(tbDOB, True, True, True, True)
    End Sub

    ''' <summary>
    ''' Search finds the person's earlier record by first and last name and fills the person from it
    ''' (its cautions are shown); with none, "no records" shows for a moment.
    ''' </summary>
    Private Sub btnSearch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        ' The trimmed first and last names go to Dispatch_V3_Master_List_Person, up to 50
        ' characters each; the query runs even when both are blank.
        Dim Parameters As New ArrayList
        Parameters.Add(New Object() {"@FirstName", SqlDbType.VarChar, 50, tbFirstName.Text.Trim})
        Parameters.Add(New Object() {"@LastName", SqlDbType.VarChar, 50, tbLastName.Text.Trim})
        Dim found As DataTable = Data_Fetcher.Get_Data("Dispatch_V3_Master_List_Person", Parameters)
        If found.Rows.Count = 0 Then
            ' With no match the notice shows, and the timer hides it on its first tick.
            lblNoRecords.Visible = True
            tmrNoRecords.Enabled = True
            Exit Sub
        End If
        ' Only the first returned row is used, by its pk_MasterName; _Master_ID then takes the
        ' master id the loaded entity reports.
        Entity.Load_Entity_From_Master(CInt(found.Rows(0)("pk_MasterName")))
        _Master_ID = Entity.Master_ID
        ' The typed first and last names stay. Middle name, date of birth, licence and address are
        ' copied, while height, weight, the combos and the dropdowns keep their current values.
        tbMiddleName.Text = Entity.Middle_Name
        tbDOB.Text = If(Entity.Date_Of_Birth = "", "", CDate(Entity.Date_Of_Birth).ToString("MM/dd/yyyy"))
        tbLicenseNumber.Text = Entity.Drivers_License
        tbLicState.Text = Entity.License_State
        tbStreetNumber.Text = Entity.Street_Number
        tbStreet.Text = Entity.Street
        tbAptNumber.Text = Entity.AptSuite
        tbCity.Text = Entity.City
        tbState.Text = Entity.State
        tbZip.Text = Entity.Zip
        ' Rebinds the grids to the phone and other-ID tables the master load left on Entity, or to
        ' empty ones.
        Show_Numbers()
    End Sub

    Private Sub tmrNoRecords_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrNoRecords.Tick
        ' The timer turns itself off, so the notice hides once per failed search.
        lblNoRecords.Visible = False
        tmrNoRecords.Enabled = False
    End Sub
#End Region
End Class
