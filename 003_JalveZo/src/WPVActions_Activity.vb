' Builds the actions subreport: a list of action rows with headings taken from a shared title
' table. The constructor loads the layout and binds each control by its index in its section.
' ReportStart climbs from the parent WPVReport_Activity to its UberReport parent, binds this
' report to the "WPVActions" table, and stores the title table. Each FetchData then writes the
' title row into the column labels and hides the detail box under any empty title. ReportStart
' must run before FetchData, because the title table is null until then.
Imports System.Drawing.Printing

Imports DataDynamics.ActiveReports
Imports DataDynamics.ActiveReports.Document

Public Class WPVActions_Activity
    Inherits ActiveReport

    ''' <summary>
    ''' Assigned in ReportStart and read on every FetchData; it is still Nothing if SetCustomTitles
    ''' runs before ReportStart.
    ''' </summary>
    Private titleDataTable As DataTable

    Private WithEvents PageHeader As DataDynamics.ActiveReports.PageHeader = Nothing
    Private WithEvents GroupHeader1 As DataDynamics.ActiveReports.GroupHeader = Nothing
    Private WithEvents Detail As DataDynamics.ActiveReports.Detail = Nothing
    Private WithEvents GroupFooter1 As DataDynamics.ActiveReports.GroupFooter = Nothing
    Private WithEvents PageFooter As DataDynamics.ActiveReports.PageFooter = Nothing
    Private Label23 As DataDynamics.ActiveReports.Label
    Private Label24 As DataDynamics.ActiveReports.Label
    Private Label26 As DataDynamics.ActiveReports.Label
    Private Label25 As DataDynamics.ActiveReports.Label
    Private TextBox21 As DataDynamics.ActiveReports.TextBox
    Private TextBox22 As DataDynamics.ActiveReports.TextBox
    Private TextBox23 As DataDynamics.ActiveReports.TextBox
    Private TextBox24 As DataDynamics.ActiveReports.TextBox
    Private Line As DataDynamics.ActiveReports.Line

    Public Sub New()
        MyBase.New()
        InitializeReport()
    End Sub

    Public Sub InitializeReport()
        ' Controls are picked up by position below, so reordering controls in this rpx layout
        ' changes which field each field variable points at.
        Me.LoadLayout(Me.GetType, "JalveZo.WPVActions_Activity.rpx")
        Me.PageHeader = CType(Me.Sections("PageHeader"), DataDynamics.ActiveReports.PageHeader)
        Me.GroupHeader1 = CType(Me.Sections("GroupHeader1"), DataDynamics.ActiveReports.GroupHeader)
        Me.Detail = CType(Me.Sections("Detail"), DataDynamics.ActiveReports.Detail)
        Me.GroupFooter1 = CType(Me.Sections("GroupFooter1"), DataDynamics.ActiveReports.GroupFooter)
        Me.PageFooter = CType(Me.Sections("PageFooter"), DataDynamics.ActiveReports.PageFooter)
        ' Header labels pair with detail boxes by column: Label23 with TextBox21, Label24 with
        ' TextBox22, Label26 with TextBox23, and Label25 with TextBox24.
        Me.Label23 = CType(Me.GroupHeader1.Controls(0), DataDynamics.ActiveReports.Label)
        Me.Label24 = CType(Me.GroupHeader1.Controls(1), DataDynamics.ActiveReports.Label)
        Me.Label26 = CType(Me.GroupHeader1.Controls(2), DataDynamics.ActiveReports.Label)
        Me.Label25 = CType(Me.GroupHeader1.Controls(3), DataDynamics.ActiveReports.Label)
        Me.TextBox21 = CType(Me.Detail.Controls(0), DataDynamics.ActiveReports.TextBox)
        Me.TextBox22 = CType(Me.Detail.Controls(1), DataDynamics.ActiveReports.TextBox)
        Me.TextBox23 = CType(Me.Detail.Controls(2), DataDynamics.ActiveReports.TextBox)
        Me.TextBox24 = CType(Me.Detail.Controls(3), DataDynamics.ActiveReports.TextBox)
        Me.Line = CType(Me.Detail.Controls(4), DataDynamics.ActiveReports.Line)
    End Sub

    Private Sub WPVReport_ReportStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ReportStart

        ' Assumes this report is hosted in WPVReport_Activity and that its UberDataset was set in
        ' that report's ReportStart; under any other parent the dataset lookup below fails.
        Dim _parentReport As WPVReport_Activity = Me.ParentReport
        Dim _uberReport As UberReport = DirectCast(_parentReport.ParentReport, UberReport)
        Dim dset As DataSet = _parentReport.UberDataset
        ' Same title table, index 2, that the parent report uses, so both levels read headings
        ' from one source.
        titleDataTable = _uberReport.ReportsTitleDataSet.Tables(2)
        Dim ReportDataTable As DataTable = dset.Tables("WPVActions")
        ' The view has no row filter, so the rows listed here do not depend on which parent record
        ' is being printed.
        Dim dv As New DataView(ReportDataTable)
        Me.DataSource = dv


    End Sub

    Private Sub WPVReport_FetchData(ByVal sender As Object, ByVal eArgs As DataDynamics.ActiveReports.ActiveReport.FetchEventArgs) Handles Me.FetchData

        ' Runs once per fetched record; it always reads row 0, so every call writes the same
        ' values.
        SetCustomTitles()

    End Sub

    Private Sub SetCustomTitles()

        ' With no title rows the labels keep their layout text and the boxes keep their layout
        ' visibility.
        If titleDataTable.Rows.Count > 0 Then
            Try
                ' A DataRow cell holding DBNull is not Nothing, and DBNull.ToString() is "", so a
                ' null title blanks Label23 and hides TextBox21. A missing column throws, and the
                ' Catch then skips every title after it.
                If titleDataTable.Rows(0)("ActionTakenFor") IsNot Nothing Then
                    Label23.Value = titleDataTable.Rows(0)("ActionTakenFor").ToString()
                    If titleDataTable.Rows(0)("ActionTakenFor").ToString() = String.Empty Then
                        Me.TextBox21.Visible = False
                    Else
                        Me.TextBox21.Visible = True
                    End If
                End If
                If titleDataTable.Rows(0)("Date") IsNot Nothing Then
                    Label24.Value = titleDataTable.Rows(0)("Date").ToString()
                    If titleDataTable.Rows(0)("Date").ToString() = String.Empty Then
                        Me.TextBox22.Visible = False
                    Else
                        Me.TextBox22.Visible = True
                    End If
                End If
                If titleDataTable.Rows(0)("ActionBy") IsNot Nothing Then
                    Label26.Value = titleDataTable.Rows(0)("ActionBy").ToString()
                    If titleDataTable.Rows(0)("ActionBy").ToString() = String.Empty Then
                        Me.TextBox23.Visible = False
                    Else
                        Me.TextBox23.Visible = True
                    End If
                End If
                If titleDataTable.Rows(0)("NameTypelabel") IsNot Nothing Then
                    Label25.Value = titleDataTable.Rows(0)("NameTypelabel").ToString()
                    If titleDataTable.Rows(0)("NameTypelabel").ToString() = String.Empty Then
                        Me.TextBox24.Visible = False
                    Else
                        Me.TextBox24.Visible = True
                    End If
                End If

            Catch ex As Exception

            End Try
        End If

    End Sub
End Class
