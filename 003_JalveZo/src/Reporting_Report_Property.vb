' Gives an embedded Crystal Reports layout a typed ReportClass wrapper: constant resource names
' and a generator flag, plus read-only properties that fetch sections and the single parameter by
' fixed zero-based position. Nothing is cached; each access reads the inherited ReportDefinition
' or DataDefinition. Seven sections, at positions 0 through 6, and one parameter at 0 are mapped.
Imports System
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine

Public Class Reporting_Report_Property
    Inherits ReportClass
    
    Public Sub New()
    End Sub
    
    Public Overrides Property ResourceName() As String
        Get
            ' File name without the namespace; the empty setter ignores assignments.
            Return "Reporting_Report_Property.rpt"
        End Get
        Set
            ' Do nothing
        End Set
    End Property
    
    Public Overrides Property NewGenerator() As Boolean
        Get
            ' Always True; sets are ignored.
            Return True
        End Get
        Set
            'Do nothing
        End Set
    End Property
    
    ''' <summary>
    ''' Must equal the embedded resource name, the JalveZo namespace plus the file name, or the
    ''' layout is not found at load.
    ''' </summary>
    Public Overrides Property FullResourceName() As String
        Get
            Return "JalveZo.Reporting_Report_Property.rpt"
        End Get
        Set
            ' do nothing
        End Set
    End Property
    
    ''' <summary>
    ''' Hidden from property grids and from designer serialization, like every section and parameter
    ''' property in this class.
    ''' </summary>
    <System.ComponentModel.Browsable(false), _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property ReportHeaderSection1() As Section
        Get
            Return Me.ReportDefinition.Sections(0)
        End Get
    End Property
    
    <System.ComponentModel.Browsable(false), _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property ReportHeaderSection2() As Section
        Get
            ' Positions follow the layout's section order: two report headers at 0 and 1, the page
            ' header at 2, and a single detail section at 3.
            Return Me.ReportDefinition.Sections(1)
        End Get
    End Property
    
    <System.ComponentModel.Browsable(false), _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property PageHeaderSection1() As Section
        Get
            Return Me.ReportDefinition.Sections(2)
        End Get
    End Property
    
    <System.ComponentModel.Browsable(false), _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property DetailSection1() As Section
        Get
            Return Me.ReportDefinition.Sections(3)
        End Get
    End Property
    
    <System.ComponentModel.Browsable(false), _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property ReportFooterSection1() As Section
        Get
            Return Me.ReportDefinition.Sections(4)
        End Get
    End Property
    
    <System.ComponentModel.Browsable(false), _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property ReportFooterSection2() As Section
        Get
            ' Report footers at 4 and 5 and the page footer at 6 end the list of seven sections.
            Return Me.ReportDefinition.Sections(5)
        End Get
    End Property
    
    <System.ComponentModel.Browsable(false), _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property PageFooterSection1() As Section
        Get
            Return Me.ReportDefinition.Sections(6)
        End Get
    End Property
    
    <System.ComponentModel.Browsable(false), _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_REPORTID() As IParameterField
        Get
            ' Sole parameter, at position 0; its value is set by the caller, not here.
            Return Me.DataDefinition.ParameterFields(0)
        End Get
    End Property
End Class
