Partial Class frmFile
    Inherits obroTor.frmFileBase

End Class
