Imports DataDynamics.ActiveReports
Imports System.Data.SqlClient

''' <summary>
''' The trespass letter that TrespassLetterPrint prints for the contacts of a trespass report: one letter per
''' contact id in ENTITYLIST, its rows read from dbo.[TrespassLetterGet]. ISSHOWHEADER prints the letterhead.
''' </summary>
Public Class TrespassLetter
    Inherits ActiveReport

    ''' <summary>
    ''' Prints a trespass letter for each contact id in ENTITYLIST of a trespass report. The
    ''' constructor loads the embedded layout and binds its controls, and the caller sets the
    ''' properties before running. DataInitialize reads the rows through LoadLetters, which
    ''' TrespassBarring also calls, then fills the date, the signature and the optional letterhead.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeReport()
    End Sub

#Region "Properties"
    Public Property ClientDateTime() As Date
    Public Property CONNECTIONSTRING() As String
    Public Property FK_USER() As Integer
    Public Property SESSIONID() As String
    Public Property PK_REPORT() As Guid
    Public Property ENTITYLIST() As String
    Public Property UserName() As String
    Public Property ISSHOWHEADER() As Boolean
#End Region

    ''' <summary>
    ''' The letters' rows: one per contact, with the report and the trespass details the contact's record holds.
    ''' </summary>
    Friend Shared Function LoadLetters(ByVal connectionString As String, ByVal fkUser As Integer, ByVal pkReport As Guid, ByVal entityList As String) As DataTable
        ' Returns a filled, disconnected table, so the report can read it after the connection is
        ' gone.
        Dim table As New DataTable
        Using conn As New SqlConnection(connectionString)
            Dim cmd As New SqlCommand("dbo.[TrespassLetterGet]", conn)
            cmd.CommandType = CommandType.StoredProcedure
            cmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4)).Value = fkUser
            cmd.Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16)).Value = pkReport
            ' The whole contact list goes to the procedure as one varchar of up to 4000
            ' characters.
            cmd.Parameters.Add(New SqlParameter("@EntityList", SqlDbType.VarChar, 4000)).Value = entityList
            Dim adapter As New SqlDataAdapter(cmd)
            ' Fill opens and closes the connection itself, and Using then disposes it, so no
            ' connection outlives this call.
            adapter.Fill(table)
        End Using
        Return table
    End Function

    Private Sub TrespassLetter_DataInitialize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.DataInitialize
        ' Runs as the report starts reading data, so the connection string, user, report key and
        ' contact list must be set beforehand.
        Me.DataSource = LoadLetters(CONNECTIONSTRING, FK_USER, PK_REPORT, ENTITYLIST)
        ' Shows the full month name, the day without padding and a four-digit year, under the
        ' current culture.
        lblDate.Text = ClientDateTime.ToString("MMMM d, yyyy")
        lblSignature.Text = UserName
        ' The letterhead is captioned Trespass Letter; without ISSHOWHEADER the subreport is
        ' hidden.
        If ISSHOWHEADER Then
            Dim letterhead As New Header
            letterhead.ConnectionString = CONNECTIONSTRING
            letterhead.ReportType = "Trespass Letter"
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
    ''' Controls are taken by their position in the embedded layout's sections, so reordering them
    ''' in the .rpx breaks these casts.
    ''' </summary>
    Public Sub InitializeReport()
        Me.LoadLayout(Me.GetType(), "JalveZo.TrespassLetter.rpx")
        Me.ReportHeader = CType(Me.Sections("ReportHeader"), DataDynamics.ActiveReports.ReportHeader)
        Me.Detail = CType(Me.Sections("Detail"), DataDynamics.ActiveReports.Detail)
        Me.ReportFooter = CType(Me.Sections("ReportFooter"), DataDynamics.ActiveReports.ReportFooter)
        Me.sub_Header = CType(Me.ReportHeader.Controls(0), DataDynamics.ActiveReports.SubReport)
        Me.lblDate = CType(Me.ReportHeader.Controls(1), DataDynamics.ActiveReports.Label)
        Me.lblSignature = CType(Me.ReportFooter.Controls(0), DataDynamics.ActiveReports.Label)
    End Sub
#End Region

End Class
