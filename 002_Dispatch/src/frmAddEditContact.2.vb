Partial Public Class frmAddEditContact
    Inherits System.Windows.Forms.Form

#Region " Form Variables "

#Region " Control Binding "
    Private Listing_Window_Contact_Name_Format As String
    Private Question As String
    ''' <summary>
    ''' This is read only in Load. False means a new contact, with all three tabs kept and the
    ''' person tab selected.
    ''' </summary>
    Public Property Editing_Current_Contact() As Boolean
        Get
            Return _Editing_Current_Contact
        End Get
        Set(ByVal value As Boolean)
            _Editing_Current_Contact = value
        End Set
    End Property

    Public Property Entity_ID() As Integer
        Get
            Return _Entity_ID
        End Get
        Set(ByVal value As Integer)
            _Entity_ID = value
        End Set
    End Property
    Public Property Master_ID() As Integer
        Get
            Return _Master_ID
        End Get
        Set(ByVal value As Integer)
            _Master_ID = value
        End Set
    End Property
    ''' <summary>
    ''' This is expected to hold exactly "PERSON", "BUSINESS" or "AGENCY REPRESENTATIVE" when
    ''' editing. Other text leaves every tab in place.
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
        ' _First_Load stays True from here until the end of Load.
        _First_Load = True
        ' This can be Nothing when the setting has no row. Any comparison against it must allow
        ' for that as well as for the upper-cased text.
        strMeasurementSystem = LoadSystemSetting("MeasurementSystem")
        ' Theme colours are applied before the address layout, but neither step depends on the
        ' other.
        Refresh_Theme()
        Contact_Address_Adjustment()
        ' The caution labels start hidden on both the person and business tabs, whatever their
        ' designer state.
        lblCautionType.Visible = False
        lblCautionNote.Visible = False
        lblCautionTypeB.Visible = False
        lblCautionNoteB.Visible = False
        ' With AutoGenerateColumns off, the grids show only their designer columns, even when the
        ' bound data has extra columns.
        dgvPhoneNumbers.AutoGenerateColumns = False
        dgvBusinessPhoneNumbers.AutoGenerateColumns = False
        dgvOther.AutoGenerateColumns = False
        Dim R As DataRow
        ' Only the five field labels named below are read. Rows for other labels are ignored, and
        ' a label with no row keeps its designer text. A site's CustomValue wins over
        ' DefaultValue. DefaultValue is relied on whenever CustomValue is null.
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
        ' Editing_Current_Contact and Entity_Type are read only here in Load, so a caller must set
        ' them before the form is shown. Setting them later has no effect on which tabs appear.
        If _Editing_Current_Contact = False Then 'This will be a new contact 
            ' A new contact keeps the business and agency tabs, so the user can still switch the
            ' kind of contact.
            TabControl_Entity.SelectedIndex = 0 'Person tab
            Load_Tab_Data()
        Else 'This is editing a contact 

            ' The page is selected before the others are removed, so the one left is the one
            ' shown. The match is on the exact strings below. Any other value keeps all three
            ' tabs, changes no selection and does not call Load_Tab_Data.
            Select Case _Entity_Type
                Case "PERSON"
                    TabControl_Entity.SelectedIndex = 0
                    ' Removing a page shifts the later pages down by one. After the business page
                    ' goes at 1, the agency page moves to 1, so both removals use index 1.
                    TabControl_Entity.TabPages.RemoveAt(1) ' business
                    TabControl_Entity.TabPages.RemoveAt(1) 'agency
                    Load_Tab_Data()
                Case "BUSINESS"
                    TabControl_Entity.SelectedIndex = 1
                    ' Person goes first, which leaves business at 0 and agency at 1. The second
                    ' removal at 1 therefore drops agency and keeps business.
                    TabControl_Entity.TabPages.RemoveAt(0) ' person
                    TabControl_Entity.TabPages.RemoveAt(1) 'agency
                    Load_Tab_Data()
                Case "AGENCY REPRESENTATIVE"
                    TabControl_Entity.SelectedIndex = 2
                    ' After the person page at 0 goes, business moves into 0, so both removals use
                    ' index 0. Only the agency page remains.
                    TabControl_Entity.TabPages.RemoveAt(0) 'person
                    TabControl_Entity.TabPages.RemoveAt(0) 'business

                    Load_Tab_Data()
            End Select
        End If
        ' The no-records label and its timer are reset at the end of Load, so nothing done during
        ' loading leaves them showing or running.
        lblNoRecords.Visible = False
        tmrNoRecords.Enabled = False
        _First_Load = False
        ' This runs after _First_Load is cleared and after tabs are removed, so focus lands on a
        ' control in the tab that remains.
        InitialTabFocus()
    End Sub
#End Region

#Region "Format"
    ''' <summary>
    ''' This only sets colours from the user's settings. It changes no layout, visibility or data,
    ''' so it can be run again.
    ''' </summary>
    Private Sub Refresh_Theme()
        Me.BackColor = UserSettings.Call_Background_Color
        TabControl1.BackColor = UserSettings.Call_Background_Color
        gbPersonalInformation.ForeColor = UserSettings.Call_Font_Color
        gbAddress.ForeColor = UserSettings.Call_Font_Color
        ' Buttons keep black text whatever the theme font colour is.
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

        ' The phone and other-ID grids use the list header, selection and alternating-row colours.
        ' The rows are coloured from the Active_Security list colours, not the Call colours.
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
    ''' <summary>
    ''' This returns the first column of the first row from the DataGet procedure for the given key,
    ''' upper-cased. For example, "metric" comes back as "METRIC". It returns Nothing when the
    ''' procedure gives no rows.
    ''' </summary>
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
            ' The value is set after the connection opens, and one connection is used per call.
            ' Each call to this function makes a separate round trip.
            .Parameters(0).Value = FieldText
            ReturnValue = .ExecuteScalar
            ' A Nothing result is passed through unchanged and not upper-cased.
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
    ''' Both branches set every field, so calling this again after the setting changes restores the
    ''' full layout.
    ''' </summary>
    Private Sub Contact_Address_Adjustment()
        If GroupSettings.Use_Single_Contact_Address Then
            tbStreetNumber.Visible = False
            cbDirection.Visible = False
            cbStreetType.Visible = False
            tbAptNumber.Visible = False
            ' With one address line, the street box moves left from x=190 to x=6 and widens from
            ' 235 to 607 pixels. It then ends at x=613 instead of 425, covering the space of the
            ' four hidden fields. The y position of 42 and the height of 21 stay the same.
            tbStreet.Size = New Size(607, 21)
            tbStreet.Location = New Point(6, 42)
        Else
            tbStreetNumber.Visible = True
            cbDirection.Visible = True
            cbStreetType.Visible = True
            tbAptNumber.Visible = True
            ' The size and location must match the designer layout so the box sits between the
            ' street number, direction and type fields.
            tbStreet.Size = New Size(235, 21)
            tbStreet.Location = New Point(190, 42)
        End If
    End Sub
#End Region

#Region "Focus"
    Private Sub InitialTabFocus()
        ' A control reports Visible as False when its tab page is not shown or has been removed.
        ' Normally only the block for the shown tab runs. If more than one ran, the last one would
        ' decide focus.
        Dim C As Control
        If cbContactType.Visible Then
            C = Me.TabPage_Person
            ' This moves focus forward from the tab page to the next tab-stop control, including
            ' nested ones, and wraps at the end of the tab order.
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
    ''' This changes the table in place and returns the same table. For example, Item "Avenue" with
    ''' Abbreviation "AVE" becomes "Avenue (AVE)". Rows with a null abbreviation are left as they
    ''' are. An empty abbreviation still adds " ()". Calling it twice on the same table appends the
    ''' abbreviation twice.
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

End Class
