' Builds the officer witness report, running InitializeReport when an instance is constructed.
Imports DataDynamics.ActiveReports
Imports DataDynamics.ActiveReports.Document

Public Class OfficerWitness

    Public Sub New()
        MyBase.New()
        InitializeReport()
    End Sub

End Class
