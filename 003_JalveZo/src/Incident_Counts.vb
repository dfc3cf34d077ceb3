''' <summary>
''' Ties the embedded Incident_Counts.rpt layout to a typed .NET report class and adds a cache
''' component that creates instances of it. Incident_Counts inherits the Crystal Reports ReportClass
''' and names the embedded resource to load through ResourceName and FullResourceName. Its read-only
''' shortcuts then fetch report sections and parameter fields by fixed position from
''' ReportDefinition and DataDefinition. CachedIncident_Counts implements ICachedReport, so a
''' Crystal cache or viewer builds the report through CreateReport and reads fixed cache settings
''' whose setters drop any value. Every positional shortcut depends on the .rpt keeping the section
''' and parameter order coded here.
''' </summary>
Public Class Incident_Counts
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass


    ''' <summary>
    ''' Short name of the embedded report file. The setter throws the value away, so the getter
    ''' always returns this constant whatever a caller or designer assigns.
    ''' </summary>
    Public Overrides Property ResourceName() As String
        Get
            Return "Incident_Counts.rpt"
        End Get
        Set(ByVal value As String)
            ' Do nothing
        End Set
    End Property

    ''' <summary>
    ''' Replaces the base ReportClass flag with a constant True. Assignments are dropped, so the
    ''' flag cannot be turned off on one instance.
    ''' </summary>
    Public Overrides Property NewGenerator() As Boolean
        Get
            Return true
        End Get
        Set(ByVal value As Boolean)
            ' Do nothing
        End Set
    End Property

    ''' <summary>
    ''' Full manifest name: the JalveZo namespace prefix plus the file name. If the root namespace
    ''' or the resource name changes, this string and ResourceName must be changed to match, or the
    ''' report resource will not be located.
    ''' </summary>
    Public Overrides Property FullResourceName() As String
        Get
            Return "JalveZo.Incident_Counts.rpt"
        End Get
        Set(ByVal value As String)
            ' Do nothing
        End Set
    End Property

    ''' <summary>
    ''' The two attributes hide this property from the property grid and keep the designer from
    ''' writing it into serialized code. Each read goes straight to the loaded ReportDefinition, and
    ''' nothing is stored in a field. The name does not give the position: Section3 is index 0, the
    ''' first section.
    ''' </summary>
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section3() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections.Item(0)
        End Get
    End Property

    ''' <summary>
    ''' Index 1. Section accessors return whatever section sits at their position, so adding,
    ''' deleting or reordering sections in the .rpt retargets them without any error at compile
    ''' time.
    ''' </summary>
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property ReportHeaderSection1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections.Item(1)
        End Get
    End Property

    ''' <summary>
    ''' Index 2, although the name says 1. In this class, the number in a name never tells you where
    ''' the section lies.
    ''' </summary>
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections.Item(2)
        End Get
    End Property

    ''' <summary>
    ''' Group headers fill indexes 3 to 6 in the name order 3, 4, 1, 2. Use the index, not the
    ''' suffix, to find how deeply a group is nested.
    ''' </summary>
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property GroupHeaderSection3() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections.Item(3)
        End Get
    End Property

    ''' <summary>
    ''' Index 4. This is the second group header in report order.
    ''' </summary>
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property GroupHeaderSection4() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections.Item(4)
        End Get
    End Property

    ''' <summary>
    ''' Index 5. GroupHeaderSection1 comes third among the headers even though its name says first.
    ''' </summary>
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property GroupHeaderSection1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections.Item(5)
        End Get
    End Property

    ''' <summary>
    ''' Index 6. This is the last group header before Section5 and the detail band.
    ''' </summary>
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property GroupHeaderSection2() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections.Item(6)
        End Get
    End Property

    ''' <summary>
    ''' Index 7. It sits between the group headers (3 to 6) and DetailSection1 (8).
    ''' </summary>
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section5() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections.Item(7)
        End Get
    End Property

    ''' <summary>
    ''' Index 8. This is the single detail section, and it separates the header block from the
    ''' footer block at 9 to 12.
    ''' </summary>
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property DetailSection1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections.Item(8)
        End Get
    End Property

    ''' <summary>
    ''' Group footers fill indexes 9 to 12 in the name order 1, 3, 2, 4, so footer names do not
    ''' mirror the header order 3, 4, 1, 2 either.
    ''' </summary>
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property GroupFooterSection1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections.Item(9)
        End Get
    End Property

    ''' <summary>
    ''' Index 10. This is the second footer after the detail band.
    ''' </summary>
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property GroupFooterSection3() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections.Item(10)
        End Get
    End Property

    ''' <summary>
    ''' Index 11. This is the third group footer.
    ''' </summary>
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property GroupFooterSection2() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections.Item(11)
        End Get
    End Property

    ''' <summary>
    ''' Index 12. This is the last group footer before the closing sections.
    ''' </summary>
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property GroupFooterSection4() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections.Item(12)
        End Get
    End Property

    ''' <summary>
    ''' Index 13. Section12 is the second-to-last section in spite of its number.
    ''' </summary>
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section12() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections.Item(13)
        End Get
    End Property

    ''' <summary>
    ''' Index 14. This is the last of the 15 sections (0 to 14) this class exposes.
    ''' </summary>
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section2() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections.Item(14)
        End Get
    End Property

    ''' <summary>
    ''' Parameter fields are also looked up by position in DataDefinition.ParameterFields, not by
    ''' name. The 19 accessors cover indexes 0 to 18, and adding or reordering parameters in the
    ''' .rpt shifts every accessor after the change.
    ''' </summary>
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_StartDate() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields.Item(0)
        End Get
    End Property

    ''' <summary>
    ''' Index 1. It comes right after StartDate.
    ''' </summary>
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_EndDate() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields.Item(1)
        End Get
    End Property

    ''' <summary>
    ''' Index 2.
    ''' </summary>
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_Show_Details() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields.Item(2)
        End Get
    End Property

    ''' <summary>
    ''' Index 3.
    ''' </summary>
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_Custom_Report_Title() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields.Item(3)
        End Get
    End Property

    ''' <summary>
    ''' Index 4. fk_UserToGet, fk_User and fk_Group sit at consecutive positions 4, 5 and 6.
    ''' </summary>
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_fk_UserToGet() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields.Item(4)
        End Get
    End Property

    ''' <summary>
    ''' Index 5.
    ''' </summary>
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_fk_User() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields.Item(5)
        End Get
    End Property

    ''' <summary>
    ''' Index 6.
    ''' </summary>
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_fk_Group() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields.Item(6)
        End Get
    End Property

    ''' <summary>
    ''' Index 7. It is followed by Locations at 8.
    ''' </summary>
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_Incidents() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields.Item(7)
        End Get
    End Property

    ''' <summary>
    ''' Index 8. This is the last position that matches the day-of-week report's parameter layout
    ''' before the four parameters only this report has.
    ''' </summary>
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_Locations() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields.Item(8)
        End Get
    End Property

    ''' <summary>
    ''' Index 9. This is the first of four parameters (9 to 12) that Incident_Counts_by_Day_of_Week
    ''' lacks. That is why later shared parameters sit four places higher here: SecondaryLocation is
    ''' 13 here and 9 there.
    ''' </summary>
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_Use_Short_Incident_Types() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields.Item(9)
        End Get
    End Property

    ''' <summary>
    ''' Index 10.
    ''' </summary>
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_GraphType() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields.Item(10)
        End Get
    End Property

    ''' <summary>
    ''' Index 11.
    ''' </summary>
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_Show_Group_By() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields.Item(11)
        End Get
    End Property

    ''' <summary>
    ''' Index 12. This is the last of the four parameters found only in this report.
    ''' </summary>
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_IncidentCountsPerGraph() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields.Item(12)
        End Get
    End Property

    ''' <summary>
    ''' Index 13. The shared parameters start again here, four positions higher than in the
    ''' day-of-week report.
    ''' </summary>
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_SecondaryLocation() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields.Item(13)
        End Get
    End Property

    ''' <summary>
    ''' Index 14.
    ''' </summary>
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_IsFieldInterview() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields.Item(14)
        End Get
    End Property

    ''' <summary>
    ''' Index 15.
    ''' </summary>
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_Activities() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields.Item(15)
        End Get
    End Property

    ''' <summary>
    ''' Index 16.
    ''' </summary>
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_Show_Synopsis() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields.Item(16)
        End Get
    End Property

    ''' <summary>
    ''' Index 17.
    ''' </summary>
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_ReportType() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields.Item(17)
        End Get
    End Property

    ''' <summary>
    ''' Index 18. This is the last parameter, and the accessor name is kept exactly as declared.
    ''' </summary>
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_Department_Informationrpt_Company_Name() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields.Item(18)
        End Get
    End Property

End Class


''' <summary>
''' ToolboxBitmap loads report.bmp from the assembly that defines ExportOptions, which gives this
''' component the Crystal report icon in the designer toolbox.
''' </summary>
<Global.System.Drawing.ToolboxBitmap(GetType(CrystalDecisions.Shared.ExportOptions), "report.bmp")> _
Public Class CachedIncident_Counts
    Inherits System.ComponentModel.Component
    Implements CrystalDecisions.ReportSource.ICachedReport

    ''' <summary>
    ''' Always reports True to the cache. Assignments are ignored, so a caller cannot turn caching
    ''' off through this property.
    ''' </summary>
    Public Overridable Property IsCacheable() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.IsCacheable
        Get
            Return True
        End Get
        Set(ByVal value As Boolean)
            ' do nothing
        End Set
    End Property

    ''' <summary>
    ''' Fixed at False. As with the other settings, the setter has no effect.
    ''' </summary>
    Public Overridable Property ShareDBLogonInfo() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.ShareDBLogonInfo
        Get
            Return False
        End Get
        Set(ByVal value As Boolean)
            ' do nothing
        End Set
    End Property

    ''' <summary>
    ''' Takes the cache lifetime from the library's DEFAULT_TIMEOUT constant instead of a value
    ''' chosen here.
    ''' </summary>
    Public Overridable Property CacheTimeOut() As System.TimeSpan Implements CrystalDecisions.ReportSource.ICachedReport.CacheTimeOut
        Get
            Return CrystalDecisions.ReportSource.CachedReportConstants.DEFAULT_TIMEOUT
        End Get
        Set(ByVal value As System.TimeSpan)
            ' do nothing
        End Set
    End Property

    ''' <summary>
    ''' Builds a new Incident_Counts on each call rather than reusing one. When it is called, and
    ''' what happens to the result, is up to the caching caller.
    ''' </summary>
    Public Overridable Function CreateReport() As CrystalDecisions.CrystalReports.Engine.ReportDocument Implements CrystalDecisions.ReportSource.ICachedReport.CreateReport
        Dim Incident_Counts_Report As Incident_Counts = New Incident_Counts()
        ' Gives the report this component's Site so both live in the same host container. When the
        ' component is not sited, Site is Nothing, and the report gets Nothing too.
        Incident_Counts_Report.Site = Site
        Return Incident_Counts_Report
    End Function

    ''' <summary>
    ''' Returns Nothing for every request and never reads request, so no request-specific key comes
    ''' from here.
    ''' </summary>
    Public Overridable Function GetCustomizedCacheKey(ByVal request As CrystalDecisions.Shared.RequestContext) As String Implements CrystalDecisions.ReportSource.ICachedReport.GetCustomizedCacheKey
        Dim key As String = Nothing

        Return key
    End Function

End Class
