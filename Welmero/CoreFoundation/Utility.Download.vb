Namespace Welmero.CoreFoundation
    Partial Public Class Utility
        ''' <summary>A size in bytes as text: 512B, 1.5KB, 2.25MB, 1.02GB.</summary>
        Public Shared Function FormatFileSize(size As Long) As String
            Dim units As String() = {"B", "KB", "MB", "GB", "TB"}
            Dim value As Double = size
            Dim unit As Integer = 0
            Do While value >= 1024 AndAlso unit < units.Length - 1
                value /= 1024
                unit += 1
            Loop
            Return If(unit = 0, size & units(0), value.ToString("0.##", Globalization.CultureInfo.InvariantCulture) & units(unit))
        End Function
    End Class
End Namespace
