Option Strict Off
Option Explicit On

''' <summary>
''' The EPI/EPC equipment of a work environment's risk (ESO_SAU_LOT_CRG_RS_EPI), by company,
''' environment, risk group, risk and equipment. Each public field is a column.
''' </summary>
Friend Class o77EsoSauLotCrgRsEpi
    Inherits oTabelaBD

    Public CodEmpresa, CodAmbiente, CodGrupoRisco, CodRisco, CodEquipamento, CodAgente As String
    Public ESeficaciaEpi, ESeficaciaEpc, NroCA, ESdscEpc, ESdscEpi1, ESdscEpi2, ESdscEpi3, ESdscEpi4 As String
    Public ESReqEPIMedProtecao, ESReqEPICodFuncionamento, ESReqEPIPrazoValidade, ESReqEPIPeriodoTroca, ESReqEPIHigienizacao, ESReqEPIManutencao, ESReqEPIUsoIninterrupto As String
    Public EStpEpiEpc As Short

    Public Sub New()
        MyBase.New("ESO_SAU_LOT_CRG_RS_EPI", "CodEmpresa", "CodAmbiente", "CodGrupoRisco", "CodRisco", "CodEquipamento")
    End Sub

End Class
