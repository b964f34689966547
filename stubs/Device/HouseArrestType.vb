' Stand-in for the device library's kinds of app container access (house arrest).
Namespace Welmero.Device
    Public Enum HouseArrestType
        VendContainer
        Documents
    End Enum
End Namespace
