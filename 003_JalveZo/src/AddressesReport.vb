' Binds an addresses subreport to the Addresses table in its parent EntityAuxillaryReport's
' UberDataset. At report start it wraps that table in a DataView, filters it to EntityId only for
' regular reports, and binds TextBox2 to Address. An empty result cancels the subreport, and for
' rap sheets each detail row shows its formatted RecordDate.
Imports System.Data.SqlClient
Imports DataDynamics.ActiveReports
Imports DataDynamics.ActiveReports.Document

Partial Public Class AddressesReport
    Inherits ActiveReport

    Public Sub New()
        MyBase.New()
        InitializeReport()

    End Sub

    Private _entityId As Integer
    Public Property EntityId() As Object
        Get
            Return _entityId
        End Get
        Set(ByVal value As Object)
            ' CInt rejects values that cannot convert to an integer, so the setter fails on them.
            _entityId = CInt(value)
        End Set
    End Property

    Private Sub AddressesReport_ReportStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.ReportStart

        Dim reportObj As EntityAuxillaryReport = ParentReport
        Dim uberDataset As DataSet = reportObj.UberDataset
        Dim addresses As DataTable = uberDataset.Tables("Addresses")
        Dim addressesView As DataView = New DataView(addresses)
        Dim reportType As EntityReportType = reportObj.ReportType
        If reportType = EntityReportType.RegularReport Then
            ' The id is appended to the filter text, so EntityId must be set before ReportStart,
            ' or the filter becomes "pk_Entity = 0".
            addressesView.RowFilter = "pk_Entity = " & EntityId
        End If
        DataSource = addressesView

        TextBox2.DataField = "Address"

    End Sub
   
    Private Sub AddressesReport_NoData(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.NoData
        Cancel()
    End Sub
    Private Sub Detail_Format(ByVal sender As Object, ByVal e As EventArgs) Handles Detail.Format
        Dim parentReport As EntityAuxillaryReport = Me.ParentReport
        Dim reportType As EntityReportType = parentReport.ReportType
        If reportType = EntityReportType.EntityRapSheet Then
            TextBox1.Text = ZENMERELTimeFormat.formatZENMERELDate(Fields("RecordDate").Value, True)
        End If

    End Sub

End Class
