Imports DataDynamics.ActiveReports

''' <summary>
''' The barring notice that TrespassLetterPrint prints for the contacts of a trespass report (printtype=1, or
''' its second choice): one notice per contact id in ENTITYLIST, from the same rows as TrespassLetter.
''' </summary>
Public Class TrespassBarring
    Inherits ActiveReport

    ''' <summary>
    ''' Prints a barring notice for each contact id in ENTITYLIST of a trespass report. The
    ''' constructor loads the layout and binds its controls, and the caller then sets the
    ''' properties. DataInitialize fetches the rows through TrespassLetter.LoadLetters and fills the
    ''' date, the signature and the optional letterhead.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeReport()
    End Sub

#Region "Properties"
    Public Property ClientDateTime() As Date
    Public Property ServerMappedPath() As String
    Public Property CONNECTIONSTRING() As String
    Public Property FK_USER() As Integer
    Public Property SESSIONID() As String
    Public Property PK_REPORT() As Guid
    Public Property ENTITYLIST() As String
    Public Property UserName() As String
    Public Property ISSHOWHEADER() As Boolean
#End Region

    Private Sub TrespassBarring_DataInitialize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.DataInitialize
        ' The rows come from the same procedure as TrespassLetter, and the properties are read
        ' here, so they must be set before the report runs.
        Me.DataSource = TrespassLetter.LoadLetters(CONNECTIONSTRING, FK_USER, PK_REPORT, ENTITYLIST)
        ' Shows the full month name, the day without padding and a four-digit year, under the
        ' current culture.
        lblDate.Text = ClientDateTime.ToString("MMMM d, yyyy")
        lblSignature.Text = UserName
        ' With ISSHOWHEADER set, a Header report captioned Barring Notice fills sub_Header;
        ' without it the subreport is hidden.
        If ISSHOWHEADER Then
            Dim letterhead As New Header
            letterhead.ConnectionString = CONNECTIONSTRING
            letterhead.ReportType = "Barring Notice"
            sub_Header.Report = letterhead
        Else
            sub_Header.Visible = False
        End If
    End Sub

#Region "ActiveReports Designer generated code"
    Private WithEvents ReportHeader As DataDynamics.ActiveReports.ReportHeader = Nothing
    Private WithEvents Detail As DataDynamics.ActiveReports.Detail = Nothing
    Private WithEvents ReportFooter As DataDynamics.ActiveReports.ReportFooter = Nothing
    Private sub_Header As DataDynamics.ActiveReports.SubReport = Nothing
    Private lblDate As DataDynamics.ActiveReports.Label = Nothing
    Private lblSignature As DataDynamics.ActiveReports.Label = Nothing
    ''' <summary>
    ''' Controls are taken by their position within each section of the embedded layout, so
    ''' reordering controls in the .rpx makes these casts fail or bind the wrong control.
    ''' </summary>
    Public Sub InitializeReport()
        Me.LoadLayout(Me.GetType(), "JalveZo.TrespassBarring.rpx")
        Me.ReportHeader = CType(Me.Sections("ReportHeader"), DataDynamics.ActiveReports.ReportHeader)
        Me.Detail = CType(Me.Sections("Detail"), DataDynamics.ActiveReports.Detail)
        Me.ReportFooter = CType(Me.Sections("ReportFooter"), DataDynamics.ActiveReports.ReportFooter)
        Me.sub_Header = CType(Me.ReportHeader.Controls(0), DataDynamics.ActiveReports.SubReport)
        Me.lblDate = CType(Me.ReportHeader.Controls(1), DataDynamics.ActiveReports.Label)
        Me.lblSignature = CType(Me.ReportFooter.Controls(0), DataDynamics.ActiveReports.Label)
    End Sub
#End Region

End Class
