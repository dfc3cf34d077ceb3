' Stand-in for CrystalDecisions.Shared (Crystal Reports): only the types and members the project uses.
' The report engine stand-in (CrystalDecisions.CrystalReports.Engine) reads these options.

Namespace CrystalDecisions.Shared

    Public Enum ExportFormatType
        NoFormat = 0
        CrystalReport = 1
        RichText = 2
        WordForWindows = 3
        Excel = 4
        PortableDocFormat = 5
        HTML32 = 6
        HTML40 = 7
        ExcelRecord = 8
        Text = 9
        CharacterSeparatedValues = 10
        TabSeperatedText = 11
        EditableRTF = 12
        Xml = 13
        RPTR = 14
        ExcelWorkbook = 15
    End Enum

    Public Enum ExportDestinationType
        NoDestination = 0
        DiskFile = 1
        ExchangeFolder = 2
        MicrosoftMail = 3
    End Enum

    Public Enum PaperOrientation
        DefaultPaperOrientation = 0
        Portrait = 1
        Landscape = 2
    End Enum

    Public Enum ReportObjectKind
        FieldObject = 1
        TextObject = 2
        LineObject = 3
        BoxObject = 4
        SubreportObject = 5
        PictureObject = 8
        ChartObject = 9
        CrossTabObject = 10
        FieldHeadingObject = 16
    End Enum

    Public Class ConnectionInfo
        Public Property ServerName As String = ""
        Public Property DatabaseName As String = ""
        Public Property UserID As String = ""
        Public Property Password As String = ""
    End Class

    Public Class TableLogOnInfo
        Public Property ConnectionInfo As New ConnectionInfo
    End Class

    Public Class DiskFileDestinationOptions
        Public Property DiskFileName As String
    End Class

    Public Class ExportOptions
        Public Property ExportFormatType As ExportFormatType = ExportFormatType.NoFormat
        Public Property ExportDestinationType As ExportDestinationType = ExportDestinationType.NoDestination
        Public Property DestinationOptions As Object
    End Class

    ''' <summary>What a viewer passes to a cached report when it asks for its cache key.</summary>
    Public Class RequestContext
    End Class

    ''' <summary>A report's parameter field, as the typed reports' accessors return it.</summary>
    Public Interface IParameterField
    End Interface

End Namespace
