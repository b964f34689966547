Namespace Welmero.CoreFoundation
    ''' <summary>The program's fixed look: the grid background colour schemes.</summary>
    Partial Public Class Config
        Public Shared ReadOnly BgColors As DictionaryEntry() = {New DictionaryEntry("Classic", Drawing.Color.FromArgb(&HF0, &HF0, &HF0)), New DictionaryEntry("White", Drawing.Color.White)}
    End Class
End Namespace
