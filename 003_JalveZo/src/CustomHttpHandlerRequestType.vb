''' <summary>
''' Request kinds a custom HTTP handler can receive; numbering starts at 1, so zero matches no
''' member.
''' </summary>
Public Enum CustomHttpHandlerRequestType
    OnlineReportingGetComplaint = 1
    OnlineReportingSaveComplaint = 2
    OnlineVisitorSave = 3
    VisitorRegistrationImageSave = 4
    ConnectionCheck = 5
    UploadSyncFile = 6
    OnlinePermitTypeAmountGet = 7
    OnlinePermitRegistrationSave = 8
    ImageGet = 9
    CardScannerImageSave = 10
    TrafficStopImageSave = 11
End Enum
