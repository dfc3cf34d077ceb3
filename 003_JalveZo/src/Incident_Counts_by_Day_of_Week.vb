''' <summary>
''' Ties the embedded Incident_Counts_by_Day_of_Week.rpt layout to a typed .NET report class and
''' adds a cache component that creates instances of it. The report class inherits ReportClass,
''' names its embedded resource, and exposes sections and parameter fields by fixed position in
''' ReportDefinition and DataDefinition. CachedIncident_Counts_by_Day_of_Week implements
''' ICachedReport, returning constant cache settings and building a new report in CreateReport. The
''' positional accessors are only right while the .rpt keeps this exact order of 13 sections and 15
''' parameters.
''' </summary>
Public Class Incident_Counts_by_Day_of_Week
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass


    ''' <summary>
    ''' Short name of the embedded report. The setter discards assignments, so the getter always
    ''' returns this constant.
    ''' </summary>
    Public Overrides Property ResourceName() As String
        Get
            Return "Incident_Counts_by_Day_of_Week.rpt"
        End Get
        Set(ByVal value As String)
            ' Do nothing
        End Set
    End Property

    ''' <summary>
    ''' Constant True that overrides the base ReportClass flag. Assignments have no effect.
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
    ''' Full manifest name: the JalveZo prefix plus the file name. It must be changed together with
    ''' ResourceName if the resource is renamed or the root namespace changes.
    ''' </summary>
    Public Overrides Property FullResourceName() As String
        Get
            Return "JalveZo.Incident_Counts_by_Day_of_Week.rpt"
        End Get
        Set(ByVal value As String)
            ' Do nothing
        End Set
    End Property

    ''' <summary>
    ''' Hidden from the property grid and from designer serialization. Each read fetches the section
    ''' from the live ReportDefinition by index. Section3 is index 0, the first section, whatever
    ''' its name implies.
    ''' </summary>
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section3() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections.Item(0)
        End Get
    End Property

    ''' <summary>
    ''' Index 1. Unlike Incident_Counts, which puts ReportHeaderSection1 at index 1, this report has
    ''' no section with that name.
    ''' </summary>
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections.Item(1)
        End Get
    End Property

    ''' <summary>
    ''' Group headers occupy indexes 2 to 4 in the name order 2, 3, 1. Go by the index, not the
    ''' suffix, to know the nesting order.
    ''' </summary>
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property GroupHeaderSection2() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections.Item(2)
        End Get
    End Property

    ''' <summary>
    ''' Index 3. This is the middle group header.
    ''' </summary>
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property GroupHeaderSection3() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections.Item(3)
        End Get
    End Property

    ''' <summary>
    ''' Index 4. This is the last group header, even though its name says 1.
    ''' </summary>
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property GroupHeaderSection1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections.Item(4)
        End Get
    End Property

    ''' <summary>
    ''' Index 5. It sits between the group headers and the detail bands.
    ''' </summary>
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section5() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections.Item(5)
        End Get
    End Property

    ''' <summary>
    ''' Index 6. This is the first of two consecutive detail sections at 6 and 7.
    ''' </summary>
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property DetailSection1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections.Item(6)
        End Get
    End Property

    ''' <summary>
    ''' Index 7. This second detail band is not found in Incident_Counts, which has only one detail
    ''' section.
    ''' </summary>
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property DetailSection2() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections.Item(7)
        End Get
    End Property

    ''' <summary>
    ''' Group footers occupy indexes 8 to 10 in the name order 1, 3, 2, which differs from the
    ''' header order 2, 3, 1.
    ''' </summary>
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property GroupFooterSection1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections.Item(8)
        End Get
    End Property

    ''' <summary>
    ''' Index 9. This is the middle group footer.
    ''' </summary>
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property GroupFooterSection3() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections.Item(9)
        End Get
    End Property

    ''' <summary>
    ''' Index 10. This is the last group footer before the closing sections.
    ''' </summary>
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property GroupFooterSection2() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections.Item(10)
        End Get
    End Property

    ''' <summary>
    ''' Index 11. This is the second-to-last section.
    ''' </summary>
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section4() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections.Item(11)
        End Get
    End Property

    ''' <summary>
    ''' Index 12. This is the last of the 13 sections (0 to 12) exposed here.
    ''' </summary>
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section2() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections.Item(12)
        End Get
    End Property

    ''' <summary>
    ''' Parameters are fetched by position in DataDefinition.ParameterFields. The 15 accessors cover
    ''' indexes 0 to 14, so inserting a parameter in the .rpt shifts every accessor after it.
    ''' </summary>
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_StartDate() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields.Item(0)
        End Get
    End Property

    ''' <summary>
    ''' Index 1.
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
    ''' Index 4. fk_UserToGet, fk_User and fk_Group are consecutive at positions 4, 5 and 6, the
    ''' same as in Incident_Counts.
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
    ''' Index 7.
    ''' </summary>
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_Incidents() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields.Item(7)
        End Get
    End Property

    ''' <summary>
    ''' Index 8. This is the last position shared one-for-one with Incident_Counts.
    ''' </summary>
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_Locations() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields.Item(8)
        End Get
    End Property

    ''' <summary>
    ''' Index 9. Incident_Counts puts four extra parameters before this one, so its
    ''' SecondaryLocation is at 13. The two reports' indexes for the same parameter name cannot be
    ''' swapped for each other.
    ''' </summary>
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_SecondaryLocation() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields.Item(9)
        End Get
    End Property

    ''' <summary>
    ''' Index 10.
    ''' </summary>
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_IsFieldInterview() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields.Item(10)
        End Get
    End Property

    ''' <summary>
    ''' Index 11.
    ''' </summary>
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_Activities() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields.Item(11)
        End Get
    End Property

    ''' <summary>
    ''' Index 12.
    ''' </summary>
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_Show_Synopsis() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields.Item(12)
        End Get
    End Property

    ''' <summary>
    ''' Index 13.
    ''' </summary>
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_ReportType() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields.Item(13)
        End Get
    End Property

    ''' <summary>
    ''' Index 14. This is the last parameter, and the accessor name is kept exactly as declared.
    ''' </summary>
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_Department_Informationrpt_Company_Name() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields.Item(14)
        End Get
    End Property

End Class


''' <summary>
''' ToolboxBitmap takes report.bmp from the assembly that defines ExportOptions, which gives this
''' component the Crystal report icon in the toolbox.
''' </summary>
<Global.System.Drawing.ToolboxBitmap(GetType(CrystalDecisions.Shared.ExportOptions), "report.bmp")> _
Public Class CachedIncident_Counts_by_Day_of_Week
    Inherits System.ComponentModel.Component
    Implements CrystalDecisions.ReportSource.ICachedReport

    ''' <summary>
    ''' Constant True. Setting the property has no effect.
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
    ''' Always returns False, and assignments are dropped.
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
    ''' Uses the library's DEFAULT_TIMEOUT constant as the cache lifetime.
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
    ''' Creates a new Incident_Counts_by_Day_of_Week on every call rather than handing back a shared
    ''' instance.
    ''' </summary>
    Public Overridable Function CreateReport() As CrystalDecisions.CrystalReports.Engine.ReportDocument Implements CrystalDecisions.ReportSource.ICachedReport.CreateReport
        Dim Incident_Counts_by_Day_of_Week_Report As Incident_Counts_by_Day_of_Week = New Incident_Counts_by_Day_of_Week()
        ' Passes along this component's Site, which is Nothing when the component is not sited in
        ' a container.
        Incident_Counts_by_Day_of_Week_Report.Site = Site
        Return Incident_Counts_by_Day_of_Week_Report
    End Function

    ''' <summary>
    ''' Always returns Nothing and never reads request, so no request-specific key is supplied for
    ''' this report.
    ''' </summary>
    Public Overridable Function GetCustomizedCacheKey(ByVal request As CrystalDecisions.Shared.RequestContext) As String Implements CrystalDecisions.ReportSource.ICachedReport.GetCustomizedCacheKey
        Dim key As String = Nothing

        Return key
    End Function

End Class
