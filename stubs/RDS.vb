' Stand-in for RDS, Microsoft's Remote Data Services type library: only the type DataSpace, which
' the code declares and never uses.
Namespace RDS

    Public Class DataSpace
    End Class

End Namespace
