''' <summary>
''' The daily event log of a shift. BlankReport exports the run copy kept in
''' Session("ShiftDailyEventLog") as an MHT download.
''' </summary>
Public Class DailyEventLog2
    Inherits DataDynamics.ActiveReports.ActiveReport

End Class
