' Generates S-1070 event records in oEsoS1070 from the process data of the branches returned by
' oFilial, for the competence month typed in txeCompet. The click handler checks the write
' privilege and the competence, asks for confirmation, then reads the company, the responsible
' branch from eSocial parameter 1, and three branch parameters that supply dtIniValidade,
' sTPAmbiente and tpAmb. It counts the branches to size the progress steps. For each process of
' each branch it compares ten groups of current values with the history values, then writes an
' inclusion and, in one case, an exclusion. Counts and notes go into a summary object created on
' each click and shown at the end; Option Strict Off allows the implicit string-to-date and
' string-to-number assignments used throughout.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports VBLibrary
Imports VBLibrary.Support
Imports CRLib80
Partial Friend Class f77ESOS1070TabProcessos
	Inherits VBLibrary.VB6Form

    ''' <summary>
    ''' Runs the whole generation in one pass on the UI thread: validation and confirmation, then
    ''' parameter lookups, then a nested loop over branches and their processes, and finally the
    ''' summary. Every early exit and every error passes through Saida, so the progress window is
    ''' ended and the competence box is reset on every path.
    ''' </summary>
    Private Sub cmdAtualizacao_Click() Handles cmdAtualizacao.Click
        Dim sHora As String = ""
        ' One flag per changed group, set at indexes 21 to 30 by the comparisons below; indexes 1
        ' to 40 are later joined in order into the 40-character change key.
        Dim iOcorrencia(64) As Short
        Dim lAguarde As Double
		' Stays True until any record is written in this run; it is set once before the branch
		' loop and is not reset between branches.
		Dim bPrimeiraVez As Boolean
		Dim i As Integer
        Dim j As Short
        Dim iNumArq As Short
        Dim bMudanca As Boolean
        Dim dtCorrente As Date
        Dim iTotal As Integer
        ' Share of the progress bar each branch is worth, 100 divided by the branch count.
        Dim ProcVal As Double
        Dim iIncluidos As Integer
        Dim iAlterados As Integer
        Dim iExcluidos As Integer
        Dim sTPProcesso As String
        Dim sTPAmbiente As String
        Dim sNrInscrCompleto As String

        sNrInscrCompleto = ""
        sTPProcesso = ""
        sTPAmbiente = ""

        On Error GoTo RotErro

        ' Without the write privilege the method returns before anything is read, shown or
        ' written.
        If CR_f76ChecaUsrPriv(lsUsrPrivInd, CRSegMgr80.crEnumPrivilegios.priv_GRAVA, 0) = False Then
            Exit Sub
        End If

        Dim sMsg As String
        Dim IRetVal As Short
        Dim sCompet As String

        ' The competence must be six characters, year digits followed by month digits. A wrong
        ' length and a value rejected by CR_fValidaCompetencia (a nonzero return) both show
        ' message 535 and put focus back on the box.
        If VB6.Len(CRBiblioteca.GetTextBoxValue(txeCompet)) <> 6 Then

            Call oErr.CR_Msg(535, 16, "Crítica")
            txeCompet.SetFocus()
            Exit Sub

        Else

            ' For a six-character value, the first four and last two characters rejoin into the
            ' same text, and that text is what gets validated.
            sCompet = VB.Left(CRBiblioteca.GetTextBoxValue(txeCompet), 4) & VB.Right(CRBiblioteca.GetTextBoxValue(txeCompet), 2)

            If oLib.CR_fValidaCompetencia(sCompet) <> 0 Then

                Call oErr.CR_Msg(535, 16, "Crítica")
                txeCompet.SetFocus()
                Exit Sub

            End If

        End If

        ' A fresh summary object is built on each click, so lines from an earlier run are not
        ' carried over. It is released again after the summary is shown.
        oResumo = Nothing
        oResumo = New CRResMgr80.CRGerenciadorResumos()

        With oResumo
            .CR_DirTemp = HSIS.DiretorioTemp
            .CR_NomeArquivo = "Log_S1070_"
            .CR_Formato = CRResMgr80.crEnumRESNomeArquivo.RES_SEM_DATA
            .CR_NroEstacao = HSIS.NroEstacao
            .CR_Titulo = "Resumo de Geração do Evento S-1070"
            .CR_GravaTexto(HSIS.CodEmpresa & " - " & HSIS.NomeEmpresa)
            .CR_GravaTexto("Data Corrente: " & Today)
            .CR_GravaTexto("Hora Corrente: " & TimeOfDay)
            ' The logged file name pads the station number to four digits, so station 7 gives
            ' Log_S1070_0007.txt; a longer number keeps only its last four digits.
            .CR_GravaTexto("Arquivo: " & HSIS.DiretorioTemp & "Log_S1070_" & VB.Right("0000" & HSIS.NroEstacao, 4) & ".txt")
            .CR_GravaTexto("----------------------------------------------------------------------------------------------------------------------------------------------------")
            .CR_GravaTexto(" ")
        End With

        sMsg = " Você confirma a apuração de atualizações cadastrais para a competência: " & txeCompet.FormattedText

        ' DefaultButton2 makes No the default answer. Any answer other than Yes ends the run
        ' before any record is touched.
        If MsgBox(sMsg, MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, "Apuração Atualizações Cadastrais") <> MsgBoxResult.Yes Then
            GoTo Saida
        End If

        ' A True result from this check for the S-1070 event stops the run before any output is
        ' produced.
        If oModObj.CR_f77CtrGerEventoPrevio("S-1070") = True Then
            GoTo Saida
        End If

        ' This spins for at least one second, without yielding to the form, before the generation
        ' date and time are taken. It also ends when the clock passes midnight.
        lAguarde = Timer
        Do While Timer >= lAguarde AndAlso Timer <= lAguarde + 1
        Loop

        ' Date and time are captured once, after the wait, so every record written in this run
        ' carries the same pair. The formatted text is converted implicitly into the Date
        ' variable.
        dtCorrente = VB6.Format(Today, "dd/mm/yyyy")
        sHora = VB6.Format(TimeOfDay, "hh:mm:ss")

		iAlterados = 0
		iExcluidos = 0
		iIncluidos = 0

        With oProgresso

            ' Interruption is disabled, so the user cannot stop the loops below from the progress
            ' window.
            .CR_iAtivaGlobal = False
            .CR_iPermiteInterromper = False

            .CR_iTituloJanela = "Atualização Processos (S-1070)"
            .CR_iTituloProcesso = "Processando..."

			' Starts the bar at zero before the company and branch lookups.
			IRetVal = oProgresso.CR_SetProgresso("", 0)

		End With

		With oEmp

			.CR_CodEmpresa = HSIS.CodEmpresa
			.CR_TotalSet = False

			.CR_BuscaEmpresas()
			
            ' A nonzero CR_Retorno means the company lookup failed, and the run ends.
            If .CR_Retorno <> 0 Then

                GoTo Saida

            End If

            'definir tipo empresa para montagem do numero de inscricao
            sTipoEmpresa = oEmp.CR_TipoEmpresa

        End With

        ' Parameter 1 names the responsible branch. Val turns an empty or non-numeric value into
        ' 0, which is rejected just below.
        iFilialResp = Val(oModObj.CR_f77GetParamEmpESocial(HSIS.CodEmpresa, 1))
        If iFilialResp = 0 Then
            MsgBox("Defina a filial matriz/empregador em Parâmetros de Empresa eSocial (parâmetro nro. 1)!", MsgBoxStyle.Critical, "Crítica")
            GoTo Saida
        End If

        With oFilial
            .CodEmpresa = HSIS.CodEmpresa
            .NroFilial = iFilialResp
            ' Habilitado 9 is also the filter used for both branch passes further down.
            .Habilitado = 9
            .TotalSet = False
            .MontaSet()
            ' If the branch is not found, the inscription number stays empty. Company type 1 takes
            ' the full CGC of the branch; any other type takes its CPF number.
            If .Retorno = 0 Then
                'Passa a Filial Matriz por parâmetro
                If Val(sTipoEmpresa) = 1 Then
                    sNrInscrCompleto = .CGCCompleto
                Else
                    sNrInscrCompleto = .CPFNumero
                End If
            End If
            With oParFil
                .FilCodEmpresa = oFilial.CodEmpresa
                .FilNroFilial = oFilial.NroFilial
                .FilNroSequencial = 1
                ' Branch parameter 1 feeds dtIniValidade, the validity start used for processes
                ' without history. When it is missing, the field keeps whatever value it already
                ' held.
                .MontaSet()
                If .Retorno = 0 Then
                    dtIniValidade = .FilConteudoParam
                End If
            End With

            With oParFil
                .FilCodEmpresa = HSIS.CodEmpresa
                .FilNroFilial = iFilialResp
                .FilNroSequencial = 20
                ' Branch parameter 20 is later passed through Val to ESO_NrInsc_NatJur. If it is
                ' missing, it stays empty, which Val reads as 0.
                .MontaSet()
                If .Retorno = 0 Then
                    sTPAmbiente = .FilConteudoParam
                End If
            End With

            '630=Tipo Ambiente S-1070
            With oParFil
                .FilCodEmpresa = HSIS.CodEmpresa
                .FilNroFilial = iFilialResp
                .FilNroSequencial = 630
                ' Branch parameter 630 is required: its value becomes tpAmb of every record, and
                ' without it the run ends.
                .MontaSet()
                If .Retorno = 0 Then
                    sTPProcesso = .FilConteudoParam
                Else
                    MsgBox("Informe o parametro de Filial nº 630", MsgBoxStyle.Information)
                    GoTo Saida
                End If
            End With

            .CodEmpresa = HSIS.CodEmpresa
            .NroFilial = iFilialResp
            .Habilitado = 9
            .TotalSet = False

            'carregando total de registros para contagem de progresso
            .MontaSet()
            bPrimeiraVez = True
            iTotal = 0

            Do While .Retorno = 0

                iTotal = iTotal + 1
                oFilial.LeProximo()

            Loop

            ' With no rows, ProcVal stays 0 and the second pass finds nothing either. With 3
            ' branches, ProcVal is 33.33, and after the second branch CShort(66.67) puts the bar
            ' at 67.
            If iTotal <> 0 Then
                ProcVal = 100 / iTotal
                i = 0
            End If

            .CodEmpresa = HSIS.CodEmpresa
            .NroFilial = iFilialResp
            .Habilitado = 9
            .TotalSet = False
            ' Second pass over the same rows. Every iteration ends at ProxFilial, which advances
            ' the bar and reads the next branch.
            .MontaSet()

            Do While .Retorno = 0

                With oProcESoc

                    .CodEmpresa = oFilial.CodEmpresa
                    .NroFilial = oFilial.NroFilial
                    .TotalSet = True

                    'primeira chamada a base de dados

                    .MontaSet()

                    ' A branch whose process query fails skips its processes and the no-change
                    ' note, but still advances the progress bar.
                    If .Retorno <> 0 Then

                        GoTo ProxFilial

                    End If

                End With

                ' Each process of the branch is compared with its history. It may produce one
                ' inclusion and sometimes one exclusion in oEsoS1070; the H-prefixed values and
                ' bHistAnterior are the history side of every test below.
                Do While oProcESoc.Retorno = 0

                    'ajustando para pesquisar historico pelo Ident_Processo
                    Call sBuscaHistorico(oFilial.CodEmpresa, oFilial.NroFilial, CStr(oProcESoc.tpProcesso) & oProcESoc.nrProcesso)

                    ' Flags are cleared for every process, so a change found in one process never
                    ' leaks into the key of the next.
                    For j = 0 To 40
                        iOcorrencia(j) = 0
                    Next j

                    ' Becomes True when any of the ten comparisons below finds a difference.
                    bMudanca = False

                    With oEsoS1070

                        ' Identity and run fields are filled first, so BuscaChave and Salva below
                        ' see the current branch, process and run stamp.
                        .DataGeracao = dtCorrente
                        .HoraGeracao = sHora
                        .CodEmpresa = oFilial.CodEmpresa
                        .NroFilial = oFilial.NroFilial
                        ' The process identity is the type followed by the number with no
                        ' separator: type 1 and number 123 give 1123. It is the same text passed
                        ' to sBuscaHistorico above.
                        .IdentProcesso = CStr(oProcESoc.tpProcesso) & oProcESoc.nrProcesso
                        .idChvProcesso = "0"
                        .Exportado = ""
                        .Evento = "S-1070"
                        .versao = ""

                        .tpAmb = sTPProcesso

                        .procEmi = 1 '1-Aplicativo do empregador
                        .indSegmento = 1 '1-Administração Pública Federal
                        .verProc = "Humanus_" & HSIS.VERSAO

                        .tpInscricao = Val(sTipoEmpresa)

                        ' Type and number come from the company and the responsible branch, so
                        ' every process of every branch in the run carries the same inscription.
                        .nrInscricao = ESO_NrInsc_NatJur(.tpInscricao, Val(sTPAmbiente), sNrInscrCompleto)

                        'não estava identificando o controle para geração do arq (bHistAnterior)
                        If bHistAnterior = False Then
                            'painel attribui dtIniValidade
                            .dtIniValidade = dtIniValidade
                            ' The competence is reshaped to YYYY-MM and compared as text with the
                            ' parameter date. Both are fixed-width year then month, so a later
                            ' competence month replaces the parameter start when there is no
                            ' history.
                            If CStr(VB.Left(txeCompet.Text, 4) & "-" & VB.Right(txeCompet.Text, 2)) > dtIniValidade Then
                                .dtIniValidade = VB.Left(txeCompet.Text, 4) & "-" & VB.Right(txeCompet.Text, 2)
                            End If
                            .dtFimValidade = ""
                        Else
                            'historico montado painel nao deve atribuir valor a .dtIniValidade = dtIniValidade
                            .dtIniValidade = VB.Left(txeCompet.Text, 4) & "-" & VB.Right(txeCompet.Text, 2)
                            .dtFimValidade = ""
                        End If

                        'painel não validava data, qdo dado inválido
                        If Not IsNumeric(VB.Left(.dtIniValidade, 4)) Then .dtIniValidade = ""

                        'fim painel
                        If Not IsNumeric(VB.Left(.dtFimValidade, 4)) Then .dtFimValidade = ""

                        ' Type and number are also stored separately, besides the combined
                        ' IdentProcesso.
                        .tpProcesso = CStr(oProcESoc.tpProcesso)
                        .nrProcesso = oProcESoc.nrProcesso

                        '----------------------------------------------------------------
                        '1=MUDANCA DE Indicador de Deposito Judicial
                        Dim Painel, Historico As String
                        'vetor decisao(1)........................................
                        Painel = oProcESoc.IndDecisao & "_" & oProcESoc.IndDecisao1 & "_" & oProcESoc.IndDecisao2 & "_" & oProcESoc.IndDecisao3 & "_" & oProcESoc.IndDecisao4 & "_" & oProcESoc.IndDecisao5 & "_" & oProcESoc.IndDecisao6 & "_" & oProcESoc.IndDecisao7 & "_" & oProcESoc.IndDecisao8 & "_" & oProcESoc.IndDecisao9
                        ' Each group of 21 slots is joined with underscores into one string per
                        ' side and compared whole. A difference in any single slot flags the
                        ' group, while equal values in the same order count as no change. Current
                        ' IndDecisao slots are compared with the hindSusp history and later stored
                        ' as indSusp.
                        Painel = Painel & "_" & oProcESoc.IndDecisao10 & "_" & oProcESoc.IndDecisao11 & "_" & oProcESoc.IndDecisao12 & "_" & oProcESoc.IndDecisao13 & "_" & oProcESoc.IndDecisao14 & "_" & oProcESoc.IndDecisao15 & "_" & oProcESoc.IndDecisao16 & "_" & oProcESoc.IndDecisao17 & "_" & oProcESoc.IndDecisao18 & "_" & oProcESoc.IndDecisao19 & "_" & oProcESoc.IndDecisao20
                        Historico = hindSusp & "_" & hindSusp1 & "_" & hindSusp2 & "_" & hindSusp3 & "_" & hindSusp4 & "_" & hindSusp5 & "_" & hindSusp6 & "_" & hindSusp7 & "_" & hindSusp8 & "_" & hindSusp9
                        Historico = Historico & "_" & hindSusp10 & "_" & hindSusp11 & "_" & hindSusp12 & "_" & hindSusp13 & "_" & hindSusp14 & "_" & hindSusp15 & "_" & hindSusp16 & "_" & hindSusp17 & "_" & hindSusp18 & "_" & hindSusp19 & "_" & hindSusp20
                        ' Flag 21 is the decision indicator group. Flags 21 to 30 become
                        ' characters 21 to 30 of the change key.
                        If Painel <> Historico Then
                            bMudanca = True
                            iOcorrencia(21) = 1
                        End If

                        'vetor decisao(2).......................................
                        Painel = oProcESoc.dtDecisao & "_" & oProcESoc.dtDecisao1 & "_" & oProcESoc.dtDecisao2 & "_" & oProcESoc.dtDecisao3 & "_" & oProcESoc.dtDecisao4 & "_" & oProcESoc.dtDecisao5 & "_" & oProcESoc.dtDecisao6 & "_" & oProcESoc.dtDecisao7 & "_" & oProcESoc.dtDecisao8 & "_" & oProcESoc.dtDecisao9
                        Painel = Painel & "_" & oProcESoc.dtDecisao10 & "_" & oProcESoc.dtDecisao11 & "_" & oProcESoc.dtDecisao12 & "_" & oProcESoc.dtDecisao13 & "_" & oProcESoc.dtDecisao14 & "_" & oProcESoc.dtDecisao15 & "_" & oProcESoc.dtDecisao16 & "_" & oProcESoc.dtDecisao17 & "_" & oProcESoc.dtDecisao18 & "_" & oProcESoc.dtDecisao19 & "_" & oProcESoc.dtDecisao20
                        Historico = HdtDecisao & "_" & HdtDecisao1 & "_" & HdtDecisao2 & "_" & HdtDecisao3 & "_" & HdtDecisao4 & "_" & HdtDecisao5 & "_" & HdtDecisao6 & "_" & HdtDecisao7 & "_" & HdtDecisao8 & "_" & HdtDecisao9
                        Historico = Historico & "_" & HdtDecisao10 & "_" & HdtDecisao11 & "_" & HdtDecisao12 & "_" & HdtDecisao13 & "_" & HdtDecisao14 & "_" & HdtDecisao15 & "_" & HdtDecisao16 & "_" & HdtDecisao17 & "_" & HdtDecisao18 & "_" & HdtDecisao19 & "_" & HdtDecisao20
                        .dtDecisao = oProcESoc.dtDecisao
                        ' Flag 22 is the decision date group.
                        If Painel <> Historico Then
                            bMudanca = True
                            iOcorrencia(22) = 1
                        End If

                        '1070 alterando para o convencionado
                        'vetor decisao(3)
                        Painel = oProcESoc.indDeposito & "_" & oProcESoc.indDeposito1 & "_" & oProcESoc.indDeposito2 & "_" & oProcESoc.indDeposito3 & "_" & oProcESoc.indDeposito4 & "_" & oProcESoc.indDeposito5 & "_" & oProcESoc.indDeposito6 & "_" & oProcESoc.indDeposito7 & "_" & oProcESoc.indDeposito8 & "_" & oProcESoc.indDeposito9
                        Painel = Painel & "_" & oProcESoc.indDeposito10 & "_" & oProcESoc.indDeposito11 & "_" & oProcESoc.indDeposito12 & "_" & oProcESoc.indDeposito13 & "_" & oProcESoc.indDeposito14 & "_" & oProcESoc.indDeposito15 & "_" & oProcESoc.indDeposito16 & "_" & oProcESoc.indDeposito17 & "_" & oProcESoc.indDeposito18 & "_" & oProcESoc.indDeposito19 & "_" & oProcESoc.indDeposito20
                        Historico = HindDeposito & "_" & HindDeposito1 & "_" & HindDeposito2 & "_" & HindDeposito3 & "_" & HindDeposito4 & "_" & HindDeposito5 & "_" & HindDeposito6 & "_" & HindDeposito7 & "_" & HindDeposito8 & "_" & HindDeposito9
                        Historico = Historico & "_" & HindDeposito10 & "_" & HindDeposito11 & "_" & HindDeposito12 & "_" & HindDeposito13 & "_" & HindDeposito14 & "_" & HindDeposito15 & "_" & HindDeposito16 & "_" & HindDeposito17 & "_" & HindDeposito18 & "_" & HindDeposito19 & "_" & HindDeposito20
                        ' Flag 23 is the deposit indicator group.
                        If Painel <> Historico Then
                            bMudanca = True
                            iOcorrencia(23) = 1
                        End If
                        '----------------------------------------------------------------
                        '3=MUDANCA DE ESTADO(UF)
                        .ufVara = oProcESoc.UFVaraProcJud
                        ' Single fields are copied onto the record first and then compared with
                        ' their history value. Flags 24 to 27 cover ufVara, CodMunicipio, idVara
                        ' and indAuditoria.
                        If .ufVara <> HufVara Then
                            bMudanca = True
                            iOcorrencia(24) = 1
                        End If

                        '----------------------------------------------------------------
                        '4=MUDANCA DE CODMUNICIPIO
                        .CodMunicipio = oProcESoc.CodMunicProcJud
                        If .CodMunicipio <> HcodMunicipio Then
                            bMudanca = True
                            iOcorrencia(25) = 1
                        End If

                        '----------------------------------------------------------------
                        '5=MUDANCA ID VARA
                        .idVara = oProcESoc.IdvaraProcJud
                        If .idVara <> HidVara Then
                            bMudanca = True
                            iOcorrencia(26) = 1
                        End If

                        '----------------------------------------------------------------
                        '6=MUDANCA INDICADOR AUTORIA
                        .indAuditoria = oProcESoc.IndAutoriaProcJud
                        If .indAuditoria <> HindAuditoria Then
                            bMudanca = True
                            iOcorrencia(27) = 1
                        End If

                        '----------------------------------------------------------------
                        '8=MUDANCA Codigo de Suspensao id1
                        'vetor suspensao(1).......................................
                        Painel = oProcESoc.CodSusp & "_" & oProcESoc.CodSusp1 & "_" & oProcESoc.CodSusp2 & "_" & oProcESoc.CodSusp3 & "_" & oProcESoc.CodSusp4 & "_" & oProcESoc.CodSusp5 & "_" & oProcESoc.CodSusp6 & "_" & oProcESoc.CodSusp7 & "_" & oProcESoc.CodSusp8 & "_" & oProcESoc.CodSusp9
                        Painel = Painel & "_" & oProcESoc.CodSusp10 & "_" & oProcESoc.CodSusp11 & "_" & oProcESoc.CodSusp12 & "_" & oProcESoc.CodSusp13 & "_" & oProcESoc.CodSusp14 & "_" & oProcESoc.CodSusp15 & "_" & oProcESoc.CodSusp16 & "_" & oProcESoc.CodSusp17 & "_" & oProcESoc.CodSusp18 & "_" & oProcESoc.CodSusp19 & "_" & oProcESoc.CodSusp20
                        Historico = HcodSusp & "_" & HcodSusp1 & "_" & HcodSusp2 & "_" & HcodSusp3 & "_" & HcodSusp4 & "_" & HcodSusp5 & "_" & HcodSusp6 & "_" & HcodSusp7 & "_" & HcodSusp8 & "_" & HcodSusp9
                        Historico = Historico & "_" & HcodSusp10 & "_" & HcodSusp11 & "_" & HcodSusp12 & "_" & HcodSusp13 & "_" & HcodSusp14 & "_" & HcodSusp15 & "_" & HcodSusp16 & "_" & HcodSusp17 & "_" & HcodSusp18 & "_" & HcodSusp19 & "_" & HcodSusp20
                        ' Flag 28 is the suspension code group.
                        If Painel <> Historico Then
                            bMudanca = True
                            iOcorrencia(28) = 1
                        End If

                        '----------------------------------------------------------------
                        '9=MUDANCA IndMatProc  22/11/2022
                        .IndMatProc = oProcESoc.IndMatProc
                        ' Flag 29 is IndMatProc.
                        If .IndMatProc <> HindMatProc Then
                            bMudanca = True
                            iOcorrencia(29) = 1
                        End If
                        '--------------------------------------------------
                        '10= MUDANCA Observacao
                        .Observacao = oProcESoc.Observacao1 & oProcESoc.Observacao2
                        ' The observation is the two current parts joined together, compared with
                        ' the single history text Hobservacao; a difference sets flag 30.
                        If .Observacao <> Hobservacao Then
                            bMudanca = True
                            iOcorrencia(30) = 1
                        End If

                        ' All 21 slots are copied from the current process whether or not anything
                        ' changed, so an inclusion always carries the full current set.
                        .CodSusp = oProcESoc.CodSusp
                        .indSusp = oProcESoc.IndDecisao
                        .dtDecisao = oProcESoc.dtDecisao
                        .indDeposito = oProcESoc.indDeposito

                        .CodSusp1 = oProcESoc.CodSusp1
                        .IndSusp1 = oProcESoc.IndDecisao1
                        .dtDecisao1 = oProcESoc.dtDecisao1
                        .indDeposito1 = oProcESoc.indDeposito1

                        .CodSusp2 = oProcESoc.CodSusp2
                        .IndSusp2 = oProcESoc.IndDecisao2
                        .dtDecisao2 = oProcESoc.dtDecisao2
                        .indDeposito2 = oProcESoc.indDeposito2

                        .CodSusp3 = oProcESoc.CodSusp3
                        .IndSusp3 = oProcESoc.IndDecisao3
                        .dtDecisao3 = oProcESoc.dtDecisao3
                        .indDeposito3 = oProcESoc.indDeposito3

                        .CodSusp4 = oProcESoc.CodSusp4
                        .IndSusp4 = oProcESoc.IndDecisao4
                        .dtDecisao4 = oProcESoc.dtDecisao4
                        .indDeposito4 = oProcESoc.indDeposito4

                        .CodSusp5 = oProcESoc.CodSusp5
                        .IndSusp5 = oProcESoc.IndDecisao5
                        .dtDecisao5 = oProcESoc.dtDecisao5
                        .indDeposito5 = oProcESoc.indDeposito5

                        .CodSusp6 = oProcESoc.CodSusp6
                        .IndSusp6 = oProcESoc.IndDecisao6
                        .dtDecisao6 = oProcESoc.dtDecisao6
                        .indDeposito6 = oProcESoc.indDeposito6

                        .CodSusp7 = oProcESoc.CodSusp7
                        .IndSusp7 = oProcESoc.IndDecisao7
                        .dtDecisao7 = oProcESoc.dtDecisao7
                        .indDeposito7 = oProcESoc.indDeposito7

                        .CodSusp8 = oProcESoc.CodSusp8
                        .IndSusp8 = oProcESoc.IndDecisao8
                        .dtDecisao8 = oProcESoc.dtDecisao8
                        .indDeposito8 = oProcESoc.indDeposito8

                        .CodSusp9 = oProcESoc.CodSusp9
                        .IndSusp9 = oProcESoc.IndDecisao9
                        .dtDecisao9 = oProcESoc.dtDecisao9
                        .indDeposito9 = oProcESoc.indDeposito9

                        .CodSusp10 = oProcESoc.CodSusp10
                        .IndSusp10 = oProcESoc.IndDecisao10
                        .dtDecisao10 = oProcESoc.dtDecisao10
                        .indDeposito10 = oProcESoc.indDeposito10

                        .CodSusp11 = oProcESoc.CodSusp11
                        .IndSusp11 = oProcESoc.IndDecisao11
                        .dtDecisao11 = oProcESoc.dtDecisao11
                        .indDeposito11 = oProcESoc.indDeposito11

                        .CodSusp12 = oProcESoc.CodSusp12
                        .IndSusp12 = oProcESoc.IndDecisao12
                        .dtDecisao12 = oProcESoc.dtDecisao12
                        .indDeposito12 = oProcESoc.indDeposito12

                        .CodSusp13 = oProcESoc.CodSusp13
                        .IndSusp13 = oProcESoc.IndDecisao13
                        .dtDecisao13 = oProcESoc.dtDecisao13
                        .indDeposito13 = oProcESoc.indDeposito13

                        .CodSusp14 = oProcESoc.CodSusp14
                        .IndSusp14 = oProcESoc.IndDecisao14
                        .dtDecisao14 = oProcESoc.dtDecisao14
                        .indDeposito14 = oProcESoc.indDeposito14

                        .CodSusp15 = oProcESoc.CodSusp15
                        .IndSusp15 = oProcESoc.IndDecisao15
                        .dtDecisao15 = oProcESoc.dtDecisao15
                        .indDeposito15 = oProcESoc.indDeposito15

                        .CodSusp16 = oProcESoc.CodSusp16
                        .IndSusp16 = oProcESoc.IndDecisao16
                        .dtDecisao16 = oProcESoc.dtDecisao16
                        .indDeposito16 = oProcESoc.indDeposito16

                        .CodSusp17 = oProcESoc.CodSusp17
                        .IndSusp17 = oProcESoc.IndDecisao17
                        .dtDecisao17 = oProcESoc.dtDecisao17
                        .indDeposito17 = oProcESoc.indDeposito17

                        .CodSusp18 = oProcESoc.CodSusp18
                        .IndSusp18 = oProcESoc.IndDecisao18
                        .dtDecisao18 = oProcESoc.dtDecisao18
                        .indDeposito18 = oProcESoc.indDeposito18

                        .CodSusp19 = oProcESoc.CodSusp19
                        .IndSusp19 = oProcESoc.IndDecisao19
                        .dtDecisao19 = oProcESoc.dtDecisao19
                        .indDeposito19 = oProcESoc.indDeposito19

                        .CodSusp20 = oProcESoc.CodSusp20
                        .IndSusp20 = oProcESoc.IndDecisao20
                        .dtDecisao20 = oProcESoc.dtDecisao20
                        .indDeposito20 = oProcESoc.indDeposito20
                        '----------------------------------------------------------------
                        '1070 alterando para o convencionado
                        '------------------
                        .dtIniNovaValidadeAlt = ""
                        .dtFimNovaValidadeAlt = ""
                        'manutenção equipara a um alteração
                        'parâmetro bhistanterior define o ambiente - se anterior verifica mudança
                        If bHistAnterior = False Then
                            ' With no history, the process is always written as an inclusion with
                            ' an all-zero change key, whatever bMudanca says.
                            bPrimeiraVez = False
                            .Operacao = "I"
                            ' The counter rises before BuscaChave, so it counts attempts whether
                            ' or not Salva runs.
                            iIncluidos = iIncluidos + 1
                            .IndExportacao = "S"
                            .ChaveAlteracao = VB6.StrDup(40, "0")
                            .nroRecibo = ""
                            ' Salva runs only when BuscaChave returns 0, after idEvento is
                            ' requested from CR_f77GetIdEvento for the inscription type, the
                            ' inscription number and the event code.
                            If .BuscaChave() = 0 Then
                                .idEvento = oModObj.CR_f77GetIdEvento(Val(sTipoEmpresa), .nrInscricao, VB6SpecialMethods.ByVal6(.Evento))
                                .Salva(1)
                            End If
                        ElseIf bMudanca = True Then
                            ' With history and at least one difference, the record is written as a
                            ' new inclusion whose key marks what changed. With history and no
                            ' difference, nothing is written or counted for the process.
                            bPrimeiraVez = False
                            'buscando chave do histórico e setando proxima chave disponível
                            IRetVal = .BuscaChaveHistorico()
                            .Operacao = "I"
                            iIncluidos = iIncluidos + 1
                            .IndExportacao = "S"
                            .nroRecibo = ""
                            .ChaveAlteracao = ""

                            ' The key is built from flags 1 to 40, one digit each, and only 21 to
                            ' 30 are set here. A change in ufVara alone gives 23 zeros, a 1, then
                            ' 16 zeros.
                            For j = 1 To 40
                                .ChaveAlteracao = .ChaveAlteracao & iOcorrencia(j)
                            Next
                            If .BuscaChave() = 0 Then
                                .idEvento = oModObj.CR_f77GetIdEvento(Val(sTipoEmpresa), .nrInscricao, VB6SpecialMethods.ByVal6(.Evento))
                                .Salva(1)
                            End If
                            'registro de exclusão do histórico de mesma validade
                            If .dtIniValidade = HdtIniValidade Then
                                ' Reached only when the new validity start equals the history one,
                                ' which on this path means the competence equals the stored start.
                                ' An exclusion record for the history is then written after the
                                ' inclusion.
                                .BuscaRegHistorico()
                                ' The run stamp is set after BuscaRegHistorico, so the exclusion
                                ' carries this run's date and time whatever that call loaded.
                                .DataGeracao = dtCorrente
                                .HoraGeracao = sHora
                                .Operacao = "E"
                                iExcluidos = iExcluidos + 1
                                .IndExportacao = "S"
                                .ChaveAlteracao = ""
                                .nroRecibo = ""
                                .Exportado = ""
                                If .BuscaChave() = 0 Then
                                    .idEvento = oModObj.CR_f77GetIdEvento(Val(sTipoEmpresa), .nrInscricao, VB6SpecialMethods.ByVal6(.Evento))
                                    .Salva(1)
                                End If
                            End If
                        End If

                    End With

                    ' Reading the next process updates Retorno, which ends the inner loop when no
                    ' rows remain.
                    oProcESoc.LeProximo()

                Loop

                ' Logged after each branch only while no record has been written so far in the
                ' run. Once any branch writes, later branches add no such line.
                If bPrimeiraVez = True Then
                    oResumo.CR_GravaTexto("O evento S-1070 NÃO foi gerado por não haver alterações nos dados!")
                End If

ProxFilial:

                'barra de progresso
                i = i + 1
                oProgresso.CR_iTituloProcesso = "Processando ...Filial: " & oFilial.NroFilial
                ' CShort rounds i times ProcVal to the nearest whole percentage.
                oProgresso.CR_SetProgresso("Atualização Processos (S-1070)...", CShort(i * ProcVal))
                oFilial.LeProximo()
                ' Lets the form repaint and the progress window update between branches.
                DoEvents()

            Loop

            'carrega a lista
            Call sCarregaLista()

            ' The generation stamp line appears only when at least one record was counted.
            If iIncluidos + iAlterados + iExcluidos <> 0 Then
                oResumo.CR_GravaTexto("Geração " & CStr(dtCorrente) & " - " & CStr(sHora))
                oResumo.CR_GravaTexto(" ")
            End If

            oResumo.CR_GravaTexto("Total de Registros Incluidos...................: " & CStr(iIncluidos))
            oResumo.CR_GravaTexto("Total de Registros Alterados...................: " & CStr(iAlterados))
            oResumo.CR_GravaTexto("Total de Registros Excluidos...................: " & CStr(iExcluidos))
            ' The grand total is the sum of the three counters above.
            oResumo.CR_GravaTexto("Total Geral de Registros Processados...........: " & CStr(iIncluidos + iAlterados + iExcluidos))
            oResumo.CR_GravaTexto(" ")
            oResumo.CR_GravaTexto("FIM DA GERAÇÃO DO ARQUIVO " & Today & " - " & TimeOfDay)

            ' Shows the collected summary before the object is released.
            oResumo.CR_ExibeResumo(True)

            If iNumArq <> 0 Then
                FileClose(iNumArq)
            End If

            oResumo = Nothing

        End With
Saida:
        ' Single exit point: a refused confirmation, a failed lookup, a missing parameter, the
        ' normal end and errors all end the progress window here.
        oProgresso.CR_Termina()

		' The competence box is reset to the current year followed by the two-digit month, so
		' month 3 ends in 03.
		txeCompet.Text = Year(Today) & VB6.Format(Month(Today), "0#")

		Me.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Exit Sub
RotErro:
		' Errors are shown with their number and description, then control resumes at Saida so the
		' cleanup above still runs.
		IRetVal = oErr.CR_ExibeErros(Err.Number, Err.Description, 16, "S-1070 Atualização Processos", 0)
        Resume Saida
        Resume
    End Sub
End Class
