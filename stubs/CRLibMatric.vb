' Stand-in for CRLibMatric, the maker's module that starts the person selector with the settings
' in CR77Lib.MATRIC.
Public Module CRLibMatric

    Public Function CR_fStartMATRIC(ByVal pSeletor As CRSelMat80.CRMATR) As Boolean
        pSeletor.Carrega(CR77Lib.MATRIC.Situacao = 1)
        Return True
    End Function

End Module
