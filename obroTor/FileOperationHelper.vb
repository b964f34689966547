Public Class FileOperationHelper
End Class
