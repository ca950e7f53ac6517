Option Strict Off
Option Explicit On

Imports System.Reflection

''' <summary>
''' The workers' eSocial events (ESO_CAD_TRABALHADOR): S-2190, S-2200, S-2205, S-2206, S-2300 and
''' S-2306, one row per worker and event of a generation, keyed by DataGeracao, HoraGeracao,
''' CodEmpresa, NroFilial and chvIdentificacao ("<code>_1"). Each public field is a column.
''' </summary>
Friend Class o77ESOCadTrabalhador

    Inherits oTabelaBD

    ''' <summary>
    ''' These public fields, like the ones after the constructor, are named after the event's
    ''' columns.
    ''' </summary>
    Public CBOFuncao, ChaveAlteracao, CodMotAfast, acumCargo, clauAsseg, codTreiCap1, codTreiCap2, cpfAntMD, descCompLocTrab As String
    Public descSalVariavel1, descSalVariavel2, descSalVariavel3, dscJorn1, dscJorn2, dscJorn3, dscJorn4, horNoturno, indAbonoPerm As String
    Public indParcRemun, indRemunCargo, indTetoRGPS, matricAntMD, nmCargo, nmFuncao, nrInscrAprend, objDet, observacaoMD, tmpParc As String
    Public obsContrTrab0, obsContrTrab1, obsContrTrab2, obsContrTrab3, obsContrTrab4, obsContrTrab5, obsContrTrab6, obsContrTrab7 As String
    Public obsContrTrab8, obsContrTrab9, obsContrTrab10, obsContrTrab11, obsContrTrab12, obsContrTrab13, obsContrTrab14 As String
    Public obsContrTrab15, obsContrTrab16, obsContrTrab17, obsContrTrab18, obsContrTrab19, obsContrTrab20 As String
    Public dtAltCPFMD, dtIngSvPub, dtIngrCargo, dtIniAbono, dtIniCessao, dtIniParc As Object
    Public tmpResid, tpInscAnt, tpInscOrigemTSVDS, tpInscrAprend As Short
    ''' <summary>
    ''' sColuna stores justProrr in four columns, justProrr1 to justProrr4, and sBuscaHistorico
    ''' joins them back into HjustProrr.
    ''' </summary>
    Public justProrr, dscAlt As String
    Public dtEf As Object

    ' The worker's previous version of each field (sBuscaHistorico).
    Public ReadOnly Property HCBOCargo As String
    ''' <summary>
    ''' Only sBuscaHistorico sets these, by reflection. Each H name must match a column named
    ''' without the H, for example HcodCateg reads codCateg. HnmSoc and HjustProrr are the
    ''' exceptions. Without a matching column the field lookup fails and Retorno becomes 2.
    ''' </summary>
    Public ReadOnly Property HCBOFuncao As String
    ''' <summary>
    ''' When the column is null, numeric H properties such as this one become 0 and String ones
    ''' become empty.
    ''' </summary>
    Public ReadOnly Property HEstadoCivil As Short
    Public ReadOnly Property HObservacaoInfoDefic As String
    Public ReadOnly Property HRacaCor As Short
    Public ReadOnly Property HSexo As String
    Public ReadOnly Property HacumCargo As String
    Public ReadOnly Property HareaAtuacaoTSVES As String
    Public ReadOnly Property HbairroEndBR As String
    Public ReadOnly Property HbairroEndExt As String
    Public ReadOnly Property HbairroInstEnsTSVES As String
    Public ReadOnly Property HbairroLocTrabDom As String
    Public ReadOnly Property HcepEndBR As String
    Public ReadOnly Property HcepInstEnsTSVES As String
    Public ReadOnly Property HcepLocTrabDom As String
    Public ReadOnly Property HclassTrabEstrang As Short
    Public ReadOnly Property HcnpjAgIntTSVES As String
    Public ReadOnly Property HcnpjInstEnsinoTSVES As String
    Public ReadOnly Property HcnpjSindCategProf As String
    Public ReadOnly Property HcodCateg As String
    Public ReadOnly Property HcodMunicLocTrabDom As String
    Public ReadOnly Property HcodMunicipioEndBR As String
    Public ReadOnly Property HcodMunicipioInstEnsTSVES As String
    Public ReadOnly Property HcodPostalEndExt As String
    Public ReadOnly Property HcodTreiCap1 As String
    Public ReadOnly Property HcodTreiCap2 As String
    Public ReadOnly Property HcomplementoEndBR As String
    Public ReadOnly Property HcomplementoEndExt As String
    Public ReadOnly Property HcomplementoLocTrabDom As String
    Public ReadOnly Property HcpfCoordenadorTSVES As String
    Public ReadOnly Property HdefAuditivaInfoDefic As String
    Public ReadOnly Property HdefIntelectualInfoDefic As String
    Public ReadOnly Property HdefMentalInfoDefic As String
    Public ReadOnly Property HdefMotoraInfoDefic As String
    Public ReadOnly Property HdefVisualInfoDefic As String
    Public ReadOnly Property HdescLogradouroEndBR As String
    Public ReadOnly Property HdescLogradouroEndExt As String
    Public ReadOnly Property HdescLogradouroInstEnsTSVES As String
    Public ReadOnly Property HdescSalVariavel As String
    Public ReadOnly Property HdscJorn1 As String
    Public ReadOnly Property HdscJorn2 As String
    Public ReadOnly Property HdscJorn3 As String
    Public ReadOnly Property HdscJorn4 As String
    Public ReadOnly Property HdscLogradLocTrabDom As String
    ''' <summary>
    ''' Object-typed H dates hold "" for a null, or text in dd/MM/yyyy form, and never a Date.
    ''' </summary>
    Public ReadOnly Property HdtPrevistoTerminoTSVES As Object
    Public ReadOnly Property HdtTermino As Object
    Public ReadOnly Property HemaiPrincipalContato As String
    Public ReadOnly Property HfonePrincipalContato As String
    Public ReadOnly Property HgrauInstrucao As Short
    Public ReadOnly Property HhorNoturno As String
    Public ReadOnly Property HindAbonoPerm As String
    Public ReadOnly Property HindRemunCargo As String
    Public ReadOnly Property HindTetoRGPS As String
    Public ReadOnly Property HinfoCota As String
    Public ReadOnly Property HjustProrr As String
    Public ReadOnly Property HmesdataBase As Short
    Public ReadOnly Property HnatAtividade As Short
    Public ReadOnly Property HnatEstagioTSVES As String
    Public ReadOnly Property HnivEstagioTSVES As String
    Public ReadOnly Property HnmCargo As String
    Public ReadOnly Property HnmFuncao As String
    Public ReadOnly Property HnmSoc As String
    Public ReadOnly Property HnomeCidadeEndExt As String
    Public ReadOnly Property HnomeRazaoInstEnsTSVES As String
    Public ReadOnly Property HnomeTrab As String
    Public ReadOnly Property HnrApoliceTSVES As String
    Public ReadOnly Property HnrInscrAprend As String
    Public ReadOnly Property HnrInscricaoLocTrab As String
    Public ReadOnly Property HnrLogradLocTrabDom As String
    Public ReadOnly Property HnrLogradouroEndBR As String
    Public ReadOnly Property HnrLogradouroEndExt As String
    Public ReadOnly Property HnrLogradouroInstEnsTSVES As String
    Public ReadOnly Property HnrProcJudAlvJud As String
    Public ReadOnly Property HobjDet As String
    Public ReadOnly Property HobsContrTrab0 As String
    Public ReadOnly Property HobsContrTrab1 As String
    Public ReadOnly Property HobsContrTrab10 As String
    Public ReadOnly Property HobsContrTrab11 As String
    Public ReadOnly Property HobsContrTrab12 As String
    Public ReadOnly Property HobsContrTrab13 As String
    Public ReadOnly Property HobsContrTrab14 As String
    Public ReadOnly Property HobsContrTrab15 As String
    Public ReadOnly Property HobsContrTrab16 As String
    Public ReadOnly Property HobsContrTrab17 As String
    Public ReadOnly Property HobsContrTrab18 As String
    Public ReadOnly Property HobsContrTrab19 As String
    Public ReadOnly Property HobsContrTrab2 As String
    Public ReadOnly Property HobsContrTrab20 As String
    Public ReadOnly Property HobsContrTrab3 As String
    Public ReadOnly Property HobsContrTrab4 As String
    Public ReadOnly Property HobsContrTrab5 As String
    Public ReadOnly Property HobsContrTrab6 As String
    Public ReadOnly Property HobsContrTrab7 As String
    Public ReadOnly Property HobsContrTrab8 As String
    Public ReadOnly Property HobsContrTrab9 As String
    Public ReadOnly Property HpaisNacionalidade As String
    Public ReadOnly Property HpaisResidenciaEndExt As String
    Public ReadOnly Property HqtdHorasTF As Double
    Public ReadOnly Property HreabilitacaoInfoDefic As String
    Public ReadOnly Property HtmpParc As String
    Public ReadOnly Property HtmpResid As Short
    Public ReadOnly Property HtpContrato As Short
    Public ReadOnly Property HtpInscrAprend As Short
    Public ReadOnly Property HtpInscricaoLocTrab As Short
    Public ReadOnly Property HtpJornadaTF As Short
    Public ReadOnly Property HtpLogradLocTrabDom As String
    Public ReadOnly Property HtpLogradouroEndBR As String
    Public ReadOnly Property HtpPlanRP As Short
    Public ReadOnly Property HtpRegimeJor As Short
    Public ReadOnly Property HtpRegimePrev As Short
    Public ReadOnly Property HufEndBR As String
    Public ReadOnly Property HufInstEnsTSVES As String
    Public ReadOnly Property HufLocTrabDom As String
    Public ReadOnly Property HunidSalFixo As Short
    Public ReadOnly Property HvlrSalFixo As Double


    ''' <summary>
    ''' Only TipoEvento writes mEvento and mCadIni, and only MontaSet reads them, so TipoEvento must
    ''' be set first. Until then the event filter compares with an empty string.
    ''' </summary>
    Private mEvento As String = ""
    Private mCadIni As String = ""

    ''' <summary>The event MontaSet reads: 1 and 2 S-2200 (initial load, admissions), 3 and 8 S-2300 (starts, initial load), 4 S-2190, 5 S-2205, 6 S-2206, 7 S-2306.</summary>
    Public WriteOnly Property TipoEvento() As Short
        Set(ByVal Value As Short)
            ' Choose is 1-based. TipoEvento 5 gives S-2205, while 1 and 2 both give S-2200 and
            ' differ only in cadIni. A value outside 1 to 8 makes Choose return Nothing.
            mEvento = Choose(Value, "S-2200", "S-2200", "S-2300", "S-2190", "S-2205", "S-2206", "S-2306", "S-2300")
            ' S marks the initial load (1 and 8) and N the later S-2200 and S-2300 (2 and 3). An
            ' empty value makes MontaSet add no cadIni filter, as for S-2190, S-2205, S-2206 and
            ' S-2306.
            mCadIni = Choose(Value, "S", "N", "N", "", "", "", "", "S")
        End Set
    End Property

    '------------------------------------------------------------------------------------
    'MontaSet: os eventos da geração (TotalSet, por nome) ou o do trabalhador (chvIdentificacao)
    '------------------------------------------------------------------------------------
    Public Sub MontaSet()
        ' The fixed conditions are the generation's key without chvIdentificacao, plus the event.
        ' valores holds the parameters in the same order as the ? marks, so each added condition
        ' appends its value right after its text.
        Dim lsSql As String = "SELECT * FROM ESO_CAD_TRABALHADOR WHERE DataGeracao = ? AND HoraGeracao = ? AND CodEmpresa = ? AND NroFilial = ? AND Evento = ?"
        Dim valores As New List(Of Object) From {CDate(DataGeracao), HoraGeracao, CodEmpresa, NroFilial, mEvento}
        If mCadIni <> "" Then
            lsSql = lsSql & " AND cadIni = ?"
            valores.Add(mCadIni)
        End If
        ' When mTotalSet is True, every worker of the event in the generation is read. Otherwise
        ' only the row of chvIdentificacao is read.
        If Not mTotalSet Then
            lsSql = lsSql & " AND chvIdentificacao = ?"
            valores.Add(chvIdentificacao)
        End If
        ' gAbrirSomenteEvento, set by a caller that opens one event, limits the set to idEvento until
        ' the screen, after its last MontaSet, clears it.
        If CR77LibWS_eSocial.gAbrirSomenteEvento And idEvento & "" <> "" Then
            ' In the test above, idEvento & "" makes an unset idEvento count as empty, so the flag
            ' alone adds no filter.
            lsSql = lsSql & " AND idEvento = ?"
            valores.Add(idEvento)
        End If
        ' Rows come ordered by worker name, whether one row or many.
        sMontaSet(lsSql & " ORDER BY nomeTrab", valores.ToArray())
    End Sub

    ''' <summary>Whether the full key exists, before an alteration; the loaded values stay.</summary>
    Public Function BuscaChaveInteira() As Boolean
        Return BuscaChave()
    End Function

    ''' <summary>
    ''' True when an earlier event of the worker (chvIdentificacao up to "_" and pSufixo) was sent
    ''' and got its receipt in the current environment; pNrRecibo gets that receipt and DtGeracao
    ''' that event's reference date.
    ''' </summary>
    Public Function BuscaRetificacao(ByRef pNrRecibo As String, ByVal pSufixo As String) As Boolean

        ' On any error the handler shows it and sets Retorno 2, and the function returns False,
        ' the Boolean default.
        On Error GoTo Erro_BuscaRetificacao

        ' The person part is the key up to its first "_". With chvIdentificacao 123_1 and pSufixo
        ' _2 the search key is 123_2, and an empty pSufixo keeps the key unchanged.
        Dim lsChave As String = If(pSufixo <> "", Strings.Left(chvIdentificacao, InStr(chvIdentificacao & "_", "_") - 1) & pSufixo, chvIdentificacao)
        ' The query matches the object's own Evento field, not TipoEvento, and the global current
        ' environment rather than the tpAmb field. The newest generation comes first, and only
        ' that row is read.
        Dim Rst As ADODB.Recordset = fComando("SELECT nrReciboRetorno, DtGeracao FROM ESO_CAD_TRABALHADOR WHERE CodEmpresa = ? AND chvIdentificacao = ? AND Evento = ?" & _
            " AND Exportado IN ('S', 'E') AND nrReciboRetorno IS NOT NULL AND nrReciboRetorno <> '' AND tpAmb = ? ORDER BY DataGeracao DESC, HoraGeracao DESC", _
            CodEmpresa, lsChave, Evento, CR77LibWS_eSocial.gTipoAmbAtualeSocial).Execute()
        If Rst.EOF Then Return False
        pNrRecibo = Rst.Fields("nrReciboRetorno").Value
        ' This overwrites the object's DtGeracao with the found event's value ("" when null), so a
        ' caller that needs its own date must keep it before the call.
        DtGeracao = If(IsDBNull(Rst.Fields("DtGeracao").Value), "", Rst.Fields("DtGeracao").Value)
        Return True

Erro_BuscaRetificacao:
        Call CR77Lib.oErr.CR_ExibeErros(Err.Number, Err.Description, 16, "Método: BuscaRetificacao", 0)
        mRetorno = 2

    End Function

    '------------------------------------------------------------------------------------
    'Exclui: sem filial e chave, toda a geração (com os dependentes); senão o trabalhador
    '------------------------------------------------------------------------------------
    Public Sub Exclui()

        On Error GoTo Erro_Exclui

        Dim lsFiltro As String = " WHERE DataGeracao = ? AND HoraGeracao = ? AND CodEmpresa = ?"
        Dim valores As New List(Of Object) From {CDate(DataGeracao), HoraGeracao, CodEmpresa}
        ' Setting either value narrows the delete to one worker using both. NroFilial 0 with an
        ' empty key clears the company's whole generation across branches, while NroFilial 3 with
        ' an empty key matches only rows whose key is empty.
        If NroFilial <> 0 Or chvIdentificacao <> "" Then
            lsFiltro = lsFiltro & " AND NroFilial = ? AND chvIdentificacao = ?"
            valores.AddRange({NroFilial, chvIdentificacao})
        End If
        ' Dependants are deleted first, with the same filter and values. An error on the second
        ' statement jumps to the handler with the dependants already gone.
        fComando("DELETE FROM ESO_CAD_TRABALHADOR_DEP" & lsFiltro, valores.ToArray()).Execute()
        fComando("DELETE FROM ESO_CAD_TRABALHADOR" & lsFiltro, valores.ToArray()).Execute()
        mRetorno = 0
        Exit Sub

Erro_Exclui:
        Call CR77Lib.oErr.CR_ExibeErros(Err.Number, Err.Description, 16, "Método: Exclui", 0)
        mRetorno = 2

    End Sub

    Public Sub New()
        ' These are the table and its five key columns. ESO_CAD_TRABALHADOR_DEP uses the same five
        ' plus NroDependente, and its ExcluiDependentes filters on them.
        MyBase.New("ESO_CAD_TRABALHADOR", "DataGeracao", "HoraGeracao", "CodEmpresa", "NroFilial", "chvIdentificacao")
    End Sub

    ''' <summary>
    ''' Every query passes DataGeracao through CDate, so it must hold a Date, or text that CDate
    ''' accepts, before MontaSet or Exclui runs.
    ''' </summary>
    Public DataGeracao As Object
    Public HoraGeracao As String = ""
    Public CodEmpresa As String = ""
    Public NroFilial As Short
    ''' <summary>
    ''' Keys are CodPessoa, then "_", then a number, as in 123_1. BuscaRetificacao, ExcluiVinc and
    ''' sBuscaHistorico rely on the part before the first "_" being the person.
    ''' </summary>
    Public chvIdentificacao As String = ""
    ' Columns of the event (same names in ESO_CAD_TRABALHADOR; nmSoc is nomeSoc, justContr is justContr1..4).
    Public cpfTrab, nisTrab, matricula, IndExportacao, Exportado, Evento, versao, idEvento, nrRecibo As String
    Public verProc, nrInscricao, nomeTrab, Sexo, codMunicipioNascto, ufNascto, paisNascto, paisNacionalidade As String
    Public NomeMae, nomePai, nrCtps, serieCtps, ufCtps, nrRIC, orgaoEmissorRIC, nrRG, orgaoEmissorRG As String
    Public nrRNE, orgaoEmissorRNE, nrOC, orgaoEmissorOC, nrCNH, ufCNH, categoriaCNH, tpLogradouroEndBR As String
    Public descLogradouroEndBR, nrLogradouroEndBR, complementoEndBR, bairroEndBR, cepEndBR, codMunicipioEndBR As String
    Public ufEndBR, paisResidenciaEndExt, descLogradouroEndExt, nrLogradouroEndExt, complementoEndExt As String
    Public bairroEndExt, nomeCidadeEndExt, codPostalEndExt, casadoBrEstrang, filhosBrEstrang As String
    Public defMotoraInfoDefic, defVisualInfoDefic, defAuditivaInfoDefic, defMentalInfoDefic, defIntelectualInfoDefic As String
    Public reabilitacaoInfoDefic, ObservacaoInfoDefic, trabAposentado, fonePrincipalContato, foneAlternativoContato As String
    Public emaiPrincipalContato, emaiAlternativoContato, nrRecINfPrelim, cadIni, indPrimeiroEmprego As String
    Public cnpjSindCategProf, nrInscrAlocTemp, cpfTrabSubstituidoTemp, matricTrabSubstituidoTemp As String
    Public CodCargo, CodFuncao, codCateg, CBOCargo, descSalVariavel, nrInscricaoLocTrab, tpLogradLocTrabDom As String
    Public dscLogradLocTrabDom, nrLogradLocTrabDom, complementoLocTrabDom, bairroLocTrabDom, cepLocTrabDom As String
    Public codMunicLocTrabDom, ufLocTrabDom, cpfSubstituidoDom, matricAntDom, dscTpJornadaTF As String
    Public codJornadaSegTFix, codJornadaTerTFix, codJornadaQuaTFix, codJornadaQuiTFix, codJornadaSexTFix As String
    Public codJornadaSabTFix, codJornadaDomTFix, codJornadaDiaVarTFix, cnpjSindTrabalhador, nrProcJudAlvJud As String
    Public cnpjEmpregadorAnterior, matriculaEmpregadorAnterior, observacaoEmprAnterior, codCategOrigemTSVDS As String
    Public cnpjOrigemTSVDS, matricOrigemTSVDS, categOrigemCedente, cnpjCedente, matriculaCedente As String
    Public natEstagioTSVES, nivEstagioTSVES, areaAtuacaoTSVES, nrApoliceTSVES, cnpjInstEnsinoTSVES As String
    Public nomeRazaoInstEnsTSVES, descLogradouroInstEnsTSVES, nrLogradouroInstEnsTSVES, bairroInstEnsTSVES As String
    Public cepInstEnsTSVES, codMunicipioInstEnsTSVES, ufInstEnsTSVES, cnpjAgIntTSVES, nomeRazaoAgIntTSVES As String
    Public descLogradouroAgIntTSVES, nrLogradouroAgIntTSVES, bairroAgIntTSVES, cepAgIntTSVES As String
    Public codMunicipioAgIntTSVES, ufAgIntTSVES, cpfCoordenadorTSVES, nomeCoordenadorTSVES, nrReciboRetorno As String
    Public nmSoc, infoCota, justContr, nrInscrTomaServ, nrProcJud, codCarreira As String
    ' Dates: a Date, a dd/mm/yyyy text, or "" for none.
    Public DtGeracao, DtInicioIntervGeracao, DtFinalIntervGeracao, DtAdmissao, dtAlteracao, dtNascto As Object
    Public dtExpedicaoRIC, dtExpedicaoRG, dtExpedicaoRNE, dtExpedicaoOC, dtValidadeOC, dtExpedicaoCNH As Object
    Public dtValidadeCNH, dtPriHab, dtChegadaEstrang, dtOpcaoFGTS, dtNomeacaoEstat, dtPosseEstat As Object
    Public dtExercicioEstat, dtTermino, dtTransfDom, dtInicioVinculoEmprAnterior, dtAdmissaoOrigemTSVDS As Object
    Public dtAdmissaoCedente, dtPrevistoTerminoTSVES, dtIniAfast, dtDeslig, dtIngrCarr As Object
    ''' <summary>
    ''' ExcluiVinc filters on this tpAmb field, while BuscaRetificacao and
    ''' BuscaRetificacaoRegPreliminar use CR77LibWS_eSocial.gTipoAmbAtualeSocial instead.
    ''' </summary>
    Public ESTipoCategoria, ESTipoVinculo, indRetificacao, tpAmb, procEmi, tpInscricao, RacaCor As Short
    Public EstadoCivil, grauInstrucao, classTrabEstrang, tpRegimeTrab, tpRegimePrev, tpAdmissao As Short
    Public indAdmissao, tpRegimeJor, natAtividade, mesdataBase, optanteFGTS, hipLeg, tpInscrAlocTemp As Short
    Public indProvimEstat, tpProvEstat, unidSalFixo, TpContrato, tpInscricaoLocTrab, tpJornadaTF As Short
    Public infoOnusCedente, tpInscrTomaServ, tpPlanRP As Short
    Public CodPessoa As Integer
    Public vlrSalFixo, qtdHorasTF, vlrBolsaTSVES As Double

    ''' <summary>nmSoc is the column nomeSoc, and justContr and justProrr are cut into four columns of 255 characters.</summary>
    Protected Overrides Sub sColuna(ByVal pLista As List(Of KeyValuePair(Of String, Object)), ByVal pCampo As String, ByVal pValor As Object)
        Select Case pCampo
            Case "nmSoc"
                MyBase.sColuna(pLista, "nomeSoc", pValor)
            Case "justContr", "justProrr"
                ' Part i takes 255 characters starting at (i-1)*255+1. A 600-character text fills
                ' part 1 with characters 1-255, part 2 with 256-510 and part 3 with 511-600, and
                ' leaves part 4 empty. Text past 1020 characters is not stored, and & "" turns
                ' Nothing into four empty parts.
                For i As Integer = 1 To 4
                    MyBase.sColuna(pLista, pCampo & i, Mid(pValor & "", (i - 1) * 255 + 1, 255))
                Next
            Case Else
                ' Every other field keeps its own name as the column.
                MyBase.sColuna(pLista, pCampo, pValor)
        End Select
    End Sub

    ''' <summary>
    ''' Deletes the worker's rows of this event and environment that are not exported (Exportado
    ''' neither S nor E), of any generation, so that a new run replaces them. The worker is the
    ''' part of chvIdentificacao up to its "_".
    ''' </summary>
    Public Sub ExcluiVinc()

        On Error GoTo Erro_ExcluiVinc

        ' Unlike BuscaRetificacao, this prefix keeps the "_". 123_1 gives 123_, so substr matches
        ' 123_1 and 123_2 but not 1234_1.
        Dim lsPessoa As String = Strings.Left(chvIdentificacao, InStr(chvIdentificacao & "_", "_"))
        ' The filter uses the object's Evento and tpAmb fields. A null Exportado needs its own
        ' test, because NOT IN is not true for a null.
        Dim lsFiltro As String = " WHERE CodEmpresa = ? AND Evento = ? AND tpAmb = ? AND substr(chvIdentificacao, 1, ?) = ? AND (Exportado IS NULL OR Exportado NOT IN ('S', 'E'))"
        ' The replaced events' dependants go with them.
        fComando("DELETE FROM ESO_CAD_TRABALHADOR_DEP WHERE (DataGeracao, HoraGeracao, CodEmpresa, NroFilial, chvIdentificacao) IN" & _
            " (SELECT DataGeracao, HoraGeracao, CodEmpresa, NroFilial, chvIdentificacao FROM ESO_CAD_TRABALHADOR" & lsFiltro & ")", CodEmpresa, Evento, tpAmb, Len(lsPessoa), lsPessoa).Execute()
        ' The events are deleted after their dependants because the first statement's subquery
        ' finds the dependants through these same rows.
        fComando("DELETE FROM ESO_CAD_TRABALHADOR" & lsFiltro, CodEmpresa, Evento, tpAmb, Len(lsPessoa), lsPessoa).Execute()
        mRetorno = 0
        Exit Sub

Erro_ExcluiVinc:
        Call CR77Lib.oErr.CR_ExibeErros(Err.Number, Err.Description, 16, "Método: ExcluiVinc", 0)
        mRetorno = 2

    End Sub

    ''' <summary>
    ''' True when an earlier S-2190 of the same CPF in the company was sent and got its receipt in
    ''' the current environment; pNrRecibo gets the latest such receipt.
    ''' </summary>
    Public Function BuscaRetificacaoRegPreliminar(ByRef pNrRecibo As String, ByVal pSufixo As String) As Boolean

        On Error GoTo Erro_BuscaRetificacao

        ' Matching is by CPF instead of by key, and only S-2190 rows with ESTipoCategoria 0 and
        ' ESTipoVinculo 0 count. The newest generation comes first.
        Dim Rst As ADODB.Recordset = fComando("SELECT nrReciboRetorno FROM ESO_CAD_TRABALHADOR WHERE CodEmpresa = ? AND cpfTrab = ? AND Evento = 'S-2190' AND ESTipoCategoria = 0 AND ESTipoVinculo = 0" & _
            " AND Exportado IN ('S', 'E') AND nrReciboRetorno IS NOT NULL AND nrReciboRetorno <> '' AND tpAmb = ? ORDER BY DataGeracao DESC, HoraGeracao DESC", _
            CodEmpresa, cpfTrab, CR77LibWS_eSocial.gTipoAmbAtualeSocial).Execute()
        ' When nothing matches, the function returns False and leaves pNrRecibo untouched. An
        ' error also returns False, with Retorno 2.
        If Rst.EOF Then Return False
        pNrRecibo = Rst.Fields("nrReciboRetorno").Value
        Return True

Erro_BuscaRetificacao:
        Call CR77Lib.oErr.CR_ExibeErros(Err.Number, Err.Description, 16, "Método: BuscaRetificacaoRegPreliminar", 0)
        mRetorno = 2

    End Function

    ''' <summary>
    ''' Loads the worker's (chvIdentificacao "&lt;pCodPessoa&gt;_...") last sent pEvento (a pending one is
    ''' replaced by the run: ExcluiVinc), or when there is none the initial S-2200 or S-2300, into the H
    ''' properties (dates as dd/mm/yyyy text, like the person register's); Retorno 1 when the worker has none.
    ''' </summary>
    Public Sub sBuscaHistorico(ByVal pCodEmpresa As String, ByVal pNroFilial As Short, ByVal pCodPessoa As Integer, ByVal pEvento As String)

        On Error GoTo Erro_sBuscaHistorico

        ' The "_" keeps person 12 from matching the keys of person 123.
        Dim lsPessoa As String = pCodPessoa & "_"
        ' Pending pEvento rows are left out, while S-2200 and S-2300 rows count whatever their
        ' export state, unless pEvento is one of them. Evento = ? DESC puts pEvento rows first,
        ' then the newest. For S-2205, the newest sent S-2205 wins, and with none the newest
        ' S-2200 or S-2300 wins.
        Dim Rst As ADODB.Recordset = fComando("SELECT * FROM ESO_CAD_TRABALHADOR WHERE CodEmpresa = ? AND substr(chvIdentificacao, 1, ?) = ? AND Evento IN (?, 'S-2200', 'S-2300') AND (Evento <> ? OR Exportado IN ('S', 'E'))" & _
            " ORDER BY Evento = ? DESC, DataGeracao DESC, HoraGeracao DESC", pCodEmpresa, Len(lsPessoa), lsPessoa, pEvento, pEvento, pEvento).Execute()
        ' When there is no row, the H properties keep whatever they held before.
        If Rst.EOF Then
            mRetorno = 1
            Exit Sub
        End If
        For Each p As PropertyInfo In GetType(o77ESOCadTrabalhador).GetProperties()
            ' Only H properties are filled, and the name test also leaves out HoraGeracao.
            If Not p.Name.StartsWith("H") OrElse p.Name = "HoraGeracao" Then Continue For
            Dim v As Object
            Select Case p.Name
                Case "HnmSoc" : v = Rst.Fields("nomeSoc").Value
                ' The four 255-character parts written through sColuna are joined back in order.
                Case "HjustProrr" : v = Rst.Fields("justprorr1").Value & "" & Rst.Fields("justprorr2").Value & Rst.Fields("justprorr3").Value & Rst.Fields("justprorr4").Value
                ' Any other property reads the column named by dropping the H; for example,
                ' HtpContrato reads tpContrato.
                Case Else : v = Rst.Fields(p.Name.Substring(1)).Value
            End Select
            ' Nulls become "" for String and Object properties and the type's default for the
            ' rest, which is 0 for Short and Double.
            If IsDBNull(v) Then v = If(p.PropertyType Is GetType(String) OrElse p.PropertyType Is GetType(Object), CObj(""), Activator.CreateInstance(p.PropertyType))
            ' Dates become dd/MM/yyyy text with leading zeros kept, the same form as the person
            ' register's dates.
            If TypeOf v Is Date Then v = CDate(v).ToString("dd/MM/yyyy")
            ' The properties are read-only, so the value goes into the backing field named "_"
            ' plus the property name. Object properties take the value as is, and the others go
            ' through Convert.ChangeType. A value that does not convert jumps to the handler, with
            ' the earlier properties already changed.
            GetType(o77ESOCadTrabalhador).GetField("_" & p.Name, BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(Me, If(p.PropertyType Is GetType(Object), v, Convert.ChangeType(v, p.PropertyType)))
        Next
        ' Retorno is 0 only after every H property has been loaded.
        mRetorno = 0
        Exit Sub

Erro_sBuscaHistorico:
        Call CR77Lib.oErr.CR_ExibeErros(Err.Number, Err.Description, 16, "Método: sBuscaHistorico", 0)
        mRetorno = 2

    End Sub

End Class
