Namespace Welmero.Device
    Public Enum HouseArrestType
        VendContainer
        Documents
    End Enum
End Namespace
