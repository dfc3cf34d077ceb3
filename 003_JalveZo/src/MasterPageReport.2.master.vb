Option Strict On
Imports Telerik.WebControls
Imports Microsoft.Web.UI.WebControls
Imports System.Data.SqlClient


Partial Public Class MasterPageReport
    Inherits System.Web.UI.MasterPage

#Region " Delegate Declarations "


    ' Event fired when the Delete button is clicked
    Public Delegate Sub ReportDeleteEventHandler()

    ' Event fired when the Save button is clicked
    Public Delegate Sub ReportSaveEventHandler()


    ''' <summary>
    ''' Event fired when the Finish button is clicked
    ''' </summary>
    Public Delegate Sub ReportFinishEventHandler()

    ' Event fired when the Close button is clicked
    Public Delegate Sub ReportCloseEventHandler()

    ''' <summary>
    ''' Events fired when a report is marked complete or cancelled
    ''' </summary>
    Public Delegate Sub ReportMarkCompleteEventHandler()

    Public Delegate Sub ReportMarkCancelEventHandler()

    Public Delegate Sub NavigateSaveEventHandler()

    Public Delegate Sub SaveAndPrintTrespassInfoEventHandler()

    ''' <summary>
    ''' Side button events. Like the other delegates, they pass no arguments, so handlers read any
    ''' state they need from the page.
    ''' </summary>
    Public Delegate Sub SideButtonAddRelativeEventHandler()
    Public Delegate Sub SideButtonCancelTicketEventHandler()
    Public Delegate Sub SideButtonDeleteClickEventHandler()
    Public Delegate Sub SideButtonEditEventHandler()
    Public Delegate Sub SideButtonMarkPaidEventHandler()
    Public Delegate Sub SideButtonMarkUnpaidEventHandler()
    Public Delegate Sub SideButtonReleasePropertyEventHandler()
    Public Delegate Sub SideButtonSaveClickEventHandler()

#End Region


    Protected WithEvents hykSupplementIn As System.Web.UI.WebControls.HyperLink

#Region " Enumerations "
    Sub LoadGroupInfo()
        Dim objConn As New SqlConnection(CStr(Page.Application("SQLConnectionString")))
        Dim objReader As SqlDataReader
        Dim objCommandGet As New SqlCommand

        objCommandGet = New SqlCommand
        objCommandGet.CommandText = "dbo.[GroupInformationGet]"
        objCommandGet.CommandType = CommandType.StoredProcedure
        objCommandGet.Connection = objConn
        objCommandGet.Parameters.Add(New SqlParameter("@fk_Group", SqlDbType.Int, 4))
        objCommandGet.Parameters.Item(0).Value = ReportGroupID
        objConn.Open()
        ' CloseConnection ties the connection to the reader, so closing objReader at the end also
        ' closes objConn, and no separate Close is needed.
        objReader = objCommandGet.ExecuteReader(CommandBehavior.CloseConnection)


        ' When no row comes back for the group, the three flags are not assigned and keep whatever
        ' values they already held.
        If objReader.Read() = True Then
            ' Columns are read by position (1, 5 and 7), so a change in the column order of
            ' GroupInformationGet changes which setting each flag reflects. A non-null column
            ' means the group has that setting.
            If objReader(1) IsNot DBNull.Value Then
                HasGroupLocation = True
            Else
                HasGroupLocation = False
            End If
            If objReader(5) IsNot DBNull.Value Then
                HasGroupIncidentType = True
            Else
                HasGroupIncidentType = False
            End If
            If objReader(7) IsNot DBNull.Value Then
                HasGroupViolation = True
            Else
                HasGroupViolation = False
            End If
        End If
        objReader.Close()
    End Sub
    Private Sub LoadSupplementDataCount()

        Dim objCommand As New SqlCommand


        objCommand.CommandText = "dbo.[ReportSupplementalToList]"
        objCommand.CommandType = CommandType.StoredProcedure
        objCommand.Connection = Sqlconnection1
        objCommand.Parameters.Add(New SqlParameter("@pk_Report", SqlDbType.UniqueIdentifier, 16))
        ' ReportId goes through its string form, so it must format as a valid GUID or the Guid
        ' constructor throws before any query runs.
        objCommand.Parameters.Item(0).Value = New Guid(ReportId.ToString)

        Try
            Sqlconnection1.Open()
            objCommand.ExecuteNonQuery()


            Dim dtStagingTable As DataTable
            Dim sdaStagingAdapter As SqlDataAdapter

            dtStagingTable = New DataTable("T")
            ' The adapter reuses the same command and connection. Fill leaves an already open
            ' connection open, so the Finally block is what closes it.
            sdaStagingAdapter = New SqlDataAdapter(objCommand)
            sdaStagingAdapter.Fill(dtStagingTable)
            ' The count is the number of rows returned. For example, three rows give "Supplement
            ' to (3) Reports", and no rows still show "(0)".
            hykSupplementIn.Text = "Supplement to (" & dtStagingTable.Rows.Count & ") Reports"
        Finally
            ' The state check means a failed Open is not followed by a Close on a connection that
            ' never opened.
            If Sqlconnection1.State = ConnectionState.Open Then
                Sqlconnection1.Close()
            End If
        End Try


    End Sub
    Private Function FormatText(ByVal strRecorder As String) As String
        Dim strWorkString As Object = String.Empty
        ' Keeps at most the first 16 characters. A 20-character string returns its first 16, and
        ' shorter strings come back unchanged. A Nothing argument throws on Length.
        If strRecorder.Length > 16 Then
            strWorkString = strRecorder.Substring(0, 16).ToString()
        Else
            strWorkString = strRecorder
        End If
        Return CStr(strWorkString)
    End Function

#End Region

#Region " Data Classes "

    ''' <summary>
    ''' Holds one field's settings for a process: its control, its label, and whether it is visible
    ''' and required.
    ''' </summary>
    Private Class Field

        Private _ControlName As String
        Private _ControlId As String
        Private _ControlType As String
        Private _IsRequired As Boolean
        Private _IsVisible As Boolean
        Private _ControlLabelId As String
        Private _CustomLabel As String

        ''' <summary>
        ''' The underlying field name from the database.
        ''' </summary>
        Public Property ControlName() As String
            Get
                Return _ControlName
            End Get
            Set(ByVal Value As String)
                _ControlName = Value
            End Set
        End Property

        ''' <summary>
        ''' UniqueIdentifier of the database record
        ''' that contains information about this field
        ''' for the current process.
        ''' </summary>
        Public Property ControlId() As String
            Get
                Return _ControlId
            End Get
            Set(ByVal Value As String)
                _ControlId = Value
            End Set
        End Property

        ''' <summary>
        ''' The type of control.
        ''' </summary>
        Public Property ControlType() As String
            Get
                Return _ControlType
            End Get
            Set(ByVal Value As String)
                _ControlType = Value
            End Set
        End Property

        ''' <summary>
        ''' Is this field visible to the user.
        ''' </summary>
        Public Property IsVisible() As Boolean
            Get
                Return _IsVisible
            End Get
            Set(ByVal Value As Boolean)
                _IsVisible = Value
            End Set
        End Property

        ''' <summary>
        ''' Is this field required to successfully complete the process.
        ''' </summary>
        Public Property IsRequired() As Boolean
            Get
                Return _IsRequired
            End Get
            Set(ByVal Value As Boolean)
                _IsRequired = Value
            End Set
        End Property

        ''' <summary>
        ''' The UniqueIdentifier of the ControlLabelId
        ''' for the current Field and Process.
        ''' </summary>
        Public Property ControlLabelId() As String
            Get
                Return _ControlLabelId
            End Get
            Set(ByVal value As String)
                _ControlLabelId = value
            End Set
        End Property

        ''' <summary>
        ''' Currently active custom label for this field and process.
        ''' </summary>
        Public Property CustomLabel() As String
            Get
                Return _CustomLabel
            End Get
            Set(ByVal value As String)
                _CustomLabel = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Every member has an explicit number, and the numbers are neither contiguous nor in order. A
    ''' member's number must not change, so a new member takes an unused number rather than
    ''' renumbering the others.
    ''' </summary>
    Public Enum ControlType
        ZENMERELTextBox = 1
        ZENMERELDropDown = 2
        ZENMERELDropDownTree = 3
        ZENMERELCheckBox = 4
        ZENMERELDatePicker = 5
        ZENMERELTimePicker = 6
        ZENMERELDateTimePicker = 7
        ZENMERELTree = 8
        ZENMERELBanner = 9
        ZENMERELNewTimePicker = 22
        ZENMERELQuickDateRange = 23
        ZENMERELAgency = 27
        ZENMERELForce = 28
        ZENMERELTreeIncident = 26
        ZENMERELAutoTypeTextbox = 30
        ZENMERELQuickDate = 32
        ZENMERELAutoTypeTextBoxLocation = 33
        ZENMERELAutoTypeTextBoxLocationButton = 36
        ZENMERELAutoTypeTextBoxIncidentTypesButton = 37
        ZENMERELAutoTypeTextBoxIncidentTypes = 35
        ZENMERELAutoTypeTextBoxLocationLabel = 38
        ZENMERELAutoTypeTextBoxIncidentTypesLabel = 39
        ZENMERELForceButton = 40
        ZENMERELAgencyButton = 41
        ZENMERELAutotypetextboxButton = 42
        ZENMERELAutotypetextboxLabel = 43
        ZENMERELAutotypetextboxFineAmountLabel = 44
        ZENMERELTreeQuickCodeLabel = 45
        ZENMERELTreeIncidentQuickCodeLabel = 46
        ZENMERELTreeIncidentIncidentLabel = 47
        ZENMERELTreeLocation = 59
        TextBox = 10
        DropDown = 11
        CheckBox = 12
        RadioButton = 13
        Label = 14
        Button = 15
        LinkButton = 16
        CheckBoxList = 24
        RadioList = 25
        ListBox = 29
        HyperLink = 34
        ImageButton = 58
        Panel = 60

        HtmlTextBox = 17
        HtmlDropDown = 18
        HtmlCheckBox = 19
        HtmlRadioButton = 20
        HtmlButton = 21
        HtmlFileInput = 31
        SideButtonSave = 50
        SideButtonDelete = 51
        SideButtonRelease = 52
        SideButtonPaid = 53
        SideButtonUnPaid = 54
        SideButtonCancelTicket = 55
        SideButtonPrintTrespass = 56
        TabStripTab = 57
    End Enum

#End Region

End Class
