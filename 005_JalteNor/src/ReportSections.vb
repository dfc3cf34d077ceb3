''' <summary>
''' Section codes with None as 0; the rest are distinct ids between 1000 and 1042, listed out of
''' numeric order.
''' </summary>
Public Enum ReportSections
    None = 0
    ReportContact = 1000
    AddAnimal = 1041
    AddAgencyRep = 1042
    ReportVehicle = 1002
    ReportProperty = 1001
    ReportExternalAgency = 1033
    ReportDigitalMedia = 1006
    ReportSupplements = 1010
    ReportTasks = 1011
    ReportClery = 1035
    ReportCustomFields = 1039
End Enum
