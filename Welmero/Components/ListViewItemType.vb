Namespace Welmero.Components
    ''' <summary>What a list item stands for (its Tag); an item with no Tag counts as a file.</summary>
    Public Enum ListViewItemType
        File
        Folder
    End Enum
End Namespace
