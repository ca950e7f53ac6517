Option Strict Off
Option Explicit On

''' <summary>How a data class saves a row: ERT_ARQUIVO includes a new one (Salva 1).</summary>
Friend Enum eTipoRegistro
    ERT_ARQUIVO = 1
End Enum

''' <summary>Which branches o76Filial reads: SomenteAtivas the enabled ones (9 every one).</summary>
Friend Enum eFilialEnum
    SomenteAtivas = 0
End Enum

''' <summary>How oGRPS reads a GPS: AcessoDireto by its code.</summary>
Friend Enum eTiposAcessoGrupo
    AcessoDireto = 1
End Enum

''' <summary>The eSocial contract types.</summary>
Friend Enum TipoContratoESocial
    Indeterminado = 1
    Determinado = 2
End Enum

''' <summary>How the benefit classes save: SalvaPadrao includes (1), SalvaEvtExcl alters a row marked excluded (2).</summary>
Friend Enum enumSalvaCriterio
    SalvaPadrao = 1
    SalvaEvtExcl = 2
End Enum
