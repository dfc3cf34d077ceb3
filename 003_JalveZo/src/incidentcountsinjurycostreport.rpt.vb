Option Strict Off
Option Explicit On

Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports System
Imports System.ComponentModel

''' <summary>
''' Typed wrapper for the injury cost report. All section and parameter accessors are positional and
''' stay valid only while the .rpt keeps its layout and parameter order.
''' </summary>
Public Class Incident_Counts_Injury_Cost_Report
    Inherits ReportClass

    ''' <summary>
    ''' The constructor adds nothing of its own; the report-specific values this class supplies come
    ''' only from the overridden properties below.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' The setters on these three properties discard assigned values.
    ''' </summary>
    Public Overrides Property ResourceName() As String
        Get
            ' This is the plain file name, without the namespace prefix that FullResourceName
            ' adds, so the file-name part of both strings has to be kept identical when renaming.
            Return "Incident_Counts_Injury_Cost_Report.rpt"
        End Get
        Set(ByVal value As String)
            ' Do nothing
        End Set
    End Property

    Public Overrides Property NewGenerator() As Boolean
        Get
            ' This is fixed at True for every instance: because the setter ignores assignments,
            ' reading it back after assigning False still yields True.
            Return True
        End Get
        Set(ByVal value As Boolean)
            ' Do nothing
        End Set
    End Property
    ''' <summary>
    ''' Unlike ResourceName, this value carries the root namespace; both getters return constants,
    ''' so neither depends on any instance state.
    ''' </summary>
    Public Overrides Property FullResourceName() As String
        Get
            ' Must match the manifest name of the embedded .rpt, namespace included. Renaming the
            ' namespace or the file needs this string changed too.
            Return "JalveZo.Incident_Counts_Injury_Cost_Report.rpt"
        End Get
        Set(ByVal value As String)
            ' Do nothing
        End Set
    End Property

    ''' <summary>
    ''' Fifteen sections, 0 to 14. The page footer is last, after the report footer.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property ReportHeaderSection1() As Section
        Get
            ' Each section getter looks the section up again on every call and caches nothing, so
            ' it reflects whatever definition is loaded at that moment; of the fifteen, index 0 is
            ' the report header and 14 the page footer.
            Return Me.ReportDefinition.Sections(0)
        End Get
    End Property

    ''' <summary>
    ''' The attributes on this and every other accessor hide it from the designer's property grid
    ''' and keep the designer from serializing it into generated code, so these properties are
    ''' reached only from code.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property PageHeaderSection1() As Section
        Get
            Return Me.ReportDefinition.Sections(1)
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property GroupHeaderSection1() As Section
        Get
            ' Indices 2 and 3 hold the two group headers, with GroupHeaderSection1 first; the
            ' group footers sit at 11 and 12 in the same numbering order, after all seven detail
            ' sections.
            Return Me.ReportDefinition.Sections(2)
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property GroupHeaderSection2() As Section
        Get
            Return Me.ReportDefinition.Sections(3)
        End Get
    End Property

    ''' <summary>
    ''' Seven detail sections occupy indices 4 to 10. Their numbers do not follow index order:
    ''' DetailSection6 is 5 and DetailSection2 is 6, so go by the index.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property DetailSection1() As Section
        Get
            ' Worked mapping for the detail sections, from index 4 upward: DetailSection1, 6, 2,
            ' 5, 4, 3, 7. For example, DetailSection3 resolves to index 9, not 6, and
            ' DetailSection5 to 7.
            Return Me.ReportDefinition.Sections(4)
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property DetailSection6() As Section
        Get
            Return Me.ReportDefinition.Sections(5)
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property DetailSection2() As Section
        Get
            Return Me.ReportDefinition.Sections(6)
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property DetailSection5() As Section
        Get
            Return Me.ReportDefinition.Sections(7)
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property DetailSection4() As Section
        Get
            Return Me.ReportDefinition.Sections(8)
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property DetailSection3() As Section
        Get
            Return Me.ReportDefinition.Sections(9)
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property DetailSection7() As Section
        Get
            ' DetailSection7 is the last detail section, at index 10; a section added to the .rpt
            ' before this point would shift it and every accessor after it by one without any
            ' error here.
            Return Me.ReportDefinition.Sections(10)
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property GroupFooterSection1() As Section
        Get
            Return Me.ReportDefinition.Sections(11)
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property GroupFooterSection2() As Section
        Get
            Return Me.ReportDefinition.Sections(12)
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property ReportFooterSection1() As Section
        Get
            ' The report footer at 13 precedes the page footer at 14, so code that walks the
            ' sections by ascending index meets the report footer first.
            Return Me.ReportDefinition.Sections(13)
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property PageFooterSection1() As Section
        Get
            Return Me.ReportDefinition.Sections(14)
        End Get
    End Property

    ''' <summary>
    ''' Twelve parameters, 0 to 11, in the same order as the cost report. Two are named differently,
    ''' though: ShowDetails and CustomTitle here, Show_Details and Custom_Report_Title there. Code
    ''' written against one wrapper's property names will not compile against the other for these
    ''' two.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Parameter_StartDate() As IParameterField
        Get
            ' Each parameter getter likewise re-reads DataDefinition.ParameterFields by position,
            ' and the property name plays no part in the lookup, so a renamed parameter in the
            ' .rpt still resolves while a reordered one silently maps to a different field.
            Return Me.DataDefinition.ParameterFields(0)
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Parameter_EndDate() As IParameterField
        Get
            ' StartDate and EndDate sit at 0 and 1; nothing in this class checks that the start is
            ' not after the end.
            Return Me.DataDefinition.ParameterFields(1)
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Parameter_ShowDetails() As IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(2)
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Parameter_CustomTitle() As IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(3)
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Parameter_fk_UserToGet() As IParameterField
        Get
            ' fk_UserToGet at 4 and fk_User at 5 are adjacent and separately indexed; swapping the
            ' two accessors would bind each value to the other parameter without any error.
            Return Me.DataDefinition.ParameterFields(4)
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Parameter_fk_User() As IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(5)
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Parameter_fk_Group() As IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(6)
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Parameter_Incidents() As IParameterField
        Get
            ' Incidents, Locations and SecondaryLocation occupy 7, 8 and 9 in that order.
            Return Me.DataDefinition.ParameterFields(7)
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Parameter_Locations() As IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(8)
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Parameter_SecondaryLocation() As IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(9)
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Parameter_Show_Synopsis() As IParameterField
        Get
            ' Show_Synopsis keeps an underscore in its name, unlike ShowDetails at index 2, so the
            ' naming of these accessors is not uniform and callers must use each name as written.
            Return Me.DataDefinition.ParameterFields(10)
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Parameter_Department_Informationrpt_Company_Name() As IParameterField
        Get
            ' Index 11 is the highest position any accessor here reads; a parameter added after it
            ' in the .rpt would have no typed accessor and could be reached only through
            ' ParameterFields directly.
            Return Me.DataDefinition.ParameterFields(11)
        End Get
    End Property

End Class
