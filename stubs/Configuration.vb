' Stand-in for the maker's configuration library: only the return codes of its parameter reads.
Namespace Configuration

    Public Enum CRCfgRetorno
        crCfgOK = 0
    End Enum

End Namespace
