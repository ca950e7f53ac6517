Option Strict Off
Option Explicit On

''' <summary>The harmful agents of an imported S-2240 (ESO_CN_AM_TR_RISCO).</summary>
Friend Class o77EsoCnAmTrRisco
    Inherits o77EsoSSTRegistro

    Public CodAmbiente, codAgente, dscFatRisc1, dscFatRisc2, dscFatRisc3, dscFatRisc4, intensidConcentracao, limTolerancia, unMed, tecMedicao As String
    Public utilizacaoEPC, eficaciaEpc, utilizacaoEPI As String
    ''' <summary>
    ''' A NULL in these Short columns reads back as 0, so 0 cannot be told apart from a missing
    ''' value.
    ''' </summary>
    Public CodGrupoRisco, CodRisco, tpAval As Short

    Public Sub New()
        ' Rows are matched on all seven columns, so each agent of one environment of a run's
        ' worker is its own row.
        MyBase.New("ESO_CN_AM_TR_RISCO", "DataGeracao", "HoraGeracao", "CodEmpresa", "NroFilial", "chvIdentificacao", "CodAmbiente", "codAgente")
    End Sub

End Class
