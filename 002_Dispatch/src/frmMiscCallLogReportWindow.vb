' Shows the miscellaneous call log as a local report. The caller sets From_Date, To_Date and
' Active_Data before the form loads. The load handler then copies every row of Active_Data into
' the dtMiscCallLog table of dsMiscCallLog and passes the two dates to the ReportViewer as report
' parameters.
Imports Microsoft.Reporting.WinForms

Public Class frmMiscCallLogReportWindow
    Private _From_Date As DateTime
    Public Property From_Date() As DateTime
        Get
            Return _From_Date
        End Get
        Set(ByVal value As DateTime)
            _From_Date = value
        End Set
    End Property

    Private _To_Date As DateTime
    Public Property To_Date() As DateTime
        Get
            Return _To_Date
        End Get
        Set(ByVal value As DateTime)
            _To_Date = value
        End Set
    End Property

    Private _Active_Data As DataTable
    Public Property Active_Data() As DataTable
        Get
            Return _Active_Data
        End Get
        Set(ByVal value As DataTable)
            _Active_Data = value
        End Set
    End Property

    Private Sub frmMiscCallLogReportWindow_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Clearing first keeps rows from an earlier load out of this one.
        dsMiscCallLog.Tables("dtMiscCallLog").Clear()

        ' Active_Data must be set before the form loads, because a Nothing table fails here.
        For Each dr As DataRow In _Active_Data.Rows
            Dim drNew As DataRow = dsMiscCallLog.Tables("dtMiscCallLog").NewRow()
            'Note: keep the order the same as the definitions in the dataset
            drNew(0) = dr("Caller").ToString.Trim  'Caller
            drNew(1) = dr("CallTime").ToString.Trim  'CallTime
            drNew(2) = dr("Location").ToString.Trim  'Location
            drNew(3) = dr("Event").ToString.Trim  'Event
            drNew(4) = dr("Note").ToString.Trim  'Note
            dsMiscCallLog.Tables("dtMiscCallLog").Rows.Add(drNew)
        Next

        ' CStr formats the date with the current culture's settings. The False argument hides the
        ' parameter from the viewer's prompt area.
        Dim rpFromDate() As ReportParameter = {New ReportParameter("From", CStr(_From_Date), False)}
        Me.ReportViewer1.LocalReport.SetParameters(rpFromDate)

        Dim rpToDate() As ReportParameter = {New ReportParameter("To", CStr(_To_Date), False)}
        Me.ReportViewer1.LocalReport.SetParameters(rpToDate)

        Me.ReportViewer1.RefreshReport()
    End Sub
End Class
