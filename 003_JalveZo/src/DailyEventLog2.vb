Imports System.Data.SqlClient
Imports DataDynamics.ActiveReports

''' <summary>
''' The daily event log: the events of the officers (USERTOGET: one user id, a comma-separated list, or -1 for
''' every officer of the group) between STARTDATE and ENDDATE (whole days), in one group or, with FK_Group -1,
''' in all the user's groups. UserDailyEventPrint shows it in its viewer; ShowReportsOptions keeps the run copy in
''' Session("ShiftDailyEventLog"), which BlankReport exports as an MHT download.
''' </summary>
Public Class DailyEventLog2
    Inherits DataDynamics.ActiveReports.ActiveReport

    Private _startdate As Date
    Private _enddate As Date
    Private _fkuser As Integer
    ''' <summary>
    ''' Stays -1 unless FK_Group is set, and then the report covers all of the user's groups.
    ''' </summary>
    Private _fkgroup As Integer = -1
    Private _usertoget As String
    Private _sessionid As String
    Private _connectionstring As String
    Private _username As String

    ''' <summary>
    ''' The layout is loaded during construction, so the section and label fields are ready before
    ''' any property is set or the report runs.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me.InitializeReport()
    End Sub

#Region "ActiveReports Designer generated code"
    Private WithEvents ReportHeader As DataDynamics.ActiveReports.ReportHeader = Nothing
    Private WithEvents Detail As DataDynamics.ActiveReports.Detail = Nothing
    Private lblReportName As DataDynamics.ActiveReports.Label = Nothing
    Private lblDateRange As DataDynamics.ActiveReports.Label = Nothing

    Public Sub InitializeReport()
        ' The layout comes from the embedded resource JalveZo.DailyEventLog2.rpx, so the resource
        ' name must match how the layout file is embedded.
        Me.LoadLayout(Me.GetType(), "JalveZo.DailyEventLog2.rpx")
        Me.ReportHeader = CType(Me.Sections("ReportHeader"), DataDynamics.ActiveReports.ReportHeader)
        Me.Detail = CType(Me.Sections("Detail"), DataDynamics.ActiveReports.Detail)
        ' The header labels are taken by position: the report name must be the header's first
        ' control and the date range its second.
        Me.lblReportName = CType(Me.ReportHeader.Controls(0), DataDynamics.ActiveReports.Label)
        Me.lblDateRange = CType(Me.ReportHeader.Controls(1), DataDynamics.ActiveReports.Label)
    End Sub
#End Region

#Region "Properties"
    Public Property FK_USER() As Integer
        Get
            Return _fkuser
        End Get
        Set(ByVal Value As Integer)
            _fkuser = Value
        End Set
    End Property
    Public Property USERTOGET() As String
        Get
            Return _usertoget
        End Get
        Set(ByVal Value As String)
            _usertoget = Value
        End Set
    End Property
    Public Property FK_Group() As Integer
        Get
            Return _fkgroup
        End Get
        Set(ByVal Value As Integer)
            _fkgroup = Value
        End Set
    End Property
    Public Property CONNECTIONSTRING() As String
        Get
            Return _connectionstring
        End Get
        Set(ByVal Value As String)
            _connectionstring = Value
        End Set
    End Property
    Public Property SESSIONID() As String
        Get
            Return _sessionid
        End Get
        Set(ByVal Value As String)
            _sessionid = Value
        End Set
    End Property
    Public Property STARTDATE() As Date
        Get
            Return _startdate
        End Get
        Set(ByVal Value As Date)
            _startdate = Value
        End Set
    End Property
    Public Property ENDDATE() As Date
        Get
            Return _enddate
        End Get
        Set(ByVal Value As Date)
            _enddate = Value
        End Set
    End Property
    Public Property UserName() As String
        Get
            Return _username
        End Get
        Set(ByVal Value As String)
            _username = Value
        End Set
    End Property
#End Region

#Region "Events"
    ''' <summary>
    ''' Runs before the report reads its data, so every property must be set by then; both the
    ''' header text and the data source are built from them.
    ''' </summary>
    Private Sub Report_DataInitialize(ByVal sender As Object, ByVal e As EventArgs) Handles Me.DataInitialize
        lblReportName.Text = "Daily Event Log: " & UserName
        ' ToShortDateString drops the time part and uses the server culture's short date format.
        lblDateRange.Text = STARTDATE.ToShortDateString & " - " & ENDDATE.ToShortDateString

        Dim conn As New SqlConnection(CONNECTIONSTRING)
        Dim cmd As New SqlCommand("r_DailyEventLog", conn)
        cmd.CommandType = CommandType.StoredProcedure
        With cmd.Parameters
            .Add("@fk_User", SqlDbType.Int).Value = FK_USER
            ' USERTOGET is passed whole as text of up to 8000 characters, e.g. "4,9,15" for three
            ' officers or "-1" for all of them.
            .Add("@UsersToGet", SqlDbType.VarChar, 8000).Value = USERTOGET
            .Add("@StartDate", SqlDbType.DateTime).Value = STARTDATE
            .Add("@EndDate", SqlDbType.DateTime).Value = ENDDATE
            .Add("@fk_Group", SqlDbType.Int).Value = FK_Group
            .Add("@SessionID", SqlDbType.VarChar, 36).Value = SESSIONID
        End With
        Dim dt As New DataTable("DailyEventLog")
        ' Fill opens the closed connection and closes it again afterwards, so no explicit Open or
        ' Close is needed.
        Dim da As New SqlDataAdapter(cmd)
        da.Fill(dt)
        ' Setting DataSource here, in DataInitialize, gives the report its rows before it starts
        ' reading data.
        Me.DataSource = dt
    End Sub
#End Region

End Class
