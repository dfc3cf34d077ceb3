' Detail band Format handler that leaves each detail row unchanged.
Partial Public Class Sch_OfficerDetailsByDate
    Private Sub Detail_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail.Format

    End Sub
End Class
