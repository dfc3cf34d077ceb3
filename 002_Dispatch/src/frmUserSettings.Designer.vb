<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUserSettings
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ColorDialog As System.Windows.Forms.ColorDialog
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lblClock As System.Windows.Forms.Label
    Friend WithEvents lblClockFore As System.Windows.Forms.Label
    Friend WithEvents lblClockBack As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnClockFore As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnClockBack As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents btnToolbarBack As System.Windows.Forms.Button
    Friend WithEvents lblToolbarBack As System.Windows.Forms.Label
    Friend WithEvents btnToolbarFore As System.Windows.Forms.Button
    Friend WithEvents lblToolbarFore As System.Windows.Forms.Label
    Friend WithEvents lblToolbar As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents btnCallBack As System.Windows.Forms.Button
    Friend WithEvents lblCallBack As System.Windows.Forms.Label
    Friend WithEvents btnCallFore As System.Windows.Forms.Button
    Friend WithEvents lblCallFore As System.Windows.Forms.Label
    Friend WithEvents lblCall As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents btnActiveTabBack As System.Windows.Forms.Button
    Friend WithEvents lblActiveTabBack As System.Windows.Forms.Label
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents btnPendingTabBack As System.Windows.Forms.Button
    Friend WithEvents lblPendingTabBack As System.Windows.Forms.Label
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents btnHistoricalTabBack As System.Windows.Forms.Button
    Friend WithEvents lblHistoricalTabBack As System.Windows.Forms.Label
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents btnOfficersAvailable As System.Windows.Forms.Button
    Friend WithEvents lblOfficersAvailable As System.Windows.Forms.Label
    Friend WithEvents btnOfficersDefault As System.Windows.Forms.Button
    Friend WithEvents lblOfficersDefault As System.Windows.Forms.Label
    Friend WithEvents btnOfficersBack As System.Windows.Forms.Button
    Friend WithEvents lblOfficersBack As System.Windows.Forms.Label
    Friend WithEvents btnOfficersDispatched As System.Windows.Forms.Button
    Friend WithEvents lblOfficersDispatched As System.Windows.Forms.Label
    Friend WithEvents tvActiveOfficers As System.Windows.Forms.TreeView
    Friend WithEvents lblActiveTab As System.Windows.Forms.Label
    Friend WithEvents btnActiveTabFore As System.Windows.Forms.Button
    Friend WithEvents lblActiveTabFore As System.Windows.Forms.Label
    Friend WithEvents lblPendingTab As System.Windows.Forms.Label
    Friend WithEvents btnPendingTabFore As System.Windows.Forms.Button
    Friend WithEvents lblPendingTabFore As System.Windows.Forms.Label
    Friend WithEvents lblHistoricalTab As System.Windows.Forms.Label
    Friend WithEvents btnHistoricalTabFore As System.Windows.Forms.Button
    Friend WithEvents lblHistoricalTabFore As System.Windows.Forms.Label
    Friend WithEvents FontDialog As System.Windows.Forms.FontDialog
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cbFontSize As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents btnHeaderBack As System.Windows.Forms.Button
    Friend WithEvents lblHeaderBack As System.Windows.Forms.Label
    Friend WithEvents btnHeaderFore As System.Windows.Forms.Button
    Friend WithEvents lblHeaderFore As System.Windows.Forms.Label
    Friend WithEvents lblHeader As System.Windows.Forms.Label
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents btnListActiveBack As System.Windows.Forms.Button
    Friend WithEvents lblListActiveBack As System.Windows.Forms.Label
    Friend WithEvents btnListActiveFore As System.Windows.Forms.Button
    Friend WithEvents lblListActiveFore As System.Windows.Forms.Label
    Friend WithEvents lblListActive As System.Windows.Forms.Label
    Friend WithEvents GroupBox10 As System.Windows.Forms.GroupBox
    Friend WithEvents lblListSelection As System.Windows.Forms.Label
    Friend WithEvents btnListSelectionFore As System.Windows.Forms.Button
    Friend WithEvents lblListSelectionFore As System.Windows.Forms.Label
    Friend WithEvents btnListSelectionBack As System.Windows.Forms.Button
    Friend WithEvents lblListSelectionBack As System.Windows.Forms.Label
    Friend WithEvents lblActiveList As System.Windows.Forms.Label
    Friend WithEvents btnActiveListFore As System.Windows.Forms.Button
    Friend WithEvents lblActiveListFore As System.Windows.Forms.Label
    Friend WithEvents btnActiveListBack As System.Windows.Forms.Button
    Friend WithEvents lblActiveListBack As System.Windows.Forms.Label
    Friend WithEvents btnNotesBack As System.Windows.Forms.Button
    Friend WithEvents lblNotesBack As System.Windows.Forms.Label
    Friend WithEvents btnNotesFore As System.Windows.Forms.Button
    Friend WithEvents lblNotesFore As System.Windows.Forms.Label
    Friend WithEvents lblNotes As System.Windows.Forms.Label
    Friend WithEvents lblPendingList As System.Windows.Forms.Label
    Friend WithEvents btnPendingListFore As System.Windows.Forms.Button
    Friend WithEvents lblPendingListFore As System.Windows.Forms.Label
    Friend WithEvents btnPendingListBack As System.Windows.Forms.Button
    Friend WithEvents lblPendingListBack As System.Windows.Forms.Label
    Friend WithEvents lblHistoricalList As System.Windows.Forms.Label
    Friend WithEvents btnHistoricalListFore As System.Windows.Forms.Button
    Friend WithEvents lblHistoricalListFore As System.Windows.Forms.Label
    Friend WithEvents btnHistoricalListBack As System.Windows.Forms.Button
    Friend WithEvents lblHistoricalListBack As System.Windows.Forms.Label
    Friend WithEvents lblAActiveList As System.Windows.Forms.Label
    Friend WithEvents btnAActiveListFore As System.Windows.Forms.Button
    Friend WithEvents lblAActiveListFore As System.Windows.Forms.Label
    Friend WithEvents btnAActiveListBack As System.Windows.Forms.Button
    Friend WithEvents lblAActiveListBack As System.Windows.Forms.Label
    Friend WithEvents lblAPendingList As System.Windows.Forms.Label
    Friend WithEvents btnAPendingListFore As System.Windows.Forms.Button
    Friend WithEvents lblAPendingListFore As System.Windows.Forms.Label
    Friend WithEvents btnAPendingListBack As System.Windows.Forms.Button
    Friend WithEvents lblAPendingListBack As System.Windows.Forms.Label
    Friend WithEvents lblAHistoricalList As System.Windows.Forms.Label
    Friend WithEvents btnAHistoricalListFore As System.Windows.Forms.Button
    Friend WithEvents lblAHistoricalListFore As System.Windows.Forms.Label
    Friend WithEvents btnAHistoricalListBack As System.Windows.Forms.Button
    Friend WithEvents lblAHistoricalListBack As System.Windows.Forms.Label
    Friend WithEvents btnCallControlBack As System.Windows.Forms.Button
    Friend WithEvents lblCallControlBack As System.Windows.Forms.Label
    Friend WithEvents btnCallControlFore As System.Windows.Forms.Button
    Friend WithEvents lblCallControlFore As System.Windows.Forms.Label
    Friend WithEvents lblCallControl As System.Windows.Forms.Label
    Friend WithEvents TabControl As System.Windows.Forms.TabControl
    Friend WithEvents TabPage_Active_Call_List_Colors As System.Windows.Forms.TabPage
    Friend WithEvents TabPage_Pending_Call_List_Colors As System.Windows.Forms.TabPage
    Friend WithEvents TabPage_Historical_Call_List_Colors As System.Windows.Forms.TabPage
    Friend WithEvents TabPage_Active_Officer_List_Colors As System.Windows.Forms.TabPage
    Friend WithEvents TabPage_Active_Call_Colors As System.Windows.Forms.TabPage
    Friend WithEvents TabControl_List_Selection_Colors As System.Windows.Forms.TabControl
    Friend WithEvents TabPage_Clock_Colors As System.Windows.Forms.TabPage
    Friend WithEvents TabPage_Toolbar_Colors As System.Windows.Forms.TabPage
    Friend WithEvents TabPage_List_Header_Colors As System.Windows.Forms.TabPage
    Friend WithEvents TabPage_Active_Call_Marker_Colors As System.Windows.Forms.TabPage
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel11 As System.Windows.Forms.Panel
    Friend WithEvents Panel12 As System.Windows.Forms.Panel
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents TabPage_SpellCheck_Settings As System.Windows.Forms.TabPage
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnOpen As System.Windows.Forms.Button
    Friend WithEvents tbLocation As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cbDictionary As System.Windows.Forms.CheckBox
    Friend WithEvents cbDigits As System.Windows.Forms.CheckBox
    Friend WithEvents cbIgnoreURL As System.Windows.Forms.CheckBox
    Friend WithEvents cbIgnoreCap As System.Windows.Forms.CheckBox
    Friend WithEvents cbAutoCheck As System.Windows.Forms.CheckBox
    Friend WithEvents OpenFile As System.Windows.Forms.OpenFileDialog
End Class
