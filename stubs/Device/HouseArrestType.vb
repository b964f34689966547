' Stand-in for the device library's app container kinds.
Namespace Welmero.Device
    Public Enum HouseArrestType
        VendContainer
        Documents
    End Enum
End Namespace
