' Builds eSocial worker-registration records (events S-2200, S-2300 and S-2190) for the branches,
' categories, person types and persons chosen on the form, with mTipoEvento selecting the event
' and its date rules. The click handler validates the screen dates and reads company and
' employer-branch parameters. It then walks every enabled branch, queries that branch's matching
' external registrations and, for each worker that passes the date, category, matricula and GPS
' checks, fills the shared oEsoS2100 object and saves it. One oEsoS2100Dep record is also saved
' for each qualifying dependent. All records of one run share the DataChave/HoraChave stamp taken
' at the start. A summary log in oResumo is opened before the loop and written and shown at the
' end, and every path through Sai closes the progress window and re-enables the button.
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6VariantMethods
Imports VBLibrary.VB6FileMethods
Imports VBLibrary.VB6SpecialMethods

Partial Class f77ESOS2100CadInicialVinc
    Inherits VBLibrary.VB6Form


    ''' <summary>
    ''' Runs one generation pass for the event kind in mTipoEvento. Modes 1 and 8 use a single
    ''' reference date (initial loads for S-2200 and S-2300). Modes 2, 3 and 4 use an initial/final
    ''' date range that must fall in one month. Validation failures before the hourglass leave with
    ''' Exit Sub; later stops go through Sai so the progress window, button and pointer are
    ''' restored.
    ''' </summary>
    Private Sub cmdAtualizacao_Click() Handles cmdAtualizacao.Click

        ' The four selection arrays leave slot 0 empty and fill from index 1, so UBound equals the
        ' number of entries taken and every SQL-building loop below starts at 1.
        Dim T_iNroFilial() As Short
        Dim T_iTipoCategoria() As String
        Dim T_iTpPessoa() As String
        Dim T_lCodPessoa() As Integer
        Dim iQtBx As Integer
        Dim iNR As Integer
        Dim dPercProg As Double
        Dim iFile1 As Short
        Dim lQtVinc As Integer
        Dim iQualOcorr As Integer
        Dim Alunos As ADODB.Recordset
        Dim oCmdAlunos As ADODB.Command
        Dim iIndD As Short, iIndFil As Short, iIdade As Short
        Dim DDia As Short, DMes As Short, DAno As Short
        Dim iQt As Integer
        Dim lTotProc As Integer
        Dim dTime As Double
        Dim dQtdHorasSemanais As Double
        Dim cTipoRecolhimento As String = ""
        Dim cTipoEmpresaTom As String = ""
        Dim cNrEmpresaTom As String = ""
        Dim cCodGrupoHorario As String = ""
        Dim sCommand As String = ""
        Dim sNroRecibo As String = ""
        Dim cmotiAfast As String = ""
        Dim cCota As String = ""
        Dim fRetif As Boolean
        Dim sPesInicVinc As Object = Nothing
        Dim dData As Object = Nothing
        Dim dt1 As Object = Nothing
        Dim sdt As Object = Nothing
        Dim dDtInicVinc As Object = Nothing
        Dim cDtIniAfast As Object = Nothing
        Dim dcessaoDataIni As Object = Nothing
        Dim lQtAdmis As Integer
        Dim cMsgVinc As String = ""
        Dim sHistExam As String = ""
        Dim sTpMatrCtrl As String = ""
        Dim sNrMatrCtrl As String = ""
        Dim dDtHistCargTabGrat As Object = Nothing
        Dim cCodCargoRetorno As String = ""
        Dim sDescrCodFunc As String = ""
        Dim cCodSindicFunc As String = ""
        Dim cDescrSindicFunc As String = ""
        Dim iRetorno As Short

        ' Any runtime error goes to L_Err, including one raised while parsing a list item or
        ' reading a recordset field, and from there control resumes at Sai.
        On Error GoTo L_Err
        '
        If Not CR77Lib.CR_f76ChecaUsrPriv(lsUsrPrivInd, CRSegMgr80.crEnumPrivilegios.privAlterar, 0) Then Exit Sub

        ' lQtAdmis counts worker records handed to Salva; it is the summary total and decides
        ' whether the generation stamp line is written to the log.
        lQtAdmis = 0
        '
        'Verifica se já existe o Evento gerado anteriormente
        '
        If mTipoEvento = 1 Then
            ' A True result from CR_f77CtrGerEventoPrevio for the event code given stops the run
            ' before any log is created. Each mode then creates a fresh oResumo whose file name,
            ' title and header lines name the event; modes 3 and 8 share the S2300 log name.
            If CR77Lib.oModObj.CR_f77CtrGerEventoPrevio("S-2100") Then GoTo Sai
            If iFile1 <> 0 Then FileClose6(iFile1)
            oResumo = Nothing
            oResumo = New CRResMgr80.CRGerenciadorResumos
            With oResumo
                .CR_DirTemp = CR77LibLogin.HSIS.DiretorioTemp
                .CR_NomeArquivo = "Log_S2200_"
                .CR_Formato = CRResMgr80.crEnumRESNomeArquivo.resIncluiEmpresa
                .CR_NroEstacao = CR77LibLogin.HSIS.NroEstacao
                .CR_Titulo = "Resumo de Geração do Evento S-2200"
                .CR_GravaTexto(CR77LibLogin.HSIS.CodEmpresa & " - " & CR77LibLogin.HSIS.NomeEmpresa)
                .CR_GravaTexto("Data Corrente: " & Today)
                .CR_GravaTexto("Hora Corrente: " & TimeOfDay)
                ' The station number is padded to four digits by taking the right four characters
                ' of "0000" & number, so station 7 gives Log_S2200_0007.txt in the temp directory.
                .CR_GravaTexto("Arquivo: " & CR77LibLogin.HSIS.DiretorioTemp & "Log_S2200_" & Microsoft.VisualBasic.Right("0000" & CR77LibLogin.HSIS.NroEstacao, 4) & ".txt")
                .CR_GravaTexto("----------------------------------------------------------------------------------------------------------------------------------------------------")
                .CR_GravaTexto(" ")
            End With
        ElseIf mTipoEvento = 2 Then
            If CR77Lib.oModObj.CR_f77CtrGerEventoPrevio("S-2200") Then GoTo Sai
            If iFile1 <> 0 Then FileClose6(iFile1)
            oResumo = Nothing
            oResumo = New CRResMgr80.CRGerenciadorResumos
            With oResumo
                .CR_DirTemp = CR77LibLogin.HSIS.DiretorioTemp
                .CR_NomeArquivo = "Log_S2200_"
                .CR_Formato = CRResMgr80.crEnumRESNomeArquivo.resIncluiEmpresa
                .CR_NroEstacao = CR77LibLogin.HSIS.NroEstacao
                .CR_Titulo = "Resumo de Geração do Evento S-2200"
                .CR_GravaTexto(CR77LibLogin.HSIS.CodEmpresa & " - " & CR77LibLogin.HSIS.NomeEmpresa)
                .CR_GravaTexto("Data Corrente: " & Today)
                .CR_GravaTexto("Hora Corrente: " & TimeOfDay)
                .CR_GravaTexto("Arquivo: " & CR77LibLogin.HSIS.DiretorioTemp & "Log_S2200_" & Microsoft.VisualBasic.Right("0000" & CR77LibLogin.HSIS.NroEstacao, 4) & ".txt")
                .CR_GravaTexto("----------------------------------------------------------------------------------------------------------------------------------------------------")
                .CR_GravaTexto(" ")
            End With
        ElseIf mTipoEvento = 3 Then
            If CR77Lib.oModObj.CR_f77CtrGerEventoPrevio("S-2300") Then GoTo Sai
            If iFile1 <> 0 Then FileClose6(iFile1)
            oResumo = Nothing
            oResumo = New CRResMgr80.CRGerenciadorResumos
            With oResumo
                .CR_DirTemp = CR77LibLogin.HSIS.DiretorioTemp
                .CR_NomeArquivo = "Log_S2300_"
                .CR_Formato = CRResMgr80.crEnumRESNomeArquivo.resIncluiEmpresa
                .CR_NroEstacao = CR77LibLogin.HSIS.NroEstacao
                .CR_Titulo = "Resumo de Geração do Evento S-2300"
                .CR_GravaTexto(CR77LibLogin.HSIS.CodEmpresa & " - " & CR77LibLogin.HSIS.NomeEmpresa)
                .CR_GravaTexto("Data Corrente: " & Today)
                .CR_GravaTexto("Hora Corrente: " & TimeOfDay)
                .CR_GravaTexto("Arquivo: " & CR77LibLogin.HSIS.DiretorioTemp & "Log_S2300_" & Microsoft.VisualBasic.Right("0000" & CR77LibLogin.HSIS.NroEstacao, 4) & ".txt")
                .CR_GravaTexto("----------------------------------------------------------------------------------------------------------------------------------------------------")
                .CR_GravaTexto(" ")
            End With
        ElseIf mTipoEvento = 4 Then
            If CR77Lib.oModObj.CR_f77CtrGerEventoPrevio("S-2190") Then GoTo Sai
            If iFile1 <> 0 Then FileClose6(iFile1)
            oResumo = Nothing
            oResumo = New CRResMgr80.CRGerenciadorResumos
            With oResumo
                .CR_DirTemp = CR77LibLogin.HSIS.DiretorioTemp
                .CR_NomeArquivo = "Log_S2190_"
                .CR_Formato = CRResMgr80.crEnumRESNomeArquivo.resIncluiEmpresa
                .CR_NroEstacao = CR77LibLogin.HSIS.NroEstacao
                .CR_Titulo = "Resumo de Geração do Evento S-2190"
                .CR_GravaTexto(CR77LibLogin.HSIS.CodEmpresa & " - " & CR77LibLogin.HSIS.NomeEmpresa)
                .CR_GravaTexto("Data Corrente: " & Today)
                .CR_GravaTexto("Hora Corrente: " & TimeOfDay)
                .CR_GravaTexto("Arquivo: " & CR77LibLogin.HSIS.DiretorioTemp & "Log_S2190_" & Microsoft.VisualBasic.Right("0000" & CR77LibLogin.HSIS.NroEstacao, 4) & ".txt")
                .CR_GravaTexto("----------------------------------------------------------------------------------------------------------------------------------------------------")
                .CR_GravaTexto(" ")
            End With
        ElseIf mTipoEvento = 8 Then
            If CR77Lib.oModObj.CR_f77CtrGerEventoPrevio("S-2300") Then GoTo Sai
            If iFile1 <> 0 Then FileClose6(iFile1)
            oResumo = Nothing
            oResumo = New CRResMgr80.CRGerenciadorResumos
            With oResumo
                .CR_DirTemp = CR77LibLogin.HSIS.DiretorioTemp
                .CR_NomeArquivo = "Log_S2300_"
                .CR_Formato = CRResMgr80.crEnumRESNomeArquivo.resIncluiEmpresa
                .CR_NroEstacao = CR77LibLogin.HSIS.NroEstacao
                .CR_Titulo = "Resumo de Geração do Evento S-2300"
                .CR_GravaTexto(CR77LibLogin.HSIS.CodEmpresa & " - " & CR77LibLogin.HSIS.NomeEmpresa)
                .CR_GravaTexto("Data Corrente: " & Today)
                .CR_GravaTexto("Hora Corrente: " & TimeOfDay)
                .CR_GravaTexto("Arquivo: " & CR77LibLogin.HSIS.DiretorioTemp & "Log_S2300_" & Microsoft.VisualBasic.Right("0000" & CR77LibLogin.HSIS.NroEstacao, 4) & ".txt")
                .CR_GravaTexto("----------------------------------------------------------------------------------------------------------------------------------------------------")
                .CR_GravaTexto(" ")
            End With
        End If

        ReDim Preserve T_iNroFilial(0)
        ' List 0 holds branches; only selected items are taken, and an empty selection leaves
        ' UBound 0, which later skips the branch In clause.
        If Me.lstDados.Item(0).SelCount > 0 Then
            iIndFil = 0
            For iIndD = 0 To Me.lstDados.Item(0).ListCount - 1
                If Me.lstDados.Item(0).Selected(iIndD) Then
                    iIndFil += 1
                    ReDim Preserve T_iNroFilial(iIndFil)
                    ' Items look like "code - text": the part before the first hyphen is trimmed
                    ' and passed to Val, so "12 - Centro" gives 12. An item without a hyphen asks
                    ' Left for length -1, which raises an error and ends the run through L_Err.
                    T_iNroFilial(iIndFil) = Val(Trim(Microsoft.VisualBasic.Left(Me.lstDados.Item(0).List(iIndD), InStr(Me.lstDados.Item(0).List(iIndD), "-") - 1)))
                End If
            Next iIndD
        End If
        '
        ReDim Preserve T_iTipoCategoria(0)
        ' Category codes from list 1 are parsed the same way but kept as trimmed strings, because
        ' they are bound as text parameters against pfuCodLotacao.
        If Me.lstDados.Item(1).SelCount > 0 Then
            iIndFil = 0
            For iIndD = 0 To Me.lstDados.Item(1).ListCount - 1
                If Me.lstDados.Item(1).Selected(iIndD) Then
                    iIndFil += 1
                    ReDim Preserve T_iTipoCategoria(iIndFil)
                    T_iTipoCategoria(iIndFil) = Trim(Microsoft.VisualBasic.Left(Me.lstDados.Item(1).List(iIndD), InStr(Me.lstDados.Item(1).List(iIndD), "-") - 1))
                End If
            Next iIndD
        End If
        ' Person types from list 2 are collected in every run.
        ReDim Preserve T_iTpPessoa(0)
        If Me.lstDados.Item(2).SelCount > 0 Then
            iIndFil = 0
            For iIndD = 0 To Me.lstDados.Item(2).ListCount - 1
                If Me.lstDados.Item(2).Selected(iIndD) Then
                    iIndFil += 1
                    ReDim Preserve T_iTpPessoa(iIndFil)
                    T_iTpPessoa(iIndFil) = Trim(Microsoft.VisualBasic.Left(Me.lstDados.Item(2).List(iIndD), InStr(Me.lstDados.Item(2).List(iIndD), "-") - 1))
                End If
            Next iIndD
        Else
            ' With nothing selected in list 2, every entry is taken, so the pesTipoPessoa filter
            ' then covers the whole list instead of disappearing.
            iIndFil = 0
            For iIndD = 0 To Me.lstDados.Item(2).ListCount - 1
                iIndFil += 1
                ReDim Preserve T_iTpPessoa(iIndFil)
                T_iTpPessoa(iIndFil) = Trim(Microsoft.VisualBasic.Left(Me.lstDados.Item(2).List(iIndD), InStr(Me.lstDados.Item(2).List(iIndD), "-") - 1))
            Next iIndD
        End If
        '
        ReDim Preserve T_lCodPessoa(0)
        If Me.lstDados.Item(3).SelCount > 0 Then
            iIndFil = 0
            For iIndD = 0 To Me.lstDados.Item(3).ListCount - 1
                If Me.lstDados.Item(3).Selected(iIndD) Then
                    iIndFil += 1
                    ReDim Preserve T_lCodPessoa(iIndFil)
                    ' Person codes come from the last ten characters of each selected list 3 item;
                    ' Val keeps the leading number, so an item ending in "0000012345" yields
                    ' 12345.
                    T_lCodPessoa(iIndFil) = Val(Microsoft.VisualBasic.Right(Me.lstDados.Item(3).List(iIndD), 10))
                End If
            Next iIndD
        End If
        '
        If mTipoEvento = 1 Or mTipoEvento = 8 Then
            ' Modes 1 and 8 need only a valid reference date; an invalid one shows message 22 and
            ' returns focus to that field.
            If Not IsDate6(txeDataReferencia.FormattedText) Then
                CR77Lib.oErr.CR_Msg(22, vbInformation + vbOKOnly, "Crítica")
                txeDataReferencia.SetFocus()
                Exit Sub
            End If
        Else
            ' Range modes need both ends to be valid dates, each failure reported with message 22
            ' on its own field.
            If Not IsDate6(txeDataInicial.FormattedText) Then
                CR77Lib.oErr.CR_Msg(22, vbInformation + vbOKOnly, "Crítica")
                txeDataInicial.SetFocus()
                Exit Sub
            End If
            If Not IsDate6(txeDataFinal.FormattedText) Then
                CR77Lib.oErr.CR_Msg(22, vbInformation + vbOKOnly, "Crítica")
                txeDataFinal.SetFocus()
                Exit Sub
            End If
            ' DateDiff6 in days below zero means the final date is earlier than the initial one,
            ' which is rejected with message 238.
            If DateDiff6("d", txeDataInicial.FormattedText, txeDataFinal.FormattedText) < 0 Then
                CR77Lib.oErr.CR_Msg(238, vbCritical + vbOKOnly, "Crítica")
                txeDataInicial.SetFocus()
                Exit Sub
            End If
            ' Both dates must share month and year: 25/03/2024 to 02/04/2024 fails because the
            ' months differ, even though the range is valid.
            If DateAndTime.Month(CDate(txeDataInicial.FormattedText)) <> DateAndTime.Month(CDate(txeDataFinal.FormattedText)) Or DateAndTime.Year(CDate(txeDataInicial.FormattedText)) <> DateAndTime.Year(CDate(txeDataFinal.FormattedText)) Then
                MsgBox6("O ano e mês da data inicial e final do intervalo de seleção devem pertencer à mesma competência!", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Crítica")
                Exit Sub
            End If
        End If
        ' From here on, exits must pass through Sai so the hourglass is replaced by the default
        ' pointer again.
        Me.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbHourglass

        dTime = Timer6()

        ' Busy-waits until Timer6 is more than one second past dTime, or drops below it when the
        ' timer wraps at midnight. DataChave and HoraChave are therefore read only after this
        ' pause, at one-second resolution.
        Do While Timer6() >= dTime AndAlso Timer6() <= dTime + 1
        Loop
        '
        DataChave = CDate(Format6(Today, "dd/mm/yyyy"))
        HoraChave = Format6(TimeOfDay, "hh:mm:ss")
        ' dt1 starts as the date that closes the period: the reference date in modes 1 and 8,
        ' otherwise the final date.
        If mTipoEvento = 1 Or mTipoEvento = 8 Then
            dt1 = txeDataReferencia.FormattedText
        Else
            dt1 = txeDataFinal.FormattedText
        End If
        ' sdt keeps that raw screen date for the transfer lookup and the contract end-date tests,
        ' while dt1 is rewritten below.
        sdt = dt1
        DAno = DateAndTime.Year(dt1)
        DMes = DateAndTime.Month(dt1)
        ' dt1 keeps its month and year and takes its day from CR_fUltimoDiaMes(month, year).
        ' Format6 with "0#" pads day and month, so day 5 of month 3 in 2024 becomes 05/03/2024.
        ' dt1 is the date used for job history, absences and dependent age limits.
        DDia = CR77Lib.oLib.CR_fUltimoDiaMes(DMes, DAno)
        dt1 = Format6(Format6(DDia, "0#") & "/" & Format6(DMes, "0#") & "/" & Trim(Str(DAno)), "dd/mm/yyyy")
        '
        With CR77Lib.oProgresso
            ' The progress window runs without global activation and cannot be interrupted by the
            ' user. Its title names the event for modes 1 to 4 and 8, and it starts at 0.
            .CR_iAtivaGlobal = False
            .CR_iPermiteInterromper = False
            If mTipoEvento = 1 Then
                .CR_iTituloJanela = "Cadastramento Inicial de Trabalhador com Vínculo (S-2200)"
            ElseIf mTipoEvento = 2 Then
                .CR_iTituloJanela = "Admissões (S-2200)"
            ElseIf mTipoEvento = 3 Then
                .CR_iTituloJanela = "Trabalhador Sem Vínculo (S-2300)"
            ElseIf mTipoEvento = 4 Then
                .CR_iTituloJanela = "Admissão de Trabalhador - Registro Preliminar (S-2190)"
            ElseIf mTipoEvento = 8 Then
                .CR_iTituloJanela = "Cadastramento Inicial de Trabalhador sem Vínculo (S-2300)"
            End If
            .CR_iTituloProcesso = "Processando..."
            iRetorno = .CR_SetProgresso("", 0)
        End With
        '
        CR77Lib.oFAD.CR_fGetOpcaoModulo(7, 0, sParam)
        ' Module option 7 equal to "2" sets sDescrFuncao to "2"; any other value leaves
        ' sDescrFuncao as it was.
        If sParam = "2" Then
            sDescrFuncao = "2"
        End If
        ' The company record is read for the logged company; a non-zero CR_Retorno ends the run at
        ' Sai with no summary.
        With CR77Lib.oEmp
            .CR_CodEmpresa = CR77LibLogin.HSIS.CodEmpresa
            .CR_TotalSet = False
            .CR_BuscaEmpresas()
            If .CR_Retorno <> 0 Then
                GoTo Sai
            End If
            ' sTipoEmpresa 1 picks the employer branch CNPJ for sNrInEmpresa below, any other
            ' value its CPF. It is also sent as tpInscricao and passed when building the event id.
            sTipoEmpresa = .CR_TipoEmpresa
        End With

        ' Company eSocial parameter 1 names the employer branch, iFilialResp. Zero (also what Val
        ' returns for an empty or non-numeric value) stops the run, since the branch parameters
        ' below are read from that branch.
        iFilialResp = Val(CR77Lib.oModObj.CR_f77GetParamEmpESocial(CR77LibLogin.HSIS.CodEmpresa, 1))
        If iFilialResp = 0 Then
            MsgBox6("Defina a filial matriz/empregador em Parâmetros de Empresa eSocial (parâmetro nro. 1)!", MsgBoxStyle.Critical, "Crítica")
            GoTo Sai
        End If
        ' The button stays disabled until Sai, and DoEvents6 calls inside the loops keep the form
        ' live meanwhile.
        cmdAtualizacao.Enabled = False
        ' oFilial is first loaded for the employer branch alone (TotalSet False) to get
        ' sNrInEmpresa; it is reopened later as the list of enabled branches.
        With oFilial
            .CodEmpresa = CR77LibLogin.HSIS.CodEmpresa
            .NroFilial = iFilialResp
            .Habilitado = 9
            .TotalSet = False
            .MontaSet()
        End With
        If oFilial.Retorno = 0 Then
            If Val(sTipoEmpresa) = 1 Then
                sNrInEmpresa = oFilial.CGCCompleto
            Else
                sNrInEmpresa = oFilial.CPFNumero
            End If
        End If
        '
        oParGlo.GloNroSequencial = 1
        oParGlo.TotalSet = False
        oParGlo.MontaSet()
        If oParGlo.Retorno = 0 Then
            ' Global parameter 1 becomes iNR, which later chooses how the matricula is built. If
            ' the parameter is missing, iNR stays 0 and the CR_f77GetMatrESocial branch applies.
            iNR = Val(oParGlo.GloConteudoParam)
        End If
        ' oParFil is reused for every branch parameter, so CodEmpresa, NroFilial and NroSequencial
        ' are set again before each MontaSet. Parameter 20 gives sNatJuridica for
        ' ESO_NrInsc_NatJur.
        oParFil.FilCodEmpresa = CR77LibLogin.HSIS.CodEmpresa
        oParFil.FilNroFilial = iFilialResp
        oParFil.FilNroSequencial = 20
        oParFil.MontaSet()
        If oParFil.Retorno = 0 Then
            sNatJuridica = oParFil.FilConteudoParam
        End If
        '
        'Identificador se o ambiente de leiaute é o de Produção ou de Produção Restrita
        'Parâmetro de Filial nº 630.
        'Exemplo: 1=Produção;2=Produção Restrita.
        '
        oParFil.FilCodEmpresa = CR77LibLogin.HSIS.CodEmpresa
        ' Parameter 630 is required: without it the run stops. Its value is written to every
        ' record as tpAmb, and the value 2 enables the vínculo limit checks.
        oParFil.FilNroFilial = iFilialResp
        oParFil.FilNroSequencial = 630
        oParFil.MontaSet()
        If oParFil.Retorno = 0 Then
            iIdentifAmbiente = oParFil.FilConteudoParam
        Else
            MsgBox6("Informe o parametro de Filial nº 630", MsgBoxStyle.Information)
            GoTo Sai
        End If
        '
        oParFil.FilCodEmpresa = CR77LibLogin.HSIS.CodEmpresa
        ' Branch parameter 1 holds the earliest allowed start of vínculo. When it is missing,
        ' dDtInicVinc stays Nothing.
        oParFil.FilNroFilial = iFilialResp
        oParFil.FilNroSequencial = 1
        oParFil.MontaSet()
        If oParFil.Retorno = 0 Then
            dDtInicVinc = oParFil.FilConteudoParam
            ' The first four characters give the year and the last two the month, and the day is
            ' forced to 01, so "202107" becomes 01/07/2021.
            DAno = Microsoft.VisualBasic.Left(dDtInicVinc, 4)
            DMes = Microsoft.VisualBasic.Right(dDtInicVinc, 2)
            DDia = "01"
            dDtInicVinc = Format6(Format6(DDia, "0#") & "/" & Format6(DMes, "0#") & "/" & Trim(Str(DAno)), "dd/mm/yyyy")
        End If

        ' Only range modes are checked against dDtInicVinc, and modes 1 and 8 pass through. A mode
        ' outside 2, 3 and 4 that fails the check stops without a message.
        If mTipoEvento = 1 Or mTipoEvento = 8 Then
        ElseIf IsDate6(txeDataInicial.FormattedText) Then
            ' Dates are compared as yyyy/mm/dd strings, whose text order matches date order:
            ' "2021/06/30" is less than "2021/07/01".
            If Format6(txeDataInicial.FormattedText, "yyyy/mm/dd") < Format6(dDtInicVinc, "yyyy/mm/dd") Then
                If mTipoEvento = 2 Then
                    MsgBox6("ATENÇÃO - O Evento S-2200 não pode ser gerado com data inferior a " & dDtInicVinc & "!", MsgBoxStyle.Critical, "Crítica")
                    GoTo Sai
                ElseIf mTipoEvento = 3 Then
                    MsgBox6("ATENÇÃO - O Evento S-2300 não pode ser gerado com data inferior a " & dDtInicVinc & "!", MsgBoxStyle.Critical, "Crítica")
                    GoTo Sai

                ElseIf mTipoEvento = 4 Then
                    MsgBox6("ATENÇÃO - O Evento S-2190 não pode ser gerado com data inferior a " & dDtInicVinc & "!", MsgBoxStyle.Critical, "Crítica")
                    GoTo Sai
                Else
                    GoTo Sai
                End If
            End If
        End If

        '
        '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        'O MINISTÉRIO DA ECONOMIA DISPONIBILIZA O AMBIENTE DE PRODUÇÃO RESTRITA
        'ONDE CONSTARÃO OS VÍNCULOS DE TESTES. ESSE AMBIENTE É CAPAZ DE SUPORTAR APENAS 1000 VÍNCULOS.
        'O PARÂMETRO DE FILIAL 630 DEFINE O AMBIENTE UTILIZADO.
        'NÃO DEVEMOS ULTRAPASSAR O LIMITE DE 1000 VÍNCULOS NO AMBIENTE DE PRODUÇÃO RESTRITA, POIS INEXORÁVELMENTE ISSO CAUSARÁ PROBLEMAS DE RECEPÇÃO NA RECEITA, COM MOTIVO DE JÁ CONSTAREM MATRÍCULAS IGUAIS NO CNIS.
        '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++

        If Val(iIdentifAmbiente) = 2 Then
            ' In the restricted environment, lQtVinc receives the current number of vínculos; the
            ' Boolean result goes to fRetif, which is overwritten before it is read.
            fRetif = CR77Lib.oModObj.CR_f77GetNroVinculos(CR77LibLogin.HSIS.CodEmpresa, CInt(Val(iIdentifAmbiente)), lQtVinc)
            If mTipoEvento = 1 Then
                ' Mode 1 asks whether to cancel when the count is from 901 to 999, with No as the
                ' default button. Every mode stops at 1000 or more.
                If lQtVinc > 900 And lQtVinc < 1000 Then
                    cMsgVinc = "Já constam na base de testes do ambiente restrito mais de 800 vínculos, caso a carga inicial"
                    cMsgVinc = cMsgVinc & " ocupe todos os 1000 vínculos admitidos pelo ambiente de teste restrito, mais nenhuma"
                    cMsgVinc = cMsgVinc & " admissão poderá ser realizada, a menos que vínculos sejam desligados."
                    cMsgVinc = cMsgVinc & "Cancela o processo?"
                    If MsgBox6(cMsgVinc, vbQuestion + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "Carga Inicial") = MsgBoxResult.Yes Then
                        GoTo Sai
                    End If
                ElseIf lQtVinc >= 1000 Then
                    cMsgVinc = "Já constam na base de testes do ambiente restrito 1000 vínculos, não sendo possível carregar mais "
                    cMsgVinc = cMsgVinc & " nenhum, a menos que vínculos sejam desligados."
                    MsgBox6(cMsgVinc, MsgBoxStyle.Information, "Carga Inicial")
                    GoTo Sai
                End If
            Else
                If lQtVinc >= 1000 Then
                    cMsgVinc = "Já constam na base de testes do ambiente restrito 1000 vínculos, não sendo possível admitir mais "
                    cMsgVinc = cMsgVinc & " nenhum, a menos que vínculos sejam desligados."
                    MsgBox6(cMsgVinc, MsgBoxStyle.Information, "Admissão")
                    GoTo Sai
                End If
            End If
            '
        End If
        '
        '
        'Conta o nº de filiais p/ o prog. indicador
        '
        oFilial.CodEmpresa = CR77LibLogin.HSIS.CodEmpresa
        ' A first pass over the enabled branches (Habilitado 9, TotalSet True) only counts them,
        ' so that each finished branch advances the bar by an equal share.
        oFilial.Habilitado = 9
        oFilial.TotalSet = True
        oFilial.MontaSet()
        iQt = 0
        Do While oFilial.Retorno = 0
            iQt += 1
            oFilial.LeProximo()
        Loop
        If iQt <> 0 Then
            ' With 4 branches dPercProg is 25, so the third finished branch reports 75. With no
            ' branches dPercProg stays 0 and the main loop body never runs.
            dPercProg = 100 / iQt
            iQtBx = 0
        End If
        '
        '
        lTotProc = 0
        ' The same branch set is reopened for the main loop. LeProximo at its bottom moves to the
        ' next branch, and the loop can also end at Exit Do or at the vínculo limit.
        oFilial.CodEmpresa = CR77LibLogin.HSIS.CodEmpresa
        oFilial.Habilitado = 9
        oFilial.TotalSet = True
        oFilial.MontaSet()
        Do While oFilial.Retorno = 0
            ' Each branch gets a new Command and so a fresh Parameters collection. ADO binds "?"
            ' markers by position, so parameters are appended in the order their markers appear:
            ' company, then categories, then person types.
            oCmdAlunos = New ADODB.Command
            oCmdAlunos.ActiveConnection = CR77LibLogin.HSIS.BDConexao
            oCmdAlunos.CommandType = ADODB.CommandTypeEnum.adCmdText
            sCommand = "SELECT mteCodPessoa, mteNroMatrExterno, mteNomeExtenso, TIPO_PESSOA.*"
            sCommand = sCommand & " FROM MATRICULA_EXTERNA, PESSOA_FUNC, PESSOA_PESS, TIPO_PESSOA"
            sCommand = sCommand & " WHERE mteCodEmpresa = ?"
            oCmdAlunos.Parameters.Append(oCmdAlunos.CreateParameter("", ADODB.DataTypeEnum.adVarChar, ADODB.ParameterDirectionEnum.adParamInput, 255, oFilial.CodEmpresa))
            ' Branch numbers and person codes come from Val and are therefore numeric; they are
            ' placed in the SQL text directly, while the text values travel as parameters.
            sCommand = sCommand & " AND mteNroFilial = " & oFilial.NroFilial
            sCommand = sCommand & " AND mteCodPessoa =  pesCodPessoa"
            sCommand = sCommand & " AND mteCodPessoa =  pfuCodPessoa"
            sCommand = sCommand & " AND pesTipoPessoa =  tppCodTipoPessoa"
            sCommand = sCommand & " AND mteCandidato = 0"
            ' The exclusion of mteUltSituacao '3' is dropped only in mode 1 when specific persons
            ' were chosen. An initial load can then include those persons whatever their last
            ' situation.
            If mTipoEvento <> 1 Or UBound(T_lCodPessoa) = 0 Then
                sCommand = sCommand & " AND mteUltSituacao <> '3'"
            End If
            '
            If lstDados.Item(0).SelCount > 0 Then
                ' The In list of selected branches is combined with the equality on the current
                ' branch. A branch that was not selected therefore returns no rows and falls
                ' straight to sai_bx.
                For iIndD = 1 To UBound(T_iNroFilial)
                    If iIndD = 1 Then
                        sCommand = sCommand & " AND mteNroFilial In (" & T_iNroFilial(iIndD)
                    Else
                        sCommand = sCommand & "," & T_iNroFilial(iIndD)
                    End If
                Next iIndD
                sCommand = sCommand & ")"
            End If
            '
            If lstDados.Item(1).SelCount > 0 Then
                For iIndD = 1 To UBound(T_iTipoCategoria)
                    If iIndD = 1 Then
                        sCommand = sCommand & " AND pfuCodLotacao In (?"
                    Else
                        sCommand = sCommand & ",?"
                    End If
                    ' One marker and one parameter per selected category, so two categories
                    ' produce " AND pfuCodLotacao In (?,?)" with two text parameters.
                    oCmdAlunos.Parameters.Append(oCmdAlunos.CreateParameter("", ADODB.DataTypeEnum.adVarChar, ADODB.ParameterDirectionEnum.adParamInput, 255, T_iTipoCategoria(iIndD)))
                Next iIndD
                sCommand = sCommand & ")"
            End If
            ' The person-type clause is built from T_iTpPessoa in every run, using either the
            ' selected entries or the whole list.
            For iIndD = 1 To UBound(T_iTpPessoa)
                If iIndD = 1 Then
                    sCommand = sCommand & " AND pesTipoPessoa In (?"
                Else
                    sCommand = sCommand & ",?"
                End If
                oCmdAlunos.Parameters.Append(oCmdAlunos.CreateParameter("", ADODB.DataTypeEnum.adVarChar, ADODB.ParameterDirectionEnum.adParamInput, 255, T_iTpPessoa(iIndD)))
            Next iIndD
            sCommand = sCommand & ")"
            '
            If lstDados.Item(3).SelCount > 0 Then
                ' Selected person codes narrow the query; the ORDER BY then keeps rows of a branch
                ' in person-code order.
                For iIndD = 1 To UBound(T_lCodPessoa)
                    If iIndD = 1 Then
                        sCommand = sCommand & " AND mteCodPessoa In (" & T_lCodPessoa(iIndD)
                    Else
                        sCommand = sCommand & "," & T_lCodPessoa(iIndD)
                    End If
                Next iIndD
                sCommand = sCommand & ")"
            End If
            sCommand = sCommand & " ORDER BY mteCodPessoa ASC"
            '
            oCmdAlunos.CommandText = sCommand
            ' When the result is empty, the code jumps to sai_bx, which still advances the
            ' progress bar for the branch.
            Alunos = oCmdAlunos.Execute()
            '
            If Alunos.EOF Then GoTo sai_bx
            '
            'Processa cada aluno com Situação não desligado (status nro '1' e '2')
            '
            Do While Not Alunos.EOF
                ' Each fetched row raises lQtVinc before any other check, including rows skipped
                ' later. Passing 1000 jumps to prox_filial, leaving both loops, and the summary is
                ' still written with the records saved so far.
                If Val(iIdentifAmbiente) = 2 Then
                    lQtVinc = lQtVinc + 1
                    If lQtVinc > 1000 Then
                        cMsgVinc = "Já constam na base de testes do ambiente restrito 1000 vínculos, não sendo possível carregar mais "
                        cMsgVinc = cMsgVinc & " nenhum, a menos que vínculos sejam desligados."
                        MsgBox6(cMsgVinc, MsgBoxStyle.Information, "Inclusão de Vínculos")
                        GoTo prox_filial
                    End If
                End If
                '
                lTotProc = lTotProc + 1
                '
                DoEvents6()
                '
                With F_LEGAIS.oCadPes
                    ' F_LEGAIS.oCadPes is loaded with the row's personal and functional data. Most
                    ' fields of both record types are read from it afterwards, so this load must
                    ' come first for each row.
                    .CR_iPessoaFisica = True
                    .CR_EEMCodEmpresa = oFilial.CodEmpresa
                    .CR_EEMCodPessoa = Alunos.Fields("mteCodPessoa").Value
                    .CR_BuscaDadosPessoais()
                    .CR_BuscaDadosFuncionais()
                    ' If the person is not found, the row is skipped, with a message unless the
                    ' application path ends in \PRJ.
                    If .CR_oRetorno <> 0 Then
                        If Microsoft.VisualBasic.Right(VisualBasic6_Support.App6.Path, 4) = "\PRJ" Then GoTo prox_vinc
                        MsgBox6("Colaborador inexistente no cadastro! " & Alunos.Fields("mteNroMatrExterno").Value & "-" & Alunos.Fields("mteNomeExtenso").Value & " (Cód.Pessoa: " & Alunos.Fields("mteCodPessoa").Value & ")", MsgBoxStyle.Critical, "Crítica")
                        '
                        GoTo prox_vinc
                    End If
                End With
                '
                'Resgata a data de admissão para ver se está dentro do
                'intervalo solicitado
                '
                iIndD = CR77Lib.oModObj.CR_f77BuscaTransfEntradaEmpresa(oFilial.CodEmpresa, oFilial.NroFilial, Alunos.Fields("mteCodPessoa").Value, sdt, sPesInicVinc, F_LEGAIS.oCadPes.CR_PFFESTpAdmissao, F_LEGAIS.oCadPes.CR_PFFESInicioVinculo)
                If Not IsDate6(sPesInicVinc) Then sPesInicVinc = F_LEGAIS.oCadPes.CR_PFUDtInicioContrato

                ' Modes 1 and 8 keep anyone whose start is on or before the reference date.
                If mTipoEvento = 1 Or mTipoEvento = 8 Then
                    'inclui todos os que foram admitidos até DataReferencia, independentemente dos desligados
                    If Format6(sPesInicVinc, "yyyy/mm/dd") > Format6(txeDataReferencia.FormattedText, "yyyy/mm/dd") Then GoTo prox_vinc
                Else
                    ' Range modes keep only starts inside the range, both ends included: for 01/04
                    ' to 30/04, a start on 30/04 is kept and one on 01/05 is skipped.
                    If Format6(sPesInicVinc, "yyyy/mm/dd") < Format6(txeDataInicial.FormattedText, "yyyy/mm/dd") Or Format6(sPesInicVinc, "yyyy/mm/dd") > Format6(txeDataFinal.FormattedText, "yyyy/mm/dd") Then GoTo prox_vinc
                End If
                '
                If Microsoft.VisualBasic.Right(VisualBasic6_Support.App6.Path, 4) = "\PRJ" Then
                Else
                    ' Outside a \PRJ application path, a worker must have an eSocial category. In
                    ' modes 1 and 2, the worker also needs an eSocial matricula other than "" or
                    ' "0". Failing either shows a message and skips the worker.
                    If mTipoEvento = 1 Or mTipoEvento = 2 Or mTipoEvento = 3 Or mTipoEvento = 4 Or mTipoEvento = 8 Then
                        If F_LEGAIS.oCadPes.CR_PFUESCodCateg = "" Then
                            MsgBox6("Colaborador sem categoria do eSocial preenchido no cadastro! " & Alunos.Fields("mteNroMatrExterno").Value & "-" & Alunos.Fields("mteNomeExtenso").Value & " (Cód.Pessoa: " & Alunos.Fields("mteCodPessoa").Value & ")!  Execute o Saneamento de Informações Cadastrais.", MsgBoxStyle.Critical, "Crítica")
                            GoTo prox_vinc
                        End If
                    End If

                    '
                    'Verifica se colaborador sem Matrícula eSocial
                    '
                    If mTipoEvento = 1 Or mTipoEvento = 2 Then
                        If CR77Lib.oModObj.CR_f77GetMatrESocial(Alunos.Fields("mteCodPessoa").Value) = "0" Or CR77Lib.oModObj.CR_f77GetMatrESocial(Alunos.Fields("mteCodPessoa").Value) = "" Then
                            MsgBox6("Colaborador sem matrícula para o eSocial! " & Alunos.Fields("mteNroMatrExterno").Value & "-" & Alunos.Fields("mteNomeExtenso").Value & " (Cód.Pessoa: " & Alunos.Fields("mteCodPessoa").Value & ")!", MsgBoxStyle.Critical, "Crítica")
                            GoTo prox_vinc
                        End If
                    End If
                End If

                ' The worker's GPS code must exist for the company; its recolhimento type then
                ' decides the place-of-work inscription.
                With Me.oGRPS
                    .CodEmpresa = CR77LibLogin.HSIS.CodEmpresa
                    .CodGRPS = F_LEGAIS.oCadPes.CR_PFUCodGRPS
                    .TpAcesso = 1
                    .MontaSet()
                    ' A missing GPS skips the worker, with a message unless the path ends in \PRJ.
                    If .Retorno <> 0 Then
                        If Microsoft.VisualBasic.Right(VisualBasic6_Support.App6.Path, 4) = "\PRJ" Then GoTo prox_vinc
                        MsgBox6("GPS inexistente para o colaborador no cadastro! " & Alunos.Fields("mteNroMatrExterno").Value & "-" & Alunos.Fields("mteNomeExtenso").Value & " (Cód.Pessoa: " & Alunos.Fields("mteCodPessoa").Value & ")", MsgBoxStyle.Critical, "Crítica")

                        GoTo prox_vinc
                    End If
                End With
                '
                cTipoRecolhimento = Me.oGRPS.ESTipoRecolhimento & ""
                '
                Select Case Val(cTipoRecolhimento)
                    'recolhimento da GPS pela Empresa Matriz/Filial
                    Case 1, 2, 8, 9, 10, 90, 91
                        ' Types 1, 2, 8, 9, 10, 90 and 91 use the current branch's CNPJ with
                        ' inscription type "1".
                        cTipoEmpresaTom = "1"
                        cNrEmpresaTom = Me.oFilial.CGCCompleto
                    'CEI p/ recolhimento
                    Case 3
                        ' Type 3 uses the CEI held on the GPS, with inscription type "4".
                        cTipoEmpresaTom = "4"
                        cNrEmpresaTom = Me.oGRPS.CodCEIRecolhCEI
                    'Outra Empresa pela GPS
                    Case 4, 5, 6
                        ' Types 4 to 6 keep the branch CNPJ as place of work and put the tomador's
                        ' CNPJ ("1") or CPF ("2") in sTpMatrCtrl and sNrMatrCtrl for the
                        ' service-taker fields.
                        cTipoEmpresaTom = "1"
                        cNrEmpresaTom = Me.oFilial.CGCCompleto
                        If Me.oGRPS.ESTipoEmpresaTomador = "1" Then
                            sTpMatrCtrl = "1"
                            sNrMatrCtrl = Me.oGRPS.CodCgcTomador
                        Else
                            sTpMatrCtrl = "2"
                            sNrMatrCtrl = Me.oGRPS.ESCPFTomador
                        End If
                    ' Types 7 and 11 use the tomador's CPF as inscription type "2".
                    Case 7, 11
                        cTipoEmpresaTom = "2"
                        cNrEmpresaTom = Me.oGRPS.ESCPFTomador
                    ' Types 21 to 24 use the CAEPF of the GPS as inscription type "3".
                    Case 21, 22, 23, 24
                        cTipoEmpresaTom = "3"
                        cNrEmpresaTom = Me.oGRPS.CodCAEPF
                    ' Any other type, including an empty one that Val turns into 0, skips the
                    ' worker without a message.
                    Case Else
                        GoTo prox_vinc
                End Select
                '
                With oEsoS2100
                    'Limpa Propriedades do evento para nova Inclusão
                    pLimpaPropriedades()
                    ' Every worker record of the run carries the same DataChave and HoraChave, and
                    ' the summary entry at the end is titled with them.
                    .DataGeracao = CStr(DataChave) 'Formata Data de geração do Resumo do Log de Eventos (S-2200)
                    .HoraGeracao = HoraChave 'Formata Hora de geração do Resumo do Log de Eventos (S-2200)
                    .CodEmpresa = oFilial.CodEmpresa
                    .NroFilial = oFilial.NroFilial
                    .cpfTrab = F_LEGAIS.oCadPes.CR_PFICPFNumeroDigito

                    ' Categories 901, 903 and 904 send an empty NIS; all others send the PIS
                    ' number with its check digit.
                    Select Case F_LEGAIS.oCadPes.CR_PFUESCodCateg
                        Case "901", "903", "904"
                            .nisTrab = ""
                        Case Else
                            .nisTrab = F_LEGAIS.oCadPes.CR_PFIPISNumeroDigito
                    End Select

                    .CodPessoa = Alunos.Fields("mteNroMatrExterno").Value
                    ' The identification key is the person code followed by "_1", so person 345
                    ' gives "345_1"; dependents reuse the same key.
                    .chvIdentificacao = Alunos.Fields("mteCodPessoa").Value & "_1"
                    ' iNR 1 uses the external registration number, and 2 uses the register number
                    ' from the functional data.
                    If iNR = 1 Then
                        .matricula = Alunos.Fields("mteNroMatrExterno").Value
                    ElseIf iNR = 2 Then
                        .matricula = F_LEGAIS.oCadPes.CR_PFFNroRegistro
                    Else
                        If iNR = 3 Then
                            ' iNR 3 joins the company code with the person code padded to twelve
                            ' digits, so person 345 contributes 000000000345. Any other value uses
                            ' the eSocial matricula lookup.
                            .matricula = oFilial.CodEmpresa + Format6(Alunos.Fields("mteCodPessoa").Value, "000000000000")
                        Else
                            .matricula = CR77Lib.oModObj.CR_f77GetMatrESocial(Alunos.Fields("mteCodPessoa").Value)
                        End If
                    End If
                    ' Prefixing 0 turns a Null column into "0" instead of raising an error, and a
                    ' value such as 5 becomes "05". ESTipoCategoria is later compared with 5, 6
                    ' and 8.
                    .ESTipoCategoria = 0 & Alunos.Fields("tppESTipoCategoria").Value
                    .ESTipoVinculo = 0 & Alunos.Fields("tppESTipoVinculo").Value
                    ' Initial loads send no interval and date the record by the reference date;
                    ' range modes store both ends and use the final date.
                    If mTipoEvento = 1 Or mTipoEvento = 8 Then
                        .DtInicioIntervGeracao = ""
                        .DtFinalIntervGeracao = ""
                        .DtGeracao = txeDataReferencia.FormattedText
                    Else
                        .DtInicioIntervGeracao = txeDataInicial.FormattedText
                        .DtFinalIntervGeracao = txeDataFinal.FormattedText
                        .DtGeracao = txeDataFinal.FormattedText
                    End If
                    .IndExportacao = "S" 'A gerar
                    .Exportado = "" 'Transmitido
                    ' Modes 1 and 2 both produce S-2200, modes 3 and 8 both produce S-2300, and
                    ' mode 4 produces S-2190.
                    If mTipoEvento = 1 Then
                        .Evento = "S-2200"
                    ElseIf mTipoEvento = 2 Then
                        .Evento = "S-2200"
                    ElseIf mTipoEvento = 3 Then
                        .Evento = "S-2300"
                    ElseIf mTipoEvento = 4 Then
                        .Evento = "S-2190"
                    ElseIf mTipoEvento = 8 Then
                        .Evento = "S-2300"
                    End If
                    .versao = ""
                    ' BuscaRetificacao runs after the key fields above are set. When it returns
                    ' True, sNroRecibo holds the receipt that is sent with a rectification.
                    fRetif = .BuscaRetificacao(sNroRecibo, "")
                    If fRetif Then
                        ' In modes 2 and 3, an existing record counts only when .DtGeracao, as
                        ' left after BuscaRetificacao, falls in the same month and year as the
                        ' final date. Otherwise the worker is treated as new.
                        If mTipoEvento = 2 Or mTipoEvento = 3 Then
                            '
                            'Verifica se data de geração está dentro da competência
                            '
                            If DateAndTime.Month(CDate(.DtGeracao)) <> DateAndTime.Month(CDate(txeDataFinal.FormattedText)) Or DateAndTime.Year(CDate(.DtGeracao)) <> DateAndTime.Year(CDate(txeDataFinal.FormattedText)) Then
                                sNroRecibo = ""
                                fRetif = False
                            End If
                        End If
                        ' After an existing record is found, DtGeracao is set back to the screen
                        ' date for every mode.
                        If mTipoEvento = 1 Or mTipoEvento = 8 Then
                            .DtGeracao = txeDataReferencia.FormattedText
                        Else
                            .DtGeracao = txeDataFinal.FormattedText
                        End If
                    End If
                    ' With opRet_000 chosen, workers that already have a record are skipped;
                    ' otherwise the record is a rectification (2) carrying the receipt.
                    If fRetif = True Then
                        If opRet_000.Value Then
                            GoTo prox_vinc
                        Else
                            .indRetificacao = 2 'Retificação
                            .nrRecibo = sNroRecibo
                        End If
                    Else
                        ' With opRet_001 chosen, workers without an earlier record are skipped;
                        ' otherwise the record is original (1) with an empty receipt.
                        If opRet_001.Value Then
                            GoTo prox_vinc
                        Else
                            .indRetificacao = 1 'Original
                        End If
                        .nrRecibo = ""
                    End If
                    ' tpAmb is the branch parameter 630 value; verProc joins a fixed prefix with
                    ' the system version.
                    .tpAmb = iIdentifAmbiente
                    .procEmi = 1
                    .verProc = "Humanus_" & CR77LibLogin.HSIS.VERSAO
                    .tpInscricao = Val(sTipoEmpresa)
                    ' The employer inscription is derived from tpInscricao, the legal nature from
                    ' branch parameter 20, and sNrInEmpresa.
                    .nrInscricao = CR77Lib.ESO_NrInsc_NatJur(ByVal6(.tpInscricao), Val(sNatJuridica), sNrInEmpresa)
                    ' Free-text fields go through ESO_Valida_Texto with the length limit of each
                    ' field, such as 70 for names, 80 for street and 60 for district.
                    .nomeTrab = CR77Lib.ESO_Valida_Texto(ByVal6(F_LEGAIS.oCadPes.CR_EEMNomeExtenso), 70)
                    ' A worker sex of "0" maps to F and anything else to M; dependents below use
                    ' "1" for F instead.
                    .Sexo = If(F_LEGAIS.oCadPes.CR_PFISexo = "0", "F", "M")
                    ' Race, marital status, education and nationality are translated through
                    ' CR_fGetCodPteCarac, with a table name as the first argument; Val turns an
                    ' empty translation into 0.
                    .RacaCor = Val(CR77Lib.oModObj.CR_fGetCodPteCarac("RACACOR", ByVal6(F_LEGAIS.oCadPes.CR_PFFRacaCor), 0))
                    .EstadoCivil = Val(CR77Lib.oModObj.CR_fGetCodPteCarac("ESTCIVIL", ByVal6(F_LEGAIS.oCadPes.CR_PFIEstadoCivil), 0))
                    .grauInstrucao = Val(CR77Lib.oModObj.CR_fGetCodPteCarac("GRAUINST", ByVal6(F_LEGAIS.oCadPes.CR_PFIGrauInstrucao), 1))
                    .nmSoc = CR77Lib.ESO_Valida_Texto(ByVal6(F_LEGAIS.oCadPes.CR_pfiNomeSocial), 70)
                    .dtNascto = F_LEGAIS.oCadPes.CR_PFIDataNascimento
                    .paisNascto = CR77Lib.ESO_Valida_Texto(ByVal6(F_LEGAIS.oCadPes.CR_PFIESNascCodPaisNascto), 3)
                    .paisNacionalidade = CR77Lib.ESO_Valida_Texto(CR77Lib.oModObj.CR_fGetCodPteCarac("NACIONAL", ByVal6(F_LEGAIS.oCadPes.CR_PFINacionalidade), 0), 3)
                    ' Residents in Brazil (CR_PESESResidExterior 0) get the Brazilian address
                    ' fields filled and the foreign ones emptied.
                    If F_LEGAIS.oCadPes.CR_PESESResidExterior = 0 Then
                        .tpLogradouroEndBR = CR77Lib.ESO_Valida_Texto(CR77Lib.oModObj.CR_fGetCodPteCarac("TPLOGRAD", ByVal6(F_LEGAIS.oCadPes.CR_PESESEndTpLogradouro), 0), 4)
                        .descLogradouroEndBR = CR77Lib.ESO_Valida_Texto(ByVal6(F_LEGAIS.oCadPes.CR_PESEndRua), 80)
                        .nrLogradouroEndBR = CR77Lib.ESO_Valida_Texto(ByVal6(F_LEGAIS.oCadPes.CR_PESEndNumero), 10)
                        .complementoEndBR = CR77Lib.ESO_Valida_Texto(ByVal6(F_LEGAIS.oCadPes.CR_PESEndComplem), 30)
                        .bairroEndBR = CR77Lib.ESO_Valida_Texto(ByVal6(F_LEGAIS.oCadPes.CR_PESEndBairro), 60)
                        .cepEndBR = F_LEGAIS.oCadPes.CR_PESEndCEP
                        .codMunicipioEndBR = F_LEGAIS.oCadPes.CR_PESESEndCodMunicipio
                        .ufEndBR = CR77Lib.ESO_Valida_Texto(ByVal6(F_LEGAIS.oCadPes.CR_PESEndEstado), 2)
                        '
                        .paisResidenciaEndExt = ""
                        .descLogradouroEndExt = ""
                        .nrLogradouroEndExt = ""
                        .complementoEndExt = ""
                        .bairroEndExt = ""
                        .nomeCidadeEndExt = ""
                        .codPostalEndExt = ""
                        '
                    Else
                        ' Residents abroad get the foreign fields filled and every Brazilian field
                        ' emptied, so only one address group ever carries data.
                        .paisResidenciaEndExt = CR77Lib.ESO_Valida_Texto(ByVal6(F_LEGAIS.oCadPes.CR_PESESExtPaisResidencia), 3)
                        .descLogradouroEndExt = CR77Lib.ESO_Valida_Texto(ByVal6(F_LEGAIS.oCadPes.CR_PESESExtDescLogradouro), 80)
                        .nrLogradouroEndExt = CR77Lib.ESO_Valida_Texto(ByVal6(F_LEGAIS.oCadPes.CR_PESESExtNrLogradouro), 10)
                        .complementoEndExt = CR77Lib.ESO_Valida_Texto(ByVal6(F_LEGAIS.oCadPes.CR_PESESExtComplemento), 30)
                        .bairroEndExt = CR77Lib.ESO_Valida_Texto(ByVal6(F_LEGAIS.oCadPes.CR_PESESExtBairro), 60)
                        .nomeCidadeEndExt = CR77Lib.ESO_Valida_Texto(ByVal6(F_LEGAIS.oCadPes.CR_PESESExtNomeCidade), 50)
                        .codPostalEndExt = CR77Lib.ESO_Valida_Texto(ByVal6(F_LEGAIS.oCadPes.CR_PESESExtCodPostal), 10)
                        '
                        .tpLogradouroEndBR = ""
                        .descLogradouroEndBR = ""
                        .nrLogradouroEndBR = ""
                        .complementoEndBR = ""
                        .bairroEndBR = ""
                        .cepEndBR = ""
                        .codMunicipioEndBR = ""
                        .ufEndBR = ""
                    End If
                    .tmpResid = F_LEGAIS.oCadPes.CR_PFIESEstrTmpResid
                    ' Foreigner classification codes 0, 4, 5, 9, 10, 11 and 12 map to 0 through 6
                    ' in that order; any other code, including an unset one, becomes 7.
                    Select Case F_LEGAIS.oCadPes.CR_PFIESEstrClassifCond
                        Case 0
                            .classTrabEstrang = 0
                        Case 4
                            .classTrabEstrang = 1
                        Case 5
                            .classTrabEstrang = 2
                        Case 9
                            .classTrabEstrang = 3
                        Case 10
                            .classTrabEstrang = 4
                        Case 11
                            .classTrabEstrang = 5
                        Case 12
                            .classTrabEstrang = 6
                        Case Else
                            .classTrabEstrang = 7
                    End Select
                    ' Each disability flag equal to 1 becomes "S", and any other value becomes
                    ' "N".
                    .defMotoraInfoDefic = If(F_LEGAIS.oCadPes.CR_PFIESDeficDeMotora = 1, "S", "N")
                    .defVisualInfoDefic = If(F_LEGAIS.oCadPes.CR_PFIESDeficDeVisual = 1, "S", "N")
                    .defAuditivaInfoDefic = If(F_LEGAIS.oCadPes.CR_PFIESDeficDeAuditiva = 1, "S", "N")
                    .defMentalInfoDefic = If(F_LEGAIS.oCadPes.CR_PFIESDeficDeMental = 1, "S", "N")
                    .defIntelectualInfoDefic = If(F_LEGAIS.oCadPes.CR_PFIESDeficDeIntelectual = 1, "S", "N")
                    .reabilitacaoInfoDefic = If(F_LEGAIS.oCadPes.CR_PFIESDeficReabilitado = 1, "S", "N")
                    .ObservacaoInfoDefic = CR77Lib.ESO_Valida_Texto(ByVal6(F_LEGAIS.oCadPes.CR_PFIESDeficObservacao), 255)
                    .fonePrincipalContato = CR77Lib.ESO_Valida_Texto(ByVal6(F_LEGAIS.oCadPes.CR_PESTelefone), 13)
                    .foneAlternativoContato = ""
                    .emaiPrincipalContato = CR77Lib.ESO_Valida_Texto(ByVal6(F_LEGAIS.oCadPes.CR_PESEmail), 60)
                    .emaiAlternativoContato = ""
                    ' Contract data is sent only in modes 1, 2 and 4, and contract type 1 gets no
                    ' end date.
                    If mTipoEvento = 1 Or mTipoEvento = 2 Or mTipoEvento = 4 Then
                        .DtAdmissao = F_LEGAIS.oCadPes.CR_PFUDtInicioContrato
                        .TpContrato = Val(CR77Lib.oModObj.CR_fGetTipoContrESocial(F_LEGAIS.oCadPes.CR_PFUTipoContrato))
                        If .TpContrato = 1 Then
                            'Campo preenchido apenas em caso de Contrato por Prazo Determinado (tpContr = 2)
                            .dtTermino = ""
                        Else
                            ' For other contract types, the end date is kept when sdt is on or
                            ' before it. Otherwise the extension date is tried under the same
                            ' test. Failing both, the contract is sent as type 1 with no end date.
                            ' Example: end 31/03, extension 30/06 and sdt 30/04 give dtTermino
                            ' 30/06.
                            If IsDate6(F_LEGAIS.oCadPes.CR_PFUDtTerminoContrato) Then
                                If DateDiff6("d", F_LEGAIS.oCadPes.CR_PFUDtTerminoContrato, sdt) <= 0 Then
                                    .dtTermino = F_LEGAIS.oCadPes.CR_PFUDtTerminoContrato
                                Else
                                    If IsDate6(F_LEGAIS.oCadPes.CR_PFUDtTermProrrogContr) Then
                                        If DateDiff6("d", F_LEGAIS.oCadPes.CR_PFUDtTermProrrogContr, sdt) <= 0 Then
                                            .dtTermino = F_LEGAIS.oCadPes.CR_PFUDtTermProrrogContr
                                        Else
                                            .TpContrato = 1
                                            .dtTermino = ""
                                        End If
                                    Else
                                        .TpContrato = 1
                                        .dtTermino = ""
                                    End If
                                End If
                            Else
                                If IsDate6(F_LEGAIS.oCadPes.CR_PFUDtTermProrrogContr) Then
                                    If DateDiff6("d", F_LEGAIS.oCadPes.CR_PFUDtTermProrrogContr, sdt) <= 0 Then
                                        .dtTermino = F_LEGAIS.oCadPes.CR_PFUDtTermProrrogContr
                                    Else
                                        .TpContrato = 1
                                        .dtTermino = ""
                                    End If
                                Else
                                    .TpContrato = 1
                                    .dtTermino = ""
                                End If
                            End If
                        End If
                    End If
                    ' The salary fields come from the functional data. The variable-salary text is
                    ' cut to 999 characters, and the three continuation fields are emptied.
                    .codCateg = F_LEGAIS.oCadPes.CR_PFUESCodCateg
                    .vlrSalFixo = F_LEGAIS.oCadPes.CR_PFFValorSalario
                    .unidSalFixo = CR77Lib.oModObj.CR_fGetTipoSalESocial(F_LEGAIS.oCadPes.CR_PFUTipoSalario)
                    .descSalVariavel = CR77Lib.ESO_Valida_Texto(CR77Lib.oModObj.CR_fGetDescrCarac("TIPOSAL", ByVal6(F_LEGAIS.oCadPes.CR_PFFESUnidSalVariavel)), 999)
                    .descSalVariavel1 = ""
                    .descSalVariavel2 = ""
                    .descSalVariavel3 = ""
                    .natAtividade = F_LEGAIS.oCadPes.CR_PFFESNatAtividade
                    .tpRegimeTrab = F_LEGAIS.oCadPes.CR_PFFESTpRegimeTrab
                    .tpRegimePrev = F_LEGAIS.oCadPes.CR_PFFESTpRegimePrev
                    .nmCargo = CR77Lib.oModObj.CR_f77GetNomeCargo(CR77LibLogin.HSIS.CodEmpresa, F_LEGAIS.oCadPes.CR_PFFCodCargo)
                    .CBOCargo = CR77Lib.oModObj.CR_f76GetCodCBO(CR77LibLogin.HSIS.CodEmpresa, F_LEGAIS.oCadPes.CR_PFFCodCargo, "0")
                    ' Only work regime 2 sends a cargo entry date, found by external registration
                    ' and cargo code.
                    If .tpRegimeTrab = 2 Then
                        .dtIngrCargo = CR77Lib.oModObj.CR_f77GetDataIngressoCargo(ByVal6(Alunos.Fields("mteNroMatrExterno").Value), ByVal6(F_LEGAIS.oCadPes.CR_PFFCodCargo))
                    Else
                        .dtIngrCargo = ""
                    End If
                    '
                    'Busca funcao corrente na data de geração do evento e não a corrente do sistema
                    '
                    fGetDataAltHistCargoSalarioGratif(ByVal6(Alunos.Fields("mteCodPessoa").Value), dt1, dDtHistCargTabGrat, cCodCargoRetorno, 1, iQualOcorr, sDescrCodFunc, cCodSindicFunc, cDescrSindicFunc)
                    ' The function name and CBO are taken from the sindicate description and code
                    ' filled by the history lookup for dt1.
                    .nmFuncao = cDescrSindicFunc
                    .CBOFuncao = cCodSindicFunc
                    '
                    .acumCargo = CR77Lib.oModObj.CR_f76GetAcumCargo(CR77LibLogin.HSIS.CodEmpresa, F_LEGAIS.oCadPes.CR_PFFCodCargo)
                    ' cadIni is "S" only in the initial-load modes 1 and 8.
                    If mTipoEvento = 1 Or mTipoEvento = 8 Then
                        .cadIni = "S"
                    Else
                        .cadIni = "N"
                    End If
                    If mTipoEvento = 1 Or mTipoEvento = 8 Then
                        cmotiAfast = ""
                        ' cmotiAfast is emptied first, so a worker without an absence at dt1 does
                        ' not carry the previous worker's reason. The rescission date is sent
                        ' alongside.
                        Call pSePessTemAfast(Alunos.Fields("mteCodPessoa").Value, dt1, cDtIniAfast, cmotiAfast)
                        .CodMotAfast = cmotiAfast
                        .dtIniAfast = cDtIniAfast
                        .dtDeslig = F_LEGAIS.oCadPes.CR_PFFDtRescisao
                    End If
                    '
                    If mTipoEvento = 1 Or mTipoEvento = 2 Or mTipoEvento = 3 Or mTipoEvento = 8 Then
                        ' The judicial process number is sent in every mode except 4.
                        .nrProcJud = CR77Lib.ESO_Valida_Texto(ByVal6(F_LEGAIS.oCadPes.CR_pffESNrProcJudEstat), 20)
                    End If

                    ' Modes 1 and 2 fill the employee-contract block. The ElseIf further down
                    ' handles modes 3 and 8, so mode 4 gets neither block.
                    If mTipoEvento = 1 Or mTipoEvento = 2 Then
                        'Verifica se a pessoa possui cota PNE
                        fRetif = CR77Lib.oModObj.CR_f77CotaPNEBusca(Alunos.Fields("mteCodPessoa").Value, cCota)
                        ' infoCota is "S" only when the PNE lookup leaves cCota as "1".
                        .infoCota = If(cCota = "1", "S", "N")

                        .mesdataBase = CR77Lib.oModObj.CR_f77GetMesDataBase(F_LEGAIS.oCadPes.CR_PFFCodSindicato)
                        .cnpjSindCategProf = CR77Lib.ESO_Valida_Texto(CR77Lib.oModObj.CR_fGetCNPJSind(ByVal6(F_LEGAIS.oCadPes.CR_PFFCodSindicato)), 14)

                        ' The FGTS option date is sent only when it is a valid date, and is empty
                        ' otherwise.
                        If IsDate6(F_LEGAIS.oCadPes.CR_PFFFGTSDataOpcao) Then
                            .dtOpcaoFGTS = F_LEGAIS.oCadPes.CR_PFFFGTSDataOpcao
                        Else
                            .dtOpcaoFGTS = ""
                        End If

                        .tpAdmissao = F_LEGAIS.oCadPes.CR_PFFESTpAdmissao
                        .indAdmissao = F_LEGAIS.oCadPes.CR_PFFESIndAdmissao
                        .tpRegimeJor = F_LEGAIS.oCadPes.CR_PFFESTpRegimeJor
                        .hipLeg = F_LEGAIS.oCadPes.CR_PFFESmotivoContratacao
                        .justContr = CR77Lib.ESO_Valida_Texto(ByVal6(F_LEGAIS.oCadPes.CR_pffESJustifContr), 999)
                        ' The service-taker inscription starts from the values set for
                        ' recolhimento types 4 to 6. A non-blank linked-establishment number in
                        ' the worker's record replaces both the type and the number.
                        .tpInscrTomaServ = Val(sTpMatrCtrl)
                        .nrInscrTomaServ = CR77Lib.ESO_Valida_Texto(sNrMatrCtrl, 14)
                        If Trim(F_LEGAIS.oCadPes.CR_pffESNrInscrEstabVinc) <> "" Then
                            .tpInscrTomaServ = F_LEGAIS.oCadPes.CR_pffESTpInscrEstabVinc
                            .nrInscrTomaServ = F_LEGAIS.oCadPes.CR_pffESNrInscrEstabVinc
                        End If
                        .cpfTrabSubstituidoTemp = CR77Lib.ESO_Valida_Texto(ByVal6(F_LEGAIS.oCadPes.CR_PFFEScpfSubstituido), 11)
                        ' The apprentice inscription type is sent only when a number exists, and
                        ' is 0 otherwise.
                        .tpInscrAprend = If(F_LEGAIS.oCadPes.CR_pffESTAprdNrInscr <> "", F_LEGAIS.oCadPes.CR_pffESTAprdTpInscr, 0)
                        .nrInscrAprend = F_LEGAIS.oCadPes.CR_pffESTAprdNrInscr
                        .tpProvEstat = F_LEGAIS.oCadPes.CR_PFFESTpProvim
                        .dtExercicioEstat = F_LEGAIS.oCadPes.CR_PFFESDtExercicio
                        .tpPlanRP = F_LEGAIS.oCadPes.CR_pffESTTpPlanRP
                        .indTetoRGPS = If(F_LEGAIS.oCadPes.CR_PFFESIdTetoRegGeral = 1, "S", "N")
                        .indAbonoPerm = If(F_LEGAIS.oCadPes.CR_PFFESIdAbPerman = 1, "S", "N")
                        .dtIniAbono = F_LEGAIS.oCadPes.CR_PFFESDtAbPerman
                        ' clauAsseg is looked up only when the contract is not type 1. This check
                        ' comes after the end-date rules above, which may have switched TpContrato
                        ' to 1.
                        If .TpContrato <> 1 Then
                            .clauAsseg = CR77Lib.oModObj.CR_fGetTipoContrClauAsseg(F_LEGAIS.oCadPes.CR_PFUTipoContrato)
                        Else
                            .clauAsseg = ""
                        End If
                        .objDet = F_LEGAIS.oCadPes.CR_PFUESDesMotCtrPrazo
                        ' Categories other than 104 and 106 use the inscription chosen from the
                        ' recolhimento type, cut to 15 characters.
                        If .codCateg <> "104" And .codCateg <> "106" Then
                            .tpInscricaoLocTrab = cTipoEmpresaTom
                            .nrInscricaoLocTrab = CR77Lib.ESO_Valida_Texto(cNrEmpresaTom, 15)
                            .descCompLocTrab = ""
                        Else
                            ' Categories 104 and 106 take the work address from the CEI address on
                            ' the GPS record.
                            .tpLogradLocTrabDom = CR77Lib.ESO_Valida_Texto(CR77Lib.oModObj.CR_fGetCodPteCarac("TPLOGRAD", ByVal6(Me.oGRPS.CodTipoLogradouro), 0), 4)
                            .dscLogradLocTrabDom = CR77Lib.ESO_Valida_Texto(ByVal6(Me.oGRPS.EndRuaCEI), 80)
                            .nrLogradLocTrabDom = CR77Lib.ESO_Valida_Texto(ByVal6(Me.oGRPS.EndNumeroCEI), 10)
                            .complementoLocTrabDom = CR77Lib.ESO_Valida_Texto(ByVal6(Me.oGRPS.EndComplemCEI), 30)
                            .bairroLocTrabDom = CR77Lib.ESO_Valida_Texto(ByVal6(Me.oGRPS.EndBairroCEI), 60)
                            .cepLocTrabDom = Me.oGRPS.EndCEPCEI
                            .codMunicLocTrabDom = Me.oGRPS.CodMunIBGE
                            .ufLocTrabDom = CR77Lib.ESO_Valida_Texto(ByVal6(Me.oGRPS.EndEstadoCEI), 2)
                        End If
                        ' descrJornada is reset for each worker before the schedule is read.
                        descrJornada = ""
                        ' Work-hour regimes 1 and 4 load the worker's schedule.
                        If F_LEGAIS.oCadPes.CR_PFFESTpRegimeJor = 1 Or F_LEGAIS.oCadPes.CR_PFFESTpRegimeJor = 4 Then
                            With oHorar
                                .CodEmpresa = CR77Lib.P_EmpHorar
                                .CodHorario = F_LEGAIS.oCadPes.CR_PFFCodHorario
                                .CodGrupo = ""
                                .TotalSet = False
                                .MontaSet()
                                ' A missing schedule in regimes 1 and 4 skips the worker, with a
                                ' message unless the path ends in \PRJ.
                                If .Retorno <> 0 Then
                                    If Microsoft.VisualBasic.Right(VisualBasic6_Support.App6.Path, 4) = "\PRJ" Then GoTo prox_vinc
                                    MsgBox6("Horário inexistente para o colaborador no cadastro! " & Alunos.Fields("mteNroMatrExterno").Value & "-" & Alunos.Fields("mteNomeExtenso").Value & " (Cód.Pessoa: " & Alunos.Fields("mteCodPessoa").Value & ")", MsgBoxStyle.Critical, "Crítica")

                                    GoTo prox_vinc
                                End If
                            End With
                        Else
                            ' Other regimes load oHorar with an empty code, and whatever that
                            ' yields feeds the jornada type, part-time and night flags.
                            With oHorar
                                .CodEmpresa = CR77Lib.P_EmpHorar
                                .CodHorario = ""
                                .CodGrupo = ""
                                .TotalSet = False
                                .MontaSet()
                            End With
                        End If
                        descrJornada = "Horário: " & F_LEGAIS.oCadPes.CR_PFFCodHorario & "-" & oHorar.Descricao
                        .qtdHorasTF = 0
                        ' Weekly hours come from info item 1 of the schedule's group, found from
                        ' the schedule code, and are formatted with two decimals, so 44 becomes 44
                        ' with two zero decimals.
                        cCodGrupoHorario = CR77Lib.oModObj.CR_f76GetCodGrupoHorario(CR77Lib.P_EmpHorar, F_LEGAIS.oCadPes.CR_PFFCodHorario)
                        dQtdHorasSemanais = CR77Lib.oModObj.CR_f76GetInfGrupoHorario(CR77Lib.P_EmpHorar, cCodGrupoHorario, 1)
                        .qtdHorasTF = Format6(dQtdHorasSemanais, "#0.00")
                        .tpJornadaTF = oHorar.ESTipoJornada
                        .tmpParc = oHorar.TipoJornada
                        .horNoturno = IIf(oHorar.ESHorNoturno = 1, "S", "N")
                        ' sMontaDescrJornada runs after descrJornada holds the schedule code and
                        ' description.
                        sMontaDescrJornada()
                        ' The jornada text is split at positions 1, 256, 511 and 766, the last
                        ' piece limited to 233 characters, so at most 998 characters are sent.
                        .dscJorn1 = Microsoft.VisualBasic.Left(descrJornada, 255)
                        .dscJorn2 = Mid(descrJornada, 256, 255)
                        .dscJorn3 = Mid(descrJornada, 511, 255)
                        .dscJorn4 = Mid(descrJornada, 766, 233)
                        .nrProcJudAlvJud = CR77Lib.ESO_Valida_Texto(ByVal6(F_LEGAIS.oCadPes.CR_PFFESProcJud), 20)
                        .obsContrTrab0 = ""
                        .obsContrTrab1 = ""
                        .obsContrTrab2 = ""
                        .obsContrTrab3 = ""
                        .obsContrTrab4 = ""
                        .obsContrTrab5 = ""
                        .obsContrTrab6 = ""
                        .obsContrTrab7 = ""
                        .obsContrTrab8 = ""
                        .obsContrTrab9 = ""
                        .obsContrTrab10 = ""
                        .obsContrTrab11 = ""
                        .obsContrTrab12 = ""
                        .obsContrTrab13 = ""
                        .obsContrTrab14 = ""
                        .obsContrTrab15 = ""
                        .obsContrTrab16 = ""
                        .obsContrTrab17 = ""
                        .obsContrTrab18 = ""
                        .obsContrTrab19 = ""
                        .obsContrTrab20 = ""
                        ' When company parameter 7 is "S", the contract observation and the
                        ' toxicology exam history are joined with two spaces and trimmed. The
                        ' result is spread over 21 fields of 255 characters; the last starts at
                        ' 5101, so text beyond 5355 characters is dropped. Otherwise all 21 fields
                        ' stay empty.
                        If CR77Lib.oModObj.CR_f77GetParamEmpESocial(CR77LibLogin.HSIS.CodEmpresa, 7) = "S" Then
                            sHistExam = ""
                            sHistExam = sHistExam + F_LEGAIS.oCadPes.CR_PFUObservacao
                            sHistExam = sHistExam & Space(2) & CR77Lib.oModObj.CR_f77GetHistExamToxic(Alunos.Fields("mteCodPessoa").Value)
                            sHistExam = Trim(sHistExam)
                            .obsContrTrab0 = Microsoft.VisualBasic.Left(sHistExam, 255)
                            .obsContrTrab1 = Mid(sHistExam, 256, 255)
                            .obsContrTrab2 = Mid(sHistExam, 511, 255)
                            .obsContrTrab3 = Mid(sHistExam, 766, 255)
                            .obsContrTrab4 = Mid(sHistExam, 1021, 255)
                            .obsContrTrab5 = Mid(sHistExam, 1276, 255)
                            .obsContrTrab6 = Mid(sHistExam, 1531, 255)
                            .obsContrTrab7 = Mid(sHistExam, 1786, 255)
                            .obsContrTrab8 = Mid(sHistExam, 2041, 255)
                            .obsContrTrab9 = Mid(sHistExam, 2296, 255)
                            .obsContrTrab10 = Mid(sHistExam, 2551, 255)
                            .obsContrTrab11 = Mid(sHistExam, 2806, 255)
                            .obsContrTrab12 = Mid(sHistExam, 3061, 255)
                            .obsContrTrab13 = Mid(sHistExam, 3316, 255)
                            .obsContrTrab14 = Mid(sHistExam, 3571, 255)
                            .obsContrTrab15 = Mid(sHistExam, 3826, 255)
                            .obsContrTrab16 = Mid(sHistExam, 4081, 255)
                            .obsContrTrab17 = Mid(sHistExam, 4336, 255)
                            .obsContrTrab18 = Mid(sHistExam, 4591, 255)
                            .obsContrTrab19 = Mid(sHistExam, 4846, 255)
                            .obsContrTrab20 = Mid(sHistExam, 5101, 255)
                        End If
                        '
                        sMontaListaTreinamentos(Alunos.Fields("mteCodPessoa").Value)
                        '
                        .codTreiCap1 = Microsoft.VisualBasic.Left(sListaTreinam, 255)
                        ' The training list from sMontaListaTreinamentos fills two 255-character
                        ' fields, so anything past 510 characters is not sent.
                        .codTreiCap2 = Mid(sListaTreinam, 256, 255)
                        ' The previous-employer inscription type follows the trimmed length: empty
                        ' gives 0, 14 or more characters give 1, and anything shorter gives 2 (an
                        ' 11-digit CPF gives 2).
                        If Len(Trim(F_LEGAIS.oCadPes.CR_PFFESCNPJEmpregadorAnterior)) = 0 Then
                            .tpInscAnt = 0
                        ElseIf Len(Trim(F_LEGAIS.oCadPes.CR_PFFESCNPJEmpregadorAnterior)) >= 14 Then
                            .tpInscAnt = 1
                        Else
                            .tpInscAnt = 2
                        End If
                        .cnpjEmpregadorAnterior = CR77Lib.ESO_Valida_Texto(ByVal6(F_LEGAIS.oCadPes.CR_PFFESCNPJEmpregadorAnterior), 14)
                        .dtInicioVinculoEmprAnterior = F_LEGAIS.oCadPes.CR_PFFESInicioVinculo
                        .matriculaEmpregadorAnterior = CR77Lib.ESO_Valida_Texto(ByVal6(F_LEGAIS.oCadPes.CR_PFFESMatriculaAnterior), 30)
                        .observacaoEmprAnterior = CR77Lib.ESO_Valida_Texto(ByVal6(F_LEGAIS.oCadPes.CR_PFFESObsVincAnterior), 255)
                        .cpfSubstituidoDom = CR77Lib.ESO_Valida_Texto(ByVal6(F_LEGAIS.oCadPes.CR_PFFESCNPJEmpregadorAnterior), 11)
                        .matricAntDom = CR77Lib.ESO_Valida_Texto(ByVal6(F_LEGAIS.oCadPes.CR_PFFESMatriculaAnterior), 30)
                        .dtTransfDom = F_LEGAIS.oCadPes.CR_PFFESInicioVinculo
                        .cpfAntMD = ""
                        .matricAntMD = ""
                        .dtAltCPFMD = ""
                        .observacaoMD = ""
                        ' The previous CPF, matricula, change date and observation are emptied for
                        ' every worker and filled only for admission type 6.
                        If .tpAdmissao = 6 Then
                            .cpfAntMD = F_LEGAIS.oCadPes.CR_PFFEScpfAntMdCpf
                            .matricAntMD = F_LEGAIS.oCadPes.CR_PFFESmatricAntMdCpf
                            .dtAltCPFMD = F_LEGAIS.oCadPes.CR_PFFESdtAltCPFMdCpf
                            .observacaoMD = F_LEGAIS.oCadPes.CR_PFFESobservacaoMdCpf
                        End If

                        ' Mode 1 also looks for absence reason "19" at dt1 and sends its start
                        ' date as dtIniCessao.
                        If mTipoEvento = 1 Then
                            '
                            'Resgata os afastamentos do colaborador para verificar se está cedido (19 - Cessão)
                            '
                            Call pSePessTemAfast(Alunos.Fields("mteCodPessoa").Value, dt1, dcessaoDataIni, "19")
                            '
                            .dtIniCessao = dcessaoDataIni
                        End If
                        '
                        'Os campos Observação 1 até Observação 20 são destinados a várias justificativas que possam acontecer no dia a dia das empresas.
                        'A soma dos caracteres de justificativa + observação deverá atingir, no máximo 5000.
                        '
                    ElseIf mTipoEvento = 3 Or mTipoEvento = 8 Then
                        ' Modes 3 and 8 fill the worker-without-vínculo block. ESTipoCategoria 5,
                        ' 6 and 8 add the origin-company, cedente and internship groups; other
                        ' categories send only the admission date and indRemunCargo.
                        .DtAdmissao = F_LEGAIS.oCadPes.CR_PFUDtInicioContrato
                        .indRemunCargo = If(F_LEGAIS.oCadPes.CR_PFFESIdRemCrgCedente = 1, "S", "N")
                        ' The origin inscription type follows the same length rule as for the
                        ' previous employer: 0 for empty, 1 for 14 or more characters, 2
                        ' otherwise.
                        If .ESTipoCategoria = 5 Then
                            .codCategOrigemTSVDS = F_LEGAIS.oCadPes.CR_PFFESMSCategOrigem
                            If Len(Trim(F_LEGAIS.oCadPes.CR_PFFESMSCNPJOrigem)) = 0 Then
                                .tpInscOrigemTSVDS = 0
                            ElseIf Len(Trim(F_LEGAIS.oCadPes.CR_PFFESMSCNPJOrigem)) >= 14 Then
                                .tpInscOrigemTSVDS = 1
                            Else
                                .tpInscOrigemTSVDS = 2
                            End If
                            .cnpjOrigemTSVDS = CR77Lib.ESO_Valida_Texto(ByVal6(F_LEGAIS.oCadPes.CR_PFFESMSCNPJOrigem), 14)
                            .dtAdmissaoOrigemTSVDS = F_LEGAIS.oCadPes.CR_PFFESMSDtAdmissaoOrigem
                            .matricOrigemTSVDS = CR77Lib.ESO_Valida_Texto(ByVal6(F_LEGAIS.oCadPes.CR_PFFESMSMatricOrigem), 30)
                        ElseIf .ESTipoCategoria = 6 Then
                            .categOrigemCedente = F_LEGAIS.oCadPes.CR_PFFESCECategOrigem
                            .cnpjCedente = CR77Lib.ESO_Valida_Texto(ByVal6(F_LEGAIS.oCadPes.CR_PFFESCNPJCedente), 14)
                            .matriculaCedente = CR77Lib.ESO_Valida_Texto(ByVal6(F_LEGAIS.oCadPes.CR_PFFESMatriculaCedente), 30)
                            .dtAdmissaoCedente = F_LEGAIS.oCadPes.CR_PFFESAdmissaoCedente
                        ElseIf .ESTipoCategoria = 8 Then
                            ' Internship nature 1 is sent as "O", 2 as "N", and anything else as
                            ' empty.
                            If F_LEGAIS.oCadPes.CR_PFFESESNatEstagio = 1 Then
                                .natEstagioTSVES = "O"
                            ElseIf F_LEGAIS.oCadPes.CR_PFFESESNatEstagio = 2 Then
                                .natEstagioTSVES = "N"
                            Else
                                .natEstagioTSVES = ""
                            End If
                            .nivEstagioTSVES = F_LEGAIS.oCadPes.CR_PFFESESNivEstagio
                            .areaAtuacaoTSVES = CR77Lib.ESO_Valida_Texto(ByVal6(F_LEGAIS.oCadPes.CR_PFFESESAreaAtuacao), 100)
                            .nrApoliceTSVES = CR77Lib.ESO_Valida_Texto(ByVal6(F_LEGAIS.oCadPes.CR_PFFESESNrApolice), 30)
                            .dtPrevistoTerminoTSVES = F_LEGAIS.oCadPes.CR_PFFESESDtPrevistaTermino
                            ' The school and integration agent are loaded by their codes. When
                            ' either is not found, its fields are not assigned here.
                            oInstEns.CodInstEnsino = F_LEGAIS.oCadPes.CR_PFFESESCodInstEnsino
                            oInstEns.TotalSet = False
                            oInstEns.MontaSet()
                            If oInstEns.Retorno = 0 Then
                                .cnpjInstEnsinoTSVES = CR77Lib.ESO_Valida_Texto(ByVal6(oInstEns.CNPJInstEnsino), 14)
                                .nomeRazaoInstEnsTSVES = CR77Lib.ESO_Valida_Texto(ByVal6(oInstEns.NomeInstEnsino), 100)
                                .descLogradouroInstEnsTSVES = CR77Lib.ESO_Valida_Texto(ByVal6(oInstEns.DescLogradouroInst), 80)
                                .nrLogradouroInstEnsTSVES = CR77Lib.ESO_Valida_Texto(ByVal6(oInstEns.NrLogradouroInst), 10)
                                .bairroInstEnsTSVES = CR77Lib.ESO_Valida_Texto(ByVal6(oInstEns.BairroInst), 60)
                                .cepInstEnsTSVES = oInstEns.CEPInst
                                .codMunicipioInstEnsTSVES = oInstEns.CodMunicipioInst
                                .ufInstEnsTSVES = oInstEns.UFInst
                            End If
                            oAgInt.CodAgenteIntegr = F_LEGAIS.oCadPes.CR_PFFESESCodAgenteIntegracao
                            oAgInt.TotalSet = False
                            oAgInt.MontaSet()
                            If oAgInt.Retorno = 0 Then
                                .cnpjAgIntTSVES = CR77Lib.ESO_Valida_Texto(ByVal6(oAgInt.CNPJAgenteIntegr), 14)
                            End If
                            .cpfCoordenadorTSVES = F_LEGAIS.oCadPes.CR_PFFESESCoordEstagioCPF
                        End If
                    End If

                    ' ExcluiVinc runs before the key is computed and the record is saved.
                    .ExcluiVinc()
                    ' BuscaChave must run before CR_f77GetIdEvento; the id is built from the
                    ' inscription type, the inscription number and the event code.
                    .BuscaChave() ' Apura nrChave para Id do Evento
                    .idEvento = CR77Lib.oModObj.CR_f77GetIdEvento(Val(sTipoEmpresa), .nrInscricao, ByVal6(.Evento))
                    lQtAdmis = lQtAdmis + 1
                    .nrReciboRetorno = ""
                    ' lQtAdmis is raised just before Salva, so the summary counts every record
                    ' that reached this point.
                    .Salva(1)
                End With
                '
                'Pega dependentes p/ o cpf
                '
                With oDep
                    ' Dependents of the same person are read in a loop that ends when Retorno is
                    ' non-zero. Each is saved as its own record sharing the worker's stamp, CPF,
                    ' NIS rule and identification key.
                    .CodPessoa = Alunos.Fields("mteCodPessoa").Value
                    .TotalSet = True
                    .MontaSet()
                    Do While .Retorno = 0
                        ' Dependents whose eSocial type is empty or "00" are skipped.
                        If .ESTpDepESocial <> "" And .ESTpDepESocial <> "00" Then
                            '
                            With oEsoS2100Dep
                                .DataGeracao = DataChave
                                .HoraGeracao = HoraChave
                                .CodEmpresa = oFilial.CodEmpresa
                                .NroFilial = oFilial.NroFilial
                                .cpfTrab = F_LEGAIS.oCadPes.CR_PFICPFNumeroDigito
                                Select Case F_LEGAIS.oCadPes.CR_PFUESCodCateg
                                    Case "901", "903", "904"
                                        .nisTrab = ""
                                    Case Else
                                        .nisTrab = F_LEGAIS.oCadPes.CR_PFIPISNumeroDigito
                                End Select

                                .CodPessoa = Alunos.Fields("mteCodPessoa").Value
                                .chvIdentificacao = Alunos.Fields("mteCodPessoa").Value & "_1"
                                .matricula = Alunos.Fields("mteNroMatrExterno").Value
                                ' Unlike the worker record, a dependent's matricula is always the
                                ' external registration number, whatever iNR holds.
                                .NroDependente = oDep.NroDepend
                                .tpDep = oDep.ESTpDepESocial
                                .nomeDep = CR77Lib.ESO_Valida_Texto(ByVal6(oDep.NomeDepend), 60)
                                .dtNascto = oDep.DataNascDep
                                .cpfDep = CR77Lib.ESO_Valida_Texto(ByVal6(oDep.CPFNumeroDigito), 11)
                                .sexoDep = If(oDep.SexoDepend = "1", "F", "M")
                                .depRPPS = ""
                                ' When the dependent is valid for IRRF with age limit L, it is "S"
                                ' if born on or after dt1 minus L years. Limit 21 with dt1
                                ' 30/04/2024 gives 30/04/2003, so a birth on 10/05/2003 is "S" and
                                ' one on 01/04/2003 is "N". A limit of 0 or less means "S" with no
                                ' age test, and an invalid dependent gets "N".
                                If oDep.ValidoIRRF = True Then
                                    If oDep.IdadeLimiteIRRF > 0 Then
                                        iIdade = oDep.IdadeLimiteIRRF
                                        dData = DateAdd6("yyyy", (iIdade * -1), dt1)
                                        If Format6(oDep.DataNascDep, "yyyy/mm/dd") >= Format6(dData, "yyyy/mm/dd") Then
                                            .depIRRF = "S" 'Está OK!
                                        Else
                                            .depIRRF = "N"
                                        End If
                                    Else
                                        .depIRRF = "S"
                                    End If
                                Else
                                    .depIRRF = "N"
                                End If
                                ' Family allowance follows the same rule, using IdadeLimiteSF and
                                ' ValidoSalFam.
                                If oDep.ValidoSalFam = True Then
                                    If oDep.IdadeLimiteSF > 0 Then
                                        iIdade = oDep.IdadeLimiteSF
                                        dData = DateAdd6("yyyy", (iIdade * -1), dt1)
                                        If Format6(oDep.DataNascDep, "yyyy/mm/dd") >= Format6(dData, "yyyy/mm/dd") Then
                                            .depSF = "S" 'Está OK!
                                        Else
                                            .depSF = "N"
                                        End If
                                    Else
                                        .depSF = "S"
                                    End If
                                Else
                                    .depSF = "N"
                                End If

                                '
                                .depFinsPrev = ""
                                .depPlan = ""
                                ' Physical or mental incapacity equal to 1 becomes "S", and
                                ' anything else "N".
                                .incTrab = If(oDep.ESIncapFisicaMental = 1, "S", "N")
                                .BuscaChave() ' Apura nrChave para Id do Evento
                                .Salva(1)
                            End With
                            '
                        End If
                        ' LeProximo must run on every pass, skipped dependents included, or the
                        ' loop would keep reading the same dependent.
                        oDep.LeProximo()
                    Loop
                End With
' Every skip for a worker lands here, so the recordset always advances to the next row.
prox_vinc:
                Alunos.MoveNext()
            Loop
sai_bx:
            ' sai_bx is reached after a branch's rows or when it had none; iQtBx counts finished
            ' branches, and the bar is set to iQtBx times dPercProg. Mode 8 updates only the
            ' process title.
            iQtBx = iQtBx + 1
            '
            CR77Lib.oProgresso.CR_iTituloProcesso = "Processando ...Filial: " & CStr(oFilial.NroFilial)
            If mTipoEvento = 1 Then
                CR77Lib.oProgresso.CR_SetProgresso("Cadastramento Inicial do Vínculo (S-2200)...", iQtBx * dPercProg)
            ElseIf mTipoEvento = 2 Then
                CR77Lib.oProgresso.CR_SetProgresso("Admissões (S-2200)...", iQtBx * dPercProg)
            ElseIf mTipoEvento = 3 Then
                CR77Lib.oProgresso.CR_SetProgresso("Trabalhador Sem Vínculo (S-2300)...", iQtBx * dPercProg)
            ElseIf mTipoEvento = 4 Then
                CR77Lib.oProgresso.CR_SetProgresso("Admissões Preliminares (S-2190)...", iQtBx * dPercProg)
            End If
            ' When persons were chosen and the count of fetched rows (skipped rows included)
            ' equals their number, the bar goes to 100 and no further branch is read. With no
            ' persons chosen, UBound is 0, and the first condition prevents the exit.
            If lTotProc <> 0 And lTotProc = UBound(T_lCodPessoa) Then
                If mTipoEvento = 1 Then
                    CR77Lib.oProgresso.CR_SetProgresso("Cadastramento Inicial do Vínculo (S-2200)...", 100)
                    Exit Do
                ElseIf mTipoEvento = 2 Then
                    CR77Lib.oProgresso.CR_SetProgresso("Admissões (S-2200)...", 100)
                    Exit Do
                ElseIf mTipoEvento = 3 Then
                    CR77Lib.oProgresso.CR_SetProgresso("Trabalhador Sem Vínculo (S-2300)...", 100)
                    Exit Do
                ElseIf mTipoEvento = 4 Then
                    CR77Lib.oProgresso.CR_SetProgresso("Admissões Preliminares (S-2190)...", 100)
                    Exit Do
                Else
                    Exit Do
                End If
            End If

            ' LeProximo moves to the next branch, and DoEvents6 lets the form repaint between
            ' branches.
            oFilial.LeProximo()
            DoEvents6()
        Loop
        '
prox_filial:
        ' After the loop or the vínculo limit, modes 1 and 8 reload their result lists.
        If mTipoEvento = 1 Then
            sCarregaListaVincInicial()
        ElseIf mTipoEvento = 8 Then
            sCarregaListaSemVinc()
        Else
            txeCompet.Text = ""
            ' Other modes put the competence of the initial date into txeCompet as year and
            ' two-digit month, so 15/04/2024 gives 202404.
            txeCompet.Text = DateAndTime.Year(CDate(txeDataInicial.FormattedText)) & Format6(DateAndTime.Month(CDate(txeDataInicial.FormattedText)), "0#")
        End If
        '
        SSTab1.Tab = 0
        ' A non-zero lQtAdmis is read as True, so the generation stamp is written only when
        ' something was saved.
        If lQtAdmis Then
            oResumo.CR_GravaTexto("Geração " & DataChave & " - " & HoraChave)
            oResumo.CR_GravaTexto(" ")
        End If
        ' The total line, end line and summary display run each time this point is reached, even
        ' when the total is 0.
        oResumo.CR_GravaTexto("Total de Registros Processados...........: " & lQtAdmis)
        oResumo.CR_GravaTexto(" ")
        oResumo.CR_GravaTexto("FIM DA GERAÇÃO DO ARQUIVO " & Today & " - " & TimeOfDay)
        oResumo.CR_ExibeResumo(True)
        If iFile1 <> 0 Then FileClose6(iFile1)
        oResumo = Nothing

' Sai is reached at normal end, from every GoTo Sai, and through Resume Sai after an error. It
' closes the progress window, re-enables the button and restores the pointer.
Sai:
        Call CR77Lib.oProgresso.CR_Termina()

        cmdAtualizacao.Enabled = True
        Me.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        Exit Sub

' Errors in modes 1 to 4 and 8 are shown with the line from Erl. Every path then resumes at Sai, so the
' progress window is closed and the button enabled again.
L_Err:
        ' A mode outside 1 to 4 and 8 shows no error message before resuming.
        If mTipoEvento = 1 Then
            iRetorno = CR77Lib.oErr.CR_ExibeErros(Err.Number, Err.Description, 16, "S-2200 Cadastramento Inicial do Vínculo Lin.: " & Erl(), 0)
        ElseIf mTipoEvento = 2 Then
            iRetorno = CR77Lib.oErr.CR_ExibeErros(Err.Number, Err.Description, 16, "S-2200 Admissões Lin.: " & Erl(), 0)
        ElseIf mTipoEvento = 3 Then
            iRetorno = CR77Lib.oErr.CR_ExibeErros(Err.Number, Err.Description, 16, "S-2300 Trabalhador Sem Vínculo Lin.: " & Erl(), 0)
        ElseIf mTipoEvento = 4 Then
            iRetorno = CR77Lib.oErr.CR_ExibeErros(Err.Number, Err.Description, 16, "S-2190 Admissões Preliminares Lin.: " & Erl(), 0)
        ElseIf mTipoEvento = 8 Then
            iRetorno = CR77Lib.oErr.CR_ExibeErros(Err.Number, Err.Description, 16, "S-2300 Cadastramento Inicial sem Vínculo Lin.: " & Erl(), 0)
        End If
        Resume Sai
        Resume

    End Sub
End Class
