' Expands source risk-map records (o76SauMapaRiscoNew) into per-ambiente rows saved through
' o77EsoSauLotCrgRisco, and copies each record's protective equipment into o77EsoSauLotCrgRsEpi; a
' small routine at the end loads one option into L_Opcoes. Each of the five generators follows the
' same path: open a progress window, give every business object HSIS's connection, call Exclui for
' the company, read the layout options, then walk the source records. For each record it builds
' lists of branches, cargos and lotações and saves a row for every combination that passes its
' checks. The generators differ in how they fill inscription data, descriptions and the save mode.
' Every generator leaves through the Final label, which closes the last recordset and the progress
' window, and Option Strict Off lets the implicit narrowing used throughout compile, such as Val
' results stored in Short variables.
Option Strict Off
Option Explicit On

Imports ADODB
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6ArrayMethods
Imports Microsoft.VisualBasic.Strings

''' <summary>
''' Members at module level are shared by every caller in the program. The generators keep all their
''' working state in locals and reach session data such as the connection, the company and
''' P_EmpLotac through HSIS, CR77Lib and CR77LibLogin.
''' </summary>
Module F_LEGAIS

    Public oCadPes As CRCadPes80.CRCadastroDePessoal
    '==== Publicas do ESocial
    Public L_Opcoes As TD_OpcoesPSF

    ''' <summary>
    ''' Rebuilds the detailed risk map from the source records selected by P_EmpLotac, pEmpExMed and
    ''' the two date strings. Each source record is expanded into branch, lotação and cargo
    ''' combinations. For each combination the record's GPS is read, and the ambiente key,
    ''' descriptions, inscription data and EPI/EPC flags are set on oSauMapaRisco and saved. With
    ''' pEvento "S-1060" only ambientes not yet present are added and equipment is skipped; any
    ''' other value saves or updates the risk row and copies its equipment. pTipoEmpresa is read
    ''' only for local 1 when no GPS was found.
    ''' </summary>
    Public Sub CR_sGeraMapaRiscosNDE012018V2Detalhado(ByVal pEmpExMed As String, ByVal pDataInicial As String, ByVal pDataFinal As String, ByVal pTipoEmpresa As String, ByVal pEvento As String)

        ' Holds one SQL text at a time; the branch, cargo and lotação queries each rebuild it
        ' starting with a plain assignment, so no earlier text leaks into the next query.
        Dim vSQL As String = ""

        Dim vNroFil As Short
        Dim vRet As Short
        Dim rsTabela As ADODB.Recordset

        ' List of branch numbers for the current source record, used from index 1; slot 0 is
        ' created by the ReDim but never filled.
        Dim vFil() As Short
        Dim vNroFilAtu As Short
        Dim vNroFilDim As Short
        ' Cargo codes per branch: the first index is the branch's position in vFil, the second the
        ' cargo's position, starting at 1. The second dimension widens to fit the branch with the
        ' most cargos, so narrower rows keep Nothing in their tail slots.
        Dim vNroCar(,) As String
        Dim vNroI As Integer
        ' Progress increment per source record, as a share of 100.
        Dim vPassoPB As Double
        Dim vNroCargoLi As Short
        Dim vNroCargoDim As Short
        Dim vNroLotLi As Short
        ' Lotação codes used from index 1 and shared by every branch of the current source record;
        ' slot 0 stays unused.
        Dim vCodLotLis() As String
        Dim vNroLotDim As Short
        ' Output row object. A single instance serves every combination of every source record, so
        ' each field keeps the previous combination's value unless it is assigned again before
        ' Salva.
        Dim oSauMapaRisco As New o77EsoSauLotCrgRisco
        ' Equipment row object, reused in the same way for every equipment of every ambiente.
        Dim oSauMapaRiscoEpi As New o77EsoSauLotCrgRsEpi
        ' Source cursor: the With block below reads its current record and moves it forward with
        ' LeProximo at the end of each pass.
        Dim oMapaRisco As New o76SauMapaRiscoNew
        ' Set from module 7 option 15. True builds ambientes without a cargo, with one blank cargo
        ' per branch; False lists real cargos and adds the cargo to the ambiente code.
        Dim vAmbientePorCargo As Boolean
        Dim vAmbientePorLotacao As Boolean

        Dim vTpEquip As Short
        Dim vEficEquip As String

        Dim vOpc As String = ""

        Dim oFil As New o76Filial
        Dim oGRPS As New oGRPS
        Dim oEquipamentosRisco As New oSauMpRsEqp

        Dim oPmtr As New o77ParametroGlobalESocial
        ' Value of global eSocial parameter 2, read below. It picks what codLotacaoAmbiente
        ' receives for ambientes whose local is neither 1 nor 3.
        Dim vParamDadosPamater As Short

        ' Any runtime error jumps to TrataErr, where the reply from CR_TrataErros decides between
        ' retrying the statement, skipping it or ending through Final.
        On Error GoTo TrataErr

        ' The progress window is prepared before any work, with interruption switched off.
        ' CR_Termina under Final closes it on the normal end, on every GoTo Final abort and on
        ' errors resolved by Resume Final.
        CR77Lib.oProgresso.CR_iAtivaGlobal = False
        CR77Lib.oProgresso.CR_iPermiteInterromper = False
        CR77Lib.oProgresso.CR_iTituloJanela = "Mapa de Riscos Detalhado"
        CR77Lib.oProgresso.CR_iTituloProcesso = "Processando..."
        vRet = CR77Lib.oProgresso.CR_SetProgresso("", 0)

        ' Every business object gets the session's connection and database class before its first
        ' MontaSet, Salva or Exclui. Some take them as BDConexao and BDClasse, others as BD and
        ' TipoBanco.
        oSauMapaRisco.BDConexao = HSIS.BDConexao
        oSauMapaRisco.BDClasse = HSIS.BDClasse

        oSauMapaRiscoEpi.BDConexao = HSIS.BDConexao
        oSauMapaRiscoEpi.BDClasse = HSIS.BDClasse

        oMapaRisco.BD = CR77LibLogin.HSIS.BDConexao
        oMapaRisco.TipoBanco = CR77LibLogin.HSIS.BDClasse

        ' Exclui runs once, with only the company key assigned and before the loop saves anything,
        ' so it cannot reach rows written later in this run.
        oSauMapaRisco.CodEmpresa = HSIS.CodEmpresa
        Call oSauMapaRisco.Exclui()

        oFil.BDConexao = HSIS.BDConexao
        oFil.BDClasse = HSIS.BDClasse

        oGRPS.BD = CR77LibLogin.HSIS.BDConexao
        oGRPS.TipoBanco = CR77LibLogin.HSIS.BDClasse

        oEquipamentosRisco.BD = CR77LibLogin.HSIS.BDConexao
        oEquipamentosRisco.TipoBanco = CR77LibLogin.HSIS.BDClasse


        oPmtr.BD = CR77LibLogin.HSIS.BDConexao
        oPmtr.TipoBanco = CR77LibLogin.HSIS.BDClasse

        ' Reads global parameter sequence 2 as a single record, with TotalSet False.
        oPmtr.GloNroSequencial = 2
        oPmtr.TotalSet = False
        Call oPmtr.MontaSet()

        ' Retorno 0 means the parameter was found, and its text goes through Val: "2" gives 2 and
        ' a non-numeric text gives 0. When the lookup fails the value defaults to 1, which later
        ' makes codLotacaoAmbiente take the lotação code.
        If oPmtr.Retorno = 0 Then
            vParamDadosPamater = Val(oPmtr.GloConteudoParam)
        Else
            vParamDadosPamater = 1
        End If

        ' Module 7 option 14: empty, "0" or "1" keeps each ambiente on the source record's own
        ' lotação. Any other text, such as "2", widens the record to every enabled lotação whose
        ' code starts with its lotação.
        vRet = CR77Lib.oFAD.CR_fGetOpcaoModulo(7, 14, vOpc)
        If vOpc = "" Or vOpc = "0" Or vOpc = "1" Then
            vAmbientePorLotacao = True
        Else
            vAmbientePorLotacao = False
        End If

        ' Option 15 uses the same test, and vOpc is reused as the output of both lookups.
        vRet = CR77Lib.oFAD.CR_fGetOpcaoModulo(7, 15, vOpc)
        If vOpc = "" Or vOpc = "0" Or vOpc = "1" Then
            vAmbientePorCargo = True
        Else
            vAmbientePorCargo = False
        End If

        With oMapaRisco

            '--- Totalizador
            .CodEmpresa = HSIS.CodEmpresa
            ' TotalSet True together with MontaSet4 opens the whole set of source records for
            ' P_EmpLotac, pEmpExMed and the period, and fills NrRegistros, which drives the
            ' progress step.
            .TotalSet = True
            .MontaSet4(CR77Lib.P_EmpLotac, pEmpExMed, pDataInicial, pDataFinal)
            ' With no source records the run stops here, before the progress step is computed from
            ' NrRegistros, and nothing beyond the Exclui call has been written.
            If .NrRegistros = 0 Then
                Call MsgBox6("Não há mapa de riscos a ser processado para esta competência!", vbCritical, "Crítica")
                GoTo Final
            End If
            ' Example: 8 source records give a step of 12.5, so the bar shows 37.5 after the third
            ' record and 100 after the eighth.
            vPassoPB = 100 / .NrRegistros
            vNroI = 0
            ' Retorno stays 0 while a current record exists. LeProximo at the bottom of this loop
            ' moves the cursor forward, and the loop ends once Retorno is no longer 0.
            Do While .Retorno = 0

                '--- Filiais
                ReDim vFil(0)
                ' The branch list is rebuilt for every source record, because the ReDim without
                ' Preserve has just dropped the previous record's branches.
                vNroFilDim = 0
                ' A record with a branch expands to that branch only. NroFilial 0 expands to every
                ' branch that has active registrations for the company.
                If .NroFilial <> 0 Then
                    vNroFilDim = vNroFilDim + 1
                    ReDim Preserve vFil(vNroFilDim)
                    vFil(vNroFilDim) = .NroFilial
                Else
                    ' Distinct branch numbers from MATRICULA_EXTERNA, leaving out candidates and
                    ' registrations whose last situation is '3'. Single quotes in the company code
                    ' are doubled so the SQL literal stays intact.
                    vSQL = "SELECT Distinct mteNroFilial FROM MATRICULA_EXTERNA"
                    vSQL = vSQL & " WHERE mteCodEmpresa='" & Replace(HSIS.CodEmpresa, "'", "''") & "'"
                    vSQL = vSQL & " AND mteCandidato = 0"
                    vSQL = vSQL & " AND mteUltSituacao <> '3'"
                    vSQL = vSQL & " ORDER BY mteNroFilial ASC"
                    rsTabela = HSIS.BDConexao.Execute(vSQL)
                    ' An empty result stops the whole run, not just this record, after the
                    ' message.
                    If rsTabela.EOF Then
                        Call MsgBox6("Não há filiais para o mapa de riscos a ser processado para esta competência!", vbCritical, "Crítica")
                        GoTo Final
                    Else
                        Do While rsTabela.EOF = False
                            vNroFilDim = vNroFilDim + 1
                            ReDim Preserve vFil(vNroFilDim)
                            vFil(vNroFilDim) = rsTabela.Fields("mteNroFilial").Value
                            rsTabela.MoveNext()
                        Loop
                    End If
                End If

                '--- Cargos
                ReDim vNroCar(vNroFilDim, 0)
                ' Fills one row of vNroCar per branch position. vNroCargoDim counts only the
                ' current branch's cargos and restarts at 0 for each branch.
                For vNroFilAtu = 1 To vNroFilDim
                    vNroCargoDim = 0
                    ' False means cargos belong to the ambiente, so real cargo codes are listed;
                    ' True stores the blank placeholder in the Else branch.
                    If vAmbientePorCargo = False Then
                        '--- Totalizador
                        If .CodCargo <> "0" Then
                            ' The source record names one cargo; the test above treats "0" as all
                            ' cargos of the branch.
                            vNroCargoDim = vNroCargoDim + 1
                            ' ReDim Preserve can only change the last dimension, which is why
                            ' cargos grow along the second one while the branch count stays fixed.
                            ' Example: a first branch with 3 cargos widens the array to 3 columns;
                            ' a second branch with 1 cargo fills column 1 only.
                            If vNroCargoDim > UBound(vNroCar, 2) Then ReDim Preserve vNroCar(vNroFilDim, vNroCargoDim)
                            vNroCar(vNroFilAtu, vNroCargoDim) = .CodCargo
                        Else
                            ' Distinct cargos of the branch's active, non-candidate people,
                            ' joining each registration to its person record by the person code.
                            vSQL = "SELECT Distinct pffCodCargo FROM MATRICULA_EXTERNA, PESSOA_FIS_FUNC"
                            vSQL = vSQL & " WHERE mteCodEmpresa='" & Replace(HSIS.CodEmpresa, "'", "''") & "'"
                            vSQL = vSQL & " AND mteNroFilial=" & CStr(vFil(vNroFilAtu))
                            vSQL = vSQL & " AND mteCodPessoa = pffCodPessoa"
                            vSQL = vSQL & " AND mteCandidato = 0"
                            vSQL = vSQL & " AND mteUltSituacao <> '3'"
                            vSQL = vSQL & " ORDER BY pffCodCargo ASC"
                            rsTabela = HSIS.BDConexao.Execute(vSQL)
                            ' A branch without any such person ends the whole run, even when other
                            ' branches do have cargos.
                            If rsTabela.EOF Then
                                Call MsgBox6("Não há cargos para o mapa de riscos a ser processado para esta competência!", vbCritical, "Crítica")
                                GoTo Final
                            Else
                                Do While rsTabela.EOF = False
                                    ' Null and blank cargo codes are skipped. If every row is
                                    ' skipped, the branch gets no cargo and the combination loops
                                    ' below pass it by.
                                    If IsDBNull(rsTabela.Fields("pffCodCargo").Value) = False Then
                                        If Trim(rsTabela.Fields("pffCodCargo").Value) <> "" Then
                                            vNroCargoDim = vNroCargoDim + 1
                                            If vNroCargoDim > UBound(vNroCar, 2) Then ReDim Preserve vNroCar(vNroFilDim, vNroCargoDim)
                                            vNroCar(vNroFilAtu, vNroCargoDim) = rsTabela.Fields("pffCodCargo").Value
                                        End If
                                    End If
                                    rsTabela.MoveNext()
                                Loop
                            End If
                        End If
                    Else
                        ' The placeholder is "", not Nothing, so it passes the Is Nothing check
                        ' below and gives each branch exactly one cargo-less combination.
                        vNroCargoDim = vNroCargoDim + 1
                        If vNroCargoDim > UBound(vNroCar, 2) Then ReDim Preserve vNroCar(vNroFilDim, vNroCargoDim)
                        vNroCar(vNroFilAtu, vNroCargoDim) = ""
                    End If
                Next

                '--- Lotações
                ReDim vCodLotLis(0)
                ' Lotações are shared by all branches of the record, unlike cargos, which are kept
                ' per branch.
                vNroLotDim = 0
                ' In per-lotação mode the source record's own lotação is the only entry.
                If vAmbientePorLotacao Then
                    vNroLotDim = vNroLotDim + 1
                    ReDim Preserve vCodLotLis(vNroLotDim)
                    vCodLotLis(vNroLotDim) = .CodLotacao
                Else
                    ' Enabled lotações (lotHabilitado 0 or Null) of P_EmpLotac whose code begins
                    ' with the record's lotação, matched by LIKE with a trailing %. Example: "01"
                    ' matches "01", "0101" and "0102" but not "1001", and an empty code matches
                    ' every enabled lotação.
                    vSQL = "SELECT lotCodlotacao FROM LOTACAO"
                    vSQL = vSQL & " WHERE lotCodEmpresa = '" & Replace(P_EmpLotac, "'", "''") & "'"
                    vSQL = vSQL & " And (lotHabilitado = 0 or lotHabilitado is Null)"
                    vSQL = vSQL & " And lotCodlotacao like '" & Replace(.CodLotacao, "'", "''") & "%'"
                    vSQL = vSQL & " ORDER BY lotCodLotacao ASC"
                    rsTabela = HSIS.BDConexao.Execute(vSQL)
                    ' An empty result is not treated as an error: vCodLotLis keeps only slot 0,
                    ' the lotação loop runs from 1 to 0 and this record saves nothing.
                    Do While rsTabela.EOF = False
                        vNroLotDim = vNroLotDim + 1
                        ReDim Preserve vCodLotLis(vNroLotDim)
                        vCodLotLis(vNroLotDim) = rsTabela.Fields("lotCodlotacao").Value
                        rsTabela.MoveNext()
                    Loop
                End If

                ' The loop bound is the upper bound of vFil, which equals vNroFilDim, so vFil
                ' positions and vNroCar rows stay aligned.
                For vNroFilAtu = 1 To UBound6(vFil, 1)
                    With oFil
                        .CodEmpresa = HSIS.CodEmpresa
                        .NroFilial = vFil(vNroFilAtu)
                        ' The branch is looked up with Habilitado = 0; oFil then supplies
                        ' CGCCompleto and CAEPFNumero for the inscription below. A branch that is
                        ' not found ends the whole run.
                        .Habilitado = 0
                        .TotalSet = False
                        Call .MontaSet()
                        If .Retorno <> 0 Then
                            Call MsgBox6("Filial não cadastrada! Emp./Filial: " & oMapaRisco.CodEmpresa & "/" & CStr(vFil(vNroFilAtu)), vbCritical, "Crítica")
                            GoTo Final
                        End If
                    End With

                    ' One output row per lotação and cargo of this branch. Example: 2 lotações and
                    ' 3 cargos give 6 combinations for the branch, each saved on its own.
                    For vNroLotLi = 1 To UBound6(vCodLotLis, 1)
                        For vNroCargoLi = 1 To UBound6(vNroCar, 2)
                            ' A branch with fewer cargos than another leaves the rest of its row empty.
                            If vNroCar(vNroFilAtu, vNroCargoLi) Is Nothing Then Continue For
                            '--- GPS do Risco
                            With oGRPS
                                ' The GPS lookup is repeated for every combination, just before
                                ' its Retorno and fields are used for the inscription and
                                ' codLotacaoAmbiente.
                                .CodEmpresa = HSIS.CodEmpresa
                                ' Prefixing "0" lets an empty GerCodGpsVinculada convert to 0
                                ' instead of raising a conversion error: "" becomes "0" and 0,
                                ' while 15 becomes "015" and 15.
                                .CodGRPS = CShort(CStr(0) & CStr(oMapaRisco.GerCodGpsVinculada))
                                .TpAcesso = 1
                                Call .MontaSet()
                            End With

                            With oSauMapaRisco

                                ' CodEmpresa, NroFilial, CodLotacao and CodCargo form the
                                ' combination's key; the source record's own key goes into the
                                ' Orig fields further down.
                                .CodEmpresa = oMapaRisco.CodEmpresa
                                .NroFilial = vFil(vNroFilAtu)
                                .CodLotacao = vCodLotLis(vNroLotLi)
                                .CodCargo = vNroCar(vNroFilAtu, vNroCargoLi)
                                ' Format$ with "000#" pads the branch to four digits. Example:
                                ' branch 12, lotação "0103" and cargo "45" give "00120103" for
                                ' ambientes without a cargo and "00120103_45" otherwise.
                                If vAmbientePorCargo Then
                                    .CodAmbiente = Format$(.NroFilial, "000#") & .CodLotacao
                                Else
                                    .CodAmbiente = Format$(.NroFilial, "000#") & .CodLotacao & "_" & .CodCargo
                                End If
                                ' The descriptions are shifted by one: DescrAmbiente0 to 23 take
                                ' GerDescrAmbiente1 to 24 from the source record, so every
                                ' combination of a record shares them.
                                .DescrAmbiente0 = oMapaRisco.GerDescrAmbiente1
                                .DescrAmbiente1 = oMapaRisco.GerDescrAmbiente2
                                .DescrAmbiente2 = oMapaRisco.GerDescrAmbiente3
                                .DescrAmbiente3 = oMapaRisco.GerDescrAmbiente4

                                .DescrAmbiente4 = oMapaRisco.GerDescrAmbiente5
                                .DescrAmbiente5 = oMapaRisco.GerDescrAmbiente6
                                .DescrAmbiente6 = oMapaRisco.GerDescrAmbiente7
                                .DescrAmbiente7 = oMapaRisco.GerDescrAmbiente8
                                .DescrAmbiente8 = oMapaRisco.GerDescrAmbiente9
                                .DescrAmbiente9 = oMapaRisco.GerDescrAmbiente10

                                .DescrAmbiente10 = oMapaRisco.GerDescrAmbiente11
                                .DescrAmbiente11 = oMapaRisco.GerDescrAmbiente12
                                .DescrAmbiente12 = oMapaRisco.GerDescrAmbiente13
                                .DescrAmbiente13 = oMapaRisco.GerDescrAmbiente14
                                .DescrAmbiente14 = oMapaRisco.GerDescrAmbiente15
                                .DescrAmbiente15 = oMapaRisco.GerDescrAmbiente16

                                .DescrAmbiente16 = oMapaRisco.GerDescrAmbiente17
                                .DescrAmbiente17 = oMapaRisco.GerDescrAmbiente18
                                .DescrAmbiente18 = oMapaRisco.GerDescrAmbiente19
                                .DescrAmbiente19 = oMapaRisco.GerDescrAmbiente20
                                .DescrAmbiente20 = oMapaRisco.GerDescrAmbiente21
                                .DescrAmbiente21 = oMapaRisco.GerDescrAmbiente22

                                .DescrAmbiente22 = oMapaRisco.GerDescrAmbiente23
                                .DescrAmbiente23 = oMapaRisco.GerDescrAmbiente24

                                ' Local 1 derives the inscription from the GPS or the branch,
                                ' local 3 copies a provider's inscription from the source record,
                                ' and any other local has no inscription and fills
                                ' codLotacaoAmbiente instead.
                                .LocalAmbiente = oMapaRisco.GerLocalAmbiente
                                If oMapaRisco.GerLocalAmbiente = 1 Then
                                    If oGRPS.Retorno = 0 Then
                                        ' Recolhimento 1, 2, 8, 9 or 10 gives type "1" with the
                                        ' filial CGCCompleto. Recolhimento 3 gives type "4" with
                                        ' the GPS CEI, and 11 or 21 to 23 give type "3" with the
                                        ' GPS CAEPF. Any other code clears TpInscr, NrInscr and
                                        ' codLotacaoAmbiente.
                                        Select Case oGRPS.ESTipoRecolhimento
                                            Case 1, 2, 8, 9, 10
                                                .TpInscr = "1"
                                                .NrInscr = oFil.CGCCompleto
                                                .codLotacaoAmbiente = ""
                                            Case 3
                                                .TpInscr = "4"
                                                .NrInscr = oGRPS.CodCEIRecolhCEI
                                                .codLotacaoAmbiente = ""
                                            Case 11, 21 To 23
                                                .TpInscr = "3"
                                                .NrInscr = oGRPS.CodCAEPF
                                                .codLotacaoAmbiente = ""
                                            Case Else
                                                .TpInscr = 0
                                                .NrInscr = ""
                                                .codLotacaoAmbiente = ""
                                        End Select
                                    Else
                                        ' Without a GPS, pTipoEmpresa decides: a text whose Val is
                                        ' 1 gives type 1 with the branch CGCCompleto, and any
                                        ' other text, such as "2", gives type 3 with the branch
                                        ' CAEPFNumero.
                                        If Val(pTipoEmpresa) = 1 Then
                                            .TpInscr = 1
                                            .NrInscr = oFil.CGCCompleto
                                            .codLotacaoAmbiente = ""
                                        Else
                                            .TpInscr = 3
                                            .NrInscr = oFil.CAEPFNumero
                                            .codLotacaoAmbiente = ""
                                        End If
                                    End If
                                ElseIf oMapaRisco.GerLocalAmbiente = 3 Then
                                    .TpInscr = oMapaRisco.PrestServTercTpInscr
                                    .NrInscr = oMapaRisco.PrestServTercNrInscr
                                    .codLotacaoAmbiente = ""
                                Else
                                    .TpInscr = 0
                                    .NrInscr = ""
                                    If vParamDadosPamater = 1 Then
                                        .codLotacaoAmbiente = .CodLotacao
                                    Else
                                        ' With the parameter set to anything but 1, a missing GPS
                                        ' ends the whole run; the message lists the source
                                        ' record's key, not the combination's.
                                        If oGRPS.Retorno = 0 Then
                                            .codLotacaoAmbiente = oGRPS.CodGRPS
                                        Else
                                            Call MsgBox6("Não há GPS vinculada a este ambiente! Emp./Filial/Lotação/Cargo/GrpRisco/Risco: " & oMapaRisco.CodEmpresa & "/" & oMapaRisco.NroFilial & "/" & oMapaRisco.CodLotacao & "/" & oMapaRisco.CodCargo & "/" & oMapaRisco.CodGrupoRisco & "/" & oMapaRisco.CodRisco, vbCritical, "Crítica")
                                            GoTo Final
                                        End If
                                    End If
                                End If
                                .CodGrupoRisco = oMapaRisco.CodGrupoRisco
                                .CodRisco = oMapaRisco.CodRisco
                                .DataRegistro = oMapaRisco.DataRegistro

                                .CodFtRiscoAmb = oMapaRisco.codAgente

                                ' EPC flag: GerEpiNaoUsado 2 or 3 gives 1 before GerProtecaoEpiEpc
                                ' is considered. Otherwise protection 0, 1, 2, 3, 6 or 8 gives 2,
                                ' and 4, 5, 7 or any other value gives 0. Example: GerEpiNaoUsado
                                ' 0 with protection 6 gives 2, while GerEpiNaoUsado 3 with
                                ' protection 6 gives 1.
                                If oMapaRisco.GerEpiNaoUsado = 2 Or oMapaRisco.GerEpiNaoUsado = 3 Then
                                    .UtilizaEPC = 1
                                ElseIf oMapaRisco.GerProtecaoEpiEpc = 0 Or oMapaRisco.GerProtecaoEpiEpc = 6 Or oMapaRisco.GerProtecaoEpiEpc = 3 Then
                                    .UtilizaEPC = 2
                                ElseIf oMapaRisco.GerProtecaoEpiEpc = 4 Or oMapaRisco.GerProtecaoEpiEpc = 5 Or oMapaRisco.GerProtecaoEpiEpc = 7 Then
                                    .UtilizaEPC = 0
                                ElseIf oMapaRisco.GerProtecaoEpiEpc = 2 Or oMapaRisco.GerProtecaoEpiEpc = 8 Or oMapaRisco.GerProtecaoEpiEpc = 1 Then
                                    .UtilizaEPC = 2
                                Else
                                    .UtilizaEPC = 0
                                End If
                                ' IntConc keeps the intensity text as entered; IntConcVlrDbl below
                                ' holds its numeric value.
                                .IntConc = oMapaRisco.GerIntensConcentracao
                                .tecMedicao = oMapaRisco.GerTecnicaUtilizada


                                ' Text that IsNumeric6 rejects is stored as 0, so CDbl is only
                                ' called on values it accepts.
                                If IsNumeric6(oMapaRisco.GerIntensConcentracao) Then
                                    .IntConcVlrDbl = CDbl(oMapaRisco.GerIntensConcentracao)
                                Else
                                    .IntConcVlrDbl = 0
                                End If

                                .GerLimiteTolerancia = oMapaRisco.GerLimiteTolerancia


                                ' EPI flag, built like the EPC one: GerEpiNaoUsado 1 or 3 gives 1
                                ' first; otherwise protection 0, 1, 2, 3, 4 or 7 gives 2, and 5,
                                ' 6, 8 or other values give 0. Example: protection 6 gives EPC 2
                                ' but EPI 0, while protection 4 gives EPC 0 and EPI 2.
                                If oMapaRisco.GerEpiNaoUsado = 1 Or oMapaRisco.GerEpiNaoUsado = 3 Then
                                    .UtilizaEPI = 1
                                ElseIf oMapaRisco.GerProtecaoEpiEpc = 0 Or oMapaRisco.GerProtecaoEpiEpc = 2 Or oMapaRisco.GerProtecaoEpiEpc = 4 Then
                                    .UtilizaEPI = 2
                                ElseIf oMapaRisco.GerProtecaoEpiEpc = 5 Or oMapaRisco.GerProtecaoEpiEpc = 6 Or oMapaRisco.GerProtecaoEpiEpc = 8 Then
                                    .UtilizaEPI = 0
                                ElseIf oMapaRisco.GerProtecaoEpiEpc = 1 Or oMapaRisco.GerProtecaoEpiEpc = 3 Or oMapaRisco.GerProtecaoEpiEpc = 7 Then
                                    .UtilizaEPI = 2
                                Else
                                    .UtilizaEPI = 0
                                End If

                                ' The three indicators are copied as they are; the two codes below
                                ' are derived from them.
                                .HierarquiaMedProtColetiva = oMapaRisco.HierarquiaMedProtColetiva
                                .Insalubridade = oMapaRisco.Insalubridade
                                .Periculosidade = oMapaRisco.Periculosidade
                                .AposentEsp = oMapaRisco.AposEspecial
                                ' CodFtRiscoInsPer is "1" when either insalubridade or
                                ' periculosidade equals 1, and "0" for any other pair of values.
                                If oMapaRisco.Insalubridade = 1 Or oMapaRisco.Periculosidade = 1 Then
                                    .CodFtRiscoInsPer = "1"
                                Else
                                    .CodFtRiscoInsPer = "0"
                                End If

                                ' CodFtRiscoApEsp is "1" only when AposEspecial equals 1.
                                If oMapaRisco.AposEspecial = 1 Or oMapaRisco.AposEspecial = 1 Then
                                    .CodFtRiscoApEsp = "1"
                                Else
                                    .CodFtRiscoApEsp = "0"
                                End If

                                'Trazendo data de eliminação.
                                .DataEliminacaoRisco = oMapaRisco.GerDataEliminacaoRisco


                                ' The Orig fields keep the source record's own key, whose branch
                                ' may be 0 and whose cargo may be "0", so every saved combination
                                ' can be traced back to the record that produced it.
                                .CodEmpresaOrig = oMapaRisco.CodEmpresa
                                .NroFilialOrig = oMapaRisco.NroFilial
                                .codLotacaoOrig = oMapaRisco.CodLotacao
                                .CodCargoOrig = oMapaRisco.CodCargo

                                .CodGrupoRiscoOrig = oMapaRisco.CodGrupoRisco
                                .CodRiscoOrig = oMapaRisco.CodRisco
                                .DataRegistroOrig = oMapaRisco.DataRegistro

                                ' For S-1060 a row is written with Salva(1) only when
                                ' BuscaChaveAmb returns False, and a found ambiente is left
                                ' unchanged. Other events call Salva(2) when BuscaChave returns
                                ' True and Salva(1) otherwise.
                                If pEvento = "S-1060" Then
                                    If Not .BuscaChaveAmb Then
                                        Call .Salva(1)
                                    End If
                                Else
                                    If .BuscaChave Then
                                        Call .Salva(2)
                                    Else
                                        Call .Salva(1)
                                    End If
                                End If
                            End With

                            ' Equipment rows are read and copied only for events other than
                            ' S-1060.
                            If pEvento <> "S-1060" Then
                                With oEquipamentosRisco
                                    ' The equipment set is selected by the source record's key,
                                    ' not by the combination, so every combination of one record
                                    ' receives the same equipment list.
                                    .CodEmpresa = oMapaRisco.CodEmpresa
                                    .NroFilial = oMapaRisco.NroFilial
                                    .CodLotacao = oMapaRisco.CodLotacao
                                    .CodCargo = oMapaRisco.CodCargo
                                    .CodGrupoRisco = oMapaRisco.CodGrupoRisco
                                    .CodRisco = oMapaRisco.CodRisco
                                    .DataRegistro = oMapaRisco.DataRegistro
                                    ' TotalSet True opens every equipment row for that key;
                                    ' Retorno 0 after MontaSet means at least one was found.
                                    .TotalSet = True
                                    .MontaSet()
                                    If .Retorno = 0 Then
                                        ' The EPI row's key fields are set once from the risk row
                                        ' just saved, so each equipment is stored under the
                                        ' combination's CodAmbiente, risk group and risk.
                                        oSauMapaRiscoEpi.CodEmpresa = oSauMapaRisco.CodEmpresa
                                        oSauMapaRiscoEpi.CodAmbiente = oSauMapaRisco.CodAmbiente
                                        oSauMapaRiscoEpi.CodGrupoRisco = oSauMapaRisco.CodGrupoRisco
                                        oSauMapaRiscoEpi.CodRisco = oSauMapaRisco.CodRisco
                                        Do While .Retorno = 0
                                            ' Each equipment overwrites its own fields, and the
                                            ' branches below blank the fields of the other kind,
                                            ' because the reused object would otherwise keep the
                                            ' previous equipment's values.
                                            oSauMapaRiscoEpi.CodEquipamento = .codEquipamento
                                            oSauMapaRiscoEpi.EStpEpiEpc = .tpEpiEpc
                                            ' Type 1 fills the EPI fields: ESEficaciaEpiEpc 1
                                            ' becomes "S", 2 becomes "N" and any other value "",
                                            ' and the CA number is kept.
                                            If .tpEpiEpc = 1 Then
                                                If .ESEficaciaEpiEpc = 1 Then
                                                    oSauMapaRiscoEpi.ESeficaciaEpi = "S"
                                                ElseIf .ESEficaciaEpiEpc = 2 Then
                                                    oSauMapaRiscoEpi.ESeficaciaEpi = "N"
                                                Else
                                                    oSauMapaRiscoEpi.ESeficaciaEpi = ""
                                                End If
                                                oSauMapaRiscoEpi.NroCA = .NroCaEpi
                                                oSauMapaRiscoEpi.ESeficaciaEpc = ""
                                                oSauMapaRiscoEpi.ESdscEpc = ""
                                            ' Type 2 fills the EPC fields with the same S/N
                                            ' mapping, uses Denominacao as the description and
                                            ' clears the CA number.
                                            ElseIf .tpEpiEpc = 2 Then
                                                If .ESEficaciaEpiEpc = 1 Then
                                                    oSauMapaRiscoEpi.ESeficaciaEpc = "S"
                                                ElseIf .ESEficaciaEpiEpc = 2 Then
                                                    oSauMapaRiscoEpi.ESeficaciaEpc = "N"
                                                Else
                                                    oSauMapaRiscoEpi.ESeficaciaEpc = ""
                                                End If
                                                oSauMapaRiscoEpi.NroCA = ""
                                                oSauMapaRiscoEpi.ESdscEpc = .Denominacao
                                                oSauMapaRiscoEpi.ESeficaciaEpi = ""
                                            Else
                                                ' Any other type leaves all four kind-specific
                                                ' fields blank.
                                                oSauMapaRiscoEpi.ESeficaciaEpc = ""
                                                oSauMapaRiscoEpi.ESeficaciaEpi = ""
                                                oSauMapaRiscoEpi.ESdscEpc = ""
                                                oSauMapaRiscoEpi.NroCA = ""
                                            End If
                                            ' The agent code comes from the source record and is
                                            ' shared by every equipment of the risk.
                                            oSauMapaRiscoEpi.CodAgente = oMapaRisco.codAgente

                                            ' The requirement flags are copied unchanged from the
                                            ' equipment row.
                                            oSauMapaRiscoEpi.ESReqEPIMedProtecao = .ESReqEPIMedProtecao
                                            oSauMapaRiscoEpi.ESReqEPICodFuncionamento = .ESReqEPICodFuncionamento
                                            oSauMapaRiscoEpi.ESReqEPIPrazoValidade = .ESReqEPIPrazoValidade
                                            oSauMapaRiscoEpi.ESReqEPIPeriodoTroca = .ESReqEPIPeriodoTroca
                                            oSauMapaRiscoEpi.ESReqEPIHigienizacao = .ESReqEPIHigienizacao
                                            oSauMapaRiscoEpi.ESReqEPIManutencao = .ESReqEPIManutencao

                                            ' Equipment rows are only inserted: when BuscaChave
                                            ' finds the key, the stored row keeps its values.
                                            If Not oSauMapaRiscoEpi.BuscaChave Then
                                                Call oSauMapaRiscoEpi.Salva(1)
                                            End If
                                            ' Moves the equipment set forward; once its Retorno is
                                            ' no longer 0 this inner loop ends, and the source
                                            ' cursor is untouched.
                                            Call .LeProximo()
                                        Loop
                                    End If
                                End With
                            End If
                        Next
                    Next
                Next

                ' Progress counts source records, not combinations, so a record that expands into
                ' many rows still moves the bar by a single step.
                vNroI = vNroI + 1
                CR77Lib.oProgresso.CR_iTituloProcesso = "Processando ..."
                Call CR77Lib.oProgresso.CR_SetProgresso("Gerando Mapa de Riscos Detalhado...", vNroI * vPassoPB)

                ' Moves the source cursor forward for the next pass of the outer loop.
                Call .LeProximo()
            Loop
        End With


' Final is reached after the last record, after every abort through GoTo and after errors resolved
' by Resume Final.
Final:
        ' rsTabela stays Nothing when no query ran, for example when every record names its branch
        ' and the run is per lotação and without cargos. Only the last recordset opened is closed
        ' here.
        If Not rsTabela Is Nothing Then
            rsTabela.Close()
        End If
        rsTabela = Nothing
        ' Closes the progress window opened at the start.
        Call CR77Lib.oProgresso.CR_Termina()

        Exit Sub

' CR_TrataErros receives the error number and text and returns a reply that is compared with
' vbRetry and vbIgnore below.
TrataErr:
        vRet = CR77Lib.oErr.CR_TrataErros(Err.Number, ErrorToString(), 0, "GeraMapaRiscosDetalhado")
        ' vbRetry re-runs the failing statement, vbIgnore continues with the statement after it,
        ' and any other reply goes to Final to close the recordset and the progress window.
        Select Case vRet
            Case vbRetry
                Resume
            Case vbIgnore
                Resume Next
        End Select
        Resume Final
    End Sub

    ''' <summary>
    ''' Builds the same combinations as CR_sGeraMapaRiscosNDE012018V2Detalhado, with the dates
    ''' passed as Object. On top of that it stores the ambiente name, four risk-factor descriptions,
    ''' an EPC efficacy letter next to the EPC flag, and the uninterrupted-use requirement of each
    ''' equipment. The S-1060 handling, the use of parameter 2, the inscription rules and the abort
    ''' conditions match that routine.
    ''' </summary>
    Public Sub CR_sGeraMapaRiscos_eSocial_25Detalhado(ByVal pEmpExMed As String, ByVal pDataInicial As Object, ByVal pDataFinal As Object, ByVal pTipoEmpresa As String, ByVal pEvento As String)

        Dim vSQL As String = ""

        Dim vNroFil As Short
        Dim vRet As Short
        ' Holds the latest query result; each Execute replaces the reference, and Final closes
        ' whichever recordset is current.
        Dim rsTabela As ADODB.Recordset

        Dim vFil() As Short
        Dim vNroFilAtu As Short
        Dim vNroFilDim As Short
        Dim vNroCar(,) As String
        Dim vNroI As Integer
        Dim vPassoPB As Double
        Dim vNroCargoLi As Short
        Dim vNroCargoDim As Short
        Dim vNroLotLi As Short
        Dim vCodLotLis() As String
        Dim vNroLotDim As Short
        ' Reused output row; NomeAmbiente, dscFatRisc1 to 4 and eficaciaEpc are filled here in
        ' addition to the fields the V2 routine sets.
        Dim oSauMapaRisco As New o77EsoSauLotCrgRisco
        Dim oSauMapaRiscoEpi As New o77EsoSauLotCrgRsEpi
        Dim oMapaRisco As New o76SauMapaRiscoNew
        Dim vAmbientePorCargo As Boolean
        Dim vAmbientePorLotacao As Boolean

        Dim vTpEquip As Short
        Dim vEficEquip As String

        Dim vOpc As String = ""

        Dim oFil As New o76Filial
        Dim oGRPS As New oGRPS
        Dim oEquipamentosRisco As New oSauMpRsEqp

        Dim oPmtr As New o77ParametroGlobalESocial
        ' Parameter 2 value; 1, which is also the fallback, sends the lotação code to
        ' codLotacaoAmbiente, while other values send the GPS code.
        Dim vParamDadosPamater As Short

        On Error GoTo TrataErr

        CR77Lib.oProgresso.CR_iAtivaGlobal = False
        CR77Lib.oProgresso.CR_iPermiteInterromper = False
        CR77Lib.oProgresso.CR_iTituloJanela = "Mapa de Riscos Detalhado"
        CR77Lib.oProgresso.CR_iTituloProcesso = "Processando..."
        vRet = CR77Lib.oProgresso.CR_SetProgresso("", 0)

        oSauMapaRisco.BDConexao = HSIS.BDConexao
        oSauMapaRisco.BDClasse = HSIS.BDClasse

        oSauMapaRiscoEpi.BDConexao = HSIS.BDConexao
        oSauMapaRiscoEpi.BDClasse = HSIS.BDClasse

        oMapaRisco.BD = CR77LibLogin.HSIS.BDConexao
        oMapaRisco.TipoBanco = CR77LibLogin.HSIS.BDClasse

        oSauMapaRisco.CodEmpresa = HSIS.CodEmpresa
        ' Exclui runs with only CodEmpresa assigned and before any combination is built.
        Call oSauMapaRisco.Exclui()

        oFil.BDConexao = HSIS.BDConexao
        oFil.BDClasse = HSIS.BDClasse

        oGRPS.BD = CR77LibLogin.HSIS.BDConexao
        oGRPS.TipoBanco = CR77LibLogin.HSIS.BDClasse

        oEquipamentosRisco.BD = CR77LibLogin.HSIS.BDConexao
        oEquipamentosRisco.TipoBanco = CR77LibLogin.HSIS.BDClasse


        oPmtr.BD = CR77LibLogin.HSIS.BDConexao
        oPmtr.TipoBanco = CR77LibLogin.HSIS.BDClasse

        oPmtr.GloNroSequencial = 2
        oPmtr.TotalSet = False
        Call oPmtr.MontaSet()

        ' Example: content "1" gives 1, the same as a failed lookup; content "3" gives 3 and makes
        ' ambientes of other locals depend on a GPS.
        If oPmtr.Retorno = 0 Then
            vParamDadosPamater = Val(oPmtr.GloConteudoParam)
        Else
            vParamDadosPamater = 1
        End If

        ' Empty, "0" or "1" in option 14 keeps one lotação per record; other values expand it by
        ' code prefix.
        vRet = CR77Lib.oFAD.CR_fGetOpcaoModulo(7, 14, vOpc)
        If vOpc = "" Or vOpc = "0" Or vOpc = "1" Then
            vAmbientePorLotacao = True
        Else
            vAmbientePorLotacao = False
        End If

        ' Empty, "0" or "1" in option 15 gives ambientes without cargos; other values list the
        ' cargos per branch.
        vRet = CR77Lib.oFAD.CR_fGetOpcaoModulo(7, 15, vOpc)
        If vOpc = "" Or vOpc = "0" Or vOpc = "1" Then
            vAmbientePorCargo = True
        Else
            vAmbientePorCargo = False
        End If

        With oMapaRisco

            '--- Totalizador
            .CodEmpresa = HSIS.CodEmpresa
            .TotalSet = True
            ' pDataInicial and pDataFinal are Object here and reach MontaSet4 unchanged.
            .MontaSet4(CR77Lib.P_EmpLotac, pEmpExMed, pDataInicial, pDataFinal)
            If .NrRegistros = 0 Then
                Call MsgBox6("Não há mapa de riscos a ser processado para esta competência!", vbCritical, "Crítica")
                GoTo Final
            End If
            ' Example: 3 source records give a step of about 33.33 per record.
            vPassoPB = 100 / .NrRegistros
            vNroI = 0
            Do While .Retorno = 0

                '--- Filiais
                ReDim vFil(0)
                vNroFilDim = 0
                ' Branch 0 on the source record stands for every branch with active registrations,
                ' fetched below.
                If .NroFilial <> 0 Then
                    vNroFilDim = vNroFilDim + 1
                    ReDim Preserve vFil(vNroFilDim)
                    vFil(vNroFilDim) = .NroFilial
                Else
                    vSQL = "SELECT Distinct mteNroFilial FROM MATRICULA_EXTERNA"
                    vSQL = vSQL & " WHERE mteCodEmpresa='" & Replace(HSIS.CodEmpresa, "'", "''") & "'"
                    vSQL = vSQL & " AND mteCandidato = 0"
                    vSQL = vSQL & " AND mteUltSituacao <> '3'"
                    vSQL = vSQL & " ORDER BY mteNroFilial ASC"
                    rsTabela = HSIS.BDConexao.Execute(vSQL)
                    If rsTabela.EOF Then
                        Call MsgBox6("Não há filiais para o mapa de riscos a ser processado para esta competência!", vbCritical, "Crítica")
                        GoTo Final
                    Else
                        Do While rsTabela.EOF = False
                            vNroFilDim = vNroFilDim + 1
                            ReDim Preserve vFil(vNroFilDim)
                            vFil(vNroFilDim) = rsTabela.Fields("mteNroFilial").Value
                            rsTabela.MoveNext()
                        Loop
                    End If
                End If

                '--- Cargos
                ReDim vNroCar(vNroFilDim, 0)
                ' A cargo row is filled for each branch position, so vNroCar rows match vFil
                ' positions one to one.
                For vNroFilAtu = 1 To vNroFilDim
                    vNroCargoDim = 0
                    If vAmbientePorCargo = False Then
                        '--- Totalizador
                        If .CodCargo <> "0" Then
                            vNroCargoDim = vNroCargoDim + 1
                            If vNroCargoDim > UBound(vNroCar, 2) Then ReDim Preserve vNroCar(vNroFilDim, vNroCargoDim)
                            vNroCar(vNroFilAtu, vNroCargoDim) = .CodCargo
                        Else
                            vSQL = "SELECT Distinct pffCodCargo FROM MATRICULA_EXTERNA, PESSOA_FIS_FUNC"
                            vSQL = vSQL & " WHERE mteCodEmpresa='" & Replace(HSIS.CodEmpresa, "'", "''") & "'"
                            vSQL = vSQL & " AND mteNroFilial=" & CStr(vFil(vNroFilAtu))
                            vSQL = vSQL & " AND mteCodPessoa = pffCodPessoa"
                            vSQL = vSQL & " AND mteCandidato = 0"
                            vSQL = vSQL & " AND mteUltSituacao <> '3'"
                            vSQL = vSQL & " ORDER BY pffCodCargo ASC"
                            rsTabela = HSIS.BDConexao.Execute(vSQL)
                            ' A single branch without active people stops the run, even if earlier
                            ' branches already produced cargos.
                            If rsTabela.EOF Then
                                Call MsgBox6("Não há cargos para o mapa de riscos a ser processado para esta competência!", vbCritical, "Crítica")
                                GoTo Final
                            Else
                                Do While rsTabela.EOF = False
                                    If IsDBNull(rsTabela.Fields("pffCodCargo").Value) = False Then
                                        If Trim(rsTabela.Fields("pffCodCargo").Value) <> "" Then
                                            vNroCargoDim = vNroCargoDim + 1
                                            If vNroCargoDim > UBound(vNroCar, 2) Then ReDim Preserve vNroCar(vNroFilDim, vNroCargoDim)
                                            vNroCar(vNroFilAtu, vNroCargoDim) = rsTabela.Fields("pffCodCargo").Value
                                        End If
                                    End If
                                    rsTabela.MoveNext()
                                Loop
                            End If
                        End If
                    Else
                        ' In the mode without cargos each branch gets a single blank cargo in
                        ' column 1, so the array has exactly one column.
                        vNroCargoDim = vNroCargoDim + 1
                        If vNroCargoDim > UBound(vNroCar, 2) Then ReDim Preserve vNroCar(vNroFilDim, vNroCargoDim)
                        vNroCar(vNroFilAtu, vNroCargoDim) = ""
                    End If
                Next

                '--- Lotações
                ReDim vCodLotLis(0)
                vNroLotDim = 0
                If vAmbientePorLotacao Then
                    vNroLotDim = vNroLotDim + 1
                    ReDim Preserve vCodLotLis(vNroLotDim)
                    ' The lotação list is shared: every branch of the record is combined with the
                    ' same codes.
                    vCodLotLis(vNroLotDim) = .CodLotacao
                Else
                    vSQL = "SELECT lotCodlotacao FROM LOTACAO"
                    vSQL = vSQL & " WHERE lotCodEmpresa = '" & Replace(P_EmpLotac, "'", "''") & "'"
                    vSQL = vSQL & " And (lotHabilitado = 0 or lotHabilitado is Null)"
                    ' Quotes in the lotação code are doubled before it becomes the LIKE prefix.
                    vSQL = vSQL & " And lotCodlotacao like '" & Replace(.CodLotacao, "'", "''") & "%'"
                    vSQL = vSQL & " ORDER BY lotCodLotacao ASC"
                    rsTabela = HSIS.BDConexao.Execute(vSQL)
                    Do While rsTabela.EOF = False
                        vNroLotDim = vNroLotDim + 1
                        ReDim Preserve vCodLotLis(vNroLotDim)
                        vCodLotLis(vNroLotDim) = rsTabela.Fields("lotCodlotacao").Value
                        rsTabela.MoveNext()
                    Loop
                End If

                For vNroFilAtu = 1 To UBound6(vFil, 1)
                    With oFil
                        .CodEmpresa = HSIS.CodEmpresa
                        .NroFilial = vFil(vNroFilAtu)
                        .Habilitado = 0
                        .TotalSet = False
                        Call .MontaSet()
                        ' A branch from the registrations that the branch lookup with Habilitado 0
                        ' does not find ends the run, and the message shows its company and
                        ' number.
                        If .Retorno <> 0 Then
                            Call MsgBox6("Filial não cadastrada! Emp./Filial: " & oMapaRisco.CodEmpresa & "/" & CStr(vFil(vNroFilAtu)), vbCritical, "Crítica")
                            GoTo Final
                        End If
                    End With

                    For vNroLotLi = 1 To UBound6(vCodLotLis, 1)
                        ' The column count comes from the widest branch row, so narrower rows
                        ' reach unfilled slots that the check below skips.
                        For vNroCargoLi = 1 To UBound6(vNroCar, 2)
                            ' A branch with fewer cargos than another leaves the rest of its row empty.
                            If vNroCar(vNroFilAtu, vNroCargoLi) Is Nothing Then Continue For
                            '--- GPS do Risco
                            With oGRPS
                                .CodEmpresa = HSIS.CodEmpresa
                                ' The GPS read here is the one linked to the source record; each
                                ' combination repeats the read before the row is filled.
                                .CodGRPS = CShort(CStr(0) & CStr(oMapaRisco.GerCodGpsVinculada))
                                .TpAcesso = 1
                                Call .MontaSet()
                            End With

                            With oSauMapaRisco

                                .CodEmpresa = oMapaRisco.CodEmpresa
                                .NroFilial = vFil(vNroFilAtu)
                                .CodLotacao = vCodLotLis(vNroLotLi)
                                .CodCargo = vNroCar(vNroFilAtu, vNroCargoLi)
                                ' The code is the branch formatted with the "000#" mask followed
                                ' by the lotação, plus "_" and the cargo when cargos belong to the
                                ' ambiente.
                                If vAmbientePorCargo Then
                                    .CodAmbiente = Format6(.NroFilial, "000#", 0, 0) & .CodLotacao
                                Else
                                    .CodAmbiente = Format6(.NroFilial, "000#", 0, 0) & .CodLotacao & "_" & .CodCargo
                                End If
                                ' The twenty-four descriptions come from the source record,
                                ' shifted by one index.
                                .DescrAmbiente0 = oMapaRisco.GerDescrAmbiente1
                                .DescrAmbiente1 = oMapaRisco.GerDescrAmbiente2
                                .DescrAmbiente2 = oMapaRisco.GerDescrAmbiente3
                                .DescrAmbiente3 = oMapaRisco.GerDescrAmbiente4

                                .DescrAmbiente4 = oMapaRisco.GerDescrAmbiente5
                                .DescrAmbiente5 = oMapaRisco.GerDescrAmbiente6
                                .DescrAmbiente6 = oMapaRisco.GerDescrAmbiente7
                                .DescrAmbiente7 = oMapaRisco.GerDescrAmbiente8
                                .DescrAmbiente8 = oMapaRisco.GerDescrAmbiente9
                                .DescrAmbiente9 = oMapaRisco.GerDescrAmbiente10

                                .DescrAmbiente10 = oMapaRisco.GerDescrAmbiente11
                                .DescrAmbiente11 = oMapaRisco.GerDescrAmbiente12
                                .DescrAmbiente12 = oMapaRisco.GerDescrAmbiente13
                                .DescrAmbiente13 = oMapaRisco.GerDescrAmbiente14
                                .DescrAmbiente14 = oMapaRisco.GerDescrAmbiente15
                                .DescrAmbiente15 = oMapaRisco.GerDescrAmbiente16

                                .DescrAmbiente16 = oMapaRisco.GerDescrAmbiente17
                                .DescrAmbiente17 = oMapaRisco.GerDescrAmbiente18
                                .DescrAmbiente18 = oMapaRisco.GerDescrAmbiente19
                                .DescrAmbiente19 = oMapaRisco.GerDescrAmbiente20
                                .DescrAmbiente20 = oMapaRisco.GerDescrAmbiente21
                                .DescrAmbiente21 = oMapaRisco.GerDescrAmbiente22

                                .DescrAmbiente22 = oMapaRisco.GerDescrAmbiente23
                                .DescrAmbiente23 = oMapaRisco.GerDescrAmbiente24

                                .LocalAmbiente = oMapaRisco.GerLocalAmbiente
                                ' NomeAmbiente and the four risk-factor descriptions below come
                                ' straight from the source record and are the same for every
                                ' combination it produces.
                                .NomeAmbiente = oMapaRisco.GerNomeAmbiente

                                .dscFatRisc1 = oMapaRisco.GerDescricaoRisco
                                .dscFatRisc2 = oMapaRisco.GerDescricaoRisco1
                                .dscFatRisc3 = oMapaRisco.GerDescricaoRisco2
                                .dscFatRisc4 = oMapaRisco.GerDescricaoRisco3

                                If oMapaRisco.GerLocalAmbiente = 1 Then
                                    If oGRPS.Retorno = 0 Then
                                        ' Recolhimento 1, 2, 8, 9 or 10 gives type "1" with the
                                        ' filial CGCCompleto, 3 gives "4" with the CEI, and 11 or
                                        ' 21 to 23 give "3" with the CAEPF. Other codes clear them.
                                        Select Case oGRPS.ESTipoRecolhimento
                                            Case 1, 2, 8, 9, 10
                                                .TpInscr = "1"
                                                .NrInscr = oFil.CGCCompleto
                                                .codLotacaoAmbiente = ""
                                            Case 3
                                                .TpInscr = "4"
                                                .NrInscr = oGRPS.CodCEIRecolhCEI
                                                .codLotacaoAmbiente = ""
                                            Case 11, 21 To 23
                                                .TpInscr = "3"
                                                .NrInscr = oGRPS.CodCAEPF
                                                .codLotacaoAmbiente = ""
                                            Case Else
                                                .TpInscr = 0
                                                .NrInscr = ""
                                                .codLotacaoAmbiente = ""
                                        End Select
                                    Else
                                        ' With no GPS for the record, pTipoEmpresa chooses between
                                        ' the branch CGCCompleto with type 1 and the branch
                                        ' CAEPFNumero with type 3.
                                        If Val(pTipoEmpresa) = 1 Then
                                            .TpInscr = 1
                                            .NrInscr = oFil.CGCCompleto
                                            .codLotacaoAmbiente = ""
                                        Else
                                            .TpInscr = 3
                                            .NrInscr = oFil.CAEPFNumero
                                            .codLotacaoAmbiente = ""
                                        End If
                                    End If
                                ElseIf oMapaRisco.GerLocalAmbiente = 3 Then
                                    ' Local 3 copies both inscription fields from the record's
                                    ' third-party provider data.
                                    .TpInscr = oMapaRisco.PrestServTercTpInscr
                                    .NrInscr = oMapaRisco.PrestServTercNrInscr
                                    .codLotacaoAmbiente = ""
                                Else
                                    .TpInscr = 0
                                    .NrInscr = ""
                                    ' Parameter 1 stores the combination's lotação, which in the
                                    ' widened lotação mode can differ from the source record's
                                    ' lotação.
                                    If vParamDadosPamater = 1 Then
                                        .codLotacaoAmbiente = .CodLotacao
                                    Else
                                        ' Any other parameter value needs a GPS: its code is
                                        ' stored, and a missing GPS stops the run.
                                        If oGRPS.Retorno = 0 Then
                                            .codLotacaoAmbiente = oGRPS.CodGRPS
                                        Else
                                            Call MsgBox6("Não há GPS vinculada a este ambiente! Emp./Filial/Lotação/Cargo/GrpRisco/Risco: " & oMapaRisco.CodEmpresa & "/" & oMapaRisco.NroFilial & "/" & oMapaRisco.CodLotacao & "/" & oMapaRisco.CodCargo & "/" & oMapaRisco.CodGrupoRisco & "/" & oMapaRisco.CodRisco, vbCritical, "Crítica")
                                            GoTo Final
                                        End If
                                    End If
                                End If
                                .CodGrupoRisco = oMapaRisco.CodGrupoRisco
                                .CodRisco = oMapaRisco.CodRisco
                                .DataRegistro = oMapaRisco.DataRegistro

                                .CodFtRiscoAmb = oMapaRisco.codAgente

                                ' Same EPC flag as before, now paired with eficaciaEpc: protection
                                ' 0, 3 or 6 gives "N", protection 1, 2 or 8 gives "S", and every
                                ' path that sets the flag to 0 or 1 leaves the letter blank.
                                ' Example: protection 8 gives flag 2 with "S".
                                If oMapaRisco.GerEpiNaoUsado = 2 Or oMapaRisco.GerEpiNaoUsado = 3 Then
                                    .UtilizaEPC = 1
                                    .eficaciaEpc = ""
                                ElseIf oMapaRisco.GerProtecaoEpiEpc = 0 Or oMapaRisco.GerProtecaoEpiEpc = 6 Or oMapaRisco.GerProtecaoEpiEpc = 3 Then
                                    .UtilizaEPC = 2
                                    .eficaciaEpc = "N"
                                ElseIf oMapaRisco.GerProtecaoEpiEpc = 4 Or oMapaRisco.GerProtecaoEpiEpc = 5 Or oMapaRisco.GerProtecaoEpiEpc = 7 Then
                                    .UtilizaEPC = 0
                                    .eficaciaEpc = ""
                                ElseIf oMapaRisco.GerProtecaoEpiEpc = 2 Or oMapaRisco.GerProtecaoEpiEpc = 8 Or oMapaRisco.GerProtecaoEpiEpc = 1 Then
                                    .UtilizaEPC = 2
                                    .eficaciaEpc = "S"
                                Else
                                    .UtilizaEPC = 0
                                    .eficaciaEpc = ""
                                End If
                                .IntConc = oMapaRisco.GerIntensConcentracao
                                .tecMedicao = oMapaRisco.GerTecnicaUtilizada


                                ' Only values accepted by IsNumeric6 reach CDbl; all others store
                                ' 0.
                                If IsNumeric6(oMapaRisco.GerIntensConcentracao) Then
                                    .IntConcVlrDbl = CDbl(oMapaRisco.GerIntensConcentracao)
                                Else
                                    .IntConcVlrDbl = 0
                                End If

                                .GerLimiteTolerancia = oMapaRisco.GerLimiteTolerancia


                                ' The risk row gets no EPI efficacy letter; EPI efficacy is
                                ' written per equipment on the rows below.
                                If oMapaRisco.GerEpiNaoUsado = 1 Or oMapaRisco.GerEpiNaoUsado = 3 Then
                                    .UtilizaEPI = 1
                                ElseIf oMapaRisco.GerProtecaoEpiEpc = 0 Or oMapaRisco.GerProtecaoEpiEpc = 2 Or oMapaRisco.GerProtecaoEpiEpc = 4 Then
                                    .UtilizaEPI = 2
                                ElseIf oMapaRisco.GerProtecaoEpiEpc = 5 Or oMapaRisco.GerProtecaoEpiEpc = 6 Or oMapaRisco.GerProtecaoEpiEpc = 8 Then
                                    .UtilizaEPI = 0
                                ElseIf oMapaRisco.GerProtecaoEpiEpc = 1 Or oMapaRisco.GerProtecaoEpiEpc = 3 Or oMapaRisco.GerProtecaoEpiEpc = 7 Then
                                    .UtilizaEPI = 2
                                Else
                                    .UtilizaEPI = 0
                                End If

                                .HierarquiaMedProtColetiva = oMapaRisco.HierarquiaMedProtColetiva
                                .Insalubridade = oMapaRisco.Insalubridade
                                .Periculosidade = oMapaRisco.Periculosidade
                                .AposentEsp = oMapaRisco.AposEspecial
                                ' Either indicator equal to 1 sets CodFtRiscoInsPer to "1".
                                If oMapaRisco.Insalubridade = 1 Or oMapaRisco.Periculosidade = 1 Then
                                    .CodFtRiscoInsPer = "1"
                                Else
                                    .CodFtRiscoInsPer = "0"
                                End If

                                If oMapaRisco.AposEspecial = 1 Or oMapaRisco.AposEspecial = 1 Then
                                    .CodFtRiscoApEsp = "1"
                                Else
                                    .CodFtRiscoApEsp = "0"
                                End If

                                'Trazendo data de eliminação.
                                .DataEliminacaoRisco = oMapaRisco.GerDataEliminacaoRisco


                                ' The source key is saved for tracing, and the equipment query
                                ' below uses the same source values.
                                .CodEmpresaOrig = oMapaRisco.CodEmpresa
                                .NroFilialOrig = oMapaRisco.NroFilial
                                .codLotacaoOrig = oMapaRisco.CodLotacao
                                .CodCargoOrig = oMapaRisco.CodCargo

                                .CodGrupoRiscoOrig = oMapaRisco.CodGrupoRisco
                                .CodRiscoOrig = oMapaRisco.CodRisco
                                .DataRegistroOrig = oMapaRisco.DataRegistro

                                ' Only S-1060 uses BuscaChaveAmb; a found ambiente is skipped
                                ' entirely, not updated.
                                If pEvento = "S-1060" Then
                                    If Not .BuscaChaveAmb Then
                                        Call .Salva(1)
                                    End If
                                Else
                                    If .BuscaChave Then
                                        Call .Salva(2)
                                    Else
                                        Call .Salva(1)
                                    End If
                                End If
                            End With

                            ' For S-1060 no equipment rows are read or saved.
                            If pEvento <> "S-1060" Then
                                With oEquipamentosRisco
                                    .CodEmpresa = oMapaRisco.CodEmpresa
                                    .NroFilial = oMapaRisco.NroFilial
                                    .CodLotacao = oMapaRisco.CodLotacao
                                    .CodCargo = oMapaRisco.CodCargo
                                    .CodGrupoRisco = oMapaRisco.CodGrupoRisco
                                    .CodRisco = oMapaRisco.CodRisco
                                    .DataRegistro = oMapaRisco.DataRegistro
                                    ' Opens all equipment of the source record's key; the loop
                                    ' below runs only when at least one exists.
                                    .TotalSet = True
                                    .MontaSet()
                                    If .Retorno = 0 Then
                                        oSauMapaRiscoEpi.CodEmpresa = oSauMapaRisco.CodEmpresa
                                        oSauMapaRiscoEpi.CodAmbiente = oSauMapaRisco.CodAmbiente
                                        oSauMapaRiscoEpi.CodGrupoRisco = oSauMapaRisco.CodGrupoRisco
                                        oSauMapaRiscoEpi.CodRisco = oSauMapaRisco.CodRisco
                                        Do While .Retorno = 0
                                            ' The same equipment and EPI row objects serve every
                                            ' combination, so the kind-specific fields are reset
                                            ' in each branch below.
                                            oSauMapaRiscoEpi.CodEquipamento = .codEquipamento
                                            oSauMapaRiscoEpi.EStpEpiEpc = .tpEpiEpc
                                            ' EPI: efficacy 1 gives "S", 2 gives "N", any other
                                            ' value ""; the CA number is kept and the EPC fields
                                            ' are blanked.
                                            If .tpEpiEpc = 1 Then
                                                If .ESEficaciaEpiEpc = 1 Then
                                                    oSauMapaRiscoEpi.ESeficaciaEpi = "S"
                                                ElseIf .ESEficaciaEpiEpc = 2 Then
                                                    oSauMapaRiscoEpi.ESeficaciaEpi = "N"
                                                Else
                                                    oSauMapaRiscoEpi.ESeficaciaEpi = ""
                                                End If
                                                oSauMapaRiscoEpi.NroCA = .NroCaEpi
                                                oSauMapaRiscoEpi.ESeficaciaEpc = ""
                                                oSauMapaRiscoEpi.ESdscEpc = ""
                                            ' EPC: same letter mapping into ESeficaciaEpc,
                                            ' Denominacao as the description and no CA number.
                                            ElseIf .tpEpiEpc = 2 Then
                                                If .ESEficaciaEpiEpc = 1 Then
                                                    oSauMapaRiscoEpi.ESeficaciaEpc = "S"
                                                ElseIf .ESEficaciaEpiEpc = 2 Then
                                                    oSauMapaRiscoEpi.ESeficaciaEpc = "N"
                                                Else
                                                    oSauMapaRiscoEpi.ESeficaciaEpc = ""
                                                End If
                                                oSauMapaRiscoEpi.NroCA = ""
                                                oSauMapaRiscoEpi.ESdscEpc = .Denominacao
                                                oSauMapaRiscoEpi.ESeficaciaEpi = ""
                                            Else
                                                oSauMapaRiscoEpi.ESeficaciaEpc = ""
                                                oSauMapaRiscoEpi.ESeficaciaEpi = ""
                                                oSauMapaRiscoEpi.ESdscEpc = ""
                                                oSauMapaRiscoEpi.NroCA = ""
                                            End If
                                            oSauMapaRiscoEpi.CodAgente = oMapaRisco.codAgente

                                            oSauMapaRiscoEpi.ESReqEPIMedProtecao = .ESReqEPIMedProtecao
                                            oSauMapaRiscoEpi.ESReqEPICodFuncionamento = .ESReqEPICodFuncionamento
                                            oSauMapaRiscoEpi.ESReqEPIPrazoValidade = .ESReqEPIPrazoValidade
                                            oSauMapaRiscoEpi.ESReqEPIPeriodoTroca = .ESReqEPIPeriodoTroca
                                            oSauMapaRiscoEpi.ESReqEPIHigienizacao = .ESReqEPIHigienizacao
                                            oSauMapaRiscoEpi.ESReqEPIManutencao = .ESReqEPIManutencao
                                            ' The uninterrupted-use flag is copied as a seventh
                                            ' requirement, after the six that the V2 routine also
                                            ' copies.
                                            oSauMapaRiscoEpi.ESReqEPIUsoIninterrupto = .ESReqEPIUsoIninterrupto

                                            ' Insert-only: a key already present keeps its stored
                                            ' values, even if the equipment changed.
                                            If Not oSauMapaRiscoEpi.BuscaChave Then
                                                Call oSauMapaRiscoEpi.Salva(1)
                                            End If
                                            Call .LeProximo()
                                        Loop
                                    End If
                                End With
                            End If
                        Next
                    Next
                Next

                ' The progress bar moves one step per source record, however many combinations it
                ' produced.
                vNroI = vNroI + 1
                CR77Lib.oProgresso.CR_iTituloProcesso = "Processando ..."
                Call CR77Lib.oProgresso.CR_SetProgresso("Gerando Mapa de Riscos Detalhado...", vNroI * vPassoPB)

                ' Moves the source cursor forward; the outer loop ends when Retorno is no longer
                ' 0.
                Call .LeProximo()
            Loop
        End With


' Shared exit for the normal end, for aborts and for errors that the handler sends here.
Final:
        If Not rsTabela Is Nothing Then
            rsTabela.Close()
        End If
        rsTabela = Nothing
        Call CR77Lib.oProgresso.CR_Termina()

        Exit Sub

TrataErr:
        ' The reply from CR_TrataErros works as in the other generators: Retry re-runs the
        ' statement, Ignore skips it, and any other reply ends through Final.
        vRet = CR77Lib.oErr.CR_TrataErros(Err.Number, ErrorToString(), 0, "GeraMapaRiscosDetalhado")
        Select Case vRet
            Case vbRetry
                Resume
            Case vbIgnore
                Resume Next
        End Select
        Resume Final
    End Sub


    ''' <summary>
    ''' Generator in which the ambiente always includes the cargo and equipment is copied for every
    ''' saved combination. An optional comma-separated list of person codes limits output to
    ''' combinations matching a listed person's branch, lotação and cargo; with an empty list every
    ''' combination qualifies. CR_f77SeExisteColabEmpFilLotCargo must also return 1 for the
    ''' combination and period. Inscriptions start blank and are filled only for local 1 or for GPS
    ''' collection types 4 to 7. There is no event parameter: a row found by BuscaChave is saved
    ''' with Salva(2), any other with Salva(1).
    ''' </summary>
    Public Sub CR_sGeraMapaRiscos_eSocial_30Detalhado(ByVal pEmpExMed As String, ByVal pDataInicial As Object, ByVal pDataFinal As Object, ByVal pTipoEmpresa As String, Optional ByVal pLstCodPessoa As String = "")

        Dim vSQL As String = ""

        Dim vNroFil As Short
        Dim vRet As Short
        Dim rsTabela As ADODB.Recordset

        Dim vFil() As Short
        Dim vNroFilAtu As Short
        Dim vNroFilDim As Short
        Dim vNroCar(,) As String
        Dim vNroI As Integer
        Dim vPassoPB As Double

        ' Person codes split from pLstCodPessoa, indexed from 0.
        Dim t_vColaboradoresLstCodPessoa() As String
        ' Branch, lotação and cargo of each listed person, stored at the same index as its code.
        Dim vArrayVColaborradores() As TD_InfLocColab
        ' Index into the person arrays while a combination is matched against them.
        Dim vNroFor As Short

        Dim vNroCargoLi As Short
        Dim vNroCargoDim As Short
        Dim vNroLotLi As Short
        Dim vCodLotLis() As String
        Dim vNroLotDim As Short
        Dim oSauMapaRisco As New o77EsoSauLotCrgRisco
        Dim oSauMapaRiscoEpi As New o77EsoSauLotCrgRsEpi
        Dim oMapaRisco As New o76SauMapaRiscoNew
        Dim vAmbientePorLotacao As Boolean

        Dim vTpEquip As Short
        Dim vEficEquip As String

        Dim vSQLColaboradores As String


        Dim vOpc As String = ""
        ' Set for each combination: True when no list was given or when a listed person matches
        ' it.
        Dim vIncluirAmbiente As Boolean = False

        Dim oFil As New o76Filial
        Dim oGRPS As New oGRPS
        Dim oEquipamentosRisco As New oSauMpRsEqp

        Dim oPmtr As New o77ParametroGlobalESocial

        On Error GoTo TrataErr

        CR77Lib.oProgresso.CR_iAtivaGlobal = False
        CR77Lib.oProgresso.CR_iPermiteInterromper = False
        CR77Lib.oProgresso.CR_iTituloJanela = "Mapa de Riscos Detalhado"
        CR77Lib.oProgresso.CR_iTituloProcesso = "Processando..."
        vRet = CR77Lib.oProgresso.CR_SetProgresso("", 0)

        oSauMapaRisco.BDConexao = HSIS.BDConexao
        oSauMapaRisco.BDClasse = HSIS.BDClasse

        oSauMapaRiscoEpi.BDConexao = HSIS.BDConexao
        oSauMapaRiscoEpi.BDClasse = HSIS.BDClasse

        oMapaRisco.BD = CR77LibLogin.HSIS.BDConexao
        oMapaRisco.TipoBanco = CR77LibLogin.HSIS.BDClasse

        oSauMapaRisco.CodEmpresa = HSIS.CodEmpresa
        Call oSauMapaRisco.Exclui()


        oFil.BDConexao = HSIS.BDConexao
        oFil.BDClasse = HSIS.BDClasse

        oGRPS.BD = CR77LibLogin.HSIS.BDConexao
        oGRPS.TipoBanco = CR77LibLogin.HSIS.BDClasse

        oEquipamentosRisco.BD = CR77LibLogin.HSIS.BDConexao
        oEquipamentosRisco.TipoBanco = CR77LibLogin.HSIS.BDClasse


        oPmtr.BD = CR77LibLogin.HSIS.BDConexao
        oPmtr.TipoBanco = CR77LibLogin.HSIS.BDClasse

        ' Only option 14 is read here; cargos are always listed, so option 15 plays no part in
        ' this routine.
        vRet = CR77Lib.oFAD.CR_fGetOpcaoModulo(7, 14, vOpc)
        If vOpc = "" Or vOpc = "0" Or vOpc = "1" Then
            vAmbientePorLotacao = True
        Else
            vAmbientePorLotacao = False
        End If

        ' A blank or all-space list skips the person lookups entirely and leaves both person
        ' arrays unallocated.
        If Trim(pLstCodPessoa) <> "" Then

            ' The list is divided at each comma, and every piece must convert with CInt below, so
            ' a non-numeric piece raises an error that goes to TrataErr.
            t_vColaboradoresLstCodPessoa = Split6(Trim(pLstCodPessoa), ",", -1, CompareMethod.Binary)

            ' vNroI is borrowed as the person index here and reset to 0 before the progress count
            ' starts.
            For vNroI = 0 To UBound6(t_vColaboradoresLstCodPessoa, 1)

                RedimPreserve6(vArrayVColaborradores, 0, UBound6(t_vColaboradoresLstCodPessoa, 1) + 1)
                ' Cargo, branch and lotação of each person come from three separate lookups by
                ' code; cargo and lotação are turned into strings for the comparisons made later.
                vArrayVColaborradores(vNroI).CodCargo = CStr(CR77Lib.oModObj.CR_f76GetCodCargoPessoa(CInt(t_vColaboradoresLstCodPessoa(vNroI))))
                vArrayVColaborradores(vNroI).NroFilial = CR77Lib.oModObj.CR_fGetFilialPessoa(CInt(t_vColaboradoresLstCodPessoa(vNroI)))
                vArrayVColaborradores(vNroI).CodLotacao = CStr(CR77Lib.oModObj.CR_fGetCodLotPessoa(CInt(t_vColaboradoresLstCodPessoa(vNroI))))

            Next

        End If

        With oMapaRisco

            '--- Totalizador
            .CodEmpresa = HSIS.CodEmpresa
            .TotalSet = True
            .MontaSet4(CR77Lib.P_EmpLotac, pEmpExMed, pDataInicial, pDataFinal)
            If .NrRegistros = 0 Then
                Call MsgBox6("Não há mapa de riscos a ser processado para esta competência!", vbCritical, "Crítica")
                GoTo Final
            End If
            vPassoPB = 100 / .NrRegistros
            ' vNroI restarts at 0 so it can count processed source records for the progress bar.
            vNroI = 0
            Do While .Retorno = 0

                '--- Filiais
                ReDim vFil(0)
                vNroFilDim = 0
                If .NroFilial <> 0 Then
                    vNroFilDim = vNroFilDim + 1
                    ReDim Preserve vFil(vNroFilDim)
                    vFil(vNroFilDim) = .NroFilial
                Else
                    vSQL = "SELECT Distinct mteNroFilial FROM MATRICULA_EXTERNA"
                    vSQL = vSQL & " WHERE mteCodEmpresa='" & Replace(HSIS.CodEmpresa, "'", "''") & "'"
                    vSQL = vSQL & " AND mteCandidato = 0"
                    vSQL = vSQL & " AND mteUltSituacao <> '3'"
                    vSQL = vSQL & " ORDER BY mteNroFilial ASC"
                    rsTabela = HSIS.BDConexao.Execute(vSQL)
                    If rsTabela.EOF Then
                        Call MsgBox6("Não há filiais para o mapa de riscos a ser processado para esta competência!", vbCritical, "Crítica")
                        GoTo Final
                    Else
                        Do While rsTabela.EOF = False
                            vNroFilDim = vNroFilDim + 1
                            ReDim Preserve vFil(vNroFilDim)
                            vFil(vNroFilDim) = rsTabela.Fields("mteNroFilial").Value
                            rsTabela.MoveNext()
                        Loop
                    End If
                End If

                '--- Cargos
                ReDim vNroCar(vNroFilDim, 0)
                ' With no mode without cargos, every branch lists real cargos: the record's own
                ' cargo, or every cargo of the branch when the record's cargo is "0".
                For vNroFilAtu = 1 To vNroFilDim
                    vNroCargoDim = 0
                    If .CodCargo <> "0" Then
                        vNroCargoDim = vNroCargoDim + 1
                        If vNroCargoDim > UBound(vNroCar, 2) Then ReDim Preserve vNroCar(vNroFilDim, vNroCargoDim)
                        vNroCar(vNroFilAtu, vNroCargoDim) = .CodCargo
                    Else
                        vSQL = "SELECT Distinct pffCodCargo FROM MATRICULA_EXTERNA, PESSOA_FIS_FUNC"
                        vSQL = vSQL & " WHERE mteCodEmpresa='" & Replace(HSIS.CodEmpresa, "'", "''") & "'"
                        vSQL = vSQL & " AND mteNroFilial=" & CStr(vFil(vNroFilAtu))
                        vSQL = vSQL & " AND mteCodPessoa = pffCodPessoa"
                        vSQL = vSQL & " AND mteCandidato = 0"
                        vSQL = vSQL & " AND mteUltSituacao <> '3'"
                        vSQL = vSQL & " ORDER BY pffCodCargo ASC"
                        rsTabela = HSIS.BDConexao.Execute(vSQL)
                        ' As in the other generators, a branch with no active people stops the
                        ' whole run.
                        If rsTabela.EOF Then
                            Call MsgBox6("Não há cargos para o mapa de riscos a ser processado para esta competência!", vbCritical, "Crítica")
                            GoTo Final
                        Else
                            Do While rsTabela.EOF = False
                                If IsDBNull(rsTabela.Fields("pffCodCargo").Value) = False Then
                                    If Trim(rsTabela.Fields("pffCodCargo").Value) <> "" Then
                                        vNroCargoDim = vNroCargoDim + 1
                                        If vNroCargoDim > UBound(vNroCar, 2) Then ReDim Preserve vNroCar(vNroFilDim, vNroCargoDim)
                                        vNroCar(vNroFilAtu, vNroCargoDim) = rsTabela.Fields("pffCodCargo").Value
                                    End If
                                End If
                                rsTabela.MoveNext()
                            Loop
                        End If
                    End If
                Next

                '--- Lotações
                ReDim vCodLotLis(0)
                vNroLotDim = 0
                ' Option 14 decides between the record's lotação alone and every enabled lotação
                ' whose code begins with it.
                If vAmbientePorLotacao Then
                    vNroLotDim = vNroLotDim + 1
                    ReDim Preserve vCodLotLis(vNroLotDim)
                    vCodLotLis(vNroLotDim) = .CodLotacao
                Else
                    vSQL = "SELECT lotCodlotacao FROM LOTACAO"
                    vSQL = vSQL & " WHERE lotCodEmpresa = '" & Replace(P_EmpLotac, "'", "''") & "'"
                    vSQL = vSQL & " And (lotHabilitado = 0 or lotHabilitado is Null)"
                    vSQL = vSQL & " And lotCodlotacao like '" & Replace(.CodLotacao, "'", "''") & "%'"
                    vSQL = vSQL & " ORDER BY lotCodLotacao ASC"
                    rsTabela = HSIS.BDConexao.Execute(vSQL)
                    Do While rsTabela.EOF = False
                        vNroLotDim = vNroLotDim + 1
                        ReDim Preserve vCodLotLis(vNroLotDim)
                        vCodLotLis(vNroLotDim) = rsTabela.Fields("lotCodlotacao").Value
                        rsTabela.MoveNext()
                    Loop
                End If


                For vNroFilAtu = 1 To UBound6(vFil, 1)
                    With oFil
                        .CodEmpresa = HSIS.CodEmpresa
                        .NroFilial = vFil(vNroFilAtu)
                        .Habilitado = 0
                        .TotalSet = False
                        Call .MontaSet()
                        If .Retorno <> 0 Then
                            Call MsgBox6("Filial não cadastrada! Emp./Filial: " & oMapaRisco.CodEmpresa & "/" & CStr(vFil(vNroFilAtu)), vbCritical, "Crítica")
                            ' A branch missing from the branch table ends the run before any of
                            ' its combinations are built.
                            GoTo Final
                        End If
                    End With

                    For vNroLotLi = 1 To UBound6(vCodLotLis, 1)
                        For vNroCargoLi = 1 To UBound6(vNroCar, 2)
                            ' A branch with fewer cargos than another leaves the rest of its row empty.
                            If vNroCar(vNroFilAtu, vNroCargoLi) Is Nothing Then Continue For
                            '--- GPS do Risco
                            With oGRPS
                                .CodEmpresa = HSIS.CodEmpresa
                                ' The GPS is read for every combination, ahead of the include
                                ' checks, because the inscription rules below depend on it.
                                .CodGRPS = CShort(CStr(0) & CStr(oMapaRisco.GerCodGpsVinculada))
                                .TpAcesso = 1
                                Call .MontaSet()
                            End With


                            ' With a person list, the combination is included only when some
                            ' listed person has the same branch, lotação and cargo, and Exit For
                            ' stops at the first match. Example: a person in branch 2, lotação
                            ' "0103" and cargo "45" admits only that exact combination.
                            If Trim(pLstCodPessoa) <> "" Then
                                vIncluirAmbiente = False

                                For vNroFor = 0 To UBound6(t_vColaboradoresLstCodPessoa, 1)
                                    If vArrayVColaborradores(vNroFor).NroFilial = vFil(vNroFilAtu) And vArrayVColaborradores(vNroFor).CodLotacao = vCodLotLis(vNroLotLi) And vArrayVColaborradores(vNroFor).CodCargo = vNroCar(vNroFilAtu, vNroCargoLi) Then
                                        vIncluirAmbiente = True
                                        Exit For
                                    End If
                                Next

                            Else
                                ' Without a list every combination passes this check.
                                vIncluirAmbiente = True
                            End If

                            ' And does not short-circuit, so the existence lookup runs even for
                            ' combinations the person check excluded. A row is built only when the
                            ' lookup returns 1 and the person check passed.
                            If CR77Lib.oModObj.CR_f77SeExisteColabEmpFilLotCargo(oMapaRisco.CodEmpresa, vFil(vNroFilAtu), vCodLotLis(vNroLotLi), vNroCar(vNroFilAtu, vNroCargoLi), pDataInicial, pDataFinal) = 1 And vIncluirAmbiente Then

                                With oSauMapaRisco

                                    .CodEmpresa = oMapaRisco.CodEmpresa
                                    .NroFilial = vFil(vNroFilAtu)
                                    .CodLotacao = vCodLotLis(vNroLotLi)
                                    .CodCargo = vNroCar(vNroFilAtu, vNroCargoLi)

                                    ' The cargo is always part of this code, because this routine
                                    ' has no mode without cargos.
                                    .CodAmbiente = Format6(.NroFilial, "000#", 0, 0) & .CodLotacao & "_" & .CodCargo


                                    .LocalAmbiente = oMapaRisco.GerLocalAmbiente

                                    ' The name from the source record is replaced on the next line
                                    ' by the lotação code, a hyphen and the lotação name, so that
                                    ' combined text is what gets saved.
                                    .NomeAmbiente = oMapaRisco.GerNomeAmbiente

                                    ''-- S-1000  / S-1005
                                    .NomeAmbiente = vCodLotLis(vNroLotLi) & "-" & CR77Lib.oModObj.CR_f77GetNomeLotacao(oMapaRisco.CodEmpresa, vCodLotLis(vNroLotLi))

                                    .dscFatRisc1 = oMapaRisco.GerDescricaoRisco
                                    .dscFatRisc2 = oMapaRisco.GerDescricaoRisco1
                                    .dscFatRisc3 = oMapaRisco.GerDescricaoRisco2
                                    .dscFatRisc4 = oMapaRisco.GerDescricaoRisco3


                                    ' The inscription fields start blank for each combination. The
                                    ' Select Case blocks below have no Case Else, so without this
                                    ' reset an unmatched collection type would keep the previous
                                    ' combination's values.
                                    .TpInscr = CShort(0)
                                    .NrInscr = CStr("")
                                    .codLotacaoAmbiente = CStr("")

                                    ' Local 1 uses the GPS collection type when the GPS exists and
                                    ' pTipoEmpresa otherwise. Collection types other than 1 to 3,
                                    ' 8 to 11 and 21 to 23 keep the blank defaults.
                                    If oMapaRisco.GerLocalAmbiente = 1 Then
                                        If oGRPS.Retorno = 0 Then
                                            Select Case oGRPS.ESTipoRecolhimento
                                                Case 1, 2, 8, 9, 10
                                                    .TpInscr = 1
                                                    .NrInscr = oFil.CGCCompleto
                                                    .codLotacaoAmbiente = ""
                                                Case 3
                                                    .TpInscr = 4
                                                    .NrInscr = oGRPS.CodCEIRecolhCEI
                                                    .codLotacaoAmbiente = ""
                                                Case 11, 21 To 23
                                                    .TpInscr = 3
                                                    .NrInscr = oGRPS.CodCAEPF
                                                    .codLotacaoAmbiente = ""
                                            End Select

                                        Else
                                            ' With no GPS: type 1 with the branch CGCCompleto when
                                            ' Val(pTipoEmpresa) is 1, otherwise type 3 with the
                                            ' branch CAEPFNumero.
                                            If Val(pTipoEmpresa) = 1 Then
                                                .TpInscr = 1
                                                .NrInscr = oFil.CGCCompleto
                                                .codLotacaoAmbiente = ""
                                            Else
                                                .TpInscr = 3
                                                .NrInscr = oFil.CAEPFNumero
                                                .codLotacaoAmbiente = ""
                                            End If
                                        End If
                                    Else
                                        ' Any local other than 1 looks only at collection types 4
                                        ' to 7. There, ESTipoEmpresaTomador "1" gives type 1 with
                                        ' the GPS CodCgcTomador and any other value gives type 3
                                        ' with the GPS CAEPF; other types stay blank.
                                        Select Case oGRPS.ESTipoRecolhimento
                                            Case 4, 5, 6, 7
                                                If oGRPS.ESTipoEmpresaTomador = "1" Then
                                                    .TpInscr = 1
                                                    .NrInscr = oGRPS.CodCgcTomador
                                                    .codLotacaoAmbiente = ""
                                                Else
                                                    .TpInscr = 3
                                                    .NrInscr = oGRPS.CodCAEPF
                                                    .codLotacaoAmbiente = ""
                                                End If
                                        End Select

                                    End If

                                    ' The risk key of the source record completes the row's key.
                                    .CodGrupoRisco = oMapaRisco.CodGrupoRisco
                                    .CodRisco = oMapaRisco.CodRisco
                                    .DataRegistro = oMapaRisco.DataRegistro

                                    .CodFtRiscoAmb = oMapaRisco.codAgente


                                    ' EPC flag and efficacy letter follow the same mapping as the
                                    ' eSocial 2.5 routine: protection 0, 3 or 6 gives 2 with "N",
                                    ' protection 1, 2 or 8 gives 2 with "S".
                                    If oMapaRisco.GerEpiNaoUsado = 2 Or oMapaRisco.GerEpiNaoUsado = 3 Then
                                        .UtilizaEPC = 1
                                        .eficaciaEpc = ""
                                    ElseIf oMapaRisco.GerProtecaoEpiEpc = 0 Or oMapaRisco.GerProtecaoEpiEpc = 6 Or oMapaRisco.GerProtecaoEpiEpc = 3 Then
                                        .UtilizaEPC = 2
                                        .eficaciaEpc = "N"
                                    ElseIf oMapaRisco.GerProtecaoEpiEpc = 4 Or oMapaRisco.GerProtecaoEpiEpc = 5 Or oMapaRisco.GerProtecaoEpiEpc = 7 Then
                                        .UtilizaEPC = 0
                                        .eficaciaEpc = ""
                                    ElseIf oMapaRisco.GerProtecaoEpiEpc = 2 Or oMapaRisco.GerProtecaoEpiEpc = 8 Or oMapaRisco.GerProtecaoEpiEpc = 1 Then
                                        .UtilizaEPC = 2
                                        .eficaciaEpc = "S"
                                    Else
                                        .UtilizaEPC = 0
                                        .eficaciaEpc = ""
                                    End If
                                    .IntConc = oMapaRisco.GerIntensConcentracao
                                    .tecMedicao = oMapaRisco.GerTecnicaUtilizada


                                    If IsNumeric6(oMapaRisco.GerIntensConcentracao) Then
                                        .IntConcVlrDbl = CDbl(oMapaRisco.GerIntensConcentracao)
                                    Else
                                        .IntConcVlrDbl = 0
                                    End If

                                    .GerLimiteTolerancia = oMapaRisco.GerLimiteTolerancia


                                    If oMapaRisco.GerEpiNaoUsado = 1 Or oMapaRisco.GerEpiNaoUsado = 3 Then
                                        .UtilizaEPI = 1
                                    ElseIf oMapaRisco.GerProtecaoEpiEpc = 0 Or oMapaRisco.GerProtecaoEpiEpc = 2 Or oMapaRisco.GerProtecaoEpiEpc = 4 Then
                                        .UtilizaEPI = 2
                                    ElseIf oMapaRisco.GerProtecaoEpiEpc = 5 Or oMapaRisco.GerProtecaoEpiEpc = 6 Or oMapaRisco.GerProtecaoEpiEpc = 8 Then
                                        .UtilizaEPI = 0
                                    ElseIf oMapaRisco.GerProtecaoEpiEpc = 1 Or oMapaRisco.GerProtecaoEpiEpc = 3 Or oMapaRisco.GerProtecaoEpiEpc = 7 Then
                                        .UtilizaEPI = 2
                                    Else
                                        .UtilizaEPI = 0
                                    End If

                                    ' Only the raw indicators are stored here; this routine
                                    ' derives no CodFtRiscoInsPer or CodFtRiscoApEsp code.
                                    .HierarquiaMedProtColetiva = oMapaRisco.HierarquiaMedProtColetiva
                                    .Insalubridade = oMapaRisco.Insalubridade
                                    .Periculosidade = oMapaRisco.Periculosidade
                                    .AposentEsp = oMapaRisco.AposEspecial

                                    'Trazendo data de eliminação.
                                    .DataEliminacaoRisco = oMapaRisco.GerDataEliminacaoRisco

                                    ' CStr on the source cargo gives the Orig field and the
                                    ' equipment query below the same text form.
                                    .CodEmpresaOrig = oMapaRisco.CodEmpresa
                                    .NroFilialOrig = oMapaRisco.NroFilial
                                    .codLotacaoOrig = oMapaRisco.CodLotacao
                                    .CodCargoOrig = CStr(oMapaRisco.CodCargo)

                                    .CodGrupoRiscoOrig = oMapaRisco.CodGrupoRisco
                                    .CodRiscoOrig = oMapaRisco.CodRisco
                                    .DataRegistroOrig = oMapaRisco.DataRegistro

                                    ' BuscaChave picks Salva(2) for a row already found and
                                    ' Salva(1) otherwise.
                                    If .BuscaChave Then
                                        Call .Salva(2)
                                    Else
                                        Call .Salva(1)
                                    End If
                                End With


                                ' Equipment follows the saved row inside the same include check,
                                ' so skipped combinations get no equipment rows either.
                                With oEquipamentosRisco
                                    .CodEmpresa = oMapaRisco.CodEmpresa
                                    .NroFilial = oMapaRisco.NroFilial
                                    .CodLotacao = oMapaRisco.CodLotacao
                                    .CodCargo = CStr(oMapaRisco.CodCargo)
                                    .CodGrupoRisco = oMapaRisco.CodGrupoRisco
                                    .CodRisco = oMapaRisco.CodRisco
                                    .DataRegistro = oMapaRisco.DataRegistro
                                    .TotalSet = True
                                    .MontaSet()
                                    If .Retorno = 0 Then
                                        oSauMapaRiscoEpi.CodEmpresa = oSauMapaRisco.CodEmpresa
                                        oSauMapaRiscoEpi.CodAmbiente = oSauMapaRisco.CodAmbiente
                                        oSauMapaRiscoEpi.CodGrupoRisco = oSauMapaRisco.CodGrupoRisco
                                        oSauMapaRiscoEpi.CodRisco = oSauMapaRisco.CodRisco
                                        Do While .Retorno = 0
                                            oSauMapaRiscoEpi.CodEquipamento = .codEquipamento
                                            oSauMapaRiscoEpi.EStpEpiEpc = .tpEpiEpc
                                            ' The four EPI description fields are cleared for each
                                            ' equipment and filled only for an EPI without a CA
                                            ' number.
                                            oSauMapaRiscoEpi.ESdscEpi1 = "" : oSauMapaRiscoEpi.ESdscEpi2 = "" : oSauMapaRiscoEpi.ESdscEpi3 = "" : oSauMapaRiscoEpi.ESdscEpi4 = ""
                                            If .tpEpiEpc = 1 Then
                                                If .ESEficaciaEpiEpc = 1 Then
                                                    oSauMapaRiscoEpi.ESeficaciaEpi = "S"
                                                ElseIf .ESEficaciaEpiEpc = 2 Then
                                                    oSauMapaRiscoEpi.ESeficaciaEpi = "N"
                                                Else
                                                    oSauMapaRiscoEpi.ESeficaciaEpi = ""
                                                End If
                                                oSauMapaRiscoEpi.NroCA = .NroCaEpi
                                                oSauMapaRiscoEpi.ESeficaciaEpc = ""
                                                oSauMapaRiscoEpi.ESdscEpc = ""

                                                ' An EPI whose CA number is blank after Trim carries
                                                ' its four equipment descriptions instead; with a CA
                                                ' number they stay empty.
                                                If Trim(.NroCaEpi) = "" Then
                                                    oSauMapaRiscoEpi.ESdscEpi1 = .DescrEquipamento1
                                                    oSauMapaRiscoEpi.ESdscEpi2 = .DescrEquipamento2
                                                    oSauMapaRiscoEpi.ESdscEpi3 = .DescrEquipamento3
                                                    oSauMapaRiscoEpi.ESdscEpi4 = .DescrEquipamento4
                                                End If

                                            ' Type 2 fills the EPC letter and description and
                                            ' clears the CA number; the EPI descriptions stay
                                            ' cleared from above.
                                            ElseIf .tpEpiEpc = 2 Then
                                                If .ESEficaciaEpiEpc = 1 Then
                                                    oSauMapaRiscoEpi.ESeficaciaEpc = "S"
                                                ElseIf .ESEficaciaEpiEpc = 2 Then
                                                    oSauMapaRiscoEpi.ESeficaciaEpc = "N"
                                                Else
                                                    oSauMapaRiscoEpi.ESeficaciaEpc = ""
                                                End If
                                                oSauMapaRiscoEpi.NroCA = ""
                                                oSauMapaRiscoEpi.ESdscEpc = .Denominacao
                                                oSauMapaRiscoEpi.ESeficaciaEpi = ""
                                            Else
                                                ' Any other type clears every kind-specific field,
                                                ' the descriptions included.
                                                oSauMapaRiscoEpi.ESeficaciaEpc = ""
                                                oSauMapaRiscoEpi.ESeficaciaEpi = ""
                                                oSauMapaRiscoEpi.ESdscEpc = ""
                                                oSauMapaRiscoEpi.NroCA = ""
                                                oSauMapaRiscoEpi.ESdscEpi1 = ""
                                                oSauMapaRiscoEpi.ESdscEpi2 = ""
                                                oSauMapaRiscoEpi.ESdscEpi3 = ""
                                                oSauMapaRiscoEpi.ESdscEpi4 = ""
                                            End If
                                            oSauMapaRiscoEpi.CodAgente = oMapaRisco.codAgente

                                            oSauMapaRiscoEpi.ESReqEPIMedProtecao = .ESReqEPIMedProtecao
                                            oSauMapaRiscoEpi.ESReqEPICodFuncionamento = .ESReqEPICodFuncionamento
                                            oSauMapaRiscoEpi.ESReqEPIPrazoValidade = .ESReqEPIPrazoValidade
                                            oSauMapaRiscoEpi.ESReqEPIPeriodoTroca = .ESReqEPIPeriodoTroca
                                            oSauMapaRiscoEpi.ESReqEPIHigienizacao = .ESReqEPIHigienizacao
                                            oSauMapaRiscoEpi.ESReqEPIManutencao = .ESReqEPIManutencao
                                            ' Seven requirement flags are copied, as in the
                                            ' eSocial 2.5 routine.
                                            oSauMapaRiscoEpi.ESReqEPIUsoIninterrupto = .ESReqEPIUsoIninterrupto

                                            ' Insert-only: an EPI row that BuscaChave finds keeps
                                            ' its stored values.
                                            If Not oSauMapaRiscoEpi.BuscaChave Then
                                                Call oSauMapaRiscoEpi.Salva(1)
                                            End If
                                            Call .LeProximo()
                                        Loop
                                    End If
                                End With
                            End If
                        Next
                    Next
                Next

                ' One progress step per source record, whether or not any of its combinations
                ' passed the include checks.
                vNroI = vNroI + 1
                CR77Lib.oProgresso.CR_iTituloProcesso = "Processando ..."
                Call CR77Lib.oProgresso.CR_SetProgresso("Gerando Mapa de Riscos Detalhado...", vNroI * vPassoPB)

                Call .LeProximo()
            Loop
        End With


' Shared exit for the normal end, for aborts and for errors sent here by the handler.
Final:
        If Not rsTabela Is Nothing Then
            rsTabela.Close()
        End If
        rsTabela = Nothing
        Call CR77Lib.oProgresso.CR_Termina()

        Exit Sub

TrataErr:
        ' Retry re-runs the failing statement, Ignore continues after it, and any other reply ends
        ' through Final.
        vRet = CR77Lib.oErr.CR_TrataErros(Err.Number, ErrorToString(), 0, "GeraMapaRiscosDetalhado")
        Select Case vRet
            Case vbRetry
                Resume
            Case vbIgnore
                Resume Next
        End Select
        Resume Final

    End Sub

    ''' <summary>
    ''' Generator with the inscription chosen by local 2 versus any other local together with
    ''' pTipoEmpresa. It copies four ambiente descriptions, sets the EPI/EPC flags and the two
    ''' derived risk codes, and saves every combination with Salva(2) when BuscaChave finds it and
    ''' Salva(1) otherwise. Each saved combination then receives the source record's equipment with
    ''' five requirement flags. A missing GPS stops the run only for local 2 with pTipoEmpresa 1.
    ''' </summary>
    Public Sub CR_sGeraMapaRiscosDetalhado(ByVal pEmpExMed As String, ByVal pDataInicial As Object, ByVal pDataFinal As Object, ByVal pTipoEmpresa As String)

        Dim vSQL As String = ""

        Dim vNroFil As Short
        Dim vRet As Short
        Dim rsTabela As ADODB.Recordset

        Dim vFil() As Short
        Dim vNroFilAtu As Short
        Dim vNroFilDim As Short
        Dim vNroCar(,) As String
        Dim vNroI As Integer
        Dim vPassoPB As Double
        Dim vNroCargoLi As Short
        Dim vNroCargoDim As Short
        Dim vNroLotLi As Short
        Dim vCodLotLis() As String
        Dim vNroLotDim As Short
        Dim oSauMapaRisco As New o77EsoSauLotCrgRisco
        Dim oSauMapaRiscoEpi As New o77EsoSauLotCrgRsEpi
        Dim oMapaRisco As New o76SauMapaRiscoNew
        Dim vAmbientePorCargo As Boolean
        Dim vAmbientePorLotacao As Boolean

        Dim vTpEquip As Short
        Dim vEficEquip As String

        Dim vOpc As String = ""

        Dim oFil As New o76Filial
        Dim oGRPS As New oGRPS
        Dim oEquipamentosRisco As New oSauMpRsEqp

        ' Errors go to TrataErr, whose reply decides between retry, skip and ending through Final.
        On Error GoTo TrataErr

        CR77Lib.oProgresso.CR_iAtivaGlobal = False
        CR77Lib.oProgresso.CR_iPermiteInterromper = False
        CR77Lib.oProgresso.CR_iTituloJanela = "Mapa de Riscos Detalhado"
        CR77Lib.oProgresso.CR_iTituloProcesso = "Processando..."
        vRet = CR77Lib.oProgresso.CR_SetProgresso("", 0)

        oSauMapaRisco.BDConexao = HSIS.BDConexao
        oSauMapaRisco.BDClasse = HSIS.BDClasse

        oSauMapaRiscoEpi.BDConexao = HSIS.BDConexao
        oSauMapaRiscoEpi.BDClasse = HSIS.BDClasse

        oMapaRisco.BD = CR77LibLogin.HSIS.BDConexao
        oMapaRisco.TipoBanco = CR77LibLogin.HSIS.BDClasse

        oSauMapaRisco.CodEmpresa = HSIS.CodEmpresa
        ' Exclui runs once for the company before the source set is opened.
        Call oSauMapaRisco.Exclui()

        oFil.BDConexao = HSIS.BDConexao
        oFil.BDClasse = HSIS.BDClasse

        oGRPS.BD = CR77LibLogin.HSIS.BDConexao
        oGRPS.TipoBanco = CR77LibLogin.HSIS.BDClasse

        oEquipamentosRisco.BD = CR77LibLogin.HSIS.BDConexao
        oEquipamentosRisco.TipoBanco = CR77LibLogin.HSIS.BDClasse

        ' Option 14: empty, "0" or "1" gives one lotação per record; other values expand it by
        ' code prefix.
        vRet = CR77Lib.oFAD.CR_fGetOpcaoModulo(7, 14, vOpc)
        If vOpc = "" Or vOpc = "0" Or vOpc = "1" Then
            vAmbientePorLotacao = True
        Else
            vAmbientePorLotacao = False
        End If

        ' Option 15: empty, "0" or "1" gives ambientes without cargos; other values list the
        ' cargos.
        vRet = CR77Lib.oFAD.CR_fGetOpcaoModulo(7, 15, vOpc)
        If vOpc = "" Or vOpc = "0" Or vOpc = "1" Then
            vAmbientePorCargo = True
        Else
            vAmbientePorCargo = False
        End If

        With oMapaRisco

            '--- Totalizador
            .CodEmpresa = HSIS.CodEmpresa
            .TotalSet = True
            ' Opens every source record for P_EmpLotac, pEmpExMed and the period; NrRegistros
            ' sizes the progress step.
            .MontaSet4(CR77Lib.P_EmpLotac, pEmpExMed, pDataInicial, pDataFinal)
            If .NrRegistros = 0 Then
                Call MsgBox6("Não há mapa de riscos a ser processado para esta competência!", vbCritical, "Crítica")
                GoTo Final
            End If
            ' Example: 4 source records give 25 per record.
            vPassoPB = 100 / .NrRegistros
            vNroI = 0
            Do While .Retorno = 0

                '--- Filiais
                ReDim vFil(0)
                vNroFilDim = 0
                ' A non-zero branch on the record keeps that branch only; 0 expands to every
                ' branch with active registrations.
                If .NroFilial <> 0 Then
                    vNroFilDim = vNroFilDim + 1
                    ReDim Preserve vFil(vNroFilDim)
                    vFil(vNroFilDim) = .NroFilial
                Else
                    vSQL = "SELECT Distinct mteNroFilial FROM MATRICULA_EXTERNA"
                    vSQL = vSQL & " WHERE mteCodEmpresa='" & Replace(HSIS.CodEmpresa, "'", "''") & "'"
                    vSQL = vSQL & " AND mteCandidato = 0"
                    vSQL = vSQL & " AND mteUltSituacao <> '3'"
                    vSQL = vSQL & " ORDER BY mteNroFilial ASC"
                    rsTabela = HSIS.BDConexao.Execute(vSQL)
                    If rsTabela.EOF Then
                        Call MsgBox6("Não há filiais para o mapa de riscos a ser processado para esta competência!", vbCritical, "Crítica")
                        GoTo Final
                    Else
                        Do While rsTabela.EOF = False
                            vNroFilDim = vNroFilDim + 1
                            ReDim Preserve vFil(vNroFilDim)
                            vFil(vNroFilDim) = rsTabela.Fields("mteNroFilial").Value
                            rsTabela.MoveNext()
                        Loop
                    End If
                End If

                '--- Cargos
                ReDim vNroCar(vNroFilDim, 0)
                For vNroFilAtu = 1 To vNroFilDim
                    vNroCargoDim = 0
                    ' False lists real cargos per branch; True uses the blank placeholder in the
                    ' Else branch.
                    If vAmbientePorCargo = False Then
                        '--- Totalizador
                        If .CodCargo <> "0" Then
                            vNroCargoDim = vNroCargoDim + 1
                            If vNroCargoDim > UBound(vNroCar, 2) Then ReDim Preserve vNroCar(vNroFilDim, vNroCargoDim)
                            vNroCar(vNroFilAtu, vNroCargoDim) = .CodCargo
                        Else
                            vSQL = "SELECT Distinct pffCodCargo FROM MATRICULA_EXTERNA, PESSOA_FIS_FUNC"
                            vSQL = vSQL & " WHERE mteCodEmpresa='" & Replace(HSIS.CodEmpresa, "'", "''") & "'"
                            vSQL = vSQL & " AND mteNroFilial=" & CStr(vFil(vNroFilAtu))
                            vSQL = vSQL & " AND mteCodPessoa = pffCodPessoa"
                            vSQL = vSQL & " AND mteCandidato = 0"
                            vSQL = vSQL & " AND mteUltSituacao <> '3'"
                            vSQL = vSQL & " ORDER BY pffCodCargo ASC"
                            rsTabela = HSIS.BDConexao.Execute(vSQL)
                            If rsTabela.EOF Then
                                Call MsgBox6("Não há cargos para o mapa de riscos a ser processado para esta competência!", vbCritical, "Crítica")
                                GoTo Final
                            Else
                                Do While rsTabela.EOF = False
                                    If IsDBNull(rsTabela.Fields("pffCodCargo").Value) = False Then
                                        If Trim(rsTabela.Fields("pffCodCargo").Value) <> "" Then
                                            vNroCargoDim = vNroCargoDim + 1
                                            If vNroCargoDim > UBound(vNroCar, 2) Then ReDim Preserve vNroCar(vNroFilDim, vNroCargoDim)
                                            vNroCar(vNroFilAtu, vNroCargoDim) = rsTabela.Fields("pffCodCargo").Value
                                        End If
                                    End If
                                    rsTabela.MoveNext()
                                Loop
                            End If
                        End If
                    Else
                        vNroCargoDim = vNroCargoDim + 1
                        If vNroCargoDim > UBound(vNroCar, 2) Then ReDim Preserve vNroCar(vNroFilDim, vNroCargoDim)
                        ' "" is not Nothing, so this placeholder passes the skip check and
                        ' produces one combination per branch.
                        vNroCar(vNroFilAtu, vNroCargoDim) = ""
                    End If
                Next

                '--- Lotações
                ReDim vCodLotLis(0)
                vNroLotDim = 0
                If vAmbientePorLotacao Then
                    vNroLotDim = vNroLotDim + 1
                    ReDim Preserve vCodLotLis(vNroLotDim)
                    vCodLotLis(vNroLotDim) = .CodLotacao
                Else
                    ' Enabled lotações of P_EmpLotac whose code starts with the record's lotação,
                    ' in ascending code order.
                    vSQL = "SELECT lotCodlotacao FROM LOTACAO"
                    vSQL = vSQL & " WHERE lotCodEmpresa = '" & Replace(P_EmpLotac, "'", "''") & "'"
                    vSQL = vSQL & " And (lotHabilitado = 0 or lotHabilitado is Null)"
                    vSQL = vSQL & " And lotCodlotacao like '" & Replace(.CodLotacao, "'", "''") & "%'"
                    vSQL = vSQL & " ORDER BY lotCodLotacao ASC"
                    rsTabela = HSIS.BDConexao.Execute(vSQL)
                    Do While rsTabela.EOF = False
                        vNroLotDim = vNroLotDim + 1
                        ReDim Preserve vCodLotLis(vNroLotDim)
                        vCodLotLis(vNroLotDim) = rsTabela.Fields("lotCodlotacao").Value
                        rsTabela.MoveNext()
                    Loop
                End If

                ' Each branch is checked in the branch table before its combinations are built; a
                ' missing branch ends the run.
                For vNroFilAtu = 1 To UBound6(vFil, 1)
                    With oFil
                        .CodEmpresa = HSIS.CodEmpresa
                        .NroFilial = vFil(vNroFilAtu)
                        .Habilitado = 0
                        .TotalSet = False
                        Call .MontaSet()
                        If .Retorno <> 0 Then
                            Call MsgBox6("Filial não cadastrada! Emp./Filial: " & oMapaRisco.CodEmpresa & "/" & CStr(vFil(vNroFilAtu)), vbCritical, "Crítica")
                            GoTo Final
                        End If
                    End With

                    ' Combinations for this branch: every shared lotação with every cargo in this
                    ' branch's row.
                    For vNroLotLi = 1 To UBound6(vCodLotLis, 1)
                        For vNroCargoLi = 1 To UBound6(vNroCar, 2)
                            ' A branch with fewer cargos than another leaves the rest of its row empty.
                            If vNroCar(vNroFilAtu, vNroCargoLi) Is Nothing Then Continue For
                            '--- GPS do Risco
                            With oGRPS
                                .CodEmpresa = HSIS.CodEmpresa
                                ' Prefixing "0" turns an empty GPS reference into 0 instead of
                                ' raising a conversion error.
                                .CodGRPS = CShort(CStr(0) & CStr(oMapaRisco.GerCodGpsVinculada))
                                .TpAcesso = 1
                                Call .MontaSet()
                            End With

                            With oSauMapaRisco
                                .CodEmpresa = oMapaRisco.CodEmpresa
                                .NroFilial = vFil(vNroFilAtu)
                                .CodLotacao = vCodLotLis(vNroLotLi)
                                .CodCargo = vNroCar(vNroFilAtu, vNroCargoLi)
                                ' Without cargos the code is the padded branch plus the lotação;
                                ' with cargos "_" and the cargo are appended.
                                If vAmbientePorCargo Then
                                    .CodAmbiente = Format6(.NroFilial, "000#", 0, 0) & .CodLotacao
                                Else
                                    .CodAmbiente = Format6(.NroFilial, "000#", 0, 0) & .CodLotacao & "_" & .CodCargo
                                End If
                                ' Only the first four descriptions are copied here, shifted by one
                                ' index as in the other generators.
                                .DescrAmbiente0 = oMapaRisco.GerDescrAmbiente1
                                .DescrAmbiente1 = oMapaRisco.GerDescrAmbiente2
                                .DescrAmbiente2 = oMapaRisco.GerDescrAmbiente3
                                .DescrAmbiente3 = oMapaRisco.GerDescrAmbiente4

                                .LocalAmbiente = oMapaRisco.GerLocalAmbiente
                                ' Local 2 with pTipoEmpresa 1 needs a GPS: the row gets type "1"
                                ' with the GPS CodCgcTomador, or the run stops with the record's
                                ' key in the message. Local 2 with any other company type uses
                                ' type "3" and the branch CPFNumero.
                                If oMapaRisco.GerLocalAmbiente = 2 Then
                                    If Val(pTipoEmpresa) = 1 Then
                                        If oGRPS.Retorno <> 0 Then
                                            Call MsgBox6("Não há GPS vinculada a este risco! Emp./Filial/Lotação/Cargo/GrpRisco/Risco: " & oMapaRisco.CodEmpresa & "/" & oMapaRisco.NroFilial & "/" & oMapaRisco.CodLotacao & "/" & oMapaRisco.CodCargo & "/" & oMapaRisco.CodGrupoRisco & "/" & oMapaRisco.CodRisco, vbCritical, "Crítica")
                                            GoTo Final
                                        End If
                                        .TpInscr = "1"
                                        .NrInscr = oGRPS.CodCgcTomador
                                    Else
                                        .TpInscr = "3"
                                        .NrInscr = oFil.CPFNumero
                                    End If
                                Else
                                    ' Other locals: company type 1 always gets type "1", with the
                                    ' branch CGCCompleto when no GPS exists. Other company types
                                    ' get type "3" with the branch CAEPFNumero, whatever the GPS
                                    ' lookup returned.
                                    If Val(pTipoEmpresa) = 1 Then
                                        .TpInscr = "1"
                                        If oGRPS.Retorno <> 0 Then
                                            .NrInscr = oFil.CGCCompleto
                                        Else
                                            ' Recolhimento 1, 8 or 9 gives the filial CGCCompleto
                                            ' and 2 or 3 gives the GPS CEI. Any other code clears
                                            ' NrInscr.
                                            Select Case oGRPS.ESTipoRecolhimento
                                                Case 1, 8, 9
                                                    .NrInscr = oFil.CGCCompleto
                                                Case 2, 3
                                                    .NrInscr = oGRPS.CodCEIRecolhCEI
                                                Case Else
                                                    .NrInscr = ""
                                            End Select
                                        End If
                                    Else
                                        .TpInscr = "3"
                                        .NrInscr = oFil.CAEPFNumero
                                    End If
                                End If
                                .CodGrupoRisco = oMapaRisco.CodGrupoRisco
                                .CodRisco = oMapaRisco.CodRisco
                                .DataRegistro = oMapaRisco.DataRegistro

                                ' The agent code of the source record is stored as the risk factor
                                ' of the ambiente.
                                .CodFtRiscoAmb = oMapaRisco.codAgente

                                ' GerEpiNaoUsado 2 or 3 gives EPC 1; otherwise protection 0, 1, 2,
                                ' 3, 6 or 8 gives 2 and other values give 0.
                                If oMapaRisco.GerEpiNaoUsado = 2 Or oMapaRisco.GerEpiNaoUsado = 3 Then
                                    .UtilizaEPC = 1
                                ElseIf oMapaRisco.GerProtecaoEpiEpc = 0 Or oMapaRisco.GerProtecaoEpiEpc = 6 Or oMapaRisco.GerProtecaoEpiEpc = 3 Then
                                    .UtilizaEPC = 2
                                ElseIf oMapaRisco.GerProtecaoEpiEpc = 4 Or oMapaRisco.GerProtecaoEpiEpc = 5 Or oMapaRisco.GerProtecaoEpiEpc = 7 Then
                                    .UtilizaEPC = 0
                                ElseIf oMapaRisco.GerProtecaoEpiEpc = 2 Or oMapaRisco.GerProtecaoEpiEpc = 8 Or oMapaRisco.GerProtecaoEpiEpc = 1 Then
                                    .UtilizaEPC = 2
                                Else
                                    .UtilizaEPC = 0
                                End If
                                .IntConc = oMapaRisco.GerIntensConcentracao
                                .tecMedicao = oMapaRisco.GerTecnicaUtilizada

                                ' GerEpiNaoUsado 1 or 3 gives EPI 1; otherwise protection 0, 1, 2,
                                ' 3, 4 or 7 gives 2 and other values give 0.
                                If oMapaRisco.GerEpiNaoUsado = 1 Or oMapaRisco.GerEpiNaoUsado = 3 Then
                                    .UtilizaEPI = 1
                                ElseIf oMapaRisco.GerProtecaoEpiEpc = 0 Or oMapaRisco.GerProtecaoEpiEpc = 2 Or oMapaRisco.GerProtecaoEpiEpc = 4 Then
                                    .UtilizaEPI = 2
                                ElseIf oMapaRisco.GerProtecaoEpiEpc = 5 Or oMapaRisco.GerProtecaoEpiEpc = 6 Or oMapaRisco.GerProtecaoEpiEpc = 8 Then
                                    .UtilizaEPI = 0
                                ElseIf oMapaRisco.GerProtecaoEpiEpc = 1 Or oMapaRisco.GerProtecaoEpiEpc = 3 Or oMapaRisco.GerProtecaoEpiEpc = 7 Then
                                    .UtilizaEPI = 2
                                Else
                                    .UtilizaEPI = 0
                                End If

                                ' "1" when insalubridade or periculosidade equals 1, otherwise
                                ' "0"; the indicators themselves are not stored in this routine.
                                If oMapaRisco.Insalubridade = 1 Or oMapaRisco.Periculosidade = 1 Then
                                    .CodFtRiscoInsPer = "1"
                                Else
                                    .CodFtRiscoInsPer = "0"
                                End If

                                If oMapaRisco.AposEspecial = 1 Or oMapaRisco.AposEspecial = 1 Then
                                    .CodFtRiscoApEsp = "1"
                                Else
                                    .CodFtRiscoApEsp = "0"
                                End If

                                'Trazendo data de eliminação.
                                .DataEliminacaoRisco = oMapaRisco.GerDataEliminacaoRisco

                                ' The source key is kept so each combination can be traced to its
                                ' record.
                                .CodEmpresaOrig = oMapaRisco.CodEmpresa
                                .NroFilialOrig = oMapaRisco.NroFilial
                                .codLotacaoOrig = oMapaRisco.CodLotacao
                                .CodCargoOrig = oMapaRisco.CodCargo

                                .CodGrupoRiscoOrig = oMapaRisco.CodGrupoRisco
                                .CodRiscoOrig = oMapaRisco.CodRisco
                                .DataRegistroOrig = oMapaRisco.DataRegistro

                                ' BuscaChave picks Salva(2) for an existing row and Salva(1) for a
                                ' new one.
                                If .BuscaChave Then
                                    Call .Salva(2)
                                Else
                                    Call .Salva(1)
                                End If
                            End With

                            ' Equipment is copied for every combination here, with no event check,
                            ' always selected by the source record's key.
                            With oEquipamentosRisco
                                .CodEmpresa = oMapaRisco.CodEmpresa
                                .NroFilial = oMapaRisco.NroFilial
                                .CodLotacao = oMapaRisco.CodLotacao
                                .CodCargo = oMapaRisco.CodCargo
                                .CodGrupoRisco = oMapaRisco.CodGrupoRisco
                                .CodRisco = oMapaRisco.CodRisco
                                .DataRegistro = oMapaRisco.DataRegistro
                                .TotalSet = True
                                .MontaSet()
                                If .Retorno = 0 Then
                                    ' Every equipment of this risk is stored under the
                                    ' combination's CodAmbiente, risk group and risk.
                                    oSauMapaRiscoEpi.CodEmpresa = oSauMapaRisco.CodEmpresa
                                    oSauMapaRiscoEpi.CodAmbiente = oSauMapaRisco.CodAmbiente
                                    oSauMapaRiscoEpi.CodGrupoRisco = oSauMapaRisco.CodGrupoRisco
                                    oSauMapaRiscoEpi.CodRisco = oSauMapaRisco.CodRisco
                                    Do While .Retorno = 0
                                        oSauMapaRiscoEpi.CodEquipamento = .codEquipamento
                                        oSauMapaRiscoEpi.EStpEpiEpc = .tpEpiEpc
                                        ' Type 1 fills the EPI letter and CA number, type 2 the
                                        ' EPC letter and description, and any other type blanks
                                        ' all four fields, so nothing carries over from the
                                        ' previous equipment.
                                        If .tpEpiEpc = 1 Then
                                            If .ESEficaciaEpiEpc = 1 Then
                                                oSauMapaRiscoEpi.ESeficaciaEpi = "S"
                                            ElseIf .ESEficaciaEpiEpc = 2 Then
                                                oSauMapaRiscoEpi.ESeficaciaEpi = "N"
                                            Else
                                                oSauMapaRiscoEpi.ESeficaciaEpi = ""
                                            End If
                                            oSauMapaRiscoEpi.NroCA = .NroCaEpi
                                            oSauMapaRiscoEpi.ESeficaciaEpc = ""
                                            oSauMapaRiscoEpi.ESdscEpc = ""
                                        ElseIf .tpEpiEpc = 2 Then
                                            If .ESEficaciaEpiEpc = 1 Then
                                                oSauMapaRiscoEpi.ESeficaciaEpc = "S"
                                            ElseIf .ESEficaciaEpiEpc = 2 Then
                                                oSauMapaRiscoEpi.ESeficaciaEpc = "N"
                                            Else
                                                oSauMapaRiscoEpi.ESeficaciaEpc = ""
                                            End If
                                            oSauMapaRiscoEpi.NroCA = ""
                                            oSauMapaRiscoEpi.ESdscEpc = .Denominacao
                                            oSauMapaRiscoEpi.ESeficaciaEpi = ""
                                        Else
                                            oSauMapaRiscoEpi.ESeficaciaEpc = ""
                                            oSauMapaRiscoEpi.ESeficaciaEpi = ""
                                            oSauMapaRiscoEpi.ESdscEpc = ""
                                            oSauMapaRiscoEpi.NroCA = ""
                                        End If
                                        oSauMapaRiscoEpi.CodAgente = oMapaRisco.codAgente

                                        oSauMapaRiscoEpi.ESReqEPIMedProtecao = .ESReqEPIMedProtecao
                                        oSauMapaRiscoEpi.ESReqEPICodFuncionamento = .ESReqEPICodFuncionamento
                                        oSauMapaRiscoEpi.ESReqEPIPrazoValidade = .ESReqEPIPrazoValidade
                                        oSauMapaRiscoEpi.ESReqEPIPeriodoTroca = .ESReqEPIPeriodoTroca
                                        oSauMapaRiscoEpi.ESReqEPIHigienizacao = .ESReqEPIHigienizacao

                                        ' Insert-only: an EPI row already present keeps its stored
                                        ' values.
                                        If Not oSauMapaRiscoEpi.BuscaChave Then
                                            Call oSauMapaRiscoEpi.Salva(1)
                                        End If
                                        Call .LeProximo()
                                    Loop
                                End If
                            End With
                        Next
                    Next
                Next

                ' One progress step per source record.
                vNroI = vNroI + 1
                CR77Lib.oProgresso.CR_iTituloProcesso = "Processando ..."
                Call CR77Lib.oProgresso.CR_SetProgresso("Gerando Mapa de Riscos Detalhado...", vNroI * vPassoPB)

                ' Moves the source cursor forward for the next pass.
                Call .LeProximo()
            Loop
        End With


' Shared exit that closes the last recordset and the progress window.
Final:
        If Not rsTabela Is Nothing Then
            rsTabela.Close()
        End If
        rsTabela = Nothing
        Call CR77Lib.oProgresso.CR_Termina()

        Exit Sub

TrataErr:
        ' The handler's reply decides between Resume, Resume Next and Resume Final.
        vRet = CR77Lib.oErr.CR_TrataErros(Err.Number, ErrorToString(), 0, "GeraMapaRiscosDetalhado")
        Select Case vRet
            Case vbRetry
                Resume
            Case vbIgnore
                Resume Next
        End Select
        Resume Final
    End Sub

    ''' <summary>
    ''' Uses the same inscription rules as CR_sGeraMapaRiscosDetalhado (local 2 versus other locals)
    ''' but copies all 24 ambiente descriptions. It also stores the protection hierarchy and the
    ''' insalubridade, periculosidade and special-retirement indicators, and copies six requirement
    ''' flags per equipment. There is no event parameter, so every combination is saved or updated
    ''' and then receives the source record's equipment.
    ''' </summary>
    Public Sub CR_sGeraMapaRiscosNDE012018Detalhado(ByVal pEmpExMed As String, ByVal pDataInicial As Object, ByVal pDataFinal As Object, ByVal pTipoEmpresa As String)

        Dim vSQL As String = ""

        Dim vNroFil As Short
        Dim vRet As Short
        Dim rsTabela As ADODB.Recordset

        Dim vFil() As Short
        Dim vNroFilAtu As Short
        Dim vNroFilDim As Short
        Dim vNroCar(,) As String
        Dim vNroI As Integer
        Dim vPassoPB As Double
        Dim vNroCargoLi As Short
        Dim vNroCargoDim As Short
        Dim vNroLotLi As Short
        Dim vCodLotLis() As String
        Dim vNroLotDim As Short
        Dim oSauMapaRisco As New o77EsoSauLotCrgRisco
        Dim oSauMapaRiscoEpi As New o77EsoSauLotCrgRsEpi
        Dim oMapaRisco As New o76SauMapaRiscoNew
        Dim vAmbientePorCargo As Boolean
        Dim vAmbientePorLotacao As Boolean

        Dim vTpEquip As Short
        Dim vEficEquip As String

        Dim vOpc As String = ""

        Dim oFil As New o76Filial
        Dim oGRPS As New oGRPS
        Dim oEquipamentosRisco As New oSauMpRsEqp

        ' Errors are routed to TrataErr for the retry, skip or end decision.
        On Error GoTo TrataErr

        CR77Lib.oProgresso.CR_iAtivaGlobal = False
        CR77Lib.oProgresso.CR_iPermiteInterromper = False
        CR77Lib.oProgresso.CR_iTituloJanela = "Mapa de Riscos Detalhado"
        CR77Lib.oProgresso.CR_iTituloProcesso = "Processando..."
        vRet = CR77Lib.oProgresso.CR_SetProgresso("", 0)

        oSauMapaRisco.BDConexao = HSIS.BDConexao
        oSauMapaRisco.BDClasse = HSIS.BDClasse

        oSauMapaRiscoEpi.BDConexao = HSIS.BDConexao
        oSauMapaRiscoEpi.BDClasse = HSIS.BDClasse

        oMapaRisco.BD = CR77LibLogin.HSIS.BDConexao
        oMapaRisco.TipoBanco = CR77LibLogin.HSIS.BDClasse

        oSauMapaRisco.CodEmpresa = HSIS.CodEmpresa
        ' Exclui runs with only the company set, ahead of every Salva in this run.
        Call oSauMapaRisco.Exclui()

        oFil.BDConexao = HSIS.BDConexao
        oFil.BDClasse = HSIS.BDClasse

        oGRPS.BD = CR77LibLogin.HSIS.BDConexao
        oGRPS.TipoBanco = CR77LibLogin.HSIS.BDClasse

        oEquipamentosRisco.BD = CR77LibLogin.HSIS.BDConexao
        oEquipamentosRisco.TipoBanco = CR77LibLogin.HSIS.BDClasse

        ' Options 14 and 15 of module 7 are read with the same empty, "0" or "1" test as in the
        ' other generators.
        vRet = CR77Lib.oFAD.CR_fGetOpcaoModulo(7, 14, vOpc)
        If vOpc = "" Or vOpc = "0" Or vOpc = "1" Then
            vAmbientePorLotacao = True
        Else
            vAmbientePorLotacao = False
        End If

        vRet = CR77Lib.oFAD.CR_fGetOpcaoModulo(7, 15, vOpc)
        If vOpc = "" Or vOpc = "0" Or vOpc = "1" Then
            vAmbientePorCargo = True
        Else
            vAmbientePorCargo = False
        End If

        With oMapaRisco

            '--- Totalizador
            .CodEmpresa = HSIS.CodEmpresa
            .TotalSet = True
            ' MontaSet4 opens the source records for P_EmpLotac, pEmpExMed and the period;
            ' NrRegistros 0 ends the run below.
            .MontaSet4(CR77Lib.P_EmpLotac, pEmpExMed, pDataInicial, pDataFinal)
            If .NrRegistros = 0 Then
                Call MsgBox6("Não há mapa de riscos a ser processado para esta competência!", vbCritical, "Crítica")
                GoTo Final
            End If
            ' Example: 40 source records give 2.5 per record.
            vPassoPB = 100 / .NrRegistros
            vNroI = 0
            Do While .Retorno = 0

                '--- Filiais
                ReDim vFil(0)
                vNroFilDim = 0
                ' A record's own branch is used as is; branch 0 is expanded by the query below.
                If .NroFilial <> 0 Then
                    vNroFilDim = vNroFilDim + 1
                    ReDim Preserve vFil(vNroFilDim)
                    vFil(vNroFilDim) = .NroFilial
                Else
                    vSQL = "SELECT Distinct mteNroFilial FROM MATRICULA_EXTERNA"
                    vSQL = vSQL & " WHERE mteCodEmpresa='" & Replace(HSIS.CodEmpresa, "'", "''") & "'"
                    vSQL = vSQL & " AND mteCandidato = 0"
                    vSQL = vSQL & " AND mteUltSituacao <> '3'"
                    vSQL = vSQL & " ORDER BY mteNroFilial ASC"
                    ' Branches with at least one active, non-candidate registration, in ascending
                    ' order.
                    rsTabela = HSIS.BDConexao.Execute(vSQL)
                    If rsTabela.EOF Then
                        Call MsgBox6("Não há filiais para o mapa de riscos a ser processado para esta competência!", vbCritical, "Crítica")
                        GoTo Final
                    Else
                        Do While rsTabela.EOF = False
                            vNroFilDim = vNroFilDim + 1
                            ReDim Preserve vFil(vNroFilDim)
                            vFil(vNroFilDim) = rsTabela.Fields("mteNroFilial").Value
                            rsTabela.MoveNext()
                        Loop
                    End If
                End If

                '--- Cargos
                ReDim vNroCar(vNroFilDim, 0)
                ' One cargo row per branch position, with the count restarting at 0 for each
                ' branch.
                For vNroFilAtu = 1 To vNroFilDim
                    vNroCargoDim = 0
                    If vAmbientePorCargo = False Then
                        '--- Totalizador
                        If .CodCargo <> "0" Then
                            vNroCargoDim = vNroCargoDim + 1
                            If vNroCargoDim > UBound(vNroCar, 2) Then ReDim Preserve vNroCar(vNroFilDim, vNroCargoDim)
                            vNroCar(vNroFilAtu, vNroCargoDim) = .CodCargo
                        Else
                            vSQL = "SELECT Distinct pffCodCargo FROM MATRICULA_EXTERNA, PESSOA_FIS_FUNC"
                            vSQL = vSQL & " WHERE mteCodEmpresa='" & Replace(HSIS.CodEmpresa, "'", "''") & "'"
                            vSQL = vSQL & " AND mteNroFilial=" & CStr(vFil(vNroFilAtu))
                            vSQL = vSQL & " AND mteCodPessoa = pffCodPessoa"
                            vSQL = vSQL & " AND mteCandidato = 0"
                            vSQL = vSQL & " AND mteUltSituacao <> '3'"
                            vSQL = vSQL & " ORDER BY pffCodCargo ASC"
                            rsTabela = HSIS.BDConexao.Execute(vSQL)
                            If rsTabela.EOF Then
                                Call MsgBox6("Não há cargos para o mapa de riscos a ser processado para esta competência!", vbCritical, "Crítica")
                                GoTo Final
                            Else
                                Do While rsTabela.EOF = False
                                    If IsDBNull(rsTabela.Fields("pffCodCargo").Value) = False Then
                                        If Trim(rsTabela.Fields("pffCodCargo").Value) <> "" Then
                                            vNroCargoDim = vNroCargoDim + 1
                                            If vNroCargoDim > UBound(vNroCar, 2) Then ReDim Preserve vNroCar(vNroFilDim, vNroCargoDim)
                                            vNroCar(vNroFilAtu, vNroCargoDim) = rsTabela.Fields("pffCodCargo").Value
                                        End If
                                    End If
                                    rsTabela.MoveNext()
                                Loop
                            End If
                        End If
                    Else
                        vNroCargoDim = vNroCargoDim + 1
                        If vNroCargoDim > UBound(vNroCar, 2) Then ReDim Preserve vNroCar(vNroFilDim, vNroCargoDim)
                        ' Ambientes without cargos get one blank cargo per branch, which the Is
                        ' Nothing check lets through.
                        vNroCar(vNroFilAtu, vNroCargoDim) = ""
                    End If
                Next

                '--- Lotações
                ReDim vCodLotLis(0)
                vNroLotDim = 0
                If vAmbientePorLotacao Then
                    vNroLotDim = vNroLotDim + 1
                    ReDim Preserve vCodLotLis(vNroLotDim)
                    vCodLotLis(vNroLotDim) = .CodLotacao
                Else
                    vSQL = "SELECT lotCodlotacao FROM LOTACAO"
                    vSQL = vSQL & " WHERE lotCodEmpresa = '" & Replace(P_EmpLotac, "'", "''") & "'"
                    vSQL = vSQL & " And (lotHabilitado = 0 or lotHabilitado is Null)"
                    ' LIKE with a trailing % keeps lotações whose code starts with the record's
                    ' lotação.
                    vSQL = vSQL & " And lotCodlotacao like '" & Replace(.CodLotacao, "'", "''") & "%'"
                    vSQL = vSQL & " ORDER BY lotCodLotacao ASC"
                    rsTabela = HSIS.BDConexao.Execute(vSQL)
                    Do While rsTabela.EOF = False
                        vNroLotDim = vNroLotDim + 1
                        ReDim Preserve vCodLotLis(vNroLotDim)
                        vCodLotLis(vNroLotDim) = rsTabela.Fields("lotCodlotacao").Value
                        rsTabela.MoveNext()
                    Loop
                End If

                ' The branch must exist with Habilitado 0; otherwise the run ends before any of
                ' its combinations.
                For vNroFilAtu = 1 To UBound6(vFil, 1)
                    With oFil
                        .CodEmpresa = HSIS.CodEmpresa
                        .NroFilial = vFil(vNroFilAtu)
                        .Habilitado = 0
                        .TotalSet = False
                        Call .MontaSet()
                        If .Retorno <> 0 Then
                            Call MsgBox6("Filial não cadastrada! Emp./Filial: " & oMapaRisco.CodEmpresa & "/" & CStr(vFil(vNroFilAtu)), vbCritical, "Crítica")
                            GoTo Final
                        End If
                    End With

                    ' Every lotação is paired with every cargo of this branch, and unfilled cargo
                    ' slots are skipped.
                    For vNroLotLi = 1 To UBound6(vCodLotLis, 1)
                        For vNroCargoLi = 1 To UBound6(vNroCar, 2)
                            ' A branch with fewer cargos than another leaves the rest of its row empty.
                            If vNroCar(vNroFilAtu, vNroCargoLi) Is Nothing Then Continue For
                            '--- GPS do Risco
                            With oGRPS
                                .CodEmpresa = HSIS.CodEmpresa
                                ' The linked GPS is read for each combination; a failed read only
                                ' matters for local 2 with company type 1, or for choosing the
                                ' number below.
                                .CodGRPS = CShort(CStr(0) & CStr(oMapaRisco.GerCodGpsVinculada))
                                .TpAcesso = 1
                                Call .MontaSet()
                            End With

                            With oSauMapaRisco
                                .CodEmpresa = oMapaRisco.CodEmpresa
                                .NroFilial = vFil(vNroFilAtu)
                                .CodLotacao = vCodLotLis(vNroLotLi)
                                .CodCargo = vNroCar(vNroFilAtu, vNroCargoLi)
                                ' Without cargos the code stops at the lotação; with cargos "_"
                                ' and the cargo are appended.
                                If vAmbientePorCargo Then
                                    .CodAmbiente = Format6(.NroFilial, "000#", 0, 0) & .CodLotacao
                                Else
                                    .CodAmbiente = Format6(.NroFilial, "000#", 0, 0) & .CodLotacao & "_" & .CodCargo
                                End If
                                ' All twenty-four descriptions are copied, each shifted down by
                                ' one index.
                                .DescrAmbiente0 = oMapaRisco.GerDescrAmbiente1
                                .DescrAmbiente1 = oMapaRisco.GerDescrAmbiente2
                                .DescrAmbiente2 = oMapaRisco.GerDescrAmbiente3
                                .DescrAmbiente3 = oMapaRisco.GerDescrAmbiente4

                                .DescrAmbiente4 = oMapaRisco.GerDescrAmbiente5
                                .DescrAmbiente5 = oMapaRisco.GerDescrAmbiente6
                                .DescrAmbiente6 = oMapaRisco.GerDescrAmbiente7
                                .DescrAmbiente7 = oMapaRisco.GerDescrAmbiente8
                                .DescrAmbiente8 = oMapaRisco.GerDescrAmbiente9
                                .DescrAmbiente9 = oMapaRisco.GerDescrAmbiente10

                                .DescrAmbiente10 = oMapaRisco.GerDescrAmbiente11
                                .DescrAmbiente11 = oMapaRisco.GerDescrAmbiente12
                                .DescrAmbiente12 = oMapaRisco.GerDescrAmbiente13
                                .DescrAmbiente13 = oMapaRisco.GerDescrAmbiente14
                                .DescrAmbiente14 = oMapaRisco.GerDescrAmbiente15
                                .DescrAmbiente15 = oMapaRisco.GerDescrAmbiente16

                                .DescrAmbiente16 = oMapaRisco.GerDescrAmbiente17
                                .DescrAmbiente17 = oMapaRisco.GerDescrAmbiente18
                                .DescrAmbiente18 = oMapaRisco.GerDescrAmbiente19
                                .DescrAmbiente19 = oMapaRisco.GerDescrAmbiente20
                                .DescrAmbiente20 = oMapaRisco.GerDescrAmbiente21
                                .DescrAmbiente21 = oMapaRisco.GerDescrAmbiente22

                                .DescrAmbiente22 = oMapaRisco.GerDescrAmbiente23
                                .DescrAmbiente23 = oMapaRisco.GerDescrAmbiente24

                                .LocalAmbiente = oMapaRisco.GerLocalAmbiente
                                ' Local 2 with company type 1 needs a GPS, whose CodCgcTomador
                                ' becomes the number; other company types use the branch CPFNumero
                                ' with type "3".
                                If oMapaRisco.GerLocalAmbiente = 2 Then
                                    If Val(pTipoEmpresa) = 1 Then
                                        If oGRPS.Retorno <> 0 Then
                                            Call MsgBox6("Não há GPS vinculada a este risco! Emp./Filial/Lotação/Cargo/GrpRisco/Risco: " & oMapaRisco.CodEmpresa & "/" & oMapaRisco.NroFilial & "/" & oMapaRisco.CodLotacao & "/" & oMapaRisco.CodCargo & "/" & oMapaRisco.CodGrupoRisco & "/" & oMapaRisco.CodRisco, vbCritical, "Crítica")
                                            GoTo Final
                                        End If
                                        .TpInscr = "1"
                                        .NrInscr = oGRPS.CodCgcTomador
                                    Else
                                        .TpInscr = "3"
                                        .NrInscr = oFil.CPFNumero
                                    End If
                                Else
                                    ' Other locals: company type 1 gets type "1" and a number from
                                    ' the branch or the GPS; other company types get type "3" with
                                    ' the branch CAEPFNumero.
                                    If Val(pTipoEmpresa) = 1 Then
                                        .TpInscr = "1"
                                        If oGRPS.Retorno <> 0 Then
                                            .NrInscr = oFil.CGCCompleto
                                        Else
                                            ' TpInscr is already "1" here; the GPS collection type
                                            ' only picks the number: 1, 8 or 9 gives the branch
                                            ' CGCCompleto, 2 or 3 the GPS CEI, and any other type
                                            ' an empty number.
                                            Select Case oGRPS.ESTipoRecolhimento
                                                Case 1, 8, 9
                                                    .NrInscr = oFil.CGCCompleto
                                                Case 2, 3
                                                    .NrInscr = oGRPS.CodCEIRecolhCEI
                                                Case Else
                                                    .NrInscr = ""
                                            End Select
                                        End If
                                    Else
                                        .TpInscr = "3"
                                        .NrInscr = oFil.CAEPFNumero
                                    End If
                                End If
                                .CodGrupoRisco = oMapaRisco.CodGrupoRisco
                                .CodRisco = oMapaRisco.CodRisco
                                .DataRegistro = oMapaRisco.DataRegistro

                                .CodFtRiscoAmb = oMapaRisco.codAgente

                                ' EPC flag: GerEpiNaoUsado 2 or 3 gives 1, then protection 0, 1,
                                ' 2, 3, 6 or 8 gives 2 and anything else 0.
                                If oMapaRisco.GerEpiNaoUsado = 2 Or oMapaRisco.GerEpiNaoUsado = 3 Then
                                    .UtilizaEPC = 1
                                ElseIf oMapaRisco.GerProtecaoEpiEpc = 0 Or oMapaRisco.GerProtecaoEpiEpc = 6 Or oMapaRisco.GerProtecaoEpiEpc = 3 Then
                                    .UtilizaEPC = 2
                                ElseIf oMapaRisco.GerProtecaoEpiEpc = 4 Or oMapaRisco.GerProtecaoEpiEpc = 5 Or oMapaRisco.GerProtecaoEpiEpc = 7 Then
                                    .UtilizaEPC = 0
                                ElseIf oMapaRisco.GerProtecaoEpiEpc = 2 Or oMapaRisco.GerProtecaoEpiEpc = 8 Or oMapaRisco.GerProtecaoEpiEpc = 1 Then
                                    .UtilizaEPC = 2
                                Else
                                    .UtilizaEPC = 0
                                End If
                                .IntConc = oMapaRisco.GerIntensConcentracao
                                .tecMedicao = oMapaRisco.GerTecnicaUtilizada

                                ' EPI flag: GerEpiNaoUsado 1 or 3 gives 1, then protection 0, 1,
                                ' 2, 3, 4 or 7 gives 2 and anything else 0.
                                If oMapaRisco.GerEpiNaoUsado = 1 Or oMapaRisco.GerEpiNaoUsado = 3 Then
                                    .UtilizaEPI = 1
                                ElseIf oMapaRisco.GerProtecaoEpiEpc = 0 Or oMapaRisco.GerProtecaoEpiEpc = 2 Or oMapaRisco.GerProtecaoEpiEpc = 4 Then
                                    .UtilizaEPI = 2
                                ElseIf oMapaRisco.GerProtecaoEpiEpc = 5 Or oMapaRisco.GerProtecaoEpiEpc = 6 Or oMapaRisco.GerProtecaoEpiEpc = 8 Then
                                    .UtilizaEPI = 0
                                ElseIf oMapaRisco.GerProtecaoEpiEpc = 1 Or oMapaRisco.GerProtecaoEpiEpc = 3 Or oMapaRisco.GerProtecaoEpiEpc = 7 Then
                                    .UtilizaEPI = 2
                                Else
                                    .UtilizaEPI = 0
                                End If

                                ' The protection hierarchy and the three indicators are stored
                                ' raw, alongside the two codes derived from them below.
                                .HierarquiaMedProtColetiva = oMapaRisco.HierarquiaMedProtColetiva
                                .Insalubridade = oMapaRisco.Insalubridade
                                .Periculosidade = oMapaRisco.Periculosidade
                                .AposentEsp = oMapaRisco.AposEspecial
                                ' Either indicator equal to 1 makes the code "1".
                                If oMapaRisco.Insalubridade = 1 Or oMapaRisco.Periculosidade = 1 Then
                                    .CodFtRiscoInsPer = "1"
                                Else
                                    .CodFtRiscoInsPer = "0"
                                End If

                                If oMapaRisco.AposEspecial = 1 Or oMapaRisco.AposEspecial = 1 Then
                                    .CodFtRiscoApEsp = "1"
                                Else
                                    .CodFtRiscoApEsp = "0"
                                End If

                                'Trazendo data de eliminação.
                                .DataEliminacaoRisco = oMapaRisco.GerDataEliminacaoRisco

                                ' The Orig fields keep the source record's key, which may hold
                                ' branch 0 or cargo "0".
                                .CodEmpresaOrig = oMapaRisco.CodEmpresa
                                .NroFilialOrig = oMapaRisco.NroFilial
                                .codLotacaoOrig = oMapaRisco.CodLotacao
                                .CodCargoOrig = oMapaRisco.CodCargo

                                .CodGrupoRiscoOrig = oMapaRisco.CodGrupoRisco
                                .CodRiscoOrig = oMapaRisco.CodRisco
                                .DataRegistroOrig = oMapaRisco.DataRegistro

                                ' BuscaChave picks Salva(2) for an existing row and Salva(1)
                                ' otherwise.
                                If .BuscaChave Then
                                    Call .Salva(2)
                                Else
                                    Call .Salva(1)
                                End If
                            End With

                            ' The equipment of the source record is copied for every saved
                            ' combination, selected by the source key.
                            With oEquipamentosRisco
                                .CodEmpresa = oMapaRisco.CodEmpresa
                                .NroFilial = oMapaRisco.NroFilial
                                .CodLotacao = oMapaRisco.CodLotacao
                                .CodCargo = oMapaRisco.CodCargo
                                .CodGrupoRisco = oMapaRisco.CodGrupoRisco
                                .CodRisco = oMapaRisco.CodRisco
                                .DataRegistro = oMapaRisco.DataRegistro
                                .TotalSet = True
                                .MontaSet()
                                If .Retorno = 0 Then
                                    ' The EPI rows are keyed by the combination's ambiente, risk
                                    ' group and risk, set once before the loop.
                                    oSauMapaRiscoEpi.CodEmpresa = oSauMapaRisco.CodEmpresa
                                    oSauMapaRiscoEpi.CodAmbiente = oSauMapaRisco.CodAmbiente
                                    oSauMapaRiscoEpi.CodGrupoRisco = oSauMapaRisco.CodGrupoRisco
                                    oSauMapaRiscoEpi.CodRisco = oSauMapaRisco.CodRisco
                                    Do While .Retorno = 0
                                        oSauMapaRiscoEpi.CodEquipamento = .codEquipamento
                                        oSauMapaRiscoEpi.EStpEpiEpc = .tpEpiEpc
                                        ' Type 1 fills the EPI efficacy and CA number, type 2 the
                                        ' EPC efficacy and description, and any other type blanks
                                        ' both kinds.
                                        If .tpEpiEpc = 1 Then
                                            If .ESEficaciaEpiEpc = 1 Then
                                                oSauMapaRiscoEpi.ESeficaciaEpi = "S"
                                            ElseIf .ESEficaciaEpiEpc = 2 Then
                                                oSauMapaRiscoEpi.ESeficaciaEpi = "N"
                                            Else
                                                oSauMapaRiscoEpi.ESeficaciaEpi = ""
                                            End If
                                            oSauMapaRiscoEpi.NroCA = .NroCaEpi
                                            oSauMapaRiscoEpi.ESeficaciaEpc = ""
                                            oSauMapaRiscoEpi.ESdscEpc = ""
                                        ElseIf .tpEpiEpc = 2 Then
                                            If .ESEficaciaEpiEpc = 1 Then
                                                oSauMapaRiscoEpi.ESeficaciaEpc = "S"
                                            ElseIf .ESEficaciaEpiEpc = 2 Then
                                                oSauMapaRiscoEpi.ESeficaciaEpc = "N"
                                            Else
                                                oSauMapaRiscoEpi.ESeficaciaEpc = ""
                                            End If
                                            oSauMapaRiscoEpi.NroCA = ""
                                            oSauMapaRiscoEpi.ESdscEpc = .Denominacao
                                            oSauMapaRiscoEpi.ESeficaciaEpi = ""
                                        Else
                                            oSauMapaRiscoEpi.ESeficaciaEpc = ""
                                            oSauMapaRiscoEpi.ESeficaciaEpi = ""
                                            oSauMapaRiscoEpi.ESdscEpc = ""
                                            oSauMapaRiscoEpi.NroCA = ""
                                        End If
                                        oSauMapaRiscoEpi.CodAgente = oMapaRisco.codAgente

                                        oSauMapaRiscoEpi.ESReqEPIMedProtecao = .ESReqEPIMedProtecao
                                        oSauMapaRiscoEpi.ESReqEPICodFuncionamento = .ESReqEPICodFuncionamento
                                        oSauMapaRiscoEpi.ESReqEPIPrazoValidade = .ESReqEPIPrazoValidade
                                        oSauMapaRiscoEpi.ESReqEPIPeriodoTroca = .ESReqEPIPeriodoTroca
                                        oSauMapaRiscoEpi.ESReqEPIHigienizacao = .ESReqEPIHigienizacao
                                        oSauMapaRiscoEpi.ESReqEPIManutencao = .ESReqEPIManutencao

                                        ' Only missing EPI rows are inserted; rows found by
                                        ' BuscaChave are left unchanged.
                                        If Not oSauMapaRiscoEpi.BuscaChave Then
                                            Call oSauMapaRiscoEpi.Salva(1)
                                        End If
                                        Call .LeProximo()
                                    Loop
                                End If
                            End With
                        Next
                    Next
                Next

                ' One progress step per source record.
                vNroI = vNroI + 1
                CR77Lib.oProgresso.CR_iTituloProcesso = "Processando ..."
                Call CR77Lib.oProgresso.CR_SetProgresso("Gerando Mapa de Riscos Detalhado...", vNroI * vPassoPB)

                Call .LeProximo()
            Loop
        End With


' Shared exit for every path out of the loop.
Final:
        If Not rsTabela Is Nothing Then
            rsTabela.Close()
        End If
        rsTabela = Nothing
        Call CR77Lib.oProgresso.CR_Termina()

        Exit Sub

TrataErr:
        ' Retry re-runs the failing statement, Ignore skips it, and any other reply ends through
        ' Final.
        vRet = CR77Lib.oErr.CR_TrataErros(Err.Number, ErrorToString(), 0, "GeraMapaRiscosDetalhado")
        Select Case vRet
            Case vbRetry
                Resume
            Case vbIgnore
                Resume Next
        End Select
        Resume Final
    End Sub


    ''' <summary>
    ''' Loads option sequence 0 of module 19 into L_Opcoes.IdComposicaoMatricula. An empty option
    ''' gives 0, and any other text is converted with Val and then CShort; for example "2" gives 2
    ''' and "abc" gives 0.
    ''' </summary>
    Public Sub PS_sCarregaOpcoes()
        ' On Error Resume Next lets a failure in the lookup or the conversion pass silently; a
        ' failing assignment is skipped and leaves the field as it was.
        On Error Resume Next

        ' Module number passed to CR_fGetOpcaoModulo; the generators above read module 7 instead.
        Const Modu = 19
        Dim vOpc As String = ""
        Dim vNroSeq As Short
        Dim vRet As Short

        vNroSeq = 0
        vRet = CR77Lib.oFAD.CR_fGetOpcaoModulo(Modu, vNroSeq, vOpc)
        If vOpc = "" Then
            L_Opcoes.IdComposicaoMatricula = 0
        Else
            ' CShort overflows for values outside the Short range, such as "40000", and with
            ' Resume Next the assignment is then skipped.
            L_Opcoes.IdComposicaoMatricula = CShort(Val(vOpc))
        End If

    End Sub

End Module
