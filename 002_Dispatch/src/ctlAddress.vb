' Holds a street address made of a number, direction, street, street type and apartment in a user
' control whose properties and child controls mirror each other. Each property setter stores its
' value and pushes it into its text box or combo box. Each control's change handler copies the
' edited value back into the same backing field unless _First_Load is True. The direction and
' street-type combos hold lookup IDs bound from a dictionary table, and colours come from
' UserSettings when the control loads.
Option Strict On

Imports System.Data.SqlClient

Public Class ctlAddress

    ''' <summary>
    ''' When True, the change handlers stop copying control values into the backing fields, so
    ''' controls can be filled without overwriting the stored address.
    ''' </summary>
    Private _First_Load As Boolean
    Private _Number As String
    Public Property Number() As String
        Set(ByVal value As String)
            _Number = value

            Me.tbNumber.Text = _Number
        End Set
        Get
            Return _Number
        End Get
    End Property

    Private _Direction As Integer
    Public Property Direction() As Integer
        Set(ByVal value As Integer)
            _Direction = value

            ' Assigning SelectedValue can raise cbDirection_SelectedIndexChanged, which writes the
            ' selected ItemID back into _Direction.
            Me.cbDirection.SelectedValue = _Direction
        End Set
        Get
            Return _Direction
        End Get
    End Property

    Private _Street As String
    Public Property Street() As String
        Set(ByVal value As String)
            _Street = value

            Me.tbStreet.Text = _Street
        End Set
        Get
            Return _Street
        End Get
    End Property

    Private _Street_Type As Integer
    Public Property Street_Type() As Integer
        Set(ByVal value As Integer)
            _Street_Type = value

            Me.cbType.SelectedValue = _Street_Type
        End Set
        Get
            Return _Street_Type
        End Get
    End Property

    Private _Apt As String
    Public Property Apt() As String
        Set(ByVal value As String)
            _Apt = value

            Me.tbApt.Text = _Apt
        End Set
        Get
            Return _Apt
        End Get
    End Property

    Private Sub ctlAddress_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Styling runs on each Load and takes the UserSettings colours current at that moment.
        Refresh_Style()
    End Sub

    Private Sub Refresh_Style()
        Me.BackColor = UserSettings.Call_Background_Color

        Me.tbNumber.BackColor = UserSettings.Call_Control_Background_Color
        Me.tbNumber.ForeColor = UserSettings.Call_Control_Font_Color

        Me.cbDirection.BackColor = UserSettings.Call_Control_Background_Color
        Me.cbDirection.ForeColor = UserSettings.Call_Control_Font_Color

        Me.tbStreet.BackColor = UserSettings.Call_Control_Background_Color
        Me.tbStreet.ForeColor = UserSettings.Call_Control_Font_Color

        Me.cbType.BackColor = UserSettings.Call_Control_Background_Color
        Me.cbType.ForeColor = UserSettings.Call_Control_Font_Color

        Me.tbApt.BackColor = UserSettings.Call_Control_Background_Color
        Me.tbApt.ForeColor = UserSettings.Call_Control_Font_Color
    End Sub

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Each combo is bound to the Dispatch_V2_DictionaryList result for its table name only while
    ''' it has no DataSource, so repeated calls query once per combo. Both combos are then cleared
    ''' to no selection.
    ''' </summary>
    Private Sub Load_Dropdowns()
        'direction
        If Me.cbDirection.DataSource Is Nothing Then
            Dim ParaList As New ArrayList
            ' Each parameter is a four-slot array of name, SQL type, size and value, collected in
            ' ParaList for Get_Data.
            Dim Para(3) As Object

            Para(0) = "@TableName"
            Para(1) = SqlDbType.VarChar
            Para(2) = 50
            Para(3) = "Direction"
            ParaList.Add(Para)

            Dim data As DataTable = Dispatch.Data_Fetcher.Get_Data("Dispatch_V2_DictionaryList", ParaList)

            Me.cbDirection.DataSource = data
            Me.cbDirection.ValueMember = "ItemID"
            Me.cbDirection.DisplayMember = "Item"
        End If
        ' Clearing the selection fires SelectedIndexChanged. With no selected item, CInt(Nothing)
        ' gives 0, so _Direction becomes 0 unless _First_Load is True.
        Me.cbDirection.SelectedIndex = -1

        'street type
        If Me.cbType.DataSource Is Nothing Then
            Dim ParaList As New ArrayList
            Dim Para(3) As Object

            Para(0) = "@TableName"
            Para(1) = SqlDbType.VarChar
            Para(2) = 50
            Para(3) = "StreetType"
            ParaList.Add(Para)

            Dim data As DataTable = Dispatch.Data_Fetcher.Get_Data("Dispatch_V2_DictionaryList", ParaList)

            Me.cbType.DataSource = data
            Me.cbType.ValueMember = "ItemID"
            Me.cbType.DisplayMember = "Item"
        End If
        ' Same as for direction: _Street_Type becomes 0 here unless _First_Load is True.
        Me.cbType.SelectedIndex = -1
    End Sub

    Private Sub tbNumber_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbNumber.TextChanged
        ' The Number setter also reaches this handler by assigning Text, which rewrites _Number
        ' with the same value.
        If Not _First_Load Then
            _Number = Me.tbNumber.Text

        End If
    End Sub

    Private Sub cbDirection_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbDirection.SelectedIndexChanged
        If Not _First_Load Then
            ' SelectedValue comes from the ItemID column because ValueMember names it. For
            ' example, choosing a row with ItemID 3 stores 3, and no selection stores 0.
            _Direction = CInt(Me.cbDirection.SelectedValue)

        End If
    End Sub

    Private Sub tbStreet_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbStreet.TextChanged
        If Not _First_Load Then
            _Street = Me.tbStreet.Text

        End If
    End Sub

    Private Sub cbType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbType.SelectedIndexChanged
        If Not _First_Load Then
            ' Like direction, this stores the chosen ItemID, or 0 when nothing is selected.
            _Street_Type = CInt(Me.cbType.SelectedValue)

        End If
    End Sub

    Private Sub tbApt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbApt.TextChanged
        If Not _First_Load Then
            _Apt = Me.tbApt.Text

        End If
    End Sub

End Class
