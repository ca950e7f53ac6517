Imports ADODB
Partial Friend Class f77ESOS2100CadInicialVinc
    Inherits VBLibrary.VB6Form


    ''' <summary>
    ''' Blanks every listed property of the shared oEsoS2100 object, text fields to "" and numeric
    ''' ones to 0, so values from a previous worker cannot carry into the next record. CodEmpresa,
    ''' NroFilial, DataGeracao and HoraGeracao are not touched here. Because cpfTrab and
    ''' chvIdentificacao are cleared, BuscaReciboInfPrelim, which filters on them, gives a usable
    ''' result only after they are set again.
    ''' </summary>
    Private Sub pLimpaPropriedades()
        With oEsoS2100
            .cpfTrab = ""
            .nisTrab = ""
            .CodPessoa = 0
            .chvIdentificacao = ""

            .matricula = ""
            .ESTipoCategoria = 0
            .ESTipoVinculo = 0
            .DtInicioIntervGeracao = ""
            .DtFinalIntervGeracao = ""
            .DtGeracao = ""
            .IndExportacao = ""
            .Exportado = ""
            .Evento = ""

            .versao = ""
            .idEvento = ""
            .indRetificacao = 0
            .nrRecibo = ""
            .tpAmb = 0

            .procEmi = 0
            .verProc = ""
            .tpInscricao = 0
            .nrInscricao = ""
            .nomeTrab = ""
            .dtAlteracao = ""
            .Sexo = ""
            .RacaCor = 0
            .EstadoCivil = 0
            .grauInstrucao = 0

            .dtNascto = ""
            .codMunicipioNascto = ""
            .ufNascto = ""
            .paisNascto = ""
            .paisNacionalidade = ""
            .NomeMae = ""
            .nomePai = ""
            .nrCtps = ""
            .serieCtps = ""
            .ufCtps = ""

            .nrRIC = ""
            .orgaoEmissorRIC = ""
            .dtExpedicaoRIC = ""
            .nrRG = ""
            .orgaoEmissorRG = ""
            .dtExpedicaoRG = ""
            .nrRNE = ""
            .orgaoEmissorRNE = ""
            .dtExpedicaoRNE = ""
            .nrOC = ""

            .orgaoEmissorOC = ""
            .dtExpedicaoOC = ""
            .dtValidadeOC = ""
            .nrCNH = ""
            .dtExpedicaoCNH = ""
            .ufCNH = ""
            .dtValidadeCNH = ""
            .dtPriHab = ""
            .categoriaCNH = ""

            .tpLogradouroEndBR = ""
            .descLogradouroEndBR = ""
            .nrLogradouroEndBR = ""
            .complementoEndBR = ""
            .bairroEndBR = ""
            .cepEndBR = ""
            .codMunicipioEndBR = ""
            .ufEndBR = ""
            .paisResidenciaEndExt = ""
            .descLogradouroEndExt = ""
            .nrLogradouroEndExt = ""
            .complementoEndExt = ""
            .bairroEndExt = ""
            .nomeCidadeEndExt = ""
            .codPostalEndExt = ""
            .classTrabEstrang = 0
            .defMotoraInfoDefic = ""
            .defVisualInfoDefic = ""
            .defAuditivaInfoDefic = ""
            .defMentalInfoDefic = ""
            .defIntelectualInfoDefic = ""
            .reabilitacaoInfoDefic = ""
            .ObservacaoInfoDefic = ""
            .fonePrincipalContato = ""
            .emaiPrincipalContato = ""
            .tpRegimeTrab = 0
            .tpRegimePrev = 0
            .DtAdmissao = ""
            .tpAdmissao = 0
            .indAdmissao = 0
            .tpRegimeJor = 0
            .natAtividade = 0
            .mesdataBase = 0
            .cnpjSindCategProf = ""
            .dtOpcaoFGTS = ""
            .hipLeg = 0
            .cpfTrabSubstituidoTemp = ""
            .tpProvEstat = 0
            .dtExercicioEstat = ""

            .codCateg = ""
            .vlrSalFixo = 0
            .unidSalFixo = 0
            .descSalVariavel = ""
            .TpContrato = 0
            .dtTermino = ""
            .tpInscricaoLocTrab = 0
            .nrInscricaoLocTrab = ""
            .tpLogradLocTrabDom = ""
            .dscLogradLocTrabDom = ""
            .nrLogradLocTrabDom = ""
            .complementoLocTrabDom = ""
            .bairroLocTrabDom = ""
            .cepLocTrabDom = ""
            .codMunicLocTrabDom = ""
            .ufLocTrabDom = ""
            .cpfSubstituidoDom = ""
            .matricAntDom = ""
            .dtTransfDom = ""
            .qtdHorasTF = 0
            .tpJornadaTF = 0
            .nrProcJudAlvJud = ""
            .cnpjEmpregadorAnterior = ""
            .dtInicioVinculoEmprAnterior = ""
            .matriculaEmpregadorAnterior = ""
            .observacaoEmprAnterior = ""

            .codCategOrigemTSVDS = ""
            .cnpjOrigemTSVDS = ""
            .dtAdmissaoOrigemTSVDS = ""
            .matricOrigemTSVDS = ""
            .categOrigemCedente = ""
            .cnpjCedente = ""
            .matriculaCedente = ""
            .dtAdmissaoCedente = ""
            .natEstagioTSVES = ""
            .nivEstagioTSVES = ""
            .areaAtuacaoTSVES = ""
            .nrApoliceTSVES = ""
            .dtPrevistoTerminoTSVES = ""
            .cnpjInstEnsinoTSVES = ""
            .nomeRazaoInstEnsTSVES = ""
            .descLogradouroInstEnsTSVES = ""
            .nrLogradouroInstEnsTSVES = ""
            .bairroInstEnsTSVES = ""
            .cepInstEnsTSVES = ""
            .codMunicipioInstEnsTSVES = ""
            .ufInstEnsTSVES = ""
            .cnpjAgIntTSVES = ""
            .cpfCoordenadorTSVES = ""

            ' nrReciboRetorno is the receipt column that BuscaReciboInfPrelim reads back from
            ' ESO_CAD_TRABALHADOR rows.
            .nrReciboRetorno = ""
            .dtIniAfast = ""
            .dtDeslig = ""

            .nmSoc = ""
            .infoCota = ""
            .hipLeg = 0
            .justContr = ""
            .tpInscrTomaServ = 0
            .nrInscrTomaServ = ""

            .tpPlanRP = 0
            .nrProcJud = ""
            .codCateg = ""
            .indTetoRGPS = ""
            .indAbonoPerm = ""
            .indParcRemun = ""
            .indRemunCargo = ""
            .dtIngSvPub = ""
            .dtIniAbono = ""
            .dtIniParc = ""
            .dtIngrCargo = ""
            .dtIniCessao = ""
            .objDet = ""

            .tpInscAnt = 0
            .cpfAntMD = ""
            .matricAntMD = ""
            .dtAltCPFMD = ""
            .observacaoMD = ""

            .tmpResid = 0
            .nmCargo = ""
            .CBOCargo = ""
            .nmFuncao = ""
            .CBOFuncao = ""
            .acumCargo = ""
            .descSalVariavel1 = ""
            .descSalVariavel2 = ""
            .descSalVariavel3 = ""
            .descCompLocTrab = ""
            .horNoturno = ""
            .dscJorn1 = ""
            .dscJorn2 = ""
            .dscJorn3 = ""
            .dscJorn4 = ""
            .codTreiCap1 = ""
            .codTreiCap2 = ""
        End With
    End Sub

    ''' <summary>
    ''' Returns the receipt number (nrReciboRetorno) of an exported S-2190 event for the current
    ''' oEsoS2100 worker, or "" when none applies. It first searches by chvIdentificacao among rows
    ''' with a non-zero category and link type. Only if that gives nothing does it search by cpfTrab
    ''' among rows whose category and link type are both 0. In each search only the newest row
    ''' counts, and its receipt is returned only when its DtAdmissao equals pDtAdmissao.
    ''' </summary>
    Private Function BuscaReciboInfPrelim(ByVal pDtAdmissao As String) As String
        On Error GoTo TrataErro

        Dim RSt As ADODB.Recordset
        Dim SQL As String

        ' The empty default is what every path returns when no row qualifies, including
        ' translation failures and runtime errors.
        BuscaReciboInfPrelim = ""

        ' Verifica se exite
        SQL = "SELECT * FROM ESO_CAD_TRABALHADOR"
        SQL = SQL & " WHERE "
        ' Values are written in the $[...] and % notation that oSQL.CR_Traduz turns into the SQL
        ' actually executed (CR_SQLGerado). Only rows whose tpAmb equals gTipoAmbAtualeSocial
        ' match.
        SQL = SQL & " CodEmpresa =$[" & oEsoS2100.CodEmpresa & "]"
        SQL = SQL & " AND chvIdentificacao =$[" & oEsoS2100.chvIdentificacao & "]"
        SQL = SQL & " AND Exportado = $[S]"

        SQL = SQL & " AND Evento = $[S-2190]"

        SQL = SQL & " AND tpAmb = %" & gTipoAmbAtualeSocial
        ' A non-zero category and link type select rows tied to a specific link, as opposed to the
        ' CPF-only rows the second search looks for.
        SQL = SQL & " AND ESTipoCategoria <> %0"
        SQL = SQL & " AND EsTipoVinculo <> %0"
        SQL = SQL & " AND nrReciboRetorno Is not Null"
        ' The extra receipt filter is added only when HSIS.BDClasse is not 1; the Is not Null test
        ' above applies in both cases.
        If HSIS.BDClasse <> 1 Then
            SQL = SQL & " AND nrReciboRetorno <> $[@@] "
        End If
        ' Rows come newest first, by date, then time, then receipt, because only the first row is
        ' read below.
        SQL = SQL & " Order By DataGeracao DESC, HoraGeracao DESC, nrReciboRetorno DESC"

        With oSQL
            If .CR_Traduz(SQL) = True Then
                RSt = HSIS.BDConexao.Execute(.CR_SQLGerado)
            Else
                ' If the statement cannot be translated, error 1019 is shown with the message and
                ' the generated text, and the function leaves through the cleanup returning "".
                Call oErr.CR_ExibeErros(1019, .CR_MsgErro & vbCrLf & .CR_SQLGerado, MsgBoxStyle.Critical, "Método: BuscaChave")
                GoTo LerChave1
            End If
        End With

        ' An empty result leaves the return value at "". For a non-empty one, a null receipt also
        ' gives "".
        If (RSt.EOF = False) Then
            If IsDBNull(RSt.Fields("nrReciboRetorno").Value) Then
                BuscaReciboInfPrelim = ""
            Else
                ' Only the newest row is compared. If it was generated for admission 01/02 and
                ' pDtAdmissao is 01/03, the result is "" even when an older row carries 01/03. The
                ' comparison is against pDtAdmissao as passed, so its form must match the stored
                ' DtAdmissao value.
                If RSt.Fields("DtAdmissao").Value = pDtAdmissao Then
                    BuscaReciboInfPrelim = RSt.Fields("nrReciboRetorno").Value
                Else
                    BuscaReciboInfPrelim = ""
                End If
            End If
        End If

        ' A receipt found by key ends the search; the CPF search runs only when the first one gave
        ' "".
        If Trim(BuscaReciboInfPrelim) <> "" Then
            GoTo LerChave1
        End If
        ' The first recordset is closed before RSt is reassigned to the second query.
        RSt.Close()
        ' Verifica se já existe para este CPF
        SQL = "SELECT * FROM ESO_CAD_TRABALHADOR"
        SQL = SQL & " WHERE "
        SQL = SQL & " CodEmpresa =$[" & oEsoS2100.CodEmpresa & "]"
        SQL = SQL & " AND cpfTrab =$[" & oEsoS2100.cpfTrab & "]"
        SQL = SQL & " AND Exportado = $[S]"

        SQL = SQL & " AND Evento = $[S-2190]"

        SQL = SQL & " AND tpAmb = %" & gTipoAmbAtualeSocial
        ' Category and link type both 0 pick the rows recorded for the CPF alone, without a
        ' specific link.
        SQL = SQL & " AND ESTipoCategoria = %0"
        SQL = SQL & " AND EsTipoVinculo = %0"
        SQL = SQL & " AND nrReciboRetorno Is not Null"
        If HSIS.BDClasse <> 1 Then
            SQL = SQL & " AND nrReciboRetorno <> $[@@] "
        End If
        SQL = SQL & " Order By DataGeracao DESC, HoraGeracao DESC, nrReciboRetorno DESC"

        With oSQL
            If .CR_Traduz(SQL) = True Then
                RSt = HSIS.BDConexao.Execute(.CR_SQLGerado)
            Else
                Call oErr.CR_ExibeErros(1019, .CR_MsgErro & vbCrLf & .CR_SQLGerado, MsgBoxStyle.Critical, "Método: BuscaChave")
                GoTo LerChave1
            End If
        End With

        If (RSt.EOF = False) Then
            If IsDBNull(RSt.Fields("nrReciboRetorno").Value) Then
                BuscaReciboInfPrelim = ""
            Else
                If RSt.Fields("DtAdmissao").Value = pDtAdmissao Then
                    BuscaReciboInfPrelim = RSt.Fields("nrReciboRetorno").Value
                Else
                    BuscaReciboInfPrelim = ""
                End If
            End If
        End If


' Every exit passes here so the recordset is closed if still open and then released: found, not
' found, translation failure or runtime error.
LerChave1:
        If Not RSt Is Nothing Then
            If RSt.State = ADODB.ObjectStateEnum.adStateOpen Then RSt.Close()
        End If
        RSt = Nothing
        Exit Function

TrataErro:
        ' Runtime errors are shown and control resumes at LerChave1. The return value keeps
        ' whatever was assigned before the failure.
        Call oErr.CR_ExibeErros(Err.Number, Err.Description, MsgBoxStyle.Critical, "Método: BuscaChave")
        Resume LerChave1
        Resume
    End Function

End Class
