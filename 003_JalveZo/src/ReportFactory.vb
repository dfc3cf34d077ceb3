' Creates Crystal report documents from a type and keeps each one in a shared queue. Once the
' queue holds too many, the oldest is closed and disposed before the next report is created, which
' limits how many stay open.
Imports CrystalDecisions.CrystalReports.Engine

Public Class ReportFactory

    Protected Shared reportQueue As Queue = New Queue
    Protected Shared iMaxCount As Integer = 40

#Region "Protected Methods"
    Protected Shared Function CreateReport(ByVal reportClass As Type) As ReportDocument
        ' The type needs a public parameterless constructor and must derive from ReportDocument.
        Dim report As Object = Activator.CreateInstance(reportClass)
        reportQueue.Enqueue(report)
        Return CType(report, ReportDocument)
    End Function
#End Region

#Region "Public Methods"
    Public Shared Function GetReport(ByVal reportClass As Type) As ReportDocument
        SyncLock reportQueue
            ' With 41 queued, the oldest is released before a new one is added, so the queue peaks
            ' at 41.
            If reportQueue.Count > iMaxCount Then
                Dim oldReport As ReportDocument = CType(reportQueue.Dequeue(), ReportDocument)
                oldReport.Close()
                oldReport.Dispose()
                GC.Collect()
            End If
            Return CreateReport(reportClass)
        End SyncLock
    End Function
#End Region

End Class
