' Generates benefit event records for one competence month from the benefit register. The
' cmdAtualizacao click handler first checks the change privilege and runs a pending-event check
' for each of the four event codes. It then turns the four filter lists into 1-based arrays,
' derives the month's first and last day, and loads company and branch parameters. Next it walks
' every branch of the company, queries the benefit rows, and fills and saves one of four
' form-level event objects for each start, change, end or reactivation date that falls inside the
' month. Per-event counts go to a summary log shown at the end, and every later exit passes
' through Sair, which restores the button, progress window and cursor.
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6ArrayMethods
Imports VBLibrary.VB6FileMethods
Imports VBLibrary.VB6SpecialMethods

Partial Class f77EsoS2410BeneficiosPrevid
    Inherits VBLibrary.VB6Form

    ''' <summary>
    ''' Runs the whole generation on the UI thread in one call. The two early Exit Sub paths leave
    ''' before the cursor, button or progress window are touched, so they need no cleanup. Every
    ''' exit after them goes through Sair.
    ''' </summary>
    Private Sub cmdAtualizacao_Click() Handles cmdAtualizacao.Click
        Dim vsSQL As String
        Dim vrRs As ADODB.Recordset
        Dim viIndex As Short
        Dim vdData As Date
        Dim vsHoraGeracao As String
        Dim viTotReg As Integer
        ' Reused as the running count of picked entries for each of the four filter lists in turn.
        ' It is reset to 0 before each list is read.
        Dim viTotSel As Short
        ' Percent of the progress bar given to one branch. For example, 4 branches give 100 / 4 =
        ' 25 per branch.
        Dim viProgresso As Double
        Dim viTotReg2 As Integer
        ' Holds the person code of the previous row. It starts at 0, so the first row counts as a
        ' new person unless its code is 0.
        Dim viPessoaAnt As Integer
        Dim viCont As Integer
        Dim viTimer As Double
        Dim viFile As Short
        Dim viId As Short
        Dim viRet As Short
        Dim vsAno As String
        Dim viCompet As Integer
        Dim viMes As Short
        Dim viAno As Short
        ' vDtIni and vDtFim hold the first and last day of the chosen month as dd/mm/yyyy text.
        ' They feed both the SQL date filter and the per-row date checks.
        Dim vDtIni As Object
        Dim vDtFim As Object
        Dim vlUltimoDia As Short
        ' Ends up holding the first day of the reference month read from branch parameter 4. Each
        ' S-2410 start date is compared with it to set cadIni.
        Dim vsTemp As Object
        Dim viDesconto As Short
        ' Each of these arrays keeps slot 0 empty and fills from slot 1, so UBound6 gives the
        ' number of picked items. That count is what the IN-list loops and the early-stop test
        ' rely on.
        Dim viFiliais() As Short
        Dim viLotacao() As String
        Dim viCateg() As String
        Dim viPessoa() As Integer
        Dim viTotS2410 As Integer
        Dim viTotS2416 As Integer
        Dim viTotS2418 As Integer
        Dim viTotS2420 As Integer
        ' Tested for an empty string right after each VerifExistenciaRecAnterior call. The result
        ' decides whether an event is sent as an original, sent as a rectification, or skipped.
        Dim vsReciboAnterior As String

        ' Any runtime error from here on jumps to TrataErro, which shows it and resumes at Sair so
        ' the form state is restored.
        On Error GoTo TrataErro

        ' Without the change privilege the handler leaves before reading any input.
        If CR_f76ChecaUsrPriv(lsUsrPrivInd, CRSegMgr80.crEnumPrivilegios.crPrivAlteracao, 0) = False Then Exit Sub

        ' The four checks run in the order S-2410, S-2416, S-2418, S-2420. The first one that
        ' returns True takes its empty Then branch, which skips all generation and falls through
        ' to Sair.
        If oModObj.CR_f77CtrGerEventoPrevio("S-2410") = True Then
        Else
            If oModObj.CR_f77CtrGerEventoPrevio("S-2416") = True Then
            Else
                If oModObj.CR_f77CtrGerEventoPrevio("S-2418") = True Then
                Else
                    If oModObj.CR_f77CtrGerEventoPrevio("S-2420") = True Then
                    Else
                        '' Filiais
                        ReDim Preserve viFiliais(0)
                        ' Branch filter. Only selected entries are taken, and the text before the
                        ' first hyphen is read as the branch number, e.g. "12 - Matriz" gives 12.
                        ' An entry without a hyphen makes Left get a length of -1, which raises an
                        ' error and ends in TrataErro.
                        If lstDados(0).SelCount > 0 Then
                            viTotSel = 0
                            For viIndex = 0 To lstDados(0).ListCount - 1
                                If Me.lstDados(0).Selected(viIndex) Then
                                    viTotSel = viTotSel + 1
                                    ReDim Preserve viFiliais(viTotSel)
                                    ' Val reads the leading digits after Trim, so spaces around
                                    ' the number do not matter.
                                    viFiliais(viTotSel) = Val(Trim(Strings.Left(Me.lstDados(0).List(viIndex), InStr(Me.lstDados(0).List(viIndex), "-") - 1)))
                                End If
                            Next viIndex
                        End If

                        '' Lotação
                        ReDim Preserve viLotacao(0)
                        ' Workplace filter. Codes are kept as trimmed text because they are quoted
                        ' in the SQL IN list.
                        If lstDados(1).SelCount > 0 Then
                            viTotSel = 0
                            For viIndex = 0 To lstDados(1).ListCount - 1
                                If Me.lstDados(1).Selected(viIndex) Then
                                    viTotSel = viTotSel + 1
                                    ReDim Preserve viLotacao(viTotSel)
                                    viLotacao(viTotSel) = Trim(Strings.Left(Me.lstDados(1).List(viIndex), InStr(Me.lstDados(1).List(viIndex), "-") - 1))
                                End If
                            Next viIndex
                        End If

                        ReDim Preserve viCateg(0)
                        ' Category filter. Unlike the other lists, no selection here means every
                        ' entry is taken, so the category IN clause is added whenever the list has
                        ' entries.
                        If lstDados(2).SelCount > 0 Then
                            viTotSel = 0
                            For viIndex = 0 To lstDados(2).ListCount - 1
                                If Me.lstDados(2).Selected(viIndex) Then
                                    viTotSel = viTotSel + 1
                                    ReDim Preserve viCateg(viTotSel)
                                    viCateg(viTotSel) = Trim(Strings.Left(Me.lstDados(2).List(viIndex), InStr(Me.lstDados(2).List(viIndex), "-") - 1))
                                End If
                            Next viIndex
                        Else
                            ' Fallback that takes all categories when none is selected. It uses
                            ' the same text-before-hyphen rule.
                            viTotSel = 0
                            For viIndex = 0 To lstDados(2).ListCount - 1
                                viTotSel = viTotSel + 1
                                ReDim Preserve viCateg(viTotSel)
                                viCateg(viTotSel) = Trim(Strings.Left(Me.lstDados(2).List(viIndex), InStr(Me.lstDados(2).List(viIndex), "-") - 1))
                            Next viIndex
                        End If

                        ReDim Preserve viPessoa(0)
                        ' Person filter. The person code is read from the last 10 characters of
                        ' each selected entry, e.g. an entry ending in "0000001234" gives 1234.
                        If lstDados(3).SelCount > 0 Then
                            viTotSel = 0
                            For viIndex = 0 To lstDados(3).ListCount - 1
                                If Me.lstDados(3).Selected(viIndex) Then
                                    viTotSel = viTotSel + 1
                                    ReDim Preserve viPessoa(viTotSel)
                                    viPessoa(viTotSel) = Val(Strings.Right(Me.lstDados(3).List(viIndex), 10))
                                End If
                            Next viIndex
                        End If

                        ' Only a six-character competence value is validated. Taking its left four
                        ' and right two characters gives back the same text, e.g. "202403". Values
                        ' of any other length skip this check.
                        If Len6(oModObj.GetTextBoxValue(txeCompetFiltro)) = 6 Then
                            vsAno = Strings.Left(oModObj.GetTextBoxValue(txeCompetFiltro), 4) & Strings.Right(oModObj.GetTextBoxValue(txeCompetFiltro), 2)
                            If oLib.CR_fValidaCompetencia(vsAno) <> CRLib80.crEnumValCompetencia.crValCompOK Then
                                ' Shows message 535, returns focus to the field and leaves before
                                ' the cursor or button change, so nothing needs restoring.
                                Call oErr.CR_Msg(535, vbCritical, "Crítica")
                                Me.txeCompetFiltro.SetFocus()
                                Exit Sub
                            End If
                        End If

                        MyBase.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbHourglass
                        vsAno = oModObj.GetTextBoxValue(txeCompetFiltro)
                        ' Implicit conversion of the competence text to a number, e.g. "202403"
                        ' becomes 202403. Text that is not numeric raises an error and ends in
                        ' TrataErro.
                        viCompet = vsAno
                        ' Year and month are split from the same text, e.g. "202403" gives year
                        ' 2024 and month 3.
                        viAno = Strings.Left(oModObj.GetTextBoxValue(txeCompetFiltro), 4)
                        viMes = Strings.Right(oModObj.GetTextBoxValue(txeCompetFiltro), 2)

                        ' First day of the month, with the month padded to two digits, e.g. year
                        ' 2024 and month 3 give "01/03/2024".
                        vDtIni = Format6("01/" & Format6(viMes, "0#") & "/" & CStr(viAno), "dd/mm/yyyy")
                        ' CR_fUltimoDiaMes supplies the last day number of the month, which builds
                        ' the end date, e.g. 31 gives "31/03/2024".
                        vlUltimoDia = oLib.CR_fUltimoDiaMes(CShort(viMes), CShort(viAno))
                        vDtFim = Format6(CStr(vlUltimoDia) & "/" & Format6(viMes, "0#") & "/" & CStr(viAno), "dd/mm/yyyy")

                        ''== PARÂMETROS DA ROTINA ==================================

                        With oProgresso
                            ' Sets up the progress window before the long branch loop. The id
                            ' returned by CR_SetProgresso is kept in viId.
                            .CR_iAtivaGlobal = False
                            .CR_iPermiteInterromper = False
                            .CR_iTituloJanela = "Cad. Benefícios Previdenciários - Início/Alteração/Reativações/Término"
                            .CR_iTituloProcesso = "Processando..."
                            viId = .CR_SetProgresso("", 0)
                        End With

                        ' Loads the current company. A non-zero CR_Retorno stops the run through
                        ' Sair; otherwise CR_TipoEmpresa is kept for the inscription type and the
                        ' document choice below.
                        With oEmp
                            .CR_CodEmpresa = HSIS.CodEmpresa
                            .CR_TotalSet = False
                            .CR_BuscaEmpresas()
                            If .CR_Retorno <> 0 Then
                                GoTo Sair
                            Else
                                sTipoEmpresa = .CR_TipoEmpresa
                            End If
                        End With

                        ' Company parameter 1 names the responsible branch. Val turns empty or
                        ' non-numeric text into 0, which stops the run with a message.
                        iFilialResp = Val(oModObj.CR_f77GetParamEmpESocial(HSIS.CodEmpresa, 1))
                        If iFilialResp = 0 Then
                            MsgBox6("Defina a filial matriz/empregador em Parâmetros de Empresa eSocial (parâmetro nro. 1)!", MsgBoxStyle.Critical, "Crítica")
                            GoTo Sair
                        End If

                        oParFil.FilCodEmpresa = HSIS.CodEmpresa
                        oParFil.FilNroFilial = iFilialResp
                        ' Branch parameter 4 of the responsible branch is read as year-month text,
                        ' with the year in the first four characters and the month in the last
                        ' two.
                        oParFil.FilNroSequencial = 4 ''Ano-mês referência
                        oParFil.MontaSet()
                        If oParFil.Retorno = 0 Then
                            vsTemp = oParFil.FilConteudoParam
                            ' This overwrites viAno and viMes. vDtIni and vDtFim were already
                            ' built from the chosen month, so they are not affected.
                            viAno = Strings.Left(vsTemp, 4)
                            viMes = Strings.Right(vsTemp, 2)
                            ' The text "01" becomes the Short 1 and is padded back to "01". For
                            ' example, a parameter of "202201" gives vsTemp = "01/01/2022".
                            viDesconto = "01"
                            vsTemp = Format6(Format6(viDesconto, "0#") & "/" & Format6(viMes, "0#") & "/" & CStr(viAno), "dd/mm/yyyy")
                        Else
                            MsgBox6("Informe o parametro de Filial nº 4", MsgBoxStyle.Information + MsgBoxStyle.OkOnly)
                            GoTo Sair
                        End If

                        ' The button is disabled only from this point. The earlier jumps to Sair
                        ' re-enable it anyway, which does no harm.
                        cmdAtualizacao.Enabled = False

                        ' Looks up the responsible branch without regard to its enabled flag and
                        ' takes its document number. Company type 1 uses CGCCompleto and any other
                        ' type uses CPFNumero. If the lookup fails, sNrInEmpresa keeps whatever it
                        ' held before.
                        oFilial.CodEmpresa = HSIS.CodEmpresa
                        oFilial.NroFilial = iFilialResp
                        oFilial.Habilitado = 9 ''Ignora indicador de habilitação
                        oFilial.TotalSet = False
                        oFilial.MontaSet()
                        If oFilial.Retorno = 0 Then
                            If Val(sTipoEmpresa) = 1 Then
                                sNrInEmpresa = oFilial.CGCCompleto
                            Else
                                sNrInEmpresa = oFilial.CPFNumero
                            End If
                        End If

                        ' Global parameter 1 chooses how each event's matricula is built further
                        ' down. A failed lookup leaves iTipoMatricula unchanged.
                        oParGlo.GloNroSequencial = 1 ''Tipo de Matrícula do Funcionário
                        oParGlo.TotalSet = False
                        oParGlo.MontaSet()
                        If oParGlo.Retorno = 0 Then
                            iTipoMatricula = Val(oParGlo.GloConteudoParam)
                        End If

                        ' Branch parameter 20 of the responsible branch is kept in sNatJuridica
                        ' and passed to ESO_NrInsc_NatJur for every event.
                        oParFil.FilCodEmpresa = HSIS.CodEmpresa
                        oParFil.FilNroFilial = iFilialResp
                        oParFil.FilNroSequencial = 20 ''Natureza Jurídica
                        oParFil.MontaSet()
                        If oParFil.Retorno = 0 Then
                            sNatJuridica = oParFil.FilConteudoParam
                        End If

                        oParFil.FilCodEmpresa = HSIS.CodEmpresa
                        oParFil.FilNroFilial = iFilialResp
                        ' Branch parameter 630 of the responsible branch is kept in
                        ' iIdentifAmbiente and copied into tpAmb on every event.
                        oParFil.FilNroSequencial = 630
                        oParFil.MontaSet()
                        If oParFil.Retorno = 0 Then
                            iIdentifAmbiente = oParFil.FilConteudoParam
                        End If

                        ' Per-event counters for this run. They feed the summary totals and the
                        ' test for whether a generation header is written.
                        viTotS2410 = 0
                        viTotS2416 = 0
                        viTotS2418 = 0
                        viTotS2420 = 0

                        If viFile <> 0 Then
                            FileClose6(viFile)
                        End If

                        ' A fresh summary object is created for each run, and its header records
                        ' the company, the current date and time, and the log file path.
                        oResumo = Nothing
                        oResumo = New CRResMgr80.CRGerenciadorResumos

                        With oResumo
                            .CR_DirTemp = HSIS.DiretorioTemp
                            .CR_NomeArquivo = "Log_S2410_Log_S2416_Log_S2418_Log_S2420_"
                            .CR_Formato = CRResMgr80.crEnumRESNomeArquivo.crRESTexto ''Texto
                            .CR_NroEstacao = HSIS.NroEstacao
                            .CR_Titulo = "Resumo de Geração do Evento S-2410 S-2416 S-2418 S-2420"
                            .CR_GravaTexto(HSIS.CodEmpresa & " - " & HSIS.NomeEmpresa)
                            .CR_GravaTexto("Data Corrente: " & Today)
                            .CR_GravaTexto("Hora Corrente: " & TimeOfDay)
                            ' The station number is left-padded to four digits for the file name
                            ' shown, e.g. station 7 gives "0007".
                            .CR_GravaTexto("Arquivo: " & HSIS.DiretorioTemp & "Log_S2410_S2416_S2418_S2420_" & Strings.Right("0000" & CStr(HSIS.NroEstacao), 4) & ".txt")
                            .CR_GravaTexto("----------------------------------------------------------------------------------------------------------------------------------------------------")
                            .CR_GravaTexto(" ")
                        End With

                        ' Busy-waits about one second on the UI thread before the generation time
                        ' is read, or until the clock passes midnight.
                        viTimer = Timer6()
                        While Timer6() >= viTimer AndAlso Timer6() <= viTimer + 1
                        End While

                        ' Date and time are taken once, after the wait, and stamped into every
                        ' event of this run, so all records of one run share the same generation
                        ' time.
                        vdData = Format6(Today, "dd/mm/yyyy")
                        vsHoraGeracao = Format6(TimeOfDay, "hh:mm:ss")

                        '' Total de Filiais
                        oFilial.CodEmpresa = HSIS.CodEmpresa
                        ' First pass over all branches, used only to count them for the progress
                        ' bar.
                        oFilial.Habilitado = 9 ''Ignora indicador de habilitação
                        oFilial.TotalSet = True
                        oFilial.MontaSet()

                        viTotReg = 0
                        ' Counts branches until MontaSet/LeProximo report a non-zero Retorno.
                        Do While oFilial.Retorno = 0
                            viTotReg = viTotReg + 1
                            oFilial.LeProximo()
                        Loop

                        ' Guards the division. With no branches viProgresso stays 0 and the main
                        ' loop below does not run.
                        If viTotReg <> 0 Then
                            viProgresso = 100 / viTotReg
                            viCont = 0
                        End If
                        viTotReg2 = 0

                        ' The branch set is opened again for the real pass, because the counting
                        ' loop above consumed it.
                        oFilial.CodEmpresa = HSIS.CodEmpresa
                        oFilial.Habilitado = 9
                        oFilial.TotalSet = True
                        oFilial.MontaSet()

                        Do While oFilial.Retorno = 0
                            ' One query per branch returns one row per benefit of each matching
                            ' person. It joins the external registration, person, person-type and
                            ' benefit tables.
                            vsSQL = "SELECT mteCodPessoa, mteNroMatrExterno, mteNomeExtenso, TIPO_PESSOA.*, CAD_BENEF_PREVIDENCIA.*"
                            vsSQL = vsSQL & " FROM MATRICULA_EXTERNA, PESSOA_FUNC, PESSOA_PESS, TIPO_PESSOA,"
                            vsSQL = vsSQL & " CAD_BENEF_PREVIDENCIA"
                            ' Single quotes in the company code are doubled so the value stays one
                            ' SQL literal.
                            vsSQL = vsSQL & " WHERE mteCodEmpresa = '" & Replace(oFilial.CodEmpresa, "'", "''") & "'"
                            vsSQL = vsSQL & " AND mteNroFilial = " & oFilial.NroFilial
                            vsSQL = vsSQL & " AND mteCodPessoa =  pesCodPessoa"
                            vsSQL = vsSQL & " AND mteCodPessoa =  pfuCodPessoa"
                            vsSQL = vsSQL & " AND mteCodPessoa =  cbpCodPessoa"
                            vsSQL = vsSQL & " AND pesTipoPessoa =  tppCodTipoPessoa"
                            vsSQL = vsSQL & " AND mteCandidato = 0"
                            ' Date window. A benefit qualifies if it started by the month's last
                            ' day and either had not ended before the month's first day or has a
                            ' reactivation date. For March 2024, a benefit ended on 15/01/2024
                            ' with no reactivation date is left out.
                            vsSQL = vsSQL & " AND cbpDataInicio <= " & oLib.CR_FormatData(CStr(vDtFim), HSIS.BDClasse)
                            vsSQL = vsSQL & " AND ((cbpDataFim Is Null OR cbpDataFim >= " & oLib.CR_FormatData(CStr(vDtIni), HSIS.BDClasse) & ")"
                            vsSQL = vsSQL & " OR (cbpDtEfetivReativ Is Not Null))"

                            '' Filiais
                            If lstDados(0).SelCount > 0 Then
                                ' Builds the branch IN list, e.g. branches 3 and 5 give " And
                                ' mteNroFilial In (3,5)". This is combined with the current branch
                                ' number, so an unpicked branch returns no rows but is still
                                ' walked.
                                For viIndex = 1 To UBound6(viFiliais, 1)
                                    If viIndex = 1 Then
                                        vsSQL = vsSQL & " And mteNroFilial In (" & viFiliais(viIndex)
                                    Else
                                        vsSQL = vsSQL & "," & viFiliais(viIndex)
                                    End If
                                Next
                                vsSQL = vsSQL & ")"
                            End If

                            '' Lotação
                            If lstDados(1).SelCount > 0 Then
                                For viIndex = 1 To UBound6(viLotacao, 1)
                                    If viIndex = 1 Then
                                        ' Workplace codes are quoted and have their quotes
                                        ' doubled, e.g. codes A1 and B2 give " And pfuCodLotacao
                                        ' In ('A1','B2')".
                                        vsSQL = vsSQL & " And pfuCodLotacao In ('" & Replace(viLotacao(viIndex), "'", "''") & "'"
                                    Else
                                        vsSQL = vsSQL & ",'" & Replace(viLotacao(viIndex), "'", "''") & "'"
                                    End If
                                Next
                                vsSQL = vsSQL & ")"
                            End If

                            For viIndex = 1 To UBound6(viCateg, 1)
                                If viIndex = 1 Then
                                    ' The category IN list is opened on the first item, and the
                                    ' closing parenthesis is added below only if at least one
                                    ' category exists.
                                    vsSQL = vsSQL & " AND pesTipoPessoa In ('" & Replace(viCateg(viIndex), "'", "''") & "'"
                                Else
                                    vsSQL = vsSQL & ",'" & Replace(viCateg(viIndex), "'", "''") & "'"
                                End If
                            Next
                            If UBound6(viCateg, 1) > 0 Then vsSQL = vsSQL & ")"

                            '' Pessoa
                            If lstDados(3).SelCount > 0 Then
                                ' Person codes go in unquoted, e.g. " AND mteCodPessoa In
                                ' (1234,5678)".
                                For viIndex = 1 To UBound6(viPessoa, 1)
                                    If viIndex = 1 Then
                                        vsSQL = vsSQL & " AND mteCodPessoa In (" & viPessoa(viIndex)
                                    Else
                                        vsSQL = vsSQL & "," & viPessoa(viIndex)
                                    End If
                                Next
                                vsSQL = vsSQL & ")"
                            End If

                            ' Sorting by person first keeps each person's rows together, which the
                            ' person count on the next rows depends on.
                            vsSQL = vsSQL & " ORDER BY mteCodPessoa ASC, cbpNroSeqlBenef ASC"
                            vrRs = HSIS.BDConexao.Execute(vsSQL, , 0)
                            Do While vrRs.EOF = False

                                ' Rows come grouped by person, so a person's first row counts
                                ' them once, however many benefits they have.
                                If vrRs.Fields("mteCodPessoa").Value <> viPessoaAnt Then viTotReg2 = viTotReg2 + 1
                                viPessoaAnt = vrRs.Fields("mteCodPessoa").Value

                                ' Loads the person's personal data, whose CPF, PIS, name and
                                ' registration number fill every event. A failed lookup shows a
                                ' message for that row and skips to the next row; the person has
                                ' already been counted.
                                With F_LEGAIS.oCadPes
                                    .CR_iPessoaFisica = True
                                    .CR_EEMCodEmpresa = oFilial.CodEmpresa
                                    .CR_EEMCodPessoa = vrRs.Fields("mteCodPessoa").Value
                                    .CR_BuscaDadosPessoais()
                                    If .CR_oRetorno <> 0 Then
                                        MsgBox6("Colaborador inexistente no cadastro! " & vrRs.Fields("mteNroMatrExterno").Value & "-" & vrRs.Fields("mteNomeExtenso").Value & " (Cód.Pessoa: " & vrRs.Fields("mteCodPessoa").Value & ")", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Crítica")
                                        GoTo Prox_Benef
                                    End If
                                End With

                                ' The fields common to all four events are filled for every row,
                                ' even if that row yields no event. The blocks further down add
                                ' only the fields that belong to each event.
                                oEsoS2410BnPrv.DataGeracao = vdData
                                oEsoS2410BnPrv.HoraGeracao = vsHoraGeracao
                                oEsoS2410BnPrv.CodEmpresa = oFilial.CodEmpresa
                                oEsoS2410BnPrv.Competencia = viCompet
                                oEsoS2410BnPrv.NroFilial = oFilial.NroFilial
                                oEsoS2410BnPrv.cpfTrab = F_LEGAIS.oCadPes.CR_PFICPFNumeroDigito
                                oEsoS2410BnPrv.nisTrab = F_LEGAIS.oCadPes.CR_PFIPISNumeroDigito
                                oEsoS2410BnPrv.CodPessoa = vrRs.Fields("mteNroMatrExterno").Value
                                oEsoS2410BnPrv.chvIdentificacao = vrRs.Fields("mteCodPessoa").Value

                                ' Matricula choice by iTipoMatricula. Type 1 uses the external
                                ' number and type 2 uses the registration number from the personal
                                ' data. Type 3 uses the company code followed by the person code
                                ' padded to 12 digits, e.g. 1234 gives "000000001234". Any other
                                ' value uses CR_f77GetMatrESocial.
                                If iTipoMatricula = 1 Then
                                    oEsoS2410BnPrv.matricula = vrRs.Fields("mteNroMatrExterno").Value
                                ElseIf iTipoMatricula = 2 Then
                                    oEsoS2410BnPrv.matricula = CStr(F_LEGAIS.oCadPes.CR_PFFNroRegistro)
                                ElseIf iTipoMatricula = 3 Then
                                    oEsoS2410BnPrv.matricula = oFilial.CodEmpresa & Format6(vrRs.Fields("mteCodPessoa").Value, "000000000000")
                                Else
                                    oEsoS2410BnPrv.matricula = oModObj.CR_f77GetMatrESocial(vrRs.Fields("mteCodPessoa").Value)
                                End If

                                ' Joining with 0 turns a Null field into "0" instead of raising an
                                ' error. A real value gets a leading zero, e.g. 101 gives "0101".
                                oEsoS2410BnPrv.ESTipoCategoria = 0 & vrRs.Fields("tppESTipoCategoria").Value
                                oEsoS2410BnPrv.ESTipoVinculo = vrRs.Fields("tppESTipoVinculo").Value
                                oEsoS2410BnPrv.IndExportacao = "S"
                                oEsoS2410BnPrv.Exportado = ""
                                oEsoS2410BnPrv.tpAmb = iIdentifAmbiente
                                oEsoS2410BnPrv.procEmi = 1
                                oEsoS2410BnPrv.verProc = "Humanus_" & HSIS.VERSAO

                                oEsoS2410BnPrv.tpInscricao = Val(sTipoEmpresa)
                                ' The inscription number comes from ESO_NrInsc_NatJur, given the
                                ' company type, the value of parameter 20 and the document number
                                ' of the responsible branch.
                                oEsoS2410BnPrv.nrInscricao = ESO_NrInsc_NatJur(ByVal6(oEsoS2410BnPrv.tpInscricao), Val(sNatJuridica), sNrInEmpresa)
                                oEsoS2410BnPrv.nomeTrab = F_LEGAIS.oCadPes.CR_EEMNomeExtenso
                                oEsoS2410BnPrv.cpfBenef = F_LEGAIS.oCadPes.CR_PFICPFNumeroDigito

                                ' The S-2416 object gets the same common fields as S-2410.
                                oEsoS2416BnPrv.DataGeracao = vdData
                                oEsoS2416BnPrv.HoraGeracao = vsHoraGeracao
                                oEsoS2416BnPrv.CodEmpresa = oFilial.CodEmpresa
                                oEsoS2416BnPrv.Competencia = viCompet
                                oEsoS2416BnPrv.NroFilial = oFilial.NroFilial
                                oEsoS2416BnPrv.cpfTrab = F_LEGAIS.oCadPes.CR_PFICPFNumeroDigito
                                oEsoS2416BnPrv.nisTrab = F_LEGAIS.oCadPes.CR_PFIPISNumeroDigito
                                oEsoS2416BnPrv.CodPessoa = vrRs.Fields("mteNroMatrExterno").Value
                                oEsoS2416BnPrv.chvIdentificacao = vrRs.Fields("mteCodPessoa").Value

                                If iTipoMatricula = 1 Then
                                    oEsoS2416BnPrv.matricula = vrRs.Fields("mteNroMatrExterno").Value
                                ElseIf iTipoMatricula = 2 Then
                                    oEsoS2416BnPrv.matricula = CStr(F_LEGAIS.oCadPes.CR_PFFNroRegistro)
                                ElseIf iTipoMatricula = 3 Then
                                    oEsoS2416BnPrv.matricula = oFilial.CodEmpresa & Format6(vrRs.Fields("mteCodPessoa").Value, "000000000000")
                                Else
                                    oEsoS2416BnPrv.matricula = oModObj.CR_f77GetMatrESocial(vrRs.Fields("mteCodPessoa").Value)
                                End If

                                oEsoS2416BnPrv.ESTipoCategoria = 0 & vrRs.Fields("tppESTipoCategoria").Value
                                oEsoS2416BnPrv.ESTipoVinculo = vrRs.Fields("tppESTipoVinculo").Value
                                oEsoS2416BnPrv.IndExportacao = "S"
                                oEsoS2416BnPrv.Exportado = ""
                                oEsoS2416BnPrv.tpAmb = iIdentifAmbiente
                                oEsoS2416BnPrv.procEmi = 1
                                oEsoS2416BnPrv.verProc = "Humanus_" & HSIS.VERSAO

                                oEsoS2416BnPrv.tpInscricao = Val(sTipoEmpresa)
                                oEsoS2416BnPrv.nrInscricao = ESO_NrInsc_NatJur(ByVal6(oEsoS2416BnPrv.tpInscricao), Val(sNatJuridica), sNrInEmpresa)
                                oEsoS2416BnPrv.nomeTrab = F_LEGAIS.oCadPes.CR_EEMNomeExtenso
                                oEsoS2416BnPrv.cpfBenef = F_LEGAIS.oCadPes.CR_PFICPFNumeroDigito

                                ' The S-2418 object gets the same common fields.
                                oEsoS2418BnPrv.DataGeracao = vdData
                                oEsoS2418BnPrv.HoraGeracao = vsHoraGeracao
                                oEsoS2418BnPrv.CodEmpresa = oFilial.CodEmpresa
                                oEsoS2418BnPrv.Competencia = viCompet
                                oEsoS2418BnPrv.NroFilial = oFilial.NroFilial
                                oEsoS2418BnPrv.cpfTrab = F_LEGAIS.oCadPes.CR_PFICPFNumeroDigito
                                oEsoS2418BnPrv.nisTrab = F_LEGAIS.oCadPes.CR_PFIPISNumeroDigito
                                oEsoS2418BnPrv.CodPessoa = vrRs.Fields("mteNroMatrExterno").Value
                                oEsoS2418BnPrv.chvIdentificacao = vrRs.Fields("mteCodPessoa").Value

                                If iTipoMatricula = 1 Then
                                    oEsoS2418BnPrv.matricula = vrRs.Fields("mteNroMatrExterno").Value
                                ElseIf iTipoMatricula = 2 Then
                                    oEsoS2418BnPrv.matricula = CStr(F_LEGAIS.oCadPes.CR_PFFNroRegistro)
                                ElseIf iTipoMatricula = 3 Then
                                    oEsoS2418BnPrv.matricula = oFilial.CodEmpresa & Format6(vrRs.Fields("mteCodPessoa").Value, "000000000000")
                                Else
                                    oEsoS2418BnPrv.matricula = oModObj.CR_f77GetMatrESocial(vrRs.Fields("mteCodPessoa").Value)
                                End If

                                oEsoS2418BnPrv.ESTipoCategoria = 0 & vrRs.Fields("tppESTipoCategoria").Value
                                oEsoS2418BnPrv.ESTipoVinculo = vrRs.Fields("tppESTipoVinculo").Value
                                oEsoS2418BnPrv.IndExportacao = "S"
                                oEsoS2418BnPrv.Exportado = ""
                                oEsoS2418BnPrv.tpAmb = iIdentifAmbiente
                                oEsoS2418BnPrv.procEmi = 1
                                oEsoS2418BnPrv.verProc = "Humanus_" & HSIS.VERSAO

                                oEsoS2418BnPrv.tpInscricao = Val(sTipoEmpresa)
                                oEsoS2418BnPrv.nrInscricao = ESO_NrInsc_NatJur(ByVal6(oEsoS2418BnPrv.tpInscricao), Val(sNatJuridica), sNrInEmpresa)
                                oEsoS2418BnPrv.nomeTrab = F_LEGAIS.oCadPes.CR_EEMNomeExtenso
                                oEsoS2418BnPrv.cpfBenef = F_LEGAIS.oCadPes.CR_PFICPFNumeroDigito

                                ' The S-2420 object gets the same common fields.
                                oEsoS2420BnPrv.DataGeracao = vdData
                                oEsoS2420BnPrv.HoraGeracao = vsHoraGeracao
                                oEsoS2420BnPrv.CodEmpresa = oFilial.CodEmpresa
                                oEsoS2420BnPrv.Competencia = viCompet
                                oEsoS2420BnPrv.NroFilial = oFilial.NroFilial
                                oEsoS2420BnPrv.cpfTrab = F_LEGAIS.oCadPes.CR_PFICPFNumeroDigito
                                oEsoS2420BnPrv.nisTrab = F_LEGAIS.oCadPes.CR_PFIPISNumeroDigito
                                oEsoS2420BnPrv.CodPessoa = vrRs.Fields("mteNroMatrExterno").Value
                                oEsoS2420BnPrv.chvIdentificacao = vrRs.Fields("mteCodPessoa").Value

                                If iTipoMatricula = 1 Then
                                    oEsoS2420BnPrv.matricula = vrRs.Fields("mteNroMatrExterno").Value
                                ElseIf iTipoMatricula = 2 Then
                                    oEsoS2420BnPrv.matricula = CStr(F_LEGAIS.oCadPes.CR_PFFNroRegistro)
                                ElseIf iTipoMatricula = 3 Then
                                    oEsoS2420BnPrv.matricula = oFilial.CodEmpresa & Format6(vrRs.Fields("mteCodPessoa").Value, "000000000000")
                                Else
                                    oEsoS2420BnPrv.matricula = oModObj.CR_f77GetMatrESocial(vrRs.Fields("mteCodPessoa").Value)
                                End If

                                oEsoS2420BnPrv.ESTipoCategoria = 0 & vrRs.Fields("tppESTipoCategoria").Value
                                oEsoS2420BnPrv.ESTipoVinculo = vrRs.Fields("tppESTipoVinculo").Value
                                oEsoS2420BnPrv.IndExportacao = "S"
                                oEsoS2420BnPrv.Exportado = ""
                                oEsoS2420BnPrv.tpAmb = iIdentifAmbiente
                                oEsoS2420BnPrv.procEmi = 1
                                oEsoS2420BnPrv.verProc = "Humanus_" & HSIS.VERSAO

                                oEsoS2420BnPrv.tpInscricao = Val(sTipoEmpresa)
                                oEsoS2420BnPrv.nrInscricao = ESO_NrInsc_NatJur(ByVal6(oEsoS2420BnPrv.tpInscricao), Val(sNatJuridica), sNrInEmpresa)
                                oEsoS2420BnPrv.nomeTrab = F_LEGAIS.oCadPes.CR_EEMNomeExtenso
                                oEsoS2420BnPrv.cpfBenef = F_LEGAIS.oCadPes.CR_PFICPFNumeroDigito

                                ' Declared with an initializer inside the loop, so all four flags
                                ' go back to 0 for each row.
                                Dim viInc As Short = 0
                                Dim viAlt As Short = 0
                                Dim viFin As Short = 0
                                Dim viReat As Short = 0

                                ' Dates are compared as "yyyy/mm/dd" text, which sorts the same
                                ' way as the dates, e.g. "2024/03/05" falls between "2024/03/01"
                                ' and "2024/03/31". A value that is not a date leaves its flag at
                                ' 0.
                                If IsDate6(vrRs.Fields("cbpDataInicio").Value) Then
                                    If Format6(vrRs.Fields("cbpDataInicio").Value, "yyyy/mm/dd") >= Format6(vDtIni, "yyyy/mm/dd") And Format6(vrRs.Fields("cbpDataInicio").Value, "yyyy/mm/dd") <= Format6(vDtFim, "yyyy/mm/dd") Then
                                        viInc = 1
                                    End If
                                End If

                                ' The change date gives S-2416 only when it falls inside the
                                ' chosen month.
                                If IsDate6(vrRs.Fields("cbpDataAlteracao").Value) Then
                                    If Format6(vrRs.Fields("cbpDataAlteracao").Value, "yyyy/mm/dd") >= Format6(vDtIni, "yyyy/mm/dd") And Format6(vrRs.Fields("cbpDataAlteracao").Value, "yyyy/mm/dd") <= Format6(vDtFim, "yyyy/mm/dd") Then
                                        viAlt = 1
                                    End If
                                End If

                                ' The end date gives S-2420 only when it falls inside the chosen
                                ' month.
                                If IsDate6(vrRs.Fields("cbpDataFim").Value) Then
                                    If Format6(vrRs.Fields("cbpDataFim").Value, "yyyy/mm/dd") >= Format6(vDtIni, "yyyy/mm/dd") And Format6(vrRs.Fields("cbpDataFim").Value, "yyyy/mm/dd") <= Format6(vDtFim, "yyyy/mm/dd") Then
                                        viFin = 1
                                    End If
                                End If

                                ' The reactivation date gives S-2418 only when it falls inside the
                                ' chosen month.
                                If IsDate6(vrRs.Fields("cbpDtEfetivReativ").Value) Then
                                    If Format6(vrRs.Fields("cbpDtEfetivReativ").Value, "yyyy/mm/dd") >= Format6(vDtIni, "yyyy/mm/dd") And Format6(vrRs.Fields("cbpDtEfetivReativ").Value, "yyyy/mm/dd") <= Format6(vDtFim, "yyyy/mm/dd") Then
                                        viReat = 1
                                    End If
                                End If

                                ' A row that passed the query window with no date inside the month
                                ' yields no event. For example, a benefit that started years ago
                                ' and was never changed, ended or reactivated is skipped here.
                                If viInc = 0 And viAlt = 0 And viFin = 0 And viReat = 0 Then
                                    GoTo Prox_Benef
                                End If

                                '' Se inclusão
                                If viInc = 1 Then
                                    oEsoS2410BnPrv.tpBenef = "" & vrRs.Fields("cbpTipoBenef").Value
                                    oEsoS2410BnPrv.nrBenef = "" & vrRs.Fields("cbpNroBenef").Value
                                    oEsoS2410BnPrv.Evento = "S-2410"
                                    oEsoS2410BnPrv.matrOrigem = "" & vrRs.Fields("cbpMatrESocial").Value
                                    oEsoS2410BnPrv.CnpjOrigem = "" & vrRs.Fields("cbpCnpjOrigem").Value

                                    If IsDate6(vrRs.Fields("cbpDataInicio").Value) Then
                                        ' cadIni is "S" when the benefit started before the first
                                        ' day of the parameter 4 month. For example, with a
                                        ' reference month of 01/2022, a start date of 10/12/2021
                                        ' gives "S".
                                        If Format6(vrRs.Fields("cbpDataInicio").Value, "yyyy/mm/dd") < Format6(vsTemp, "yyyy/mm/dd") Then
                                            oEsoS2410BnPrv.cadIni = "S"
                                        Else
                                            oEsoS2410BnPrv.cadIni = "N"
                                        End If
                                    End If
                                    oEsoS2410BnPrv.dtBenef = "" & vrRs.Fields("cbpDataInicio").Value
                                    oEsoS2410BnPrv.vrBenef = 0
                                    oEsoS2410BnPrv.tpPlanRP = 0 & vrRs.Fields("cbpTpPlanRP").Value
                                    oEsoS2410BnPrv.dscSit = "" & vrRs.Fields("cbpDescrSitOrigem").Value

                                    ' A Null or zero field gives "N" and any other number gives
                                    ' "S". The "0" prefix makes a Null compare as 0.
                                    oEsoS2410BnPrv.indDecJud = If(0 & vrRs.Fields("cbpIndDecJud").Value = 0, "N", "S")
                                    oEsoS2410BnPrv.indHomologTC = ""
                                    oEsoS2410BnPrv.tpPenMorte = 0 & vrRs.Fields("cbpTpPenMorte").Value
                                    oEsoS2410BnPrv.cpfInst = "" & vrRs.Fields("cbpPenMorteCpfInst").Value
                                    oEsoS2410BnPrv.dtInst = "" & vrRs.Fields("cbpPenMorteDtObito").Value
                                    oEsoS2410BnPrv.indAposentado = ""
                                    oEsoS2410BnPrv.dtHomol = ""
                                    oEsoS2410BnPrv.nrAtoLegal = ""
                                    oEsoS2410BnPrv.dtTermBeneficio = "" & vrRs.Fields("cbpDtTermBenefIn").Value
                                    oEsoS2410BnPrv.mtvBeneficio = "" & vrRs.Fields("cbpMtvTermBenefIn").Value
                                    oEsoS2410BnPrv.IndSitBenef = 0 & vrRs.Fields("cbpIndSitBenef").Value
                                    oEsoS2410BnPrv.DtPublic = "" & vrRs.Fields("cbpDtPublic").Value
                                    oEsoS2410BnPrv.SACnpjOrgaoAnt = "" & vrRs.Fields("cbpSACnpjOrgaoAnt").Value
                                    oEsoS2410BnPrv.SANrBeneficioAnt = "" & vrRs.Fields("cbpSANrBeneficioAnt").Value
                                    oEsoS2410BnPrv.SADtTransf = "" & vrRs.Fields("cbpSADtTransf").Value
                                    oEsoS2410BnPrv.SAObservacao = "" & vrRs.Fields("cbpSAObservacao").Value
                                    oEsoS2410BnPrv.MDCpfAnt = "" & vrRs.Fields("cbpMDCpfAnt").Value
                                    oEsoS2410BnPrv.MDNrBeneficioAnt = "" & vrRs.Fields("cbpMDNrBeneficioAnt").Value
                                    oEsoS2410BnPrv.MDDtAltCpf = "" & vrRs.Fields("cbpMDDtAltCpf").Value
                                    oEsoS2410BnPrv.MDObservacao = "" & vrRs.Fields("cbpMDObservacao").Value

                                    ' The receipt lookup decides the path. With opRet_001
                                    ' selected, only benefits that have a previous receipt are
                                    ' sent, as rectification 2 carrying that receipt. Otherwise
                                    ' only benefits without one are sent, as original 1, and the
                                    ' rest are skipped.
                                    oEsoS2410BnPrv.VerifExistenciaRecAnterior(vsReciboAnterior)

                                    If opRet_001.Value = True Then
                                        If vsReciboAnterior <> "" Then
                                            oEsoS2410BnPrv.indRetificacao = 2
                                            oEsoS2410BnPrv.nrRecibo = vsReciboAnterior
                                        Else
                                            GoTo Prox_Benef
                                        End If
                                    Else
                                        If vsReciboAnterior <> "" Then
                                            GoTo Prox_Benef
                                        Else
                                            oEsoS2410BnPrv.indRetificacao = 1
                                            oEsoS2410BnPrv.nrRecibo = ""
                                        End If
                                    End If

                                    ' ExcluiVinc and BuscaChave run before the event id is derived
                                    ' from the company type, inscription number and event code,
                                    ' and before the record is saved.
                                    oEsoS2410BnPrv.ExcluiVinc()
                                    oEsoS2410BnPrv.BuscaChave()

                                    oEsoS2410BnPrv.idEvento = oModObj.CR_f77GetIdEvento(CShort(Val(sTipoEmpresa)), oEsoS2410BnPrv.nrInscricao, ByVal6(oEsoS2410BnPrv.Evento))

                                    oEsoS2410BnPrv.nrReciboRetorno = ""

                                    ' The counter goes up just before Salva, so it counts every
                                    ' S-2410 record handed to Salva in this run.
                                    viTotS2410 = viTotS2410 + 1
                                    oEsoS2410BnPrv.nrReciboRetorno = ""
                                    oEsoS2410BnPrv.Salva(1)

                                End If

                                If viAlt = 1 Then
                                    oEsoS2416BnPrv.tpBenef = "" & vrRs.Fields("cbpTipoBenef").Value
                                    oEsoS2416BnPrv.nrBenef = "" & vrRs.Fields("cbpNroBenef").Value
                                    oEsoS2416BnPrv.Evento = "S-2416"

                                    ' For S-2416 the change date, not the start date, is sent as
                                    ' dtBenef.
                                    oEsoS2416BnPrv.dtBenef = "" & vrRs.Fields("cbpDataAlteracao").Value
                                    oEsoS2416BnPrv.tpPlanRP = 0 & vrRs.Fields("cbpTpPlanRP").Value
                                    oEsoS2416BnPrv.dscSit = "" & vrRs.Fields("cbpDescrSitOrigem").Value

                                    oEsoS2416BnPrv.indDecJud = ""
                                    oEsoS2416BnPrv.indHomologTC = ""
                                    ' The suspension flag follows the same Null-or-zero rule: "N"
                                    ' for 0 or Null, "S" otherwise.
                                    oEsoS2416BnPrv.indSuspensao = If(0 & vrRs.Fields("cbpIndSuspensao").Value = 0, "N", "S")
                                    oEsoS2416BnPrv.tpPenMorte = 0 & vrRs.Fields("cbpTpPenMorte").Value
                                    oEsoS2416BnPrv.nrAtoLegal = ""
                                    oEsoS2416BnPrv.mtvSuspensao = 0 & vrRs.Fields("cbpMtvSuspensao").Value
                                    oEsoS2416BnPrv.dscSuspensao = "" & vrRs.Fields("cbpDescrSuspensao").Value

                                    ' The same receipt rule as S-2410 decides between
                                    ' rectification, original and skip.
                                    oEsoS2416BnPrv.VerifExistenciaRecAnterior(vsReciboAnterior)

                                    If opRet_001.Value = True Then
                                        If vsReciboAnterior <> "" Then
                                            oEsoS2416BnPrv.indRetificacao = 2
                                            oEsoS2416BnPrv.nrRecibo = vsReciboAnterior
                                        Else
                                            GoTo Prox_Benef
                                        End If
                                    Else
                                        If vsReciboAnterior <> "" Then
                                            GoTo Prox_Benef
                                        Else
                                            oEsoS2416BnPrv.indRetificacao = 1
                                            oEsoS2416BnPrv.nrRecibo = ""
                                        End If
                                    End If

                                    oEsoS2416BnPrv.ExcluiVinc()
                                    oEsoS2416BnPrv.BuscaChave()

                                    oEsoS2416BnPrv.idEvento = oModObj.CR_f77GetIdEvento(CShort(Val(sTipoEmpresa)), oEsoS2416BnPrv.nrInscricao, ByVal6(oEsoS2416BnPrv.Evento))

                                    oEsoS2416BnPrv.nrReciboRetorno = ""

                                    viTotS2416 = viTotS2416 + 1
                                    oEsoS2416BnPrv.nrReciboRetorno = ""
                                    oEsoS2416BnPrv.Salva(1)

                                End If

                                ' The termination block runs before the reactivation block, so a
                                ' skip inside it also drops a reactivation on the same row.
                                If viFin = 1 Then

                                    oEsoS2420BnPrv.tpBenef = "" & vrRs.Fields("cbpTipoBenef").Value
                                    oEsoS2420BnPrv.nrBenef = "" & vrRs.Fields("cbpNroBenef").Value
                                    oEsoS2420BnPrv.Evento = "S-2420"

                                    ' The end date is assigned without the "" prefix. It cannot be
                                    ' Null here, because viFin is set only after IsDate6 passed.
                                    oEsoS2420BnPrv.dtBenef = vrRs.Fields("cbpDataFim").Value
                                    oEsoS2420BnPrv.mtvTermino = "" & vrRs.Fields("cbpMotivoFim").Value
                                    oEsoS2420BnPrv.SUCnpjOrgaoSuc = "" & vrRs.Fields("cbpSUCnpjOrgaoSuc").Value
                                    oEsoS2420BnPrv.SUNovoCpf = "" & vrRs.Fields("cbpSUNovoCpf").Value

                                    ' The same receipt rule decides between rectification,
                                    ' original and skip for S-2420.
                                    oEsoS2420BnPrv.VerifExistenciaRecAnterior(vsReciboAnterior)

                                    If opRet_001.Value = True Then
                                        If vsReciboAnterior <> "" Then
                                            oEsoS2420BnPrv.indRetificacao = 2
                                            oEsoS2420BnPrv.nrRecibo = vsReciboAnterior
                                        Else
                                            GoTo Prox_Benef
                                        End If
                                    Else
                                        If vsReciboAnterior <> "" Then
                                            GoTo Prox_Benef
                                        Else
                                            oEsoS2420BnPrv.indRetificacao = 1
                                            oEsoS2420BnPrv.nrRecibo = ""
                                        End If
                                    End If

                                    oEsoS2420BnPrv.ExcluiVinc()
                                    oEsoS2420BnPrv.BuscaChave()

                                    oEsoS2420BnPrv.idEvento = oModObj.CR_f77GetIdEvento(CShort(Val(sTipoEmpresa)), oEsoS2420BnPrv.nrInscricao, ByVal6(oEsoS2420BnPrv.Evento))

                                    oEsoS2420BnPrv.nrReciboRetorno = ""

                                    viTotS2420 = viTotS2420 + 1
                                    oEsoS2420BnPrv.nrReciboRetorno = ""
                                    oEsoS2420BnPrv.Salva(1)

                                End If

                                If viReat = 1 Then
                                    oEsoS2418BnPrv.tpBenef = "" & vrRs.Fields("cbpTipoBenef").Value
                                    oEsoS2418BnPrv.nrBenef = "" & vrRs.Fields("cbpNroBenef").Value
                                    oEsoS2418BnPrv.Evento = "S-2418"

                                    ' The reactivation date is both dtBenef and dtEfetReativ. Only
                                    ' this field is known to be a date here; the effect date is
                                    ' copied as it stands.
                                    oEsoS2418BnPrv.dtBenef = vrRs.Fields("cbpDtEfetivReativ").Value
                                    oEsoS2418BnPrv.dtEfetReativ = vrRs.Fields("cbpDtEfetivReativ").Value
                                    oEsoS2418BnPrv.dtEfeito = vrRs.Fields("cbpDtEfeitoReativ").Value

                                    ' The same receipt rule decides between rectification,
                                    ' original and skip for S-2418.
                                    oEsoS2418BnPrv.VerifExistenciaRecAnterior(vsReciboAnterior)

                                    If opRet_001.Value = True Then
                                        If vsReciboAnterior <> "" Then
                                            oEsoS2418BnPrv.indRetificacao = 2
                                            oEsoS2418BnPrv.nrRecibo = vsReciboAnterior
                                        Else
                                            GoTo Prox_Benef
                                        End If
                                    Else
                                        If vsReciboAnterior <> "" Then
                                            GoTo Prox_Benef
                                        Else
                                            oEsoS2418BnPrv.indRetificacao = 1
                                            oEsoS2418BnPrv.nrRecibo = ""
                                        End If
                                    End If

                                    oEsoS2418BnPrv.ExcluiVinc()
                                    oEsoS2418BnPrv.BuscaChave()

                                    oEsoS2418BnPrv.idEvento = oModObj.CR_f77GetIdEvento(CShort(Val(sTipoEmpresa)), oEsoS2418BnPrv.nrInscricao, ByVal6(oEsoS2418BnPrv.Evento))

                                    oEsoS2418BnPrv.nrReciboRetorno = ""

                                    viTotS2418 = viTotS2418 + 1
                                    oEsoS2418BnPrv.nrReciboRetorno = ""
                                    oEsoS2418BnPrv.Salva(1)

                                End If
' Every skip inside the row loop lands here, so MoveNext always runs and the loop moves on.
Prox_Benef:

                                vrRs.MoveNext()

                            Loop

                            ' Progress after each branch is branches done times the per-branch
                            ' share, e.g. the 2nd of 4 branches shows 50.
                            viCont = viCont + 1
                            oProgresso.CR_iTituloProcesso = "Processando ...Filial: " & oFilial.NroFilial
                            oProgresso.CR_SetProgresso("Cad. Benefícios Previdenciários...", viCont * viProgresso)
                            ' With a person filter, the branch scan stops early once the persons
                            ' read equal the number of persons picked. With no person filter
                            ' the bound is 0, and since viTotReg2 must be non-zero, every branch
                            ' is scanned.
                            If viTotReg2 <> 0 And viTotReg2 = UBound6(viPessoa, 1) Then
                                ' When the person filter stops the scan early, the bar is set
                                ' straight to 100.
                                oProgresso.CR_SetProgresso("Cad. Benefícios Previdenciários...", 100)
                                Exit Do
                            End If

                            ' Moves to the next branch. DoEvents6 lets the form repaint between
                            ' branches.
                            oFilial.LeProximo()
                            DoEvents6()

                        Loop

                        ' The generation date-time line is written only when at least one event
                        ' was produced. The totals below are always written.
                        If viTotS2410 + viTotS2416 + viTotS2418 + viTotS2420 <> 0 Then
                            oResumo.CR_GravaTexto("Geração " & vdData & " - " & vsHoraGeracao)
                            oResumo.CR_GravaTexto(" ")
                        End If

                        oResumo.CR_GravaTexto("Total de Registros S-2410......................: " & viTotS2410)
                        oResumo.CR_GravaTexto("Total de Registros S-2416......................: " & viTotS2416)
                        oResumo.CR_GravaTexto("Total de Registros S-2418......................: " & viTotS2418)
                        oResumo.CR_GravaTexto("Total de Registros S-2420......................: " & viTotS2420)

                        ' The grand total is the sum of the four per-event counters.
                        oResumo.CR_GravaTexto("Total Geral de Registros Processados...........: " & viTotS2410 + viTotS2416 + viTotS2418 + viTotS2420)
                        oResumo.CR_GravaTexto(" ")
                        oResumo.CR_GravaTexto("FIM DA GERAÇÃO DO ARQUIVO " & Today & " - " & TimeOfDay)
                        ' Shows the finished summary to the user before the form is reset.
                        oResumo.CR_ExibeResumo(True)


                        If viFile <> 0 Then
                            FileClose6(viFile)
                        End If

                        oResumo = Nothing

                        Me.txeCompet.Text = ""
                        ' After a completed run, txeCompet is cleared and then set to the
                        ' competence just processed.
                        Me.txeCompet.Text = Me.txeCompetFiltro.Text
                    End If
                End If
            End If
        End If

' Reached after a finished run, a pending-event stop, a failed parameter lookup, or an error via
' TrataErro.
Sair:

        cmdAtualizacao.Enabled = True

        ' CR_Termina closes the progress window opened above.
        oProgresso.CR_Termina()

        MyBase.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault

        Exit Sub

TrataErro:

        ' Hands the error number and text to CR_ExibeErros for display.
        viRet = oErr.CR_ExibeErros(Err.Number, Err.Description, vbCritical, "Benefícios Previdenciários...", 0)

        ' Resume Sair clears the error state and runs the cleanup at Sair.
        Resume Sair
        Resume

    End Sub

End Class
