' Stand-in for the device library.
Namespace Welmero.Device
    Public Enum HouseArrestType
        VendContainer
        Documents
    End Enum
End Namespace
