Imports DataDynamics.ActiveReports
Imports DataDynamics.ActiveReports.Document

''' <summary>
''' The print of a report of any type (RunReport, and the PDF saved when a report is completed or
''' synchronised). Its data comes from ZenmerelReportData: the report's header, then one detail per
''' section of the report's type, each showing the data entered in that section, and the reviewers.
''' A section with a report class of its own (permits, WPV, emergency response) is hosted in the
''' detail's subreport; those subreports reach this report through ParentReport for its data
''' (ReportData) and captions (ReportsTitleDataSet).
''' </summary>
Public Class UberReport
    Inherits ActiveReport

    Public CONNECTIONSTRING As String
    Public SESSIONID As String
    Public FK_USER As Integer
    Public pkReport As Guid
    Public IncludeDigitalMedia As Boolean
    Public HideJuvenileContacts As Boolean
    Public IncludeSupplementalReports As Boolean
    Public PrintAddress As Boolean = True
    Public PrintContacts As Boolean = True
    Public PrintProperty As Boolean = True
    Public PrintVehicles As Boolean = True
    Public PrintNarrative As Boolean = True
    Public PrintJuvenile As Boolean = True
    Public PrintSynopsisInsteadFullNarrative As Boolean
    Public IncludeReviewerList As Boolean = True
    Public PrintSSN As Boolean
    ''' <summary>Comma separated ids of the supplements to print with the report.</summary>
    Public SupplementIDs As String = ""
    ''' <summary>The folder the site's data files are under.</summary>
    Public ServerMappedPath As String

    ''' <summary>The report's data, read at report start.</summary>
    Public ReportData As ZenmerelReportData
    ''' <summary>The captions of each table of ReportData.DataSource, at the same positions.</summary>
    Public ReportsTitleDataSet As DataSet

    Sub New()
        MyBase.New()
        InitializeReport()
    End Sub

    Public Sub InitializeReport()
        LoadLayout(Me.GetType, "JalveZo.UberReport.rpx")
        Me.ReportHeader = CType(Me.Sections("ReportHeader"), DataDynamics.ActiveReports.ReportHeader)
        Me.Detail = CType(Me.Sections("Detail"), DataDynamics.ActiveReports.Detail)
        Me.ReportFooter = CType(Me.Sections("ReportFooter"), DataDynamics.ActiveReports.ReportFooter)
        Me.txtReportNumber = CType(Me.ReportHeader.Controls(1), DataDynamics.ActiveReports.TextBox)
        Me.txtSection = CType(Me.Detail.Controls(0), DataDynamics.ActiveReports.TextBox)
        Me.txtSectionData = CType(Me.Detail.Controls(1), DataDynamics.ActiveReports.TextBox)
        Me.SubReport1 = CType(Me.Detail.Controls(2), DataDynamics.ActiveReports.SubReport)
        Me.lblReviewers = CType(Me.ReportFooter.Controls(0), DataDynamics.ActiveReports.Label)
        Me.SubReport2 = CType(Me.ReportFooter.Controls(1), DataDynamics.ActiveReports.SubReport)
    End Sub

    Private WithEvents ReportHeader As DataDynamics.ActiveReports.ReportHeader = Nothing
    Private WithEvents Detail As DataDynamics.ActiveReports.Detail = Nothing
    Private WithEvents ReportFooter As DataDynamics.ActiveReports.ReportFooter = Nothing
    Private txtReportNumber As DataDynamics.ActiveReports.TextBox = Nothing
    Private txtSection As DataDynamics.ActiveReports.TextBox = Nothing
    Private txtSectionData As DataDynamics.ActiveReports.TextBox = Nothing
    Private SubReport1 As DataDynamics.ActiveReports.SubReport = Nothing
    Private lblReviewers As DataDynamics.ActiveReports.Label = Nothing
    Private SubReport2 As DataDynamics.ActiveReports.SubReport = Nothing

    Private Sub UberReport_ReportStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ReportStart
        ReportData = New ZenmerelReportData(CONNECTIONSTRING, FK_USER, pkReport, IncludeSupplementalReports, SupplementIDs)
        ReportsTitleDataSet = ReportData.GetTitles()
        ' The header prints the first row of the report table; the details walk the sections.
        Dim header As DataTable = ReportData.DataSource.Tables(ZenmerelReportData.ReportTable)
        If header.Rows.Count > 0 Then
            For Each c As ARControl In Me.ReportHeader.Controls
                If c.DataField <> "" AndAlso header.Columns.Contains(c.DataField) AndAlso TypeOf c Is DataDynamics.ActiveReports.TextBox Then
                    CType(c, DataDynamics.ActiveReports.TextBox).Value = header.Rows(0)(c.DataField)
                End If
            Next
        End If
        ApplyContactOptions(ReportData.DataSource.Tables("Contacts"))
        Me.DataSource = ReportData.DataSource
        Me.DataMember = ReportData.DataSource.Tables(ZenmerelReportData.SectionTable).TableName

        Dim reviewers As New ReportReviewers
        reviewers.DataSource = ReportData.DataSource
        reviewers.DataMember = "ReportReviewers"
        SubReport2.Report = reviewers
        Me.ReportFooter.Visible = IncludeReviewerList AndAlso ReportData.DataSource.Tables("ReportReviewers").Rows.Count > 0
    End Sub

    ''' <summary>
    ''' Shows the data of the section in this detail, or hosts the report class of the report
    ''' type's main section.
    ''' </summary>
    Private Sub Detail_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail.Format
        Dim section As Integer = CInt(Me.Fields("pk_SubReportType").Value)
        SubReport1.Report = Nothing
        txtSectionData.Text = ""
        Detail.Visible = SectionPrinted(section)
        If Not Detail.Visible Then Return

        Dim typeReport As ActiveReport = Nothing
        If ReportData.IsMainSection(section) Then
            Select Case ReportData.ReportType
                Case ReportType.ParkingPermit
                    typeReport = New PermitReport
                Case ReportType.WPVMainReport
                    typeReport = New WPVReport_Activity
                Case ReportType.EmergencyResponseReport
                    typeReport = New EmergencyResponse_Activity
            End Select
        End If
        If typeReport IsNot Nothing Then
            SubReport1.Report = typeReport
        Else
            txtSectionData.Text = ReportData.SectionText(section, PrintSynopsisInsteadFullNarrative)
        End If
    End Sub

    ''' <summary>
    ''' The contacts print without juveniles when HideJuvenileContacts is set or PrintJuvenile is not,
    ''' without their address unless PrintAddress and without their SSN unless PrintSSN.
    ''' </summary>
    Private Sub ApplyContactOptions(ByVal contacts As DataTable)
        For Each r As DataRow In contacts.Select()
            If CInt(r("IsJuvenile")) <> 0 AndAlso (HideJuvenileContacts OrElse Not PrintJuvenile) Then contacts.Rows.Remove(r)
        Next
        contacts.Columns.Remove("IsJuvenile")
        If Not PrintSSN Then contacts.Columns.Remove("SSNumber")
        If Not PrintAddress Then
            For Each c As String In New String() {"StreetNumber", "Street", "Apartment", "City", "State", "Zip"}
                contacts.Columns.Remove(c)
            Next
        End If
    End Sub

    ''' <summary>
    ''' The print options leave out contacts, property, vehicles, narratives and digital media.
    ''' </summary>
    Private Function SectionPrinted(ByVal section As Integer) As Boolean
        Select Case section
            Case ZenmerelReportData.ContactsSection
                Return PrintContacts
            Case ZenmerelReportData.PropertySection
                Return PrintProperty
            Case ZenmerelReportData.VehiclesSection
                Return PrintVehicles
            Case ZenmerelReportData.NarrativeSection
                Return PrintNarrative
            Case ZenmerelReportData.DigitalMediaSection
                Return IncludeDigitalMedia
        End Select
        Return True
    End Function

End Class
