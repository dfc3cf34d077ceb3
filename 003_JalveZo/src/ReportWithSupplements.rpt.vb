' Wraps a Crystal Reports definition embedded as a resource, so code can load it as a typed
' ReportClass and reach its sections and parameter fields through named properties.
' ReportWithSupplements gives the ReportClass base the resource names it uses to find the .rpt.
' Each of its other properties then reads one fixed position from ReportDefinition.Sections or
' DataDefinition.ParameterFields. Those positions are the only link between a property and the
' report file, so the properties stay correct only while the .rpt keeps the same order.
' CachedReportWithSupplements implements ICachedReport, so a Crystal report source can build
' ReportWithSupplements instances on demand and cache them with fixed settings. Neither class
' keeps fields of its own: every value is either a constant or read from the loaded report.
Imports System.ComponentModel
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Drawing
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports System


''' <summary>
''' Typed report bound to a single embedded .rpt. The base class uses the three resource-related
''' properties below to load it, and every other member is a positional accessor into what was
''' loaded, so this class holds no data of its own.
''' </summary>
Public Class ReportWithSupplements
    Inherits ReportClass

    ''' <summary>
    ''' Does no work of its own. The ReportClass base finds the report through ResourceName and
    ''' FullResourceName, not through anything set here.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' The setter discards its value, so assigning ResourceName has no effect and the getter always
    ''' returns the same file name. This name is the last part of FullResourceName below, and the
    ''' two strings must change together.
    ''' </summary>
    Public  Overrides Property ResourceName() As String
         Get
             ' Only the file name, with no namespace prefix. The namespace-qualified form is
             ' returned separately by FullResourceName.
             Return "ReportWithSupplements.rpt"
         End Get
         Set
              ' Do nothing
         End Set
    End Property

    ''' <summary>
    ''' ReportClass reads this flag. Whatever a caller assigns is dropped by the empty setter, so
    ''' the base class sees True on every read.
    ''' </summary>
    Public  Overrides Property NewGenerator() As Boolean
         Get
             ' Constant result. Changing it means editing this line, because assignments through
             ' the property never reach the getter.
             Return True
         End Get
         Set
              ' Do nothing
         End Set
    End Property

    Public  Overrides Property FullResourceName() As String
         Get
             ' This must equal the embedded resource name, which is the namespace JalveZo
             ' followed by the file name from ResourceName. If the namespace, the file or the
             ' resource is renamed without updating both strings, the report definition cannot be
             ' found.
             Return "JalveZo.ReportWithSupplements.rpt"
         End Get
         Set
              ' Do nothing
         End Set
    End Property

        ''' <summary>
        ''' Browsable(False) keeps the property out of the designer's property grid, and the Hidden
        ''' serialization setting stops the designer from writing it into generated code. These
        ''' accessors are therefore for code only, and the same attribute pair is repeated on every
        ''' section and parameter property below.
        ''' </summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property ReportHeaderSection6() As CrystalDecisions.CrystalReports.Engine.Section
            Get
                ' Each section property returns the Section object found by position in the
                ' Sections collection, not by name. If a section is added, removed or reordered in
                ' the .rpt, every property after that point quietly returns a different section
                ' without raising an error.
                return Me.ReportDefinition.Sections(0)
            End Get
        End Property

        <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section2() As CrystalDecisions.CrystalReports.Engine.Section
            Get
                ' Index 1. Like Section5, the name carries no section kind, so what this section
                ' holds is defined only by the layout inside the .rpt.
                return Me.ReportDefinition.Sections(1)
            End Get
        End Property

        <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property GroupHeaderSection2() As CrystalDecisions.CrystalReports.Engine.Section
            Get
                ' The number in a property name does not follow the index. GroupHeaderSection2
                ' reads index 2, but GroupHeaderSection5 reads index 3 and GroupHeaderSection11
                ' reads index 4. Pick a property by its index, not by its name.
                return Me.ReportDefinition.Sections(2)
            End Get
        End Property

        <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property GroupHeaderSection5() As CrystalDecisions.CrystalReports.Engine.Section
            Get
                ' Group header properties fill indexes 2 through 13 without gaps, twelve accessors
                ' in all, in the order the collection holds them.
                return Me.ReportDefinition.Sections(3)
            End Get
        End Property

        <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property GroupHeaderSection11() As CrystalDecisions.CrystalReports.Engine.Section
            Get
                return Me.ReportDefinition.Sections(4)
            End Get
        End Property

        <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property GroupHeaderSection1() As CrystalDecisions.CrystalReports.Engine.Section
            Get
                ' GroupHeaderSection1 sits at index 5, after three higher-numbered headers, so
                ' sorting these properties by name gives a different order from the Sections
                ' collection.
                return Me.ReportDefinition.Sections(5)
            End Get
        End Property

        <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property GroupHeaderSection3() As CrystalDecisions.CrystalReports.Engine.Section
            Get
                return Me.ReportDefinition.Sections(6)
            End Get
        End Property

        <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property GroupHeaderSection12() As CrystalDecisions.CrystalReports.Engine.Section
            Get
                ' Index 7. Moving this header in the .rpt shifts the sections around it, and
                ' GroupHeaderSection8 at index 8 would then return a neighbour instead.
                return Me.ReportDefinition.Sections(7)
            End Get
        End Property

        <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property GroupHeaderSection8() As CrystalDecisions.CrystalReports.Engine.Section
            Get
                return Me.ReportDefinition.Sections(8)
            End Get
        End Property

        <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property GroupHeaderSection7() As CrystalDecisions.CrystalReports.Engine.Section
            Get
                return Me.ReportDefinition.Sections(9)
            End Get
        End Property

        <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property GroupHeaderSection6() As CrystalDecisions.CrystalReports.Engine.Section
            Get
                ' GroupHeaderSection6 is at index 10 and GroupHeaderSection7 at index 9: adjacent
                ' numbers, reversed positions.
                return Me.ReportDefinition.Sections(10)
            End Get
        End Property

        <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property GroupHeaderSection9() As CrystalDecisions.CrystalReports.Engine.Section
            Get
                return Me.ReportDefinition.Sections(11)
            End Get
        End Property

        <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property GroupHeaderSection10() As CrystalDecisions.CrystalReports.Engine.Section
            Get
                return Me.ReportDefinition.Sections(12)
            End Get
        End Property

        <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property GroupHeaderSection4() As CrystalDecisions.CrystalReports.Engine.Section
            Get
                ' Index 13 is the last group header. The next index, 14, already belongs to a
                ' detail section.
                return Me.ReportDefinition.Sections(13)
            End Get
        End Property

        <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property DetailSection12() As CrystalDecisions.CrystalReports.Engine.Section
            Get
                ' Detail section properties run from index 14 to 31, eighteen in a row.
                ' DetailSection12 comes first, at 14, while DetailSection1 is at 27.
                return Me.ReportDefinition.Sections(14)
            End Get
        End Property

        <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property DetailSection18() As CrystalDecisions.CrystalReports.Engine.Section
            Get
                return Me.ReportDefinition.Sections(15)
            End Get
        End Property

        <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property DetailSection10() As CrystalDecisions.CrystalReports.Engine.Section
            Get
                ' DetailSection10 reads index 16. A change to the number of group headers in the
                ' .rpt would shift this and every later detail index by the same amount.
                return Me.ReportDefinition.Sections(16)
            End Get
        End Property

        <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property DetailSection2() As CrystalDecisions.CrystalReports.Engine.Section
            Get
                return Me.ReportDefinition.Sections(17)
            End Get
        End Property

        <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property DetailSection17() As CrystalDecisions.CrystalReports.Engine.Section
            Get
                return Me.ReportDefinition.Sections(18)
            End Get
        End Property

        <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property DetailSection16() As CrystalDecisions.CrystalReports.Engine.Section
            Get
                return Me.ReportDefinition.Sections(19)
            End Get
        End Property

        <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property DetailSection15() As CrystalDecisions.CrystalReports.Engine.Section
            Get
                return Me.ReportDefinition.Sections(20)
            End Get
        End Property

        <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property DetailSection14() As CrystalDecisions.CrystalReports.Engine.Section
            Get
                return Me.ReportDefinition.Sections(21)
            End Get
        End Property

        <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property DetailSection13() As CrystalDecisions.CrystalReports.Engine.Section
            Get
                ' DetailSection13 at index 22 directly follows DetailSection14 at 21. The
                ' descending run from 18 down to 13 covers indexes 15 and 18 through 22.
                return Me.ReportDefinition.Sections(22)
            End Get
        End Property

        <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property DetailSection3() As CrystalDecisions.CrystalReports.Engine.Section
            Get
                return Me.ReportDefinition.Sections(23)
            End Get
        End Property

        <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property DetailSection4() As CrystalDecisions.CrystalReports.Engine.Section
            Get
                return Me.ReportDefinition.Sections(24)
            End Get
        End Property

        <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property DetailSection5() As CrystalDecisions.CrystalReports.Engine.Section
            Get
                return Me.ReportDefinition.Sections(25)
            End Get
        End Property

        <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property DetailSection6() As CrystalDecisions.CrystalReports.Engine.Section
            Get
                return Me.ReportDefinition.Sections(26)
            End Get
        End Property

        <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property DetailSection1() As CrystalDecisions.CrystalReports.Engine.Section
            Get
                ' DetailSection1 is at index 27, between DetailSection6 at 26 and DetailSection7
                ' at 28. It is not at the start of the detail block.
                return Me.ReportDefinition.Sections(27)
            End Get
        End Property

        <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property DetailSection7() As CrystalDecisions.CrystalReports.Engine.Section
            Get
                return Me.ReportDefinition.Sections(28)
            End Get
        End Property

        <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property DetailSection8() As CrystalDecisions.CrystalReports.Engine.Section
            Get
                return Me.ReportDefinition.Sections(29)
            End Get
        End Property

        <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property DetailSection9() As CrystalDecisions.CrystalReports.Engine.Section
            Get
                return Me.ReportDefinition.Sections(30)
            End Get
        End Property

        <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property DetailSection11() As CrystalDecisions.CrystalReports.Engine.Section
            Get
                ' Index 31 closes the detail block. DetailSection11 is the last detail accessor
                ' even though DetailSection12 and higher exist.
                return Me.ReportDefinition.Sections(31)
            End Get
        End Property

        <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property GroupFooterSection1() As CrystalDecisions.CrystalReports.Engine.Section
            Get
                ' Group footer properties fill indexes 32 through 46, fifteen accessors, three
                ' more than the twelve group header accessors. A header and footer with the same
                ' name number do not share an offset: GroupHeaderSection1 reads index 5, while
                ' GroupFooterSection1 reads index 32.
                return Me.ReportDefinition.Sections(32)
            End Get
        End Property

        <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property GroupFooterSection3() As CrystalDecisions.CrystalReports.Engine.Section
            Get
                return Me.ReportDefinition.Sections(33)
            End Get
        End Property

        <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property GroupFooterSection5() As CrystalDecisions.CrystalReports.Engine.Section
            Get
                return Me.ReportDefinition.Sections(34)
            End Get
        End Property

        <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property GroupFooterSection9() As CrystalDecisions.CrystalReports.Engine.Section
            Get
                ' GroupFooterSection9 reads index 35, placed ahead of GroupFooterSection7 at 36.
                return Me.ReportDefinition.Sections(35)
            End Get
        End Property

        <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property GroupFooterSection7() As CrystalDecisions.CrystalReports.Engine.Section
            Get
                return Me.ReportDefinition.Sections(36)
            End Get
        End Property

        <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property GroupFooterSection8() As CrystalDecisions.CrystalReports.Engine.Section
            Get
                return Me.ReportDefinition.Sections(37)
            End Get
        End Property

        <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property GroupFooterSection6() As CrystalDecisions.CrystalReports.Engine.Section
            Get
                return Me.ReportDefinition.Sections(38)
            End Get
        End Property

        <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property GroupFooterSection12() As CrystalDecisions.CrystalReports.Engine.Section
            Get
                ' Index 39. GroupFooterSection12, GroupFooterSection10 and GroupFooterSection11
                ' occupy 39, 40 and 41 in that order.
                return Me.ReportDefinition.Sections(39)
            End Get
        End Property

        <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property GroupFooterSection10() As CrystalDecisions.CrystalReports.Engine.Section
            Get
                return Me.ReportDefinition.Sections(40)
            End Get
        End Property

        <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property GroupFooterSection11() As CrystalDecisions.CrystalReports.Engine.Section
            Get
                return Me.ReportDefinition.Sections(41)
            End Get
        End Property

        <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property GroupFooterSection2() As CrystalDecisions.CrystalReports.Engine.Section
            Get
                ' GroupFooterSection2 is at index 42, far from GroupFooterSection1 at 32. The
                ' footer numbering, like the header numbering, says nothing about position.
                return Me.ReportDefinition.Sections(42)
            End Get
        End Property

        <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property GroupFooterSection15() As CrystalDecisions.CrystalReports.Engine.Section
            Get
                return Me.ReportDefinition.Sections(43)
            End Get
        End Property

        <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property GroupFooterSection13() As CrystalDecisions.CrystalReports.Engine.Section
            Get
                return Me.ReportDefinition.Sections(44)
            End Get
        End Property

        <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property GroupFooterSection14() As CrystalDecisions.CrystalReports.Engine.Section
            Get
                ' GroupFooterSection14 at index 45 comes after GroupFooterSection15 at 43 and
                ' GroupFooterSection13 at 44.
                return Me.ReportDefinition.Sections(45)
            End Get
        End Property

        <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property GroupFooterSection4() As CrystalDecisions.CrystalReports.Engine.Section
            Get
                ' Index 46 is the last group footer. Report-level and page-level sections follow
                ' at 47 to 49.
                return Me.ReportDefinition.Sections(46)
            End Get
        End Property

        <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property ReportFooterSection6() As CrystalDecisions.CrystalReports.Engine.Section
            Get
                ' The last three section accessors read indexes 47, 48 and 49. The collection
                ' therefore needs at least 50 entries, or these lookups fail when read.
                return Me.ReportDefinition.Sections(47)
            End Get
        End Property

        <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section5() As CrystalDecisions.CrystalReports.Engine.Section
            Get
                ' Index 48 sits between the report footer at 47 and the page footer at 49. Its
                ' contents are set only by the .rpt.
                return Me.ReportDefinition.Sections(48)
            End Get
        End Property

        <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property PageFooterSection1() As CrystalDecisions.CrystalReports.Engine.Section
            Get
                ' Index 49 is the highest section index used, so PageFooterSection1 is the first
                ' accessor to fail if the report has fewer sections.
                return Me.ReportDefinition.Sections(49)
            End Get
        End Property

        <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_pk_report() As CrystalDecisions.Shared.IParameterField
            Get
                ' Parameter properties read DataDefinition.ParameterFields by position, the same
                ' way the section properties read Sections, and return the IParameterField itself.
                ' Reordering parameters in the .rpt remaps every accessor after the change without
                ' raising an error.
                return Me.DataDefinition.ParameterFields(0)
            End Get
        End Property

        <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_ePKrptId() As CrystalDecisions.Shared.IParameterField
            Get
                ' Index 1. Together with Parameter_pk_report at 0 and Parameter_fk_userid at 2, it
                ' fills the start of the collection in order.
                return Me.DataDefinition.ParameterFields(1)
            End Get
        End Property

        <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_fk_userid() As CrystalDecisions.Shared.IParameterField
            Get
                ' Parameter_fk_userid at index 2 and Parameter_fk_user at index 24 are separate
                ' fields. Setting a value on one leaves the other unchanged.
                return Me.DataDefinition.ParameterFields(2)
            End Get
        End Property

        <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_pk_reporttheft() As CrystalDecisions.Shared.IParameterField
            Get
                ' Index 3, the last of the four fields at the start of the collection, before the
                ' flag fields begin at 4.
                return Me.DataDefinition.ParameterFields(3)
            End Get
        End Property

        <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_isIncludeSupplement() As CrystalDecisions.Shared.IParameterField
            Get
                ' Three isIncludeSupplement fields exist, at indexes 4, 5 and 22. The unsuffixed
                ' one and the "2" one are adjacent, while the "1" one comes much later, so the
                ' suffix does not give the order.
                return Me.DataDefinition.ParameterFields(4)
            End Get
        End Property

        <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_isIncludeSupplement2() As CrystalDecisions.Shared.IParameterField
            Get
                return Me.DataDefinition.ParameterFields(5)
            End Get
        End Property

        <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_isIncludeDgMedia() As CrystalDecisions.Shared.IParameterField
            Get
                ' Index 6. The isInclude and isPrint fields fill indexes 4 through 14 without
                ' gaps.
                return Me.DataDefinition.ParameterFields(6)
            End Get
        End Property

        <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_isIncludeMinor() As CrystalDecisions.Shared.IParameterField
            Get
                ' Parameter_isIncludeMinor reads index 7 and Parameter_isIncludeReviewer reads
                ' index 8, adjacent in the collection.
                return Me.DataDefinition.ParameterFields(7)
            End Get
        End Property

        <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_isIncludeReviewer() As CrystalDecisions.Shared.IParameterField
            Get
                return Me.DataDefinition.ParameterFields(8)
            End Get
        End Property

        <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_isPrintContact() As CrystalDecisions.Shared.IParameterField
            Get
                ' The isPrint fields occupy indexes 9 through 13, from Contact to Vehicle.
                return Me.DataDefinition.ParameterFields(9)
            End Get
        End Property

        <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_isPrintNarrative() As CrystalDecisions.Shared.IParameterField
            Get
                return Me.DataDefinition.ParameterFields(10)
            End Get
        End Property

        <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_isPrintProperty() As CrystalDecisions.Shared.IParameterField
            Get
                ' Index 11 sits between the narrative field at 10 and the SSN field at 12.
                return Me.DataDefinition.ParameterFields(11)
            End Get
        End Property

        <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_isPrintSSN() As CrystalDecisions.Shared.IParameterField
            Get
                ' Index 12. Inserting a parameter before it in the .rpt would make this accessor
                ' return what is now Parameter_isPrintVehicle.
                return Me.DataDefinition.ParameterFields(12)
            End Get
        End Property

        <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_isPrintVehicle() As CrystalDecisions.Shared.IParameterField
            Get
                return Me.DataDefinition.ParameterFields(13)
            End Get
        End Property

        <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_isHideJuvinile() As CrystalDecisions.Shared.IParameterField
            Get
                ' The name is used exactly as spelled; it reads index 14.
                return Me.DataDefinition.ParameterFields(14)
            End Get
        End Property

        <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_supplementIds() As CrystalDecisions.Shared.IParameterField
            Get
                ' The supplementIds fields are at indexes 15, 16 and 23. As with the
                ' isIncludeSupplement flags, the suffixless and "2" forms are adjacent, and the
                ' "1" form comes later.
                return Me.DataDefinition.ParameterFields(15)
            End Get
        End Property

        <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_supplementIds2() As CrystalDecisions.Shared.IParameterField
            Get
                ' Index 16, directly after Parameter_supplementIds at 15.
                return Me.DataDefinition.ParameterFields(16)
            End Get
        End Property

        <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_GroupId() As CrystalDecisions.Shared.IParameterField
            Get
                ' Index 17.
                return Me.DataDefinition.ParameterFields(17)
            End Get
        End Property

        <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_CompanyName() As CrystalDecisions.Shared.IParameterField
            Get
                ' Index 18, between Parameter_GroupId at 17 and Parameter_EncryptionKey at 19.
                return Me.DataDefinition.ParameterFields(18)
            End Get
        End Property

        <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_EncryptionKey() As CrystalDecisions.Shared.IParameterField
            Get
                return Me.DataDefinition.ParameterFields(19)
            End Get
        End Property

        <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_isIncludeKA() As CrystalDecisions.Shared.IParameterField
            Get
                ' Index 20. Parameter_isIncludeKA and Parameter_isIncludeAddress at 21 come after
                ' the string-named fields.
                return Me.DataDefinition.ParameterFields(20)
            End Get
        End Property

        <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_isIncludeAddress() As CrystalDecisions.Shared.IParameterField
            Get
                return Me.DataDefinition.ParameterFields(21)
            End Get
        End Property

        <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_isIncludeSupplement1() As CrystalDecisions.Shared.IParameterField
            Get
                ' Index 22, the third isIncludeSupplement field.
                return Me.DataDefinition.ParameterFields(22)
            End Get
        End Property

        <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_supplementIds1() As CrystalDecisions.Shared.IParameterField
            Get
                ' Index 23, the third supplementIds field.
                return Me.DataDefinition.ParameterFields(23)
            End Get
        End Property

        <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_fk_user() As CrystalDecisions.Shared.IParameterField
            Get
                ' Index 24 is the last of the contiguous run that starts at 0. The next accessor
                ' jumps straight to 66.
                return Me.DataDefinition.ParameterFields(24)
            End Get
        End Property

        <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_CRSupplementListrpt_supplementIds() As CrystalDecisions.Shared.IParameterField
            Get
                ' Indexes 25 through 65 and 67 through 71 have no property in this class, so code
                ' that needs them must use ParameterFields directly. This accessor needs at least
                ' 67 entries in the collection.
                return Me.DataDefinition.ParameterFields(66)
            End Get
        End Property

        <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_EmergencyNotificationsrpt_fk_User() As CrystalDecisions.Shared.IParameterField
            Get
                ' Indexes 72 and 73 are adjacent and share the EmergencyNotificationsrpt prefix.
                return Me.DataDefinition.ParameterFields(72)
            End Get
        End Property

       <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_EmergencyNotificationsrpt_sessionID() As CrystalDecisions.Shared.IParameterField
            Get
                ' Index 73 is the highest parameter index used. The collection must hold at least
                ' 74 fields for this accessor to work.
                return Me.DataDefinition.ParameterFields(73)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' ToolboxBitmapAttribute with a Type and a name loads the bitmap as a resource found through
    ''' that type's assembly. The toolbox icon therefore comes from the Crystal library that defines
    ''' ExportOptions, not from this project.
    ''' </summary>
    <ToolboxBitmapAttribute(GetType(ExportOptions), "report.bmp")> _
Public Class CachedReportWithSupplements
    Inherits Component
    Implements ICachedReport

    ''' <summary>
    ''' Only runs the Component base constructor. No report is built until CreateReport is called.
    ''' </summary>
    Public Sub New()
        MyBase.New
    End Sub

    ''' <summary>
    ''' The getter always returns True, and the empty setter ignores assignments, so caching cannot
    ''' be switched off through this property. Because the property is Overridable, a subclass can
    ''' change the result.
    ''' </summary>
    Public Overridable Property IsCacheable() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.IsCacheable
        Get
            Return True
        End Get
        Set(ByVal Value As Boolean)
        End Set
    End Property

    ''' <summary>
    ''' Always False, so the cache is told not to share database logon information between report
    ''' instances. Assignments are ignored, and only an override can change the value.
    ''' </summary>
    Public Overridable Property ShareDBLogonInfo() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.ShareDBLogonInfo
        Get
            Return False
        End Get
        Set(ByVal Value As Boolean)
        End Set
    End Property

    ''' <summary>
    ''' Returns CachedReportConstants.DEFAULT_TIMEOUT from the Crystal library, so the cache period
    ''' is whatever that constant holds. Assignments through the setter have no effect.
    ''' </summary>
    Public Overridable Property CacheTimeOut() As System.TimeSpan Implements CrystalDecisions.ReportSource.ICachedReport.CacheTimeOut
        Get
            Return CachedReportConstants.DEFAULT_TIMEOUT
        End Get
        Set(ByVal Value As System.TimeSpan)
        End Set
    End Property

    ''' <summary>
    ''' Builds a new ReportWithSupplements on every call and keeps no reference to it. When to call
    ''' this method, and how long to keep the result, is left to the cache that uses this component.
    ''' </summary>
    Public Overridable Function CreateReport() As ReportDocument Implements CrystalDecisions.ReportSource.ICachedReport.CreateReport
        Dim report As ReportWithSupplements = New ReportWithSupplements

        ' Copying Site gives the new report the same ISite as this component, so services obtained
        ' through the site are the same for both. If this component is not sited, Site is Nothing
        ' and the report is left unsited as well.
        report.Site = Me.Site

        Return report
    End Function

    Public Overridable Function GetCustomizedCacheKey(ByVal request As RequestContext) As System.String Implements CrystalDecisions.ReportSource.ICachedReport.GetCustomizedCacheKey
        ' Returns Nothing for every request, so this class supplies no customized cache key of its
        ' own. How requests are keyed is left to the report source framework that calls this
        ' method.
        Dim key As String = Nothing

        Return key
    End Function

End Class
