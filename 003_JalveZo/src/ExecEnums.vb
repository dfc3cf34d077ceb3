''' <summary>
''' Enumerations of the report pages.
''' </summary>
Public Class ExecEnums

    ''' <summary>
    ''' The fk_ItemType a digital media item is stored under; the report's own media use 107, as
    ''' the report menu's media link does.
    ''' </summary>
    Public Enum DigitalMediaType
        CaseReportMain = 107
    End Enum

End Class
