' Stand-in for the suite's GSafe library: the component only creates its global object.
Namespace GSafe
    Public Class GSGlobal
    End Class
End Namespace
