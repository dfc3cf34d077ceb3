' Wraps one embedded report layout so calling code can load it and reach its sixteen sections and
' fifteen parameter fields by name instead of by number. The base report class finds the layout
' through the resource names returned below, then exposes its contents through ReportDefinition
' and DataDefinition. Every accessor here only indexes into those two collections by a fixed
' position. The order of sections and parameters inside the embedded layout must therefore match
' the order assumed here, or a property returns the wrong object, or throws once its index runs
' past the end of the collection.
Imports System.ComponentModel

#Region "Code for CrystalReport DailyEventLog_CR CR6"
Public Class DailyEventLog_CR
Inherits CrystalDecisions.CrystalReports.Engine.ReportClass

''' <summary>
''' Only calls the base constructor. The layout itself is located by the base class through the
''' resource names below, not by anything done here.
''' </summary>
Public Sub New()
	MyBase.New
End Sub

''' <summary>
''' Short name of the embedded layout file. The setter discards whatever is assigned, so callers
''' cannot point this wrapper at a different layout at run time.
''' </summary>
Public Overrides Property ResourceName() As String
    Get
        Return "DailyEventLog_CR.rpt"
    End Get
    Set
        ' Do nothing
    End Set
End Property
''' <summary>
''' Tells the base class which generator style this wrapper follows. As with the other overrides,
''' assignments are ignored and the getter always returns True.
''' </summary>
Public Overrides Property NewGenerator() As Boolean
    Get
        Return true
    End Get
    Set
        ' Do nothing
    End Set
End Property
''' <summary>
''' Fully qualified resource name, which is the short name above with the "JalveZo." prefix. If the
''' layout file is renamed or placed under another namespace, both strings must change together, or
''' the lookup no longer finds the resource.
''' </summary>
Public Overrides Property FullResourceName() As String
    Get
        Return "JalveZo.DailyEventLog_CR.rpt"
    End Get
    Set
        ' Do nothing
    End Set
End Property

''' <summary>
''' The two attributes keep each accessor out of the property grid and stop the designer from
''' writing it out. The values are read live from the loaded definition, so there is nothing to
''' persist. Sections are addressed by their position in ReportDefinition.Sections, which follows
''' the layout's order from top to bottom.
''' </summary>
<Browsable(false), _
 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
Public ReadOnly Property Section1() As CrystalDecisions.CrystalReports.Engine.Section
	Get
		Return Me.ReportDefinition.Sections(0)
	End Get
End Property

<Browsable(false), _
 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
Public ReadOnly Property Section2() As CrystalDecisions.CrystalReports.Engine.Section
	Get
		Return Me.ReportDefinition.Sections(1)
	End Get
End Property

<Browsable(false), _
 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
Public ReadOnly Property PageHeaderSection1() As CrystalDecisions.CrystalReports.Engine.Section
	Get
		Return Me.ReportDefinition.Sections(2)
	End Get
End Property

<Browsable(false), _
 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
Public ReadOnly Property GroupHeaderSection1() As CrystalDecisions.CrystalReports.Engine.Section
	Get
		' GroupHeaderSection1 to GroupHeaderSection3 sit at indexes 3, 4 and 5, so this report has
		' three group header levels ahead of Section3.
		Return Me.ReportDefinition.Sections(3)
	End Get
End Property

<Browsable(false), _
 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
Public ReadOnly Property GroupHeaderSection2() As CrystalDecisions.CrystalReports.Engine.Section
	Get
		Return Me.ReportDefinition.Sections(4)
	End Get
End Property

<Browsable(false), _
 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
Public ReadOnly Property GroupHeaderSection3() As CrystalDecisions.CrystalReports.Engine.Section
	Get
		Return Me.ReportDefinition.Sections(5)
	End Get
End Property

<Browsable(false), _
 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
Public ReadOnly Property Section3() As CrystalDecisions.CrystalReports.Engine.Section
	Get
		Return Me.ReportDefinition.Sections(6)
	End Get
End Property

<Browsable(false), _
 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
Public ReadOnly Property DetailSection2() As CrystalDecisions.CrystalReports.Engine.Section
	Get
		' Name suffixes do not follow position. DetailSection2 to DetailSection5 sit at indexes 7
		' to 10, while DetailSection1 comes after them at 11. Choose a detail section by its
		' index, not by its number.
		Return Me.ReportDefinition.Sections(7)
	End Get
End Property

<Browsable(false), _
 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
Public ReadOnly Property DetailSection3() As CrystalDecisions.CrystalReports.Engine.Section
	Get
		Return Me.ReportDefinition.Sections(8)
	End Get
End Property

<Browsable(false), _
 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
Public ReadOnly Property DetailSection4() As CrystalDecisions.CrystalReports.Engine.Section
	Get
		Return Me.ReportDefinition.Sections(9)
	End Get
End Property

<Browsable(false), _
 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
Public ReadOnly Property DetailSection5() As CrystalDecisions.CrystalReports.Engine.Section
	Get
		Return Me.ReportDefinition.Sections(10)
	End Get
End Property

<Browsable(false), _
 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
Public ReadOnly Property DetailSection1() As CrystalDecisions.CrystalReports.Engine.Section
	Get
		Return Me.ReportDefinition.Sections(11)
	End Get
End Property

<Browsable(false), _
 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
Public ReadOnly Property GroupFooterSection2() As CrystalDecisions.CrystalReports.Engine.Section
	Get
		' Group footers run in the reverse order of the headers: GroupFooterSection2 is at 12 and
		' GroupFooterSection1 at 13, whereas the headers run 1, 2, 3 from index 3.
		Return Me.ReportDefinition.Sections(12)
	End Get
End Property

<Browsable(false), _
 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
Public ReadOnly Property GroupFooterSection1() As CrystalDecisions.CrystalReports.Engine.Section
	Get
		Return Me.ReportDefinition.Sections(13)
	End Get
End Property

<Browsable(false), _
 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
Public ReadOnly Property Section4() As CrystalDecisions.CrystalReports.Engine.Section
	Get
		Return Me.ReportDefinition.Sections(14)
	End Get
End Property

<Browsable(false), _
 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
Public ReadOnly Property Section5() As CrystalDecisions.CrystalReports.Engine.Section
	Get
		' Section5 at index 15 is the last of the sixteen sections. Any accessor pointing beyond
		' it would fail when read.
		Return Me.ReportDefinition.Sections(15)
	End Get
End Property

<Browsable(false), _
 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
Public ReadOnly Property Parameter_fk_UserToGet() As CrystalDecisions.Shared.IParameterField
	Get
		' Parameter fields are positional too, in DataDefinition.ParameterFields. The indexes 0 to
		' 14 used here must match the order in which the layout declares its parameters.
		Return Me.DataDefinition.ParameterFields(0)
	End Get
End Property

<Browsable(false), _
 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
Public ReadOnly Property Parameter_StartDate() As CrystalDecisions.Shared.IParameterField
	Get
		' StartDate and EndDate occupy indexes 1 and 2 in this report and also in
		' DailyEventShifts_CR. Code that fills the date range therefore reads the same positions
		' through either wrapper.
		Return Me.DataDefinition.ParameterFields(1)
	End Get
End Property

<Browsable(false), _
 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
Public ReadOnly Property Parameter_EndDate() As CrystalDecisions.Shared.IParameterField
	Get
		Return Me.DataDefinition.ParameterFields(2)
	End Get
End Property

<Browsable(false), _
 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
Public ReadOnly Property Parameter_fk_User() As CrystalDecisions.Shared.IParameterField
	Get
		Return Me.DataDefinition.ParameterFields(3)
	End Get
End Property

<Browsable(false), _
 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
Public ReadOnly Property Parameter_fk_Group() As CrystalDecisions.Shared.IParameterField
	Get
		Return Me.DataDefinition.ParameterFields(4)
	End Get
End Property

<Browsable(false), _
 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
Public ReadOnly Property Parameter_Activities() As CrystalDecisions.Shared.IParameterField
	Get
		Return Me.DataDefinition.ParameterFields(5)
	End Get
End Property

<Browsable(false), _
 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
Public ReadOnly Property Parameter_Locations() As CrystalDecisions.Shared.IParameterField
	Get
		Return Me.DataDefinition.ParameterFields(6)
	End Get
End Property

<Browsable(false), _
 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
Public ReadOnly Property Parameter_groupByUser() As CrystalDecisions.Shared.IParameterField
	Get
		' groupByUser at index 7 sits between the filter parameters before it and the note and
		' shift parameters after it. Like every parameter here, it is found only by that position.
		Return Me.DataDefinition.ParameterFields(7)
	End Get
End Property

<Browsable(false), _
 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
Public ReadOnly Property Parameter_NoteQuery() As CrystalDecisions.Shared.IParameterField
	Get
		Return Me.DataDefinition.ParameterFields(8)
	End Get
End Property

<Browsable(false), _
 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
Public ReadOnly Property Parameter_IsShiftInfo() As CrystalDecisions.Shared.IParameterField
	Get
		Return Me.DataDefinition.ParameterFields(9)
	End Get
End Property

<Browsable(false), _
 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
Public ReadOnly Property Parameter_ShowShiftInfo() As CrystalDecisions.Shared.IParameterField
	Get
		Return Me.DataDefinition.ParameterFields(10)
	End Get
End Property

<Browsable(false), _
 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
Public ReadOnly Property Parameter_Custom_Report_Title() As CrystalDecisions.Shared.IParameterField
	Get
		Return Me.DataDefinition.ParameterFields(11)
	End Get
End Property

<Browsable(false), _
 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
Public ReadOnly Property Parameter_SortBy() As CrystalDecisions.Shared.IParameterField
	Get
		Return Me.DataDefinition.ParameterFields(12)
	End Get
End Property

<Browsable(false), _
 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
Public ReadOnly Property Parameter_IsSupervisorShift() As CrystalDecisions.Shared.IParameterField
	Get
		Return Me.DataDefinition.ParameterFields(13)
	End Get
End Property

<Browsable(false), _
 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
Public ReadOnly Property Parameter_Department_Informationrpt_Company_Name() As CrystalDecisions.Shared.IParameterField
	Get
		' This is the last accessor, at index 14. Together the fifteen accessors cover indexes 0
		' to 14 with no gaps, one for each position.
		Return Me.DataDefinition.ParameterFields(14)
	End Get
End Property

End Class
#End Region
