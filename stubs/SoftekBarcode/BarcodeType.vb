' Stand-in for SoftekBarcodeMakerLib2.BarcodeType: the two symbologies the code draws.
Public Enum BarcodeType
    CODE_39_Normal = 0
    Interleaved_2_of_5 = 1
End Enum
