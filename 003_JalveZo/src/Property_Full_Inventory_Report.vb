' Exposes the embedded Crystal Reports layout Property_Full_Inventory_Report.rpt as a ReportClass
' subclass with named accessors for its sections and parameters. The overridden ResourceName and
' FullResourceName tell the base class which embedded resource belongs to this report, and
' NewGenerator is pinned to True. All other members are read-only properties that index the base
' class's ReportDefinition.Sections and DataDefinition.ParameterFields collections. These
' accessors hold no state. Their correctness depends entirely on the positions in the .rpt
' matching the hard-coded indices.
Imports System.ComponentModel
Imports CrystalDecisions.CrystalReports.Engine

''' <summary>
''' Holds no data of its own; its behaviour comes from the base class plus the fixed names and
''' positions defined below.
''' </summary>
Public Class Property_Full_Inventory_Report
    Inherits ReportClass
    ''' <summary>
    ''' Calls only the base constructor; no report-specific setup happens here.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' Gives the file-level name of the embedded layout. Because the setter ignores its argument,
    ''' assigning a different name has no effect.
    ''' </summary>
    Public Overrides Property ResourceName() As String
        Get
            ' Return the name of the embedded object, 
            ' which is now the old path
            Return "Property_Full_Inventory_Report.rpt"
        End Get
        Set(ByVal value As String)
            ' Do nothing
        End Set
    End Property
    Public Overrides Property NewGenerator() As Boolean
        Get
            ' Always True; writes are dropped by the empty setter, so this value cannot be changed
            ' from outside.
            Return True
        End Get
        Set(ByVal value As Boolean)
            ' Do nothing
        End Set
    End Property
    Public Overrides Property FullResourceName() As String
        Get
            ' The manifest resource name is this project's root namespace joined to the .rpt file
            ' name. It must be edited in step with any rename of the layout file or the root
            ' namespace, otherwise it points at a missing resource.
            Return "JalveZo.Property_Full_Inventory_Report.rpt"
        End Get
        Set(ByVal Value As String)
            'Do nothing
        End Set
    End Property
    ''' <summary>
    ''' Both attributes hide the property from design-time tools: Browsable(False) removes it from
    ''' the property grid, and Hidden prevents its value from being serialized. The same pair
    ''' decorates every accessor that follows.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property ReportHeaderSection1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' Position 0 of Sections is returned as the report header; only the index ties this
            ' name to a section.
            Return Me.ReportDefinition.Sections(0)
        End Get
    End Property
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property PageHeaderSection1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' Position 1 is returned as the page header.
            Return Me.ReportDefinition.Sections(1)
        End Get
    End Property
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), Browsable(False)> _
    Public ReadOnly Property DetailSection1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' Positions 2 to 8 hold the detail sections.
            Return Me.ReportDefinition.Sections(2)
        End Get
    End Property
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), Browsable(False)> _
    Public ReadOnly Property DetailSection3() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' DetailSection3 reads index 3, but DetailSection2 below reads index 4, so the
            ' numbering in the names does not follow the layout order.
            Return Me.ReportDefinition.Sections(3)
        End Get
    End Property
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), Browsable(False)> _
    Public ReadOnly Property DetailSection2() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(4)
        End Get
    End Property
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), Browsable(False)> _
    Public ReadOnly Property DetailSection4() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' DetailSection4 and DetailSection5 take indices 5 and 6.
            Return Me.ReportDefinition.Sections(5)
        End Get
    End Property
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), Browsable(False)> _
    Public ReadOnly Property DetailSection5() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(6)
        End Get
    End Property
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), Browsable(False)> _
    Public ReadOnly Property DetailSection7() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' DetailSection7 is index 7, and DetailSection6 below is index 8, another pair out of
            ' name order.
            Return Me.ReportDefinition.Sections(7)
        End Get
    End Property
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), Browsable(False)> _
    Public ReadOnly Property DetailSection6() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(8)
        End Get
    End Property
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property ReportFooterSection1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' The report footer precedes the page footer in the collection, at index 9 against 10.
            Return Me.ReportDefinition.Sections(9)
        End Get
    End Property
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property PageFooterSection1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' Index 10 is the last position used, so the layout must contain at least eleven
            ' sections. Reordering sections in the .rpt would make these accessors return
            ' different sections without any change here.
            Return Me.ReportDefinition.Sections(10)
        End Get
    End Property
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_StartDate() As CrystalDecisions.Shared.IParameterField
        Get
            ' Parameter accessors likewise rely only on position within
            ' DataDefinition.ParameterFields, beginning at 0.
            Return Me.DataDefinition.ParameterFields(0)
        End Get
    End Property
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_EndDate() As CrystalDecisions.Shared.IParameterField
        Get
            ' Index 1 sits right after Parameter_StartDate; their relative order in the layout
            ' fixes which field each property returns.
            Return Me.DataDefinition.ParameterFields(1)
        End Get
    End Property
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_ShowDetails() As CrystalDecisions.Shared.IParameterField
        Get
            ' Indices 2 and 3 follow for ShowDetails and Custom_Report_Title.
            Return Me.DataDefinition.ParameterFields(2)
        End Get
    End Property
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_Custom_Report_Title() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(3)
        End Get
    End Property
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_fk_UserToGet() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(4)
        End Get
    End Property
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_fk_User() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(5)
        End Get
    End Property
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_fk_Group() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(6)
        End Get
    End Property
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_Incidents() As CrystalDecisions.Shared.IParameterField
        Get
            ' Index 7 for incidents, with locations at index 8 next.
            Return Me.DataDefinition.ParameterFields(7)
        End Get
    End Property
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_Locations() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(8)
        End Get
    End Property
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_OrderBy() As CrystalDecisions.Shared.IParameterField
        Get
            ' Index 9; every call goes back to the collection, so nothing is cached between reads.
            Return Me.DataDefinition.ParameterFields(9)
        End Get
    End Property
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_Department_Informationrpt_Company_Name() As CrystalDecisions.Shared.IParameterField
        Get
            ' The final index, 10, requires at least eleven declared parameters. Adding a
            ' parameter before this one in the layout moves every later accessor by one position.
            Return Me.DataDefinition.ParameterFields(10)
        End Get
    End Property
End Class
