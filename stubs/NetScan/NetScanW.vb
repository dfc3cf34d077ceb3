' Stand-in for the NetScanW card scanner library. The code only declares fields of these types
' (mdlLIBRARIES) and never creates or calls them, and no scanner can be attached here, so the
' classes have no members.
Namespace NetScanW

    Public Class CBarCodeClass
    End Class

    Public Class CImageClass
    End Class

    Public Class COcrClass
    End Class

    Public Class CPassportClass
    End Class

    Public Class IdDataClass
    End Class

    Public Class MagLibClass
    End Class

    Public Class SLibExClass
    End Class

End Namespace
