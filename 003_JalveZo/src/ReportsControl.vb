''' <summary>
''' The report toolbar's buttons as Warrant names them (ReportsControl.ButtonID): the index of the tab on
''' MasterPageReport's toolbar (Save, Close, Delete, Print, Finish, Send back, Send forward, Send to creator, Mark
''' complete, Help) that does the button's work, as MPR.ReportToolBar.ButtonVisibility takes it.
''' </summary>
Public Class ReportsControl

    Public Enum ButtonID
        btnSave = 0
        btnNew = 0
        btnCancel = 1
        btnDelete = 2
        btnPrint = 3
        btnFirst = 4
        btnMove = 6
        btnDrillDown = 8
        btnSearch = 9
    End Enum

End Class
