''' <summary>
''' The report toolbar's buttons as the report pages name them (ReportToolBar.Button, ReportToolBar.Buttons):
''' each is the index of its tab on MasterPageReport's toolbar (Save, Close, Delete, Print, Finish, Send back,
''' Send forward, Send to creator, Mark complete, Help), the number MPR.ReportToolBar.ButtonVisibility takes.
''' A button the toolbar has no tab of its own for stands for the tab that does its work.
''' </summary>
Public Class ReportToolBar

    Public Enum Button
        Save = 0
        Add = 0
        Edit = 0
        Close = 1
        Cancel = 1
        Delete = 2
        Search = 3
        Forward = 6
        Spacer = 9
    End Enum

    Public Enum Buttons
        cmdCopy = 0
        ShowCopiedFields = 0
        Print = 3
        PreviewPDF = 3
        cmdComplete = 4
        cmdBack = 5
        AddComments = 7
        AuditTrail = 8
        Bookmark = 9
    End Enum

End Class
