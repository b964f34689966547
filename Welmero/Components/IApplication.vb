Namespace Welmero.Components
    Public Interface IApplication
    End Interface
End Namespace
