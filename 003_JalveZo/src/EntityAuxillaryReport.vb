''' <summary>
''' Base of the entity reports that host the entity subreports (AddressesReport reads it as its
''' ParentReport): the DataSet whose tables the subreports print and the kind of report they are
''' part of.
''' </summary>
Public Class EntityAuxillaryReport
    Inherits DataDynamics.ActiveReports.ActiveReport

    Private _uberdataset As DataSet
    Private _reporttype As EntityReportType

    Public Property UberDataset() As DataSet
        Get
            Return _uberdataset
        End Get
        Set(ByVal Value As DataSet)
            _uberdataset = Value
        End Set
    End Property

    Public Property ReportType() As EntityReportType
        Get
            Return _reporttype
        End Get
        Set(ByVal Value As EntityReportType)
            _reporttype = Value
        End Set
    End Property

End Class
