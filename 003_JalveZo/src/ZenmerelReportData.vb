Imports System.Data.SqlClient
Imports DataDynamics.ActiveReports

''' <summary>
''' The data of one report for its print (UberReport): the result sets of UberReportGet in a
''' DataSet, at fixed positions (the report row, its sections, the rows of the report type's main
''' section, vehicles, external agencies, narratives, digital media, contacts, property, WPV actions,
''' emergency notifications, incident types, costs, hate crimes, injured persons, reviewers). The subreports of
''' the print read the tables by position and tell it when they start (SubReportStarted).
''' </summary>
Partial Public Class ZenmerelReportData

    Public Const ReportTable As Integer = 0
    Public Const SectionTable As Integer = 1
    Public Const MainTable As Integer = 2
    Public Const VehiclesSection As Integer = 1002
    Public Const ExternalAgenciesSection As Integer = 1033
    Public Const NarrativeSection As Integer = 1008
    Public Const DigitalMediaSection As Integer = 1006
    Public Const ContactsSection As Integer = 1000
    Public Const PropertySection As Integer = 1001

    Private Shared ReadOnly TableNames() As String = {"Report", "Sections", "ReportMain", "Vehicles", "ExternalAgencies", "Narratives", "DigitalMedia", "Contacts", "Property", "WPVActions", "EmergencyNotificatiopnTypes", "Incidents", "IncidentCosts", "HateCrimes", "InjuredPersons", "ReportReviewers"}

    Private _dataSource As DataSet
    Private ReadOnly _startedSubReports As New List(Of String)

    Public ReadOnly Property DataSource() As DataSet
        Get
            Return _dataSource
        End Get
    End Property

    ''' <summary>The report's type (JalteNor's ReportType).</summary>
    Public ReadOnly Property ReportType() As Integer
        Get
            Dim t As DataTable = _dataSource.Tables(ReportTable)
            If t.Rows.Count = 0 Then Return 0
            Return CInt(t.Rows(0)("fk_ReportType"))
        End Get
    End Property

    ''' <summary>The subreports started so far in this print, with their detail heights.</summary>
    Public ReadOnly Property StartedSubReports() As List(Of String)
        Get
            Return _startedSubReports
        End Get
    End Property

    ''' <summary>
    ''' Reads the report through UberReportGet; the supplements listed in SupplementIDs (comma
    ''' separated report ids) add their narratives when IncludeSupplementalReports is set.
    ''' </summary>
    Public Sub New(ByVal ConnectionString As String, ByVal fk_User As Integer, ByVal pk_Report As Guid, ByVal IncludeSupplementalReports As Boolean, ByVal SupplementIDs As String)
        _dataSource = New DataSet("UberReport")
        Using conn As New SqlConnection(ConnectionString)
            Dim cmd As New SqlCommand("dbo.[UberReportGet]", conn)
            cmd.CommandType = CommandType.StoredProcedure
            cmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int)).Value = fk_User
            cmd.Parameters.Add(New SqlParameter("@pk_Report", SqlDbType.UniqueIdentifier)).Value = pk_Report
            cmd.Parameters.Add(New SqlParameter("@SupplementIDs", SqlDbType.VarChar, 4000)).Value = IIf(IncludeSupplementalReports, SupplementIDs, "")
            Dim adapter As New SqlDataAdapter(cmd)
            For i As Integer = 0 To TableNames.Length - 1
                adapter.TableMappings.Add(IIf(i = 0, "Table", "Table" & i), TableNames(i))
            Next
            adapter.Fill(_dataSource)
        End Using
    End Sub

    ''' <summary>
    ''' One caption table per data table, at the same position: a row whose every column holds
    ''' the column's name.
    ''' </summary>
    Public Function GetTitles() As DataSet
        Dim titles As New DataSet("Titles")
        For Each t As DataTable In _dataSource.Tables
            Dim tt As New DataTable(t.TableName)
            Dim row As New List(Of Object)
            For Each c As DataColumn In t.Columns
                tt.Columns.Add(c.ColumnName, GetType(String))
                row.Add(c.ColumnName)
            Next
            tt.Rows.Add(row.ToArray())
            titles.Tables.Add(tt)
        Next
        Return titles
    End Function

    ''' <summary>
    ''' The first section of a report type holds the type's own fields.
    ''' </summary>
    Public Function IsMainSection(ByVal section As Integer) As Boolean
        Dim t As DataTable = _dataSource.Tables(SectionTable)
        Return t.Rows.Count > 0 AndAlso CInt(t.Rows(0)("pk_SubReportType")) = section
    End Function

    ''' <summary>
    ''' The data entered in a section as text, one "column: value" list per row; the narrative
    ''' section shows the synopsis instead when asked.
    ''' </summary>
    Public Function SectionText(ByVal section As Integer, ByVal SynopsisInsteadOfNarrative As Boolean) As String
        Dim t As DataTable = Nothing
        Select Case section
            Case VehiclesSection : t = _dataSource.Tables("Vehicles")
            Case ExternalAgenciesSection : t = _dataSource.Tables("ExternalAgencies")
            Case DigitalMediaSection : t = _dataSource.Tables("DigitalMedia")
            Case ContactsSection : t = _dataSource.Tables("Contacts")
            Case PropertySection : t = _dataSource.Tables("Property")
            Case NarrativeSection
                If SynopsisInsteadOfNarrative AndAlso _dataSource.Tables(MainTable).Columns.Contains("Synopsis") AndAlso _dataSource.Tables(MainTable).Rows.Count > 0 Then
                    Return "Synopsis: " & _dataSource.Tables(MainTable).Rows(0)("Synopsis").ToString()
                End If
                t = _dataSource.Tables("Narratives")
            Case Else
                If IsMainSection(section) Then t = _dataSource.Tables(MainTable)
        End Select
        If t Is Nothing Then Return ""
        Dim lines As New List(Of String)
        For Each r As DataRow In t.Rows
            Dim items As New List(Of String)
            For Each c As DataColumn In t.Columns
                If r(c) IsNot DBNull.Value AndAlso r(c).ToString() <> "" Then items.Add(c.ColumnName & ": " & r(c).ToString())
            Next
            lines.Add(String.Join("; ", items.ToArray()))
        Next
        Return String.Join(vbCrLf, lines.ToArray())
    End Function

    ''' <summary>
    ''' Called by a subreport of the print at its start with its detail height.
    ''' </summary>
    Public Sub SubReportStarted(ByVal report As ActiveReport, ByVal height As Single)
        _startedSubReports.Add(report.GetType().Name & " " & height.ToString())
    End Sub

End Class
