' Builds the activity section of a larger composed report: one record per row of the UberReport
' dataset's third table. Each record's detail shows the embedded actions subreport. In ReportStart
' the report creates that subreport and binds itself to the parent's dataset. It also exposes the
' dataset as UberDataset for the child and registers with the shared ZenmerelReportData. Every
' FetchData copies row 0 of the title table into the header labels and hides the value box under
' any label whose title is empty. InitializeReport runs in the constructor, so all field variables
' exist before ReportStart.
Imports System.Drawing.Printing

Imports DataDynamics.ActiveReports
Imports DataDynamics.ActiveReports.Document

Public Class WPVReport_Activity
    Inherits ActiveReport

    Private WithEvents PageHeader As DataDynamics.ActiveReports.PageHeader = Nothing
    Private WithEvents GroupHeader1 As DataDynamics.ActiveReports.GroupHeader = Nothing
    Private WithEvents Detail As DataDynamics.ActiveReports.Detail = Nothing
    Private WithEvents GroupFooter1 As DataDynamics.ActiveReports.GroupFooter = Nothing
    Private WithEvents PageFooter As DataDynamics.ActiveReports.PageFooter = Nothing
    Private Label21 As DataDynamics.ActiveReports.Label
    Private TextBox20 As DataDynamics.ActiveReports.TextBox
    Private Label As DataDynamics.ActiveReports.Label
    Private Label1 As DataDynamics.ActiveReports.Label
    Private Label2 As DataDynamics.ActiveReports.Label
    Private TextBox As DataDynamics.ActiveReports.TextBox
    Private TextBox1 As DataDynamics.ActiveReports.TextBox
    Private Label3 As DataDynamics.ActiveReports.Label
    Private Label4 As DataDynamics.ActiveReports.Label
    Private TextBox2 As DataDynamics.ActiveReports.TextBox
    Private TextBox3 As DataDynamics.ActiveReports.TextBox
    Private Label5 As DataDynamics.ActiveReports.Label
    Private TextBox4 As DataDynamics.ActiveReports.TextBox
    Private Label6 As DataDynamics.ActiveReports.Label
    Private TextBox5 As DataDynamics.ActiveReports.TextBox
    Private Label7 As DataDynamics.ActiveReports.Label
    Private TextBox6 As DataDynamics.ActiveReports.TextBox
    Private Label8 As DataDynamics.ActiveReports.Label
    Private TextBox7 As DataDynamics.ActiveReports.TextBox
    Private SubReport As DataDynamics.ActiveReports.SubReport
    Private Label22 As DataDynamics.ActiveReports.Label

    Public Sub New()
        MyBase.New()
        InitializeReport()
    End Sub

    Public Sub InitializeReport()
        ' Every control below is taken from its section by index, so the order of controls in this
        ' rpx layout fixes which control each field variable refers to.
        Me.LoadLayout(Me.GetType, "JalveZo.WPVReport_Activity.rpx")
        Me.PageHeader = CType(Me.Sections("PageHeader"), DataDynamics.ActiveReports.PageHeader)
        Me.GroupHeader1 = CType(Me.Sections("GroupHeader1"), DataDynamics.ActiveReports.GroupHeader)
        Me.Detail = CType(Me.Sections("Detail"), DataDynamics.ActiveReports.Detail)
        Me.GroupFooter1 = CType(Me.Sections("GroupFooter1"), DataDynamics.ActiveReports.GroupFooter)
        Me.PageFooter = CType(Me.Sections("PageFooter"), DataDynamics.ActiveReports.PageFooter)
        ' The header pairs labels with value boxes: Label3 and TextBox2, Label4 and TextBox3,
        ' Label and TextBox, Label6 and TextBox5, Label1 and TextBox1, Label7 and TextBox6, Label8
        ' and TextBox7, Label5 and TextBox4, Label21 and TextBox20.
        Me.Label21 = CType(Me.GroupHeader1.Controls(0), DataDynamics.ActiveReports.Label)
        Me.TextBox20 = CType(Me.GroupHeader1.Controls(1), DataDynamics.ActiveReports.TextBox)
        Me.Label = CType(Me.GroupHeader1.Controls(2), DataDynamics.ActiveReports.Label)
        Me.Label1 = CType(Me.GroupHeader1.Controls(3), DataDynamics.ActiveReports.Label)
        Me.Label2 = CType(Me.GroupHeader1.Controls(4), DataDynamics.ActiveReports.Label)
        Me.TextBox = CType(Me.GroupHeader1.Controls(5), DataDynamics.ActiveReports.TextBox)
        Me.TextBox1 = CType(Me.GroupHeader1.Controls(6), DataDynamics.ActiveReports.TextBox)
        Me.Label3 = CType(Me.GroupHeader1.Controls(7), DataDynamics.ActiveReports.Label)
        Me.Label4 = CType(Me.GroupHeader1.Controls(8), DataDynamics.ActiveReports.Label)
        Me.TextBox2 = CType(Me.GroupHeader1.Controls(9), DataDynamics.ActiveReports.TextBox)
        Me.TextBox3 = CType(Me.GroupHeader1.Controls(10), DataDynamics.ActiveReports.TextBox)
        Me.Label5 = CType(Me.GroupHeader1.Controls(11), DataDynamics.ActiveReports.Label)
        Me.TextBox4 = CType(Me.GroupHeader1.Controls(12), DataDynamics.ActiveReports.TextBox)
        Me.Label6 = CType(Me.GroupHeader1.Controls(13), DataDynamics.ActiveReports.Label)
        Me.TextBox5 = CType(Me.GroupHeader1.Controls(14), DataDynamics.ActiveReports.TextBox)
        Me.Label7 = CType(Me.GroupHeader1.Controls(15), DataDynamics.ActiveReports.Label)
        Me.TextBox6 = CType(Me.GroupHeader1.Controls(16), DataDynamics.ActiveReports.TextBox)
        Me.Label8 = CType(Me.GroupHeader1.Controls(17), DataDynamics.ActiveReports.Label)
        Me.TextBox7 = CType(Me.GroupHeader1.Controls(18), DataDynamics.ActiveReports.TextBox)
        ' The detail section holds only the actions subreport and Label22, its heading; Label22
        ' has no paired value box.
        Me.SubReport = CType(Me.Detail.Controls(0), DataDynamics.ActiveReports.SubReport)
        Me.Label22 = CType(Me.Detail.Controls(1), DataDynamics.ActiveReports.Label)
    End Sub

    Private Sub Detail_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail.Format
    End Sub

    Private _uberdataset As DataSet
    ''' <summary>
    ''' The child WPVActions_Activity reads this property in its own ReportStart, so it must be set
    ''' in this report's ReportStart before the subreport runs.
    ''' </summary>
    Public Property UberDataset() As DataSet
        Get
            Return _uberdataset
        End Get
        Set(ByVal value As DataSet)
            _uberdataset = value
        End Set
    End Property
    Private titleDataTable As DataTable

    Private Sub ERReport_ReportStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ReportStart
        ' A fresh child instance is attached on every start, so a rerun does not reuse a previous
        ' child's state or data source.
        Me.SubReport.Report = New WPVActions_Activity()
        ' Throws InvalidCastException unless this report is hosted inside an UberReport.
        Dim _uberReport As UberReport = DirectCast(Me.ParentReport, UberReport)
        Dim dset As DataSet = _uberReport.ReportData.DataSource
        ' Index 2 of ReportsTitleDataSet holds the headings; the child report reads the same
        ' table.
        titleDataTable = _uberReport.ReportsTitleDataSet.Tables(2)
        Me.DataSource = dset
        ' The member name comes from the data table at index 2, so each row of that third table
        ' becomes one record and one detail band here.
        Me.DataMember = dset.Tables(2).TableName
        ' Keeps the group footer from being split across a page break.
        Me.GroupFooter1.KeepTogether = True
        Me.UberDataset = dset
        'header info report
        Dim rpt As New HeaderInfoReport()
        rpt.DataMember = dset.Tables(15).TableName

        Dim reportData As ZenmerelReportData = _uberReport.ReportData
        ' Passes this report and its detail height to the shared report data object when the
        ' subreport starts.
        reportData.SubReportStarted(Me, Detail.Height)


    End Sub
    Private Sub WPVReport_Activity_FetchData(ByVal sender As Object, ByVal eArgs As DataDynamics.ActiveReports.ActiveReport.FetchEventArgs) Handles Me.FetchData
        ' Fired for each record; the titles come from row 0, so every call sets the same values.
        SetCustomTitles()
    End Sub

    Private Sub SetCustomTitles()

        ' An empty title table leaves every label and box as the layout defines them.
        If titleDataTable.Rows.Count > 0 Then
            Try
                ' Column names such as "WPVReport#" and "ActionSubReoprtHeading" must match the
                ' title table exactly. An unknown name throws, and the Catch then silently skips
                ' that title and all later ones. A DBNull cell turns into "" through ToString. For
                ' example, a null TrackingNumber blanks Label4 and hides TextBox3.
                If titleDataTable.Rows(0)("WPVReport#") IsNot Nothing Then
                    Label3.Value = titleDataTable.Rows(0)("WPVReport#").ToString()
                    If titleDataTable.Rows(0)("WPVReport#").ToString() = String.Empty Then
                        Me.TextBox2.Visible = False
                    Else
                        Me.TextBox2.Visible = True
                    End If
                End If
                If titleDataTable.Rows(0)("TrackingNumber") IsNot Nothing Then
                    Label4.Value = titleDataTable.Rows(0)("TrackingNumber").ToString()
                    If titleDataTable.Rows(0)("TrackingNumber").ToString() = String.Empty Then
                        Me.TextBox3.Visible = False
                    Else
                        Me.TextBox3.Visible = True
                    End If
                End If
                If titleDataTable.Rows(0)("Date") IsNot Nothing Then
                    Label.Value = titleDataTable.Rows(0)("Date").ToString()
                    If titleDataTable.Rows(0)("Date").ToString() = String.Empty Then
                        Me.TextBox.Visible = False
                    Else
                        Me.TextBox.Visible = True
                    End If
                End If
                If titleDataTable.Rows(0)("Weapon") IsNot Nothing Then
                    Label6.Value = titleDataTable.Rows(0)("Weapon").ToString()
                    If titleDataTable.Rows(0)("Weapon").ToString() = String.Empty Then
                        Me.TextBox5.Visible = False
                    Else
                        Me.TextBox5.Visible = True
                    End If
                End If
                If titleDataTable.Rows(0)("Location") IsNot Nothing Then
                    Label1.Value = titleDataTable.Rows(0)("Location").ToString()
                    If titleDataTable.Rows(0)("Location").ToString() = String.Empty Then
                        Me.TextBox1.Visible = False
                    Else
                        Me.TextBox1.Visible = True
                    End If
                End If
                If titleDataTable.Rows(0)("Witness#") IsNot Nothing Then
                    Label7.Value = titleDataTable.Rows(0)("Witness#").ToString()
                    If titleDataTable.Rows(0)("Witness#").ToString() = String.Empty Then
                        Me.TextBox6.Visible = False
                    Else
                        Me.TextBox6.Visible = True
                    End If
                End If
                If titleDataTable.Rows(0)("Witness") IsNot Nothing Then
                    Label8.Value = titleDataTable.Rows(0)("Witness").ToString()
                    If titleDataTable.Rows(0)("Witness").ToString() = String.Empty Then
                        Me.TextBox7.Visible = False
                    Else
                        Me.TextBox7.Visible = True
                    End If
                End If
                If titleDataTable.Rows(0)("EventType") IsNot Nothing Then
                    Label5.Value = titleDataTable.Rows(0)("EventType").ToString()
                    If titleDataTable.Rows(0)("EventType").ToString() = String.Empty Then
                        Me.TextBox4.Visible = False
                    Else
                        Me.TextBox4.Visible = True
                    End If
                End If
                If titleDataTable.Rows(0)("DescribetheEvent") IsNot Nothing Then
                    Label21.Value = titleDataTable.Rows(0)("DescribetheEvent").ToString()
                    If titleDataTable.Rows(0)("DescribetheEvent").ToString() = String.Empty Then
                        Me.TextBox20.Visible = False
                    Else
                        Me.TextBox20.Visible = True
                    End If
                End If
                ' Only the heading text is set here; nothing is hidden, so the subreport shows
                ' even when this title is empty.
                If titleDataTable.Rows(0)("ActionSubReoprtHeading") IsNot Nothing Then
                    Label22.Value = titleDataTable.Rows(0)("ActionSubReoprtHeading").ToString()
                End If
            Catch ex As Exception

            End Try
        End If

    End Sub
End Class
