' Stand-in for CR_IntegraSoc_S, the maker's eSocial integration library: the module L_LIB with the
' privilege keys and the globals an opener sets before opening a screen.
Namespace CR_IntegraSoc_S

    ''' <summary>The privilege keys of the screens.</summary>
    Public Class ChavesPrivilegio
        Public PagDiver As String = "PagDiver"
        Public CadBenPrev As String = "CadBenPrev"
        Public Processo As String = "Processo"
        Public RegPrelim As String = "RegPrelim"
        Public CadIniVinc As String = "CadIniVinc"
        Public Admissao As String = "Admissao"
        Public TrabSVinc As String = "TrabSVinc"
        Public AdmPrelim As String = "AdmPrelim"
        Public AltCad As String = "AltCad"
    End Class

    Public Module L_LIB
        Public P_Priv As New ChavesPrivilegio
        ''' <summary>How f77ProcessoCadastroEdita opens: 0 a new process, other the process below.</summary>
        Public P_eprModoAbre As Short
        Public P_eprNroFilial As Short
        Public P_eprNrProcesso As String = ""
    End Module

End Namespace
