Option Strict Off
Option Explicit On

''' <summary>The EPI/EPC equipment of a risk map record (SAU_MP_RS_EQP), by the record's key.</summary>
Friend Class oSauMpRsEqp
    Inherits oTabelaBD

    Public CodEmpresa, CodLotacao, CodCargo, CodGrupoRisco, CodRisco, codEquipamento, NroCaEpi, Denominacao As String
    Public DescrEquipamento1, DescrEquipamento2, DescrEquipamento3, DescrEquipamento4 As String
    Public ESReqEPIMedProtecao, ESReqEPICodFuncionamento, ESReqEPIPrazoValidade, ESReqEPIPeriodoTroca, ESReqEPIHigienizacao, ESReqEPIManutencao, ESReqEPIUsoIninterrupto As String
    ''' <summary>
    ''' MontaSet applies CDate to DataRegistro before the query runs, so DataRegistro must already
    ''' hold a Date or dd/mm/yyyy text.
    ''' </summary>
    Public DataRegistro As Object
    Public NroFilial, tpEpiEpc, ESEficaciaEpiEpc As Short

    Public Sub New()
        MyBase.New("SAU_MP_RS_EQP")
    End Sub

    '------------------------------------------------------------------------------------
    'MontaSet: equipamentos do registro do mapa de riscos
    '------------------------------------------------------------------------------------
    Public Sub MontaSet()
        ' The first row is loaded, and LeProximo then walks the rest in codEquipamento order until
        ' Retorno is 1. When no row matches, every field is emptied except the seven searched by.
        sMontaSet("SELECT * FROM SAU_MP_RS_EQP WHERE CodEmpresa = ? AND NroFilial = ? AND CodLotacao = ? AND CodCargo = ? AND CodGrupoRisco = ? AND CodRisco = ? AND DataRegistro = ? ORDER BY codEquipamento", _
            CodEmpresa, NroFilial, CodLotacao, CodCargo, CodGrupoRisco, CodRisco, CDate(DataRegistro))
    End Sub

End Class
