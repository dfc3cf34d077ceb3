''' <summary>
''' Serializable identifiers for printable report kinds (Clery, trespasser, key ring and permit
''' reports); None is zero.
''' </summary>
<Serializable()> _
Public Enum PrintableReportType As integer
    None = 0
    AnnualClery = 1
    CleryPublicLog = 2
    GroupActiveTrespasser = 3
    KeyRingHistory = 4
    KeyRingStatus = 5
    PermitType = 6
    PermitNumber = 7
    PermitOfficer = 8
    PermitLostOrStolen = 9
    PermitExpiring = 10
    PermitViolation = 11
End Enum
