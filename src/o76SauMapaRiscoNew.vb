Option Strict Off
Option Explicit On

''' <summary>
''' The company's risk map records (SAU_MAPA_RISCO): branch 0 means every branch, the lotação is a
''' code prefix and cargo "0" means every cargo. MontaSet4 reads the records valid in a period.
''' </summary>
Friend Class o76SauMapaRiscoNew
    Inherits oTabelaBD

    Public CodEmpresa, CodLotacao, CodCargo, CodGrupoRisco, CodRisco, codAgente, GerCodGpsVinculada, PrestServTercTpInscr, PrestServTercNrInscr As String
    Public GerNomeAmbiente, GerDescrAmbiente1, GerDescrAmbiente2, GerDescrAmbiente3, GerDescrAmbiente4, GerDescrAmbiente5, GerDescrAmbiente6 As String
    Public GerDescrAmbiente7, GerDescrAmbiente8, GerDescrAmbiente9, GerDescrAmbiente10, GerDescrAmbiente11, GerDescrAmbiente12, GerDescrAmbiente13 As String
    Public GerDescrAmbiente14, GerDescrAmbiente15, GerDescrAmbiente16, GerDescrAmbiente17, GerDescrAmbiente18, GerDescrAmbiente19, GerDescrAmbiente20 As String
    Public GerDescrAmbiente21, GerDescrAmbiente22, GerDescrAmbiente23, GerDescrAmbiente24 As String
    Public GerDescricaoRisco, GerDescricaoRisco1, GerDescricaoRisco2, GerDescricaoRisco3, GerIntensConcentracao, GerTecnicaUtilizada, GerLimiteTolerancia As String
    Public DataRegistro, GerDataEliminacaoRisco As Object
    Public NroFilial, GerLocalAmbiente, GerEpiNaoUsado, GerProtecaoEpiEpc, HierarquiaMedProtColetiva, Insalubridade, Periculosidade, AposEspecial As Short

    ''' <summary>The number of records MontaSet4 found.</summary>
    Public NrRegistros As Integer

    Public Sub New()
        MyBase.New("SAU_MAPA_RISCO")
    End Sub

    '------------------------------------------------------------------------------------
    'MontaSet4: riscos da empresa vigentes no período (registrados até o fim e não eliminados
    'antes do início); pEmpLotac e pEmpExMed não restringem os registros desta base
    '------------------------------------------------------------------------------------
    Public Sub MontaSet4(ByVal pEmpLotac As String, ByVal pEmpExMed As String, ByVal pDataInicial As Object, ByVal pDataFinal As Object)
        Const ctFiltro As String = " FROM SAU_MAPA_RISCO WHERE CodEmpresa = ? AND DataRegistro <= ? AND (GerDataEliminacaoRisco IS NULL OR GerDataEliminacaoRisco >= ?)"
        NrRegistros = CInt(fComando("SELECT count(*) AS n" & ctFiltro, CodEmpresa, CDate(pDataFinal), CDate(pDataInicial)).Execute().Fields("n").Value)
        sMontaSet("SELECT *" & ctFiltro & " ORDER BY NroFilial, CodLotacao, CodCargo, CodGrupoRisco, CodRisco", CodEmpresa, CDate(pDataFinal), CDate(pDataInicial))
    End Sub

End Class
