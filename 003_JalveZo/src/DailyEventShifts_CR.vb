' Wraps a second embedded report layout that has the same sixteen-slot section count and mostly
' the same parameter list as DailyEventLog_CR, but arranges its sections differently. The base
' report class locates the layout through the resource names below and exposes it through
' ReportDefinition and DataDefinition. Each property then picks one entry by a fixed index.
' Accessor names repeat those of the log wrapper, but several of them point at different positions
' here. Code that works with both reports should therefore not assume that a section with the same
' name lives at the same index.
Imports System.ComponentModel

#Region "Code for CrystalReport DailyEventShifts_CR CR6"
Public Class DailyEventShifts_CR
Inherits CrystalDecisions.CrystalReports.Engine.ReportClass

''' <summary>
''' Only calls the base constructor. Loading the layout is left to the base class, which uses the
''' resource names that follow.
''' </summary>
Public Sub New()
	MyBase.New
End Sub

Public Overrides Property ResourceName() As String
    Get
        ' Short name of the embedded shift layout. The empty setter means any assignment is
        ' silently dropped and this value cannot be changed.
        Return "DailyEventShifts_CR.rpt"
    End Get
    Set
        ' Do nothing
    End Set
End Property
''' <summary>
''' Always reports True to the base class, and ignores assignments just like the two resource-name
''' overrides.
''' </summary>
Public Overrides Property NewGenerator() As Boolean
    Get
        Return true
    End Get
    Set
        ' Do nothing
    End Set
End Property
Public Overrides Property FullResourceName() As String
    Get
        ' Equals "JalveZo." followed by the short name above. Both strings have to be kept in step
        ' if the layout file is renamed, or the resource cannot be found.
        Return "JalveZo.DailyEventShifts_CR.rpt"
    End Get
    Set
        ' Do nothing
    End Set
End Property

''' <summary>
''' The attributes hide each accessor from the property grid and from designer serialization,
''' because the objects are read live from the loaded layout. Sections are picked by their position
''' in ReportDefinition.Sections, in layout order.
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
Public ReadOnly Property ReportHeaderSection1() As CrystalDecisions.CrystalReports.Engine.Section
	Get
		' ReportHeaderSection1 sits at index 1, so Section2 moves to index 2 in this report. In
		' the log report the same name is at index 1, so same-named sections are not
		' interchangeable between the two wrappers.
		Return Me.ReportDefinition.Sections(1)
	End Get
End Property

<Browsable(false), _
 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
Public ReadOnly Property Section2() As CrystalDecisions.CrystalReports.Engine.Section
	Get
		Return Me.ReportDefinition.Sections(2)
	End Get
End Property

<Browsable(false), _
 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
Public ReadOnly Property GroupHeaderSection1() As CrystalDecisions.CrystalReports.Engine.Section
	Get
		' Only two group header levels exist here, at indexes 3 and 4. The log report has three.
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
Public ReadOnly Property Section3() As CrystalDecisions.CrystalReports.Engine.Section
	Get
		' Because there is one group header fewer, Section3 lands at index 5 here, against index 6
		' in the log report.
		Return Me.ReportDefinition.Sections(5)
	End Get
End Property

<Browsable(false), _
 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
Public ReadOnly Property DetailSection6() As CrystalDecisions.CrystalReports.Engine.Section
	Get
		' The six detail sections fill indexes 6 to 11 in the name order 6, 5, 4, 2, 1, 3. For
		' example, DetailSection1 is at index 10 and DetailSection3 is at index 11, so the number
		' in a name says nothing about its position.
		Return Me.ReportDefinition.Sections(6)
	End Get
End Property

<Browsable(false), _
 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
Public ReadOnly Property DetailSection5() As CrystalDecisions.CrystalReports.Engine.Section
	Get
		Return Me.ReportDefinition.Sections(7)
	End Get
End Property

<Browsable(false), _
 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
Public ReadOnly Property DetailSection4() As CrystalDecisions.CrystalReports.Engine.Section
	Get
		Return Me.ReportDefinition.Sections(8)
	End Get
End Property

<Browsable(false), _
 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
Public ReadOnly Property DetailSection2() As CrystalDecisions.CrystalReports.Engine.Section
	Get
		Return Me.ReportDefinition.Sections(9)
	End Get
End Property

<Browsable(false), _
 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
Public ReadOnly Property DetailSection1() As CrystalDecisions.CrystalReports.Engine.Section
	Get
		Return Me.ReportDefinition.Sections(10)
	End Get
End Property

<Browsable(false), _
 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
Public ReadOnly Property DetailSection3() As CrystalDecisions.CrystalReports.Engine.Section
	Get
		Return Me.ReportDefinition.Sections(11)
	End Get
End Property

<Browsable(false), _
 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
Public ReadOnly Property GroupFooterSection2() As CrystalDecisions.CrystalReports.Engine.Section
	Get
		' The footers are reversed relative to the headers: GroupFooterSection2 is at 12 and
		' GroupFooterSection1 at 13, while the headers run 1 then 2 at indexes 3 and 4.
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
		' Section5 at index 15 closes the sixteen sections, the same count as in the log report.
		Return Me.ReportDefinition.Sections(15)
	End Get
End Property

<Browsable(false), _
 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
Public ReadOnly Property Parameter_fk_UserToGet() As CrystalDecisions.Shared.IParameterField
	Get
		' Parameters are read by position from DataDefinition.ParameterFields. Indexes 0 to 13
		' carry the same names at the same positions as in DailyEventLog_CR, so a caller can fill
		' these fourteen parameters the same way for both reports.
		Return Me.DataDefinition.ParameterFields(0)
	End Get
End Property

<Browsable(false), _
 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
Public ReadOnly Property Parameter_StartDate() As CrystalDecisions.Shared.IParameterField
	Get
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
		' groupByUser is at index 7, matching the log report. This keeps grouping-related values
		' at one shared position across both wrappers.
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
		' IsSupervisorShift at index 13 ends the consecutive run that starts at 0.
		Return Me.DataDefinition.ParameterFields(13)
	End Get
End Property

<Browsable(false), _
 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
Public ReadOnly Property Parameter_Department_Informationrpt_Company_Name() As CrystalDecisions.Shared.IParameterField
	Get
		Return Me.DataDefinition.ParameterFields(25)
	End Get
End Property

End Class
#End Region
