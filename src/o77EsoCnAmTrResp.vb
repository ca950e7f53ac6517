Option Strict Off
Option Explicit On

''' <summary>The people responsible for the environmental records of an imported S-2240 (ESO_CN_AM_TR_RESP).</summary>
Friend Class o77EsoCnAmTrResp
    Inherits o77EsoSSTRegistro

    Public CodAmbiente, cpfResp, dscOC, nrOcRegAmb, ufOcRegAmb, observacao1, observacao2, observacao3, Observacao4 As String
    Public ideOC As Short

    Public Sub New()
        MyBase.New("ESO_CN_AM_TR_RESP", "DataGeracao", "HoraGeracao", "CodEmpresa", "NroFilial", "chvIdentificacao", "CodAmbiente", "cpfResp")
    End Sub

End Class
