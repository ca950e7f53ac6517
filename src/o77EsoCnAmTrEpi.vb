Option Strict Off
Option Explicit On

''' <summary>The EPIs of an agent of an imported S-2240 (ESO_CN_AM_TR_EPI), by their order in the file.</summary>
Friend Class o77EsoCnAmTrEpi
    Inherits o77EsoSSTRegistro

    Public CodAmbiente, codAgente, CodEquipamento, caEPI, dscEpi1, dscEpi2, dscEpi3, dscEpi4, eficaciaEPI As String
    Public medProtecao, condFuncionamento, usoIninterrupto, prazoValidade, periodicTroca, higienizacao As String
    Public CodGrupoRisco, CodRisco As Short

    Public Sub New()
        MyBase.New("ESO_CN_AM_TR_EPI", "DataGeracao", "HoraGeracao", "CodEmpresa", "NroFilial", "chvIdentificacao", "CodAmbiente", "codAgente", "CodEquipamento")
    End Sub

End Class
