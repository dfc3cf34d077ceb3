''' <summary>
''' Holds what one printable report needs: a display name, a report type, an export format and a
''' Hashtable of named settings. Every instance gets a new Guid when it is constructed. The
''' two-argument constructor chains to the parameterless one, so the Guid and an empty settings
''' table exist before name and type are set. Settings cannot be replaced, but callers add entries
''' to the table it returns.
''' </summary>
<Serializable()> Public Class PrintableReportCrit
    Private _name As String
    Private _id As Guid
    Private _reportType As PrintableReportType
    Private _exportFormat As PrintableReportExportFormat
    Private _settings As Hashtable

    Public Property Name() As String
        Get
            Return _name
        End Get
        Set(ByVal Value As String)
            _name = Value
        End Set
    End Property

    Public Property Id() As Guid
        Get
            Return _id
        End Get
        Set(ByVal Value As Guid)
            _id = Value
        End Set
    End Property

    Public ReadOnly Property Settings() As Hashtable
        Get
            Return _settings
        End Get
    End Property

    Public Property ReportType() As PrintableReportType
        Get
            Return _reportType
        End Get
        Set(ByVal Value As PrintableReportType)
            _reportType = Value
        End Set
    End Property

    Public Property ExportFormat() As PrintableReportExportFormat
        Get
            Return _exportFormat
        End Get
        Set(ByVal Value As PrintableReportExportFormat)
            _exportFormat = Value
        End Set
    End Property

    Public Sub New()
        _id = Guid.NewGuid()
        _settings = New Hashtable
    End Sub

    Public Sub New(ByVal name As String, ByVal reportType As PrintableReportType)
        Me.New()

        _name = name
        _reportType = reportType
    End Sub

End Class
