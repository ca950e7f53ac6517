''' <summary>The five risk-map generators of F_LEGAIS, run from the menu, and the options the start loads.</summary>
Public Class MapaRiscosTests
    Inherits TesteBase

    ''' <summary>
    ''' Seeds one company with two branches and three collaborators: Ana (15) in branch 1 with cargo
    ''' 10, Bruno (27) in branch 2 with cargo 20, and Caio (30) in branch 1 with cargo 11. Ana and
    ''' Caio sit in lotação 0101 and Bruno in 0102, both under lotação 01. GPS 2 carries a tomador
    ''' CNPJ, and branch 2 also has a value in its last FILIAL column.
    ''' </summary>
    Public Sub New()
        Sql("INSERT INTO EMPRESA VALUES ('1', 'Empresa Teste', '1')")
        Sql("INSERT INTO FILIAL VALUES ('1', 1, 'Matriz', 0, '12345678000195', '', ''), ('1', 2, 'Obra', 0, '12345678000276', '', '98765432100011')")
        Sql("INSERT INTO MATRICULA_EXTERNA (mteCodPessoa, mteCodEmpresa, mteNroFilial, mteNomeExtenso, mteCandidato, mteUltSituacao) VALUES (15, '1', 1, 'Ana', 0, '1'), (27, '1', 2, 'Bruno', 0, '1'), (30, '1', 1, 'Caio', 0, '1')")
        Sql("INSERT INTO PESSOA_FIS_FUNC (pffCodPessoa, pffCodCargo) VALUES (15, '10'), (27, '20'), (30, '11')")
        Sql("INSERT INTO PESSOA_FUNC (pfuCodPessoa, pfuCodLotacao) VALUES (15, '0101'), (27, '0102'), (30, '0101')")
        Sql("INSERT INTO LOTACAO VALUES ('1', '01', 'Fábrica', 0), ('1', '0101', 'Montagem', 0), ('1', '0102', 'Pintura', NULL), ('1', '02', 'Escritório', 0)")
        Sql("INSERT INTO GRPS (CodEmpresa, CodGRPS, ESTipoRecolhimento, CodCEIRecolhCEI, CodCAEPF, CodCgcTomador, ESTipoEmpresaTomador) VALUES ('1', 1, 1, '', '', '', ''), ('1', 2, 5, '123456789012', '', '11222333000181', '1')")
        Sql("INSERT INTO OPCAO_MODULO VALUES (7, 14, '2'), (7, 15, '2')")
        ' R1 is registered with branch 0, lotação '01' and cargo '0', and the expected results
        ' show it spread over every branch, sub-lotação and cargo. R2 is tied to one exact branch,
        ' lotação and cargo, with GPS 2 and GerLocalAmbiente 2. R1's intensity '85,5' uses a
        ' decimal comma.
        Sql("INSERT INTO SAU_MAPA_RISCO (CodEmpresa, NroFilial, CodLotacao, CodCargo, CodGrupoRisco, CodRisco, DataRegistro, codAgente, GerCodGpsVinculada, GerLocalAmbiente, GerNomeAmbiente, GerDescrAmbiente1, GerEpiNaoUsado, GerProtecaoEpiEpc, GerIntensConcentracao, Insalubridade, AposEspecial) VALUES " &
            "('1', 0, '01', '0', 'G1', 'R1', '2024-01-10', '01.01.001', '1', 1, 'Linha', 'Ruído contínuo', 0, 2, '85,5', 1, 0), " &
            "('1', 2, '0102', '20', 'G2', 'R2', '2024-01-15', '02.01.002', '2', 2, 'Cabine', 'Solventes', 3, 0, 'X', 0, 1), " &
            "('1', 1, '02', '10', 'G3', 'R3', '2023-01-01', '03.01.001', '1', 1, 'Antigo', '', 0, 0, '', 0, 0)")
        ' R3's elimination date falls before the January 2024 period, and no expected result
        ' contains R3, so an eliminated risk produces nothing.
        Sql("UPDATE SAU_MAPA_RISCO SET GerDataEliminacaoRisco = '2023-12-31' WHERE CodRisco = 'R3'")
        ' Gives R1 two pieces of equipment, E1 with tpEpiEpc 1 and a CA number, and E2 with
        ' tpEpiEpc 2. Every R1 environment copies both, which is where the 18 rows come from (9 ×
        ' 2).
        Sql("INSERT INTO SAU_MP_RS_EQP (CodEmpresa, NroFilial, CodLotacao, CodCargo, CodGrupoRisco, CodRisco, DataRegistro, codEquipamento, tpEpiEpc, ESEficaciaEpiEpc, NroCaEpi, Denominacao) VALUES " &
            "('1', 0, '01', '0', 'G1', 'R1', '2024-01-10', 'E1', 1, 1, '12345', 'Protetor auricular'), ('1', 0, '01', '0', 'G1', 'R1', '2024-01-10', 'E2', 2, 2, '', 'Enclausuramento')")
    End Sub

    ''' <summary>Runs a generator from the menu answering its questions in order.</summary>
    Private Sub Gera(ByVal titulo As String, ByVal ParamArray respostas() As String)
        ' Each prompt the generator raises is answered with the next queued value. If more prompts
        ' come than answers, Dequeue throws; if fewer come, the count check below fails. The
        ' answer list must therefore match the generator's prompt sequence exactly.
        Dim fila As New Queue(Of String)(respostas)
        PrivSoc30.Pergunta = Function(texto, t) fila.Dequeue()
        PrivSoc30.CriaJanelaPrincipal()
        ' Clicks every item whose caption matches the title, so the generator runs inside the main
        ' window the way the menu starts it.
        For Each item As ToolStripMenuItem In CR77LibView.FMDI.mnuTelas.DropDownItems
            If item.Text = titulo Then item.PerformClick()
        Next
        Assert.Equal(0, fila.Count)
        ' The generator's own window must be closed once the run ends, whether it succeeds, stops
        ' on a check or is cancelled.
        Assert.DoesNotContain(Application.OpenForms.Cast(Of Form)(), Function(j) j.Text = "Mapa de Riscos Detalhado")
    End Sub

    Private Function Ambientes() As List(Of String)
        Dim r As New List(Of String)
        ' Sorting by environment and then risk keeps the list order stable, so it can be compared
        ' to a literal array.
        Dim rs As ADODB.Recordset = Sql("SELECT CodAmbiente, CodRisco, TpInscr, NrInscr, codLotacaoAmbiente FROM ESO_SAU_LOT_CRG_RISCO ORDER BY CodAmbiente, CodRisco")
        Do While Not rs.EOF
            ' Fields are joined with single spaces, so an empty field leaves two spaces in a row
            ' and an empty last field leaves a trailing space, as in the expected strings.
            r.Add(rs("CodAmbiente").Value & " " & rs("CodRisco").Value & " " & rs("TpInscr").Value & " " & rs("NrInscr").Value & " " & rs("codLotacaoAmbiente").Value)
            rs.MoveNext()
        Loop
        Return r
    End Function

    <Fact>
    Public Sub NDE012018V2_ExpandsBranchesLotacoesAndCargos_WithRegistrationRuleA_AndTheEquipment()
        ' This stale row from a nonexistent branch is missing from the expected list, so a run
        ' replaces what the table held before.
        Sql("INSERT INTO ESO_SAU_LOT_CRG_RISCO (CodEmpresa, NroFilial, CodLotacao, CodCargo, CodAmbiente, CodGrupoRisco, CodRisco, DataRegistro) VALUES ('1', 9, 'x', 'x', 'velho', 'G', 'R', '2020-01-01')")
        Gera("Mapa de Riscos Detalhado - NDE 01/2018 V2", "7", "01/01/2024", "31/01/2024", "1", "")
        ' Codes are a 4-digit branch, the lotação, "_" and the cargo. R1 expands to lotações 0101,
        ' 0102 and 01 in each branch, crossed with that branch's cargos: 3 × {10, 11} in branch 1
        ' plus 3 × {20} in branch 2 gives 9 rows, each with TpInscr 1 and the branch CNPJ. R2 is
        ' the tenth row, and in this mode it has TpInscr 0, no number, and keeps lotação 0102.
        Assert.Equal({"00010101_10 R1 1 12345678000195 ", "00010101_11 R1 1 12345678000195 ", "00010102_10 R1 1 12345678000195 ", "00010102_11 R1 1 12345678000195 ",
                      "000101_10 R1 1 12345678000195 ", "000101_11 R1 1 12345678000195 ",
                      "00020101_20 R1 1 12345678000276 ", "00020102_20 R1 1 12345678000276 ", "00020102_20 R2 0  0102", "000201_20 R1 1 12345678000276 "}, Ambientes())
        ' 9 R1 environments × 2 equipment rows = 18.
        Assert.Equal(18, Conta("ESO_SAU_LOT_CRG_RS_EPI", "CodRisco = 'R1'"))
        Dim epi As ADODB.Recordset = Sql("SELECT * FROM ESO_SAU_LOT_CRG_RS_EPI WHERE CodAmbiente = '00010101_10' AND CodEquipamento = 'E1'")
        ' E1's efficacy flag 1 is written as "S", and its CA number is copied unchanged.
        Assert.Equal("S", epi("ESeficaciaEpi").Value)
        Assert.Equal("12345", epi("NroCA").Value)
        Dim amb As ADODB.Recordset = Sql("SELECT * FROM ESO_SAU_LOT_CRG_RISCO WHERE CodAmbiente = '00010101_10'")
        ' R1's source row has GerProtecaoEpiEpc 2, and both usage flags come out as 2.
        Assert.Equal(2L, amb("UtilizaEPC").Value)
        Assert.Equal(2L, amb("UtilizaEPI").Value)
        ' R1's Insalubridade 1 is mapped to this risk-factor code.
        Assert.Equal("1", amb("CodFtRiscoInsPer").Value)
        ' The text '85,5' is parsed with its comma as the decimal separator into the double 85.5.
        Assert.Equal(85.5, amb("IntConcVlrDbl").Value)
        ' GerDescrAmbiente1 from the map is stored in DescrAmbiente0.
        Assert.Equal("Ruído contínuo", amb("DescrAmbiente0").Value)
    End Sub

    <Fact>
    Public Sub S1060Mode_InsertsEachEnvironmentOnce_WithoutEquipment()
        ' The final answer "S-1060" selects a mode that stores each environment code once. R1 and
        ' R2 share 00020102_20, so 10 combinations become 9 rows, and no equipment is copied.
        Gera("Mapa de Riscos Detalhado - eSocial 2.5", "7", "01/01/2024", "31/01/2024", "1", "S-1060")
        Assert.Equal(9, Conta("ESO_SAU_LOT_CRG_RISCO"))
        Assert.Equal(0, Conta("ESO_SAU_LOT_CRG_RS_EPI"))
    End Sub

    <Fact>
    Public Sub ESocial25_SetsTheEpcEfficacy()
        Gera("Mapa de Riscos Detalhado - eSocial 2.5", "7", "01/01/2024", "31/01/2024", "1", "")
        ' Without "S-1060" the same run writes all 10 risk rows.
        Assert.Equal(10, Conta("ESO_SAU_LOT_CRG_RISCO"))
        Assert.Equal("S", Sql("SELECT eficaciaEpc FROM ESO_SAU_LOT_CRG_RISCO WHERE CodRisco = 'R1'")("eficaciaEpc").Value)
        ' R2's source row has GerProtecaoEpiEpc 0, and this version stores 1 for it.
        Assert.Equal(1L, Sql("SELECT UtilizaEPC FROM ESO_SAU_LOT_CRG_RISCO WHERE CodRisco = 'R2'")("UtilizaEPC").Value)
    End Sub

    <Fact>
    Public Sub ESocial30_WritesOnlyTheCombinationsOfTheListedCollaborators_AndAPlaceWithoutGpsTakesNoOtherRegistration()
        ' R4 sits at place 2 and points to GPS '9', which has no GRPS row, so its environment gets
        ' TpInscr 0, no number and no lotação.
        Sql("INSERT INTO SAU_MAPA_RISCO (CodEmpresa, NroFilial, CodLotacao, CodCargo, CodGrupoRisco, CodRisco, DataRegistro, codAgente, GerCodGpsVinculada, GerLocalAmbiente, GerNomeAmbiente) VALUES ('1', 2, '0102', '20', 'G2', 'R4', '2024-01-20', '02.01.003', '9', 2, 'Pátio')")
        ' The answer "15,27" restricts the run to Ana's and Bruno's combinations, so Caio's cargo
        ' 11 is left out. R2 takes GPS 2's tomador CNPJ in this version.
        Gera("Mapa de Riscos Detalhado - eSocial 3.0", "7", "01/01/2024", "31/01/2024", "1", "15,27")
        Assert.Equal({"00010101_10 R1 1 12345678000195 ", "00020102_20 R1 1 12345678000276 ", "00020102_20 R2 1 11222333000181 ", "00020102_20 R4 0  "}, Ambientes())
        ' A run with an empty list replaces the earlier result, and its row count differs from the
        ' listed run's four.
        Gera("Mapa de Riscos Detalhado - eSocial 3.0", "7", "01/01/2024", "31/01/2024", "1", "")
        Assert.Equal(5, Conta("ESO_SAU_LOT_CRG_RISCO"))
    End Sub

    <Fact>
    Public Sub Detalhado_UsesRegistrationRuleB_TheTomadorOfAThirdPartyPlace_AndCancelKeepsTheMap()
        ' This generator asks one question fewer, so only four answers are queued.
        Gera("Mapa de Riscos Detalhado - Detalhado", "7", "01/01/2024", "31/01/2024", "1")
        Assert.Equal(10, Conta("ESO_SAU_LOT_CRG_RISCO"))
        ' Under this rule R2's third-party place takes the tomador CNPJ from GPS 2. The NDE V2
        ' rule left R2 without a number.
        Assert.Equal("11222333000181", Sql("SELECT NrInscr FROM ESO_SAU_LOT_CRG_RISCO WHERE CodRisco = 'R2'")("NrInscr").Value)
        Assert.Equal("12345678000195", Sql("SELECT NrInscr FROM ESO_SAU_LOT_CRG_RISCO WHERE CodAmbiente = '000101_10'")("NrInscr").Value)
        ' Answering Nothing cancels the run, and the 10 rows from the previous run are still there
        ' afterwards.
        Gera("Mapa de Riscos Detalhado - Detalhado", "7", "01/01/2024", "31/01/2024", Nothing)
        Assert.Equal(10, Conta("ESO_SAU_LOT_CRG_RISCO"))
    End Sub

    <Fact>
    Public Sub NDE012018_UsesRuleB_AndACompanyWithoutCnpjTakesTheCaepf()
        ' With "2" as the final answer, the branch 2 environment gets the value from FILIAL's last
        ' column and TpInscr 3 instead of the CNPJ.
        Gera("Mapa de Riscos Detalhado - NDE 01/2018", "7", "01/01/2024", "31/01/2024", "2")
        Assert.Equal("98765432100011", Sql("SELECT NrInscr FROM ESO_SAU_LOT_CRG_RISCO WHERE CodAmbiente = '000201_20'")("NrInscr").Value)
        Assert.Equal(3L, Sql("SELECT TpInscr FROM ESO_SAU_LOT_CRG_RISCO WHERE CodAmbiente = '000201_20'")("TpInscr").Value)
    End Sub

    <Fact>
    Public Sub TheChecks_StopTheRunWithTheirMessage()
        ' No map row falls within a 2020 period, so the first check stops the run.
        Gera("Mapa de Riscos Detalhado - Detalhado", "7", "01/01/2020", "31/01/2020", "1")
        Assert.Equal("Não há mapa de riscos a ser processado para esta competência!", Mensagens.Last())

        ' Each following setup passes the earlier checks and fails a later one. Here R2 points to
        ' branch 5, which FILIAL does not have, and the message names company/branch.
        Sql("UPDATE SAU_MAPA_RISCO SET NroFilial = 5 WHERE CodRisco = 'R2'")
        Gera("Mapa de Riscos Detalhado - Detalhado", "7", "01/01/2024", "31/01/2024", "1")
        Assert.Equal("Filial não cadastrada! Emp./Filial: 1/5", Mensagens.Last())

        ' Once R2 and Bruno's cargo are removed, the run stops at the cargo check.
        Sql("DELETE FROM SAU_MAPA_RISCO WHERE CodRisco = 'R2'; DELETE FROM PESSOA_FIS_FUNC WHERE pffCodPessoa = 27")
        Gera("Mapa de Riscos Detalhado - Detalhado", "7", "01/01/2024", "31/01/2024", "1")
        Assert.Equal("Não há cargos para o mapa de riscos a ser processado para esta competência!", Mensagens.Last())

        ' With no collaborators at all, the branch check stops the run.
        Sql("DELETE FROM MATRICULA_EXTERNA")
        Gera("Mapa de Riscos Detalhado - Detalhado", "7", "01/01/2024", "31/01/2024", "1")
        Assert.Equal("Não há filiais para o mapa de riscos a ser processado para esta competência!", Mensagens.Last())
    End Sub

    <Fact>
    Public Sub AnOtherPlaceWithoutAGps_StopsWhenGlobalParameter2IsNot1()
        ' Global parameter 2 set to '2' and the removal of GPS 2 leave R2's third-party place
        ' without a GPS, so the run stops with a message naming R2's full key.
        Sql("INSERT INTO ESO_PARAMETRO_GLOBAL VALUES (2, '2'); DELETE FROM GRPS WHERE CodGRPS = 2")
        Gera("Mapa de Riscos Detalhado - NDE 01/2018 V2", "7", "01/01/2024", "31/01/2024", "1", "")
        Assert.StartsWith("Não há GPS vinculada a este ambiente! Emp./Filial/Lotação/Cargo/GrpRisco/Risco: 1/2/0102/20/G2/R2", Mensagens.Last())
    End Sub

    <Fact>
    Public Sub TheStart_LoadsTheOptionsOfModule19()
        Sql("INSERT INTO OPCAO_MODULO VALUES (19, 0, '3')")
        ' Inicia reads module 19's options. Option 0 with value '3' becomes the Short 3 in
        ' IdComposicaoMatricula, and the person register object gets created.
        PrivSoc30.Inicia(Banco, "1", "ADMIN")
        Assert.Equal(3S, F_LEGAIS.L_Opcoes.IdComposicaoMatricula)
        Assert.NotNull(F_LEGAIS.oCadPes)
    End Sub
End Class
