' Stand-in for HSrvFile, the maker's COM file server; CreateObject makes it by its ProgId. The code
' calls none of its methods.
Namespace HSrvFile

    Public Class ClsSrvFile
    End Class

End Namespace
