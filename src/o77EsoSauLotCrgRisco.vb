Option Strict Off
Option Explicit On

''' <summary>
''' The eSocial work environments by risk (ESO_SAU_LOT_CRG_RISCO) that the risk-map generators
''' write: one row per branch, lotação, cargo, environment code, risk group, risk and record date,
''' with the original risk record's key (*Orig). Each public field is a column.
''' </summary>
Friend Class o77EsoSauLotCrgRisco
    Inherits oTabelaBD

    Public CodEmpresa, CodLotacao, CodCargo, CodAmbiente, CodGrupoRisco, CodRisco, NomeAmbiente As String
    Public DescrAmbiente0, DescrAmbiente1, DescrAmbiente2, DescrAmbiente3, DescrAmbiente4, DescrAmbiente5, DescrAmbiente6, DescrAmbiente7 As String
    Public DescrAmbiente8, DescrAmbiente9, DescrAmbiente10, DescrAmbiente11, DescrAmbiente12, DescrAmbiente13, DescrAmbiente14, DescrAmbiente15 As String
    Public DescrAmbiente16, DescrAmbiente17, DescrAmbiente18, DescrAmbiente19, DescrAmbiente20, DescrAmbiente21, DescrAmbiente22, DescrAmbiente23 As String
    Public dscFatRisc1, dscFatRisc2, dscFatRisc3, dscFatRisc4, NrInscr, codLotacaoAmbiente, CodFtRiscoAmb, eficaciaEpc, IntConc, tecMedicao As String
    Public GerLimiteTolerancia, HierarquiaMedProtColetiva, Insalubridade, Periculosidade, AposentEsp, CodFtRiscoInsPer, CodFtRiscoApEsp As String
    Public CodEmpresaOrig, codLotacaoOrig, CodCargoOrig, CodGrupoRiscoOrig, CodRiscoOrig As String
    Public DataRegistro, DataEliminacaoRisco, DataRegistroOrig As Object
    Public NroFilial, NroFilialOrig, LocalAmbiente, TpInscr, UtilizaEPC, UtilizaEPI As Short
    Public IntConcVlrDbl As Double

    Public Sub New()
        MyBase.New("ESO_SAU_LOT_CRG_RISCO", "CodEmpresa", "NroFilial", "CodLotacao", "CodCargo", "CodAmbiente", "CodGrupoRisco", "CodRisco", "DataRegistro")
    End Sub

    '------------------------------------------------------------------------------------
    'BuscaChaveAmb: verifica se o ambiente já existe na empresa (S-1060)
    '------------------------------------------------------------------------------------
    Public Function BuscaChaveAmb() As Boolean
        BuscaChaveAmb = Not fComando("SELECT 1 FROM ESO_SAU_LOT_CRG_RISCO WHERE CodEmpresa = ? AND CodAmbiente = ?", CodEmpresa, CodAmbiente).Execute().EOF
        ' The environment is then included with Salva(1).
        BuscaChave()
    End Function

    '------------------------------------------------------------------------------------
    'Exclui: exclui os ambientes da empresa e os seus equipamentos
    '------------------------------------------------------------------------------------
    Public Sub Exclui()

        On Error GoTo Erro_Exclui

        fComando("DELETE FROM ESO_SAU_LOT_CRG_RS_EPI WHERE CodEmpresa = ?", CodEmpresa).Execute()
        fComando("DELETE FROM ESO_SAU_LOT_CRG_RISCO WHERE CodEmpresa = ?", CodEmpresa).Execute()
        mRetorno = 0
        Exit Sub

Erro_Exclui:
        Call CR77Lib.oErr.CR_ExibeErros(Err.Number, Err.Description, 16, "Método: Exclui", 0)
        mRetorno = 2

    End Sub

End Class
