' Stand-in for HExecVB6DLL20, the maker's COM server of VB6 helper methods; CreateObject makes it
' by its ProgId. The code calls none of its methods.
Namespace HExecVB6DLL20

    Public Class clsMetodosVB6
    End Class

End Namespace
