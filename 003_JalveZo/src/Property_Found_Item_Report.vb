' Wraps the Crystal Reports layout embedded as Property_Found_Item_Report.rpt in a ReportClass
' subclass, so callers can reach its sections and parameter fields through named properties. The
' base ReportClass receives the layout's identity from the overridden ResourceName,
' FullResourceName and NewGenerator properties. Every section or parameter property indexes a
' collection that the base class exposes. The class keeps no state of its own: each accessor reads
' ReportDefinition or DataDefinition again on every call. The hard-coded positions must therefore
' match the order of sections and parameters inside the .rpt.
Imports System.ComponentModel
Imports CrystalDecisions.CrystalReports.Engine

''' <summary>
''' Declares no fields; everything specific to this report comes from the overridden name properties
''' and the positional accessors.
''' </summary>
Public Class Property_Found_Item_Report
    Inherits ReportClass
    ''' <summary>
    ''' Only delegates to the ReportClass constructor, so a new instance starts with whatever the
    ''' base class sets up.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' Supplies the short name of the embedded layout; the setter discards any assigned value, so
    ''' every read returns the literal below.
    ''' </summary>
    Public Overrides Property ResourceName() As String
        Get
            ' Return the name of the embedded object, 
            ' which is now the old path
            Return "Property_Found_Item_Report.rpt"
        End Get
        Set(ByVal value As String)
            ' Do nothing
        End Set
    End Property
    Public Overrides Property NewGenerator() As Boolean
        Get
            ' Fixed at True; the empty setter throws away assignments, so the base class always
            ' reads the same value.
            Return True
        End Get
        Set(ByVal value As Boolean)
            ' Do nothing
        End Set
    End Property
    Public Overrides Property FullResourceName() As String
        Get
            ' The root namespace followed by the file name forms the manifest resource name.
            ' Renaming the .rpt or changing the project's root namespace without editing this
            ' literal leaves it naming a resource that does not exist.
            Return "JalveZo.Property_Found_Item_Report.rpt"
        End Get
        Set(ByVal Value As String)
            'Do nothing
        End Set
    End Property
    ''' <summary>
    ''' Browsable(False) keeps the property out of the property grid, and Hidden stops designer
    ''' serialization; every section and parameter accessor below carries the same pair.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property ReportHeaderSection1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' Returns whatever section sits at position 0; the index, not the property name,
            ' decides which section comes back.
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
            ' Detail sections fill positions 2 through 8.
            Return Me.ReportDefinition.Sections(2)
        End Get
    End Property
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), Browsable(False)> _
    Public ReadOnly Property DetailSection3() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' The numbers in the names do not track positions: DetailSection3 reads index 3, while
            ' DetailSection2, defined next, reads index 4.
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
            ' DetailSection4 maps to index 5 and DetailSection5 to index 6.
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
            ' DetailSection7 and DetailSection6 are again swapped relative to their names, at
            ' index 7 and index 8.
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
            ' The report footer is at index 9, ahead of the page footer, and a loop over Sections
            ' meets them in that order.
            Return Me.ReportDefinition.Sections(9)
        End Get
    End Property
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property PageFooterSection1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' Index 10 is the highest used, so every section lookup assumes the layout holds at
            ' least eleven sections in this order. Adding or moving a section in the .rpt shifts
            ' what these accessors return.
            Return Me.ReportDefinition.Sections(10)
        End Get
    End Property
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_StartDate() As CrystalDecisions.Shared.IParameterField
        Get
            ' Parameters are also fetched purely by position in DataDefinition.ParameterFields,
            ' starting at 0.
            Return Me.DataDefinition.ParameterFields(0)
        End Get
    End Property
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_EndDate() As CrystalDecisions.Shared.IParameterField
        Get
            ' Index 1, directly after Parameter_StartDate; swapping the two in the layout would
            ' swap what these two accessors return.
            Return Me.DataDefinition.ParameterFields(1)
        End Get
    End Property
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_ShowDetails() As CrystalDecisions.Shared.IParameterField
        Get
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
            ' Indices 7 and 8 are read for the incidents and locations parameters.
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
            ' Index 9; like every accessor here it is read afresh on each call, and no parameter
            ' is cached.
            Return Me.DataDefinition.ParameterFields(9)
        End Get
    End Property
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_Department_Informationrpt_Company_Name() As CrystalDecisions.Shared.IParameterField
        Get
            ' This is the highest parameter index, so the layout must declare at least eleven
            ' parameter fields. Inserting one earlier in the list would move this accessor onto a
            ' different field.
            Return Me.DataDefinition.ParameterFields(10)
        End Get
    End Property
End Class
