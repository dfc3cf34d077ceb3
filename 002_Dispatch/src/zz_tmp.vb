Public Enum FieldUsage : A : End Enum
Public Class DropDownTreeItem : End Class
Public Class Authentication : End Class
Public Enum ShortcutAction : A : End Enum
Namespace My
Partial Friend NotInheritable Class MySettings
Inherits Global.System.Configuration.ApplicationSettingsBase
Public Shared ReadOnly Property [Default] As MySettings
Get
Return Nothing
End Get
End Property
End Class
End Namespace
Public Class frmContextMenu : Inherits Form : End Class
Public Class ctlTree : Inherits UserControl
Public Event EnterKeyDownChangeFocus()
End Class
Public Class uctlZENMERELTree : Inherits UserControl : End Class
Public Interface IOdbcContactProvider : End Interface
Public Class CustomTabControl : Inherits TabControl : End Class
Public Class ctlAbbreviatedDropDown : Inherits UserControl : End Class
Public Class Security_Call : End Class
Public Class ctlDispatchedOfficers : Inherits UserControl : End Class
Public Class ctlExternalAgencyContactList : Inherits UserControl : End Class
Public Class ctlIncidentContacts : Inherits UserControl : End Class
Public Class ctlVehicles : Inherits UserControl : End Class
Public Class ctlCallInformation : Inherits UserControl : End Class
Public Class ctlAdvancedNotes : Inherits UserControl : End Class
Public Class ucDateTimePicker : Inherits UserControl : End Class
Public Class frmActiveSecurityCalls : Inherits Form : End Class
Public Class frmPendingSecurityCalls : Inherits Form : End Class
Public Class frmHistory : Inherits Form : End Class
Public Class frmQuickCalls : Inherits Form : End Class
Public Class clsFrodo : End Class
Public Class dsCallInfo : Inherits DataSet : End Class
Public Class dsLocationInfo : Inherits DataSet : End Class
Public Class dsShiftInfo : Inherits DataSet : End Class
Public Class dsMiscCallLog : Inherits DataSet : End Class
Public Class dsMainReportInfo : Inherits DataSet : End Class
Namespace dsCallInfoTableAdapters
Public Class Dispatch_V2_CallReportTableAdapter : Inherits System.ComponentModel.Component : End Class
End Namespace
Namespace dsLocationInfoTableAdapters
Public Class Dispatch_V2_LocationReportTableAdapter : Inherits System.ComponentModel.Component : End Class
End Namespace
Namespace dsShiftInfoTableAdapters
Public Class Dispatch_V2_ShiftReportTableAdapter : Inherits System.ComponentModel.Component : End Class
End Namespace
Namespace Global.Keyoti.RapidSpell
Public Class RapidSpellAsYouType : Inherits System.ComponentModel.Component : End Class
Public Class AYTRichTextBox : Inherits RichTextBox : End Class
Public Class RapidSpellAYTDialogCoupler : Inherits System.ComponentModel.Component : End Class
End Namespace
Namespace Global.Microsoft.Reporting.WinForms
Public Class ReportViewer : Inherits UserControl : End Class
Public Class SubreportProcessingEventArgs : Inherits EventArgs : End Class
End Namespace
