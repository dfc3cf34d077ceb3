''' <summary>
''' On load, starts a timer whose every tick advances a progress bar by one step. The bar resets to
''' zero whenever its value is exactly 100, so it cycles continuously.
''' </summary>
Public NotInheritable Class ssDispatch

#Region "Private"

    Private WithEvents T As New Timer

#End Region

#Region "Event Handling"

    Private Sub ssDispatch_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        T.Enabled = True
        T.Start()

    End Sub
    Private Sub T_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles T.Tick

        If ProgressBar.Value = 100 Then
            ProgressBar.Value = 0
        End If
        ProgressBar.PerformStep()

    End Sub
#End Region

End Class
