Imports DataDynamics.ActiveReports
Imports System.Data.SqlClient

''' <summary>
''' Letterhead subreport that the count and property reports place in their header: the company
''' name (dbo.CompanyDataGet, read with ConnectionString), the report's title (ReportType and
''' Suffix) and, when STARTDATE is set, the date range. Set every property before the parent runs.
''' </summary>
Public Class Header
    Inherits ActiveReport

    ''' <summary>
    ''' The constructor loads the layout and binds the section and label fields, so the labels exist
    ''' before the parent sets properties and before ReportStart writes to them.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeReport()
    End Sub

#Region "Properties"
    ''' <summary>The client's date and time, set by the printing page, for the reports' footers.</summary>
    Public Shared LocalDateTime As String

    Private _reporttype As String
    Public Property ReportType() As String
        Get
            Return _reporttype
        End Get
        Set(ByVal Value As String)
            _reporttype = Value
        End Set
    End Property

    Private _connectionstring As String
    Public Property ConnectionString() As String
        Get
            Return _connectionstring
        End Get
        Set(ByVal Value As String)
            _connectionstring = Value
        End Set
    End Property

    Private _suffix As String
    Public Property Suffix() As String
        Get
            Return _suffix
        End Get
        Set(ByVal Value As String)
            _suffix = Value
        End Set
    End Property

    ''' <summary>
    ''' A STARTDATE left unset keeps DateTime's default value, and ReportStart takes that value to
    ''' mean no date range.
    ''' </summary>
    Private _startdate As DateTime
    Public Property STARTDATE() As DateTime
        Get
            Return _startdate
        End Get
        Set(ByVal Value As DateTime)
            _startdate = Value
        End Set
    End Property

    Private _enddate As DateTime
    Public Property ENDDATE() As DateTime
        Get
            Return _enddate
        End Get
        Set(ByVal Value As DateTime)
            _enddate = Value
        End Set
    End Property

    ''' <summary>File name of the report's picture in the letterhead.</summary>
    Private _image As String
    Public Property Image() As String
        Get
            Return _image
        End Get
        Set(ByVal Value As String)
            _image = Value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Runs as the report starts. It fills the company label from the database, then the title and
    ''' the date range from the properties, so ConnectionString and the other properties must be set
    ''' by then.
    ''' </summary>
    Private Sub Header_ReportStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ReportStart
        Dim cn As New SqlConnection(ConnectionString)
        Dim cmd As New SqlCommand("dbo.[CompanyDataGet]", cn)
        cmd.CommandType = CommandType.StoredProcedure
        Try
            cn.Open()
            Dim dr As SqlDataReader = cmd.ExecuteReader
            ' Only the first row is read. When there is no row, the company label keeps whatever
            ' text the layout gave it.
            If dr.Read Then
                ' The first column holds encrypted bytes, as Main.aspx reads it.
                lblCompanyName.Text = New ImageDecoder().DecryptString(CType(dr(0), Byte()))
            End If
            dr.Close()
        Finally
            ' The Finally block closes the connection even when Open, the read or DecryptString
            ' throws. The exception still reaches the caller.
            cn.Close()
        End Try

        ' Trim removes the joining space when Suffix is Nothing or empty. For example, ReportType
        ' "Count" with no Suffix gives "Count " and then "Count".
        lblReportName.Text = Trim(ReportType & " " & Suffix)
        ' Comparing a DateTime with Nothing compares it with DateTime.MinValue. ENDDATE is not
        ' checked, so an unset ENDDATE is formatted as its default value.
        If STARTDATE = Nothing Then
            lblDateRange.Visible = False
        Else
            lblDateRange.Text = ZENMERELTimeFormat.FormatDate(STARTDATE) & " - " & ZENMERELTimeFormat.FormatDate(ENDDATE)
        End If
    End Sub

#Region "ActiveReports Designer generated code"
    Private WithEvents ReportHeader As DataDynamics.ActiveReports.ReportHeader = Nothing
    Private WithEvents Detail As DataDynamics.ActiveReports.Detail = Nothing
    Private WithEvents ReportFooter As DataDynamics.ActiveReports.ReportFooter = Nothing
    Private lblCompanyName As DataDynamics.ActiveReports.Label = Nothing
    Private lblReportName As DataDynamics.ActiveReports.Label = Nothing
    Private lblDateRange As DataDynamics.ActiveReports.Label = Nothing
    Public Sub InitializeReport()
        ' HeaderLandscape shares this layout.
        Me.LoadLayout(GetType(Header), "JalveZo.Header.rpx")
        Me.ReportHeader = CType(Me.Sections("ReportHeader"), DataDynamics.ActiveReports.ReportHeader)
        Me.Detail = CType(Me.Sections("Detail"), DataDynamics.ActiveReports.Detail)
        Me.ReportFooter = CType(Me.Sections("ReportFooter"), DataDynamics.ActiveReports.ReportFooter)
        ' Labels are bound by their position in the ReportHeader's control collection (0, 1 and
        ' 2). Reordering the controls in the layout file changes which label gets the company
        ' name, the title or the date range.
        Me.lblCompanyName = CType(Me.ReportHeader.Controls(0), DataDynamics.ActiveReports.Label)
        Me.lblReportName = CType(Me.ReportHeader.Controls(1), DataDynamics.ActiveReports.Label)
        Me.lblDateRange = CType(Me.ReportHeader.Controls(2), DataDynamics.ActiveReports.Label)
    End Sub
#End Region

End Class
