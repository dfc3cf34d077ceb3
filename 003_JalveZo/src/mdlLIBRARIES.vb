''' <summary>
''' Shared, application-wide fields for the NetScanW and NetScanWex library classes, one per class;
''' the Ex set has no Ocr field. All are Public and start as Nothing until assigned.
''' </summary>
Module mdlLIBRARIES
    Public m_BarCode As NetScanW.CBarCodeClass
    Public m_Image As NetScanW.CImageClass
    Public m_Ocr As NetScanW.COcrClass
    Public m_Passport As NetScanW.CPassportClass
    Public m_IdData As NetScanW.IdDataClass
    Public m_MagLib As NetScanW.MagLibClass
    Public m_SLib As NetScanW.SLibExClass
   
    Public m_BarCodeEx As NetScanWex.CBarCodeClass
    Public m_ImageEx As NetScanWex.CImageClass
    Public m_PassportEx As NetScanWex.CPassportClass
    Public m_IdDataEx As NetScanWex.IdDataClass
    Public m_MagLibEx As NetScanWex.MagLibClass
    Public m_SLibEx As NetScanWex.SLibExClass
    
End Module
