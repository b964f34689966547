' Declares seven Download115Type values, numbered consecutively from zero through six.
Imports System
Imports System.Web
Imports System.Windows.Forms
Imports System.Runtime.CompilerServices

Public Enum Download115Type
    Telecom = 0
    Unicom = 1
    Backup = 2
    CNC = 3
    UDown = 4
    Homekong = 5
    Others = 6
End Enum
