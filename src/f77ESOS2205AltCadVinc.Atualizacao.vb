' Generates eSocial alteration records for the selected employees in three passes, in this order:
' S-2205 (personal data), S-2206 (contract) and S-2306 (worker without bond). Each pass walks
' every active branch and queries the matching people using the screen filters. It loads each
' person's current data into oEsoS2100 and compares every field with the H-prefixed values that
' sBuscaHistorico loaded. Each difference sets a flag position in aEmpresas. A changed employee
' gets one or two saved records, with a suffix chosen by which group of fields changed.
' Module-level values such as mTipoAlteracao, DataChave, HoraChave, iFilialResp, sNrInEmpresa and
' iIdentifAmbiente are assigned here.
Imports ADODB
Partial Friend Class f77ESOS2205AltCadVinc
	Inherits VBLibrary.VB6Form
	
	
	
	''' <summary>
	''' Runs when the update button is clicked. It reads the list filters, checks the reference date
	''' against the first allowed month, and loads the branch and global parameters. It then runs
	''' the three passes and writes totals to the summary log. Any exit path, including errors, ends
	''' at Sai_Sub.
	''' </summary>
	Private Sub cmdAtualizacao_Click() Handles cmdAtualizacao.Click
		
		' Each filter array (aFiliais, sCodLotacao, sCodTipoPessoa, aFuncionarios) is filled from
		' index 1 and leaves slot 0 unused. UBound6 therefore gives the number of chosen entries,
		' and 0 means the filter was left empty.
		Dim aFiliais() As Short
		Dim NumChaves As Integer
		Dim aTemp As New Stack(Of Integer)
		Dim aFuncionarios() As Integer
		
		Dim Rst_Func As Recordset
		Dim i, CodFilial, CodEmpresa, dia, mês, ano, FilialResp As Short
		Dim sFuncionarios As String
		Dim aFuncionarios_Matr() As Double
		' aEmpresas has one flag per compared field, indexes 0 to 205. A 1 marks that field as
		' changed. The flags are later concatenated, from index 1, into ChaveAlteracao.
		Dim aEmpresas(205) As Short
		Dim NumFuncionarios, iContProcess, NumTotFuncionarios, iTotAtu As Integer
		Dim PercProcess As Double
		Dim Horas, HorasSilc As Double
		Dim sCodTipoPessoa() As String
		Dim sCodLotacao() As String
		Dim sCodCategoria() As String
		Dim lErro As Integer
		Dim sTipoInscricao, sNumeroInscricao As String
		Dim lUnit As Short
		Dim lContRegs As Short
		Dim sWRKMatric As String
		Dim sOrigemAtualiza As String
		Dim sCBO As String
		Dim sCarga As String
		Dim lFil As Integer
		Dim sSQL As String
		Dim sTipoRecolhimento, sCodHorario, sNrTrans As String
		Dim dPosAtu As Double
		Dim sSituPF_J As String
		Dim sCBOCargo, sCodCargo, sCodFuncao, sCBOFuncao As String
		Dim dtDataEfetivaAlt, dtDataAlteracao, vDataInicio As Object
		Dim sDescrAtoNormativo, sDescrAlt, sObs As String
		Dim vDataMenor, vDataMenorAux As Object
		Dim sDataMenor As String
		' bMudouTexto, bMudouCargo and bMudouFuncao choose the suffix of the saved record.
		' bAlterou only tells whether any compared field differs from history.
		Dim bMudou, bMudaDeptoCarg, bMudaDeptoSal, bMudaCargo, bMudaSal As Boolean
		Dim MyFil As Short
		Dim iTipoVinculo As Short
		Dim bAlterou As Boolean
		Dim iResp As Short
		Dim bExisteEvento As Boolean
		Dim sCPFTomador As String
		Dim bAchouAlt As Boolean
		Dim iTotS2205, iTotS2206, iTotS2306 As Integer
		Dim sIDEESocial As String
		Dim sTextoLog, sAux, sTipo1, sTipo2, sTipo3 As String
		Dim dTimer, dTimer2 As Double
		Dim vDataDeslig As Object
		Dim bTemRAIS As Boolean
		Dim bAchouDemi As Boolean
		Dim iFunc As Short
		Dim bMudaSalario, bMudaFuncao As Boolean
		Dim cRecordSet As Recordset
		Dim xx, xx2 As String
		Dim iMatr, iPtoFuncao As Short
		Dim iSeq As Integer
		Dim iTipoAlt As Short
		Dim sCNPJSind As String
		Dim bMudouTexto As Boolean
		Dim bMudouCargo, bMudouCBOCargo, bMudouFuncao, bMudouCBOFuncao, bMudouSal, bMudouVencVar As Boolean
		Dim oHist As o66HistFunc
		Dim bMudouArea, bMudouPercArea As Boolean
		
		' Any runtime error jumps to Trata_Erro. That handler reports the error and resumes at
		' Sai_Sub, so the progress window, button and mouse pointer are restored on failure too.
		On Error GoTo Trata_Erro
		
		' Returns at once, without touching the screen state, when the user lacks the update
		' privilege.
		If Not CR_f76ChecaUsrPriv(lsUsrPrivInd, CRSegMgr80.crEnumPrivilegios.CRPrivAtualizacao, 0) Then Exit Sub
		
		With oModObj
			
			' If CR_f77CtrGerEventoPrevio returns True for any of the three event codes, nothing
			' is generated and control goes to Sai_Sub.
			If .CR_f77CtrGerEventoPrevio("S-2205") Then GoTo Sai_Sub
			If .CR_f77CtrGerEventoPrevio("S-2206") Then GoTo Sai_Sub
			If .CR_f77CtrGerEventoPrevio("S-2306") Then GoTo Sai_Sub
			
		End With 
		
		' Branch codes are the text before the first hyphen of each selected entry, converted with
		' Val. For example, an entry "12 - Name" gives 12.
		ReDim Preserve aFiliais(0)
		If lstDados(0).SelCount > 0 Then
			lContRegs = 0
			For i = 0 To lstDados(0).ListCount - 1
				If lstDados(0).Selected(i) Then
					
					lContRegs = lContRegs + 1
					
					ReDim Preserve aFiliais(lContRegs)
					aFiliais(lContRegs) = Val(Trim(Left(lstDados(0).List(i), InStr(lstDados(0).List(i), "-") - 1)))
				End If
			Next 
		End If
		
		
		' Lotação codes are kept as strings because they are quoted later inside the SQL IN list.
		ReDim Preserve sCodLotacao(0)
		If lstDados(1).SelCount > 0 Then
			lContRegs = 0
			For i = 0 To lstDados(1).ListCount - 1
				If lstDados(1).Selected(i) Then
					
					lContRegs = lContRegs + 1
					
					ReDim Preserve sCodLotacao(lContRegs)
					sCodLotacao(lContRegs) = Trim(Left(lstDados(1).List(i), InStr(lstDados(1).List(i), "-") - 1))
				End If
			Next 
		End If
		
		' Person types are read like the other lists, but this filter is always filled.
		ReDim Preserve sCodTipoPessoa(0)
		If lstDados(2).SelCount > 0 Then
			lContRegs = 0
			For i = 0 To lstDados(2).ListCount - 1
				If lstDados(2).Selected(i) Then
					
					lContRegs = lContRegs + 1
					
					ReDim Preserve sCodTipoPessoa(lContRegs)
					sCodTipoPessoa(lContRegs) = Trim(Left(lstDados(2).List(i), InStr(lstDados(2).List(i), "-") - 1))
				End If
			Next 
		Else
			' With nothing selected, every listed person type is taken. The pesTipoPessoa IN
			' clause is therefore limited to the types shown in the list even when the user chose
			' none.
			lContRegs = 0
			For i = 0 To lstDados(2).ListCount - 1
				lContRegs = lContRegs + 1
				
				ReDim Preserve sCodTipoPessoa(lContRegs)
				sCodTipoPessoa(lContRegs) = Trim(Left(lstDados(2).List(i), InStr(lstDados(2).List(i), "-") - 1))
			Next 
		End If
		
		
		' Person codes come from the last 10 characters of each selected entry, read with Val.
		' These codes feed the mteCodPessoa IN clause and the early stop that follows each branch.
		ReDim Preserve aFuncionarios(0)
		If lstDados(3).SelCount > 0 Then
			lContRegs = 0
			For i = 0 To lstDados(3).ListCount - 1
				If lstDados(3).Selected(i) Then
					
					lContRegs = lContRegs + 1
					
					ReDim Preserve aFuncionarios(lContRegs)
					aFuncionarios(lContRegs) = Val(Right(lstDados(3).List(i), 10))
				End If
			Next i
		End If
		
		' The reference date must be a valid date before anything else is read. Otherwise focus
		' returns to the field and the handler exits before the hourglass is set.
		If Not IsDate6(txeDataReferencia.FormattedText) Then
			oErr.CR_Msg(22, 64, "Crítica")
			Call txeDataReferencia.SetFocus()
			Exit Sub
		End If
		
		MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbHourglass
		' dtDataAlteracao keeps the date as typed. dtDataEfetivaAlt is then moved to the day
		' returned by CR_fUltimoDiaMes for that month and year.
		dtDataEfetivaAlt = txeDataReferencia.FormattedText
		dtDataAlteracao = dtDataEfetivaAlt
		
		ano = Year(dtDataEfetivaAlt)
		mês = Month(dtDataEfetivaAlt)
		dia = oLib.CR_fUltimoDiaMes(mês, ano)
		
		' Rebuilds the date as dd/mm/yyyy. For example, month 3 with a returned day of 31 gives
		' "31/03/" followed by the year. Both parts are padded to two digits by the "0#" format.
		dtDataEfetivaAlt = Format6(Format6(dia, "0#", 0, 0) & "/" & Format6(mês, "0#", 0, 0) & "/" & CStr(ano), "dd/mm/yyyy", 0, 0)
		
		' Branch parameter 1 of the responsible branch holds the earliest allowed period. Its
		' first four characters are the year and its last two are the month.
		iFilialResp = Val(oModObj.CR_f77GetParamEmpESocial(HSIS.CodEmpresa, 1))
		oParFil.FilCodEmpresa = HSIS.CodEmpresa
		oParFil.FilNroFilial = iFilialResp
		oParFil.FilNroSequencial = 1
		oParFil.MontaSet()
		
		' A nonzero Retorno means the parameter was not found, and vDataMenor keeps its previous
		' value.
		If oParFil.Retorno Then
		Else
			vDataMenor = oParFil.FilConteudoParam
			' The period becomes day 01 of that month, for example a year and month 04 give
			' "01/04/" plus the year. Alteration events for earlier dates are refused.
			ano = CShort(Left(vDataMenor, 4))
			mês = CShort(Right(vDataMenor, 2))
			dia = CShort("01")
			vDataMenor = Format6(Format6(dia, "0#", 0, 0) & "/" & Format6(mês, "0#", 0, 0) & "/" & CStr(ano), "dd/mm/yyyy", 0, 0)
		End If
		
		If IsDate6(txeDataReferencia.FormattedText) Then
			' Both sides are formatted as yyyy/mm/dd, so a plain string comparison follows
			' calendar order.
			If Format6(txeDataReferencia.FormattedText, "yyyy/mm/dd", 0, 0) < Format6(vDataMenor, "yyyy/mm/dd", 0, 0) Then
				MsgBox6("ATENÇÃO - Eventos de Alteração não podem ser gerados com data inferior a " & vDataMenor &  "!", MsgBoxStyle.Critical + MsgBoxStyle.OKOnly, "Crítica")
				GoTo Sai_Sub
			End If
		End If
		
        ' The progress window cannot be interrupted. Its percentage is advanced once per branch
        ' inside each pass.
        With oProgresso
            .CR_iAtivaGlobal = False
            .CR_iPermiteInterromper = False
            .CR_iTituloJanela = "Alterações Cadastrais/Contratuais"
            .CR_iTituloProcesso = "Processando..."
            If .CR_SetProgresso("", 0) Then

            End If
        End With

        ' Reads the company type. Later this chooses CNPJ versus CPF for sNrInEmpresa and sets
        ' tpInscricao on every record.
        With oEmp
            .CR_CodEmpresa = HSIS.CodEmpresa
            .CR_TotalSet = False
            .CR_BuscaEmpresas()
            If .CR_Retorno Then
                GoTo Sai_Sub
            Else
                sTipoEmpresa = .CR_TipoEmpresa
            End If
        End With

        ' The responsible branch is read again here. A zero value stops the run with a message,
        ' before the button is disabled.
        iFilialResp = Val(oModObj.CR_f77GetParamEmpESocial(HSIS.CodEmpresa, 1))
		
		If iFilialResp = 0 Then
			MsgBox6("Defina a filial matriz/empregador em Parâmetros de Empresa eSocial (parâmetro nro. 1)!", MsgBoxStyle.Critical + MsgBoxStyle.OKOnly, "Crítica")
			GoTo Sai_Sub
		End If
		
		' The button stays disabled until Sai_Sub, so a second click cannot start an overlapping
		' run.
		cmdAtualizacao.Enabled = False
		
		' Only active branches are found. For company type 1 the inscription is the full CNPJ; for
		' any other type it is the CPF. If the branch is not found, sNrInEmpresa keeps its
		' previous value.
		With oFilial
			.CodEmpresa = HSIS.CodEmpresa
			.NroFilial = iFilialResp
			.Habilitado = eFilialEnum.SomenteAtivas
			.TotalSet = False
			.MontaSet()
			If .Retorno Then
			Else
				If Val(sTipoEmpresa) = 1 Then
					sNrInEmpresa = .CGCCompleto
				Else
					sNrInEmpresa = .CPFNumero
				End If
			End If
		End With
		
		' Global parameter 1 is loaded into lErro. Despite the name, its value chooses how
		' .matricula is built for each employee.
		With oParGlo
			.GloNroSequencial = 1
			.TotalSet = False
			.MontaSet()
			If .Retorno Then
			Else
				lErro = Val(.GloConteudoParam)
			End If
		End With
		
		' Branch parameter 20 supplies the legal nature. It is passed with the company inscription
		' to ESO_NrInsc_NatJur.
		With oParFil
			.FilCodEmpresa = HSIS.CodEmpresa
			.FilNroFilial = iFilialResp
			.FilNroSequencial = 20
			.MontaSet()
			If .Retorno Then
			Else
				sNatJuridica = .FilConteudoParam
			End If
		End With
		
		' Branch parameter 630 is mandatory. It becomes tpAmb on each record and also silences the
		' "no start record" message when it equals 2.
		With oParFil
			.FilCodEmpresa = HSIS.CodEmpresa
			.FilNroFilial = iFilialResp
			.FilNroSequencial = 630
			.MontaSet()
			If .Retorno = 0 Then
				iIdentifAmbiente = .FilConteudoParam
			Else
				MsgBox6("Informe o parametro de Filial nº 630", MsgBoxStyle.Information)
				GoTo Sai_Sub
			End If
		End With
		
		' Per-event totals for the summary. Each is copied from iTotAtu at the end of its pass.
		iTotS2205 = 0
		iTotS2206 = 0
		iTotS2306 = 0
		
		If lUnit <> 0 Then
			FileClose6(lUnit)
		End If
		' A fresh summary object is created for every run, so the log starts empty.
		oResumo = Nothing
		oResumo = New CRResMgr80.CRGerenciadorResumos
		
		With oResumo
			.CR_DirTemp = HSIS.DiretorioTemp
			.CR_NomeArquivo = "Log_S2205_S2206_S2306_"
			.CR_Formato = 0
			.CR_NroEstacao = HSIS.NroEstacao
			.CR_Titulo = "Resumo de Geração do Evento S-2205 S-2206 S-2306 "
			.CR_GravaTexto(HSIS.CodEmpresa & " - " & HSIS.NomeEmpresa)
			.CR_GravaTexto("Data Corrente: " & CStr(Today))
			.CR_GravaTexto("Hora Corrente: " & CStr(TimeOfDay))
			' The log file name ends with the station number padded to four digits. For example,
			' station 7 gives "Log_S2205_S2206_S2306_0007.txt" in the temporary folder.
			.CR_GravaTexto("Arquivo: " & HSIS.DiretorioTemp & "Log_S2205_S2206_S2306_" & Right("0000" & CStr(HSIS.NroEstacao), 4) & ".txt")
			.CR_GravaTexto("----------------------------------------------------------------------------------------------------------------------------------------------------")
			.CR_GravaTexto(" ")
		End With
		
		
		' Pass 1 is S-2205, pass 2 is S-2206 and pass 3 is S-2306. mTipoAlteracao carries the pass
		' number to every branch below and to Trata_Erro.
		For iTipoAlt = 1 To 3
			
			iTotAtu = 0
			mTipoAlteracao = iTipoAlt
			
			' Busy-waits in 50 ms sleeps until more than one second (1/86400 of a day) has passed.
			' HoraChave only has second resolution, so this gives each pass a different time stamp
			' from the one before.
			dTimer = DateTime.Now.ToOADate()
			Do Until DateTime.Now.ToOADate() > (dTimer + 1 / 86400)
				System.Threading.Thread.Sleep(50)
			Loop
			' DataChave and HoraChave become DataGeracao and HoraGeracao of every record saved in
			' this pass.
			DataChave = Format6(Today, "dd/mm/yyyy", 0, 0)
			HoraChave = Format6(TimeOfDay, "hh:mm:ss", 0, 0)
			
			' The dates are rebuilt from the screen at the start of each pass, so every pass uses
			' the same end-of-month date.
			dtDataEfetivaAlt = txeDataReferencia.FormattedText
			dtDataAlteracao = dtDataEfetivaAlt
			
			ano = Year(dtDataEfetivaAlt)
			mês = Month(dtDataEfetivaAlt)
			dia = oLib.CR_fUltimoDiaMes(mês, ano)
			dtDataEfetivaAlt = Format6(Format6(dia, "0#", 0, 0) & "/" & Format6(mês, "0#", 0, 0) & "/" & CStr(ano), "dd/mm/yyyy", 0, 0)
			
			' First walk over active branches, used only to count them. Despite its name,
			' NumTotFuncionarios holds the branch count here.
			oFilial.CodEmpresa = HSIS.CodEmpresa
			oFilial.Habilitado = eFilialEnum.SomenteAtivas
			oFilial.TotalSet = True
			oFilial.MontaSet()
			
			NumTotFuncionarios = 0
			While oFilial.Retorno = 0
				
				NumTotFuncionarios = NumTotFuncionarios + 1
				
				oFilial.LeProximo()
			End While
			
			' Each branch is worth an equal share of the bar. With 4 branches PercProcess is 25,
			' and after the third branch the bar shows 75.
			If NumTotFuncionarios Then
				PercProcess = 100 / NumTotFuncionarios
				iContProcess = 0
			End If
			
			NumFuncionarios = 0
			
			' Second walk over the same active branches. This is the one that does the work.
			oFilial.CodEmpresa = HSIS.CodEmpresa
			oFilial.Habilitado = eFilialEnum.SomenteAtivas
			oFilial.TotalSet = True
			oFilial.MontaSet()
			
			While oFilial.Retorno = 0
				
				' Selects people of the current branch, joined to their person and type rows,
				' excluding candidates.
				sSQL = "SELECT mteCodPessoa, mteNroMatrExterno, mteNomeExtenso, TIPO_PESSOA.*"
				sSQL = sSQL & " FROM MATRICULA_EXTERNA, PESSOA_FUNC, PESSOA_PESS, TIPO_PESSOA"
				sSQL = sSQL & " WHERE mteCodEmpresa = '" & Replace(oFilial.CodEmpresa, "'", "''") & "'"
				sSQL = sSQL & " AND mteNroFilial = " & oFilial.NroFilial
				sSQL = sSQL & " AND mteCodPessoa =  pesCodPessoa"
				sSQL = sSQL & " AND mteCodPessoa =  pfuCodPessoa"
				sSQL = sSQL & " AND pesTipoPessoa =  tppCodTipoPessoa"
				sSQL = sSQL & " AND mteCandidato = 0"
				
				' The mteUltSituacao <> '3' condition is added only when no employees were picked.
				' When employees are picked by hand, they are taken whatever their last situation.
				If UBound6(aFuncionarios) = 0 Then
					sSQL = sSQL & " AND mteUltSituacao <> '3'"
				End If
				
				' The bond type filter depends on the pass. Pass 1 takes bond types 1 and 2, pass
				' 2 only type 1, and pass 3 only type 2.
				If mTipoAlteracao = 1 Then
					sSQL = sSQL & " AND (tppESTipoVinculo = 1 or tppESTipoVinculo = 2)"
				Else
					If mTipoAlteracao = 2 Then
						sSQL = sSQL & " AND tppESTipoVinculo = 1"
					Else
						sSQL = sSQL & " AND tppESTipoVinculo = 2"
					End If
				End If
				
				' Adds the branch IN list only when branches were selected. Branch codes are
				' numeric and unquoted.
				If lstDados(0).SelCount > 0 Then
					For i = 1 To UBound6(aFiliais)
						If i = 1 Then
							sSQL = sSQL & " AND mteNroFilial In (" & aFiliais(i)
						Else
							sSQL = sSQL & "," & aFiliais(i)
						End If
					Next 
					sSQL = sSQL & ")"
				End If
				
				' Lotação codes are quoted, with any single quote doubled, so a code such as O'X
				' is sent as 'O''X'.
				If lstDados(1).SelCount > 0 Then
					For i = 1 To UBound6(sCodLotacao)
						If i = 1 Then
							sSQL = sSQL & " AND pfuCodLotacao In ('" & Replace(sCodLotacao(i), "'", "''") & "'"
						Else
							sSQL = sSQL & ",'" & Replace(sCodLotacao(i), "'", "''") & "'"
						End If
					Next 
					sSQL = sSQL & ")"
				End If
				
				' Always added, because sCodTipoPessoa was filled with all listed types when none
				' were selected.
				For i = 1 To UBound6(sCodTipoPessoa)
					If i = 1 Then
						sSQL = sSQL & " AND pesTipoPessoa In ('" & Replace(sCodTipoPessoa(i), "'", "''") & "'"
					Else
						sSQL = sSQL & ",'" & Replace(sCodTipoPessoa(i), "'", "''") & "'"
					End If
				Next 
				sSQL = sSQL & ")"
				
				' Person codes from the employee list are added unquoted.
				If lstDados(3).SelCount > 0 Then
					For i = 1 To UBound6(aFuncionarios)
						If i = 1 Then
							sSQL = sSQL & " AND mteCodPessoa In (" & aFuncionarios(i)
						Else
							sSQL = sSQL & "," & aFuncionarios(i)
						End If
					Next 
					sSQL = sSQL & ")"
				End If
				
				' Ordering by person code makes employees within a branch appear in a stable
				' order.
				sSQL = sSQL & " ORDER BY mteCodPessoa ASC"
				
				Rst_Func = HSIS.BDConexao.Execute(sSQL, , 0)
				
				' A branch with no matching people skips straight to closing the recordset and
				' updating progress.
				If Rst_Func.EOF Then
					GoTo Proxima_Filial
				End If
				
				While Not Rst_Func.EOF
					
					' Counts employees across all branches of the pass. The early stop after each
					' branch compares this count with the number of hand-picked employees.
					NumFuncionarios = NumFuncionarios + 1
					
					With F_LEGAIS.oCadPes
						
						' Loads personal and job data for the person. Every later field read
						' through oCadPes depends on this load.
						.CR_iPessoaFisica = True
						.CR_EEMCodEmpresa = oFilial.CodEmpresa
						.CR_EEMCodPessoa = Rst_Func.Fields("mteCodPessoa").Value
						.CR_BuscaDadosPessoais()
						.CR_BuscaDadosFuncionais()
						
						' A failed load skips the person. The message is not shown when the
						' application path ends in "\PRJ".
						If .CR_oRetorno Then
							If Right(VisualBasic6_Support.App6.Path, 4) = "\PRJ" Then
							Else
								MsgBox6("Colaborador inexistente no cadastro! " & Rst_Func.Fields("mteNroMatrExterno").Value & "-" & Rst_Func.Fields("mteNomeExtenso").Value & " (Cód.Pessoa: " & Rst_Func.Fields("mteCodPessoa").Value & ")", MsgBoxStyle.Critical, "Crítica")
							End If
							GoTo Proximo_Funcionario
							
						End If
						
					End With 
					
					vDataInicio = F_LEGAIS.oCadPes.CR_PFUDtInicioContrato
					
					' A contract that starts after the end of the reference month has nothing to
					' alter yet, so the person is skipped.
					If Format6(vDataInicio, "yyyy/mm/dd", 0, 0) > Format6(dtDataEfetivaAlt, "yyyy/mm/dd", 0, 0) Then
						GoTo Proximo_Funcionario
					End If
					
					' Loads the person's GRPS group. Its recolhimento type decides the work-place
					' inscription, and a missing group skips the person.
					With oGRPS
						.CodEmpresa = HSIS.CodEmpresa
						.CodGRPS = F_LEGAIS.oCadPes.CR_PFUCodGRPS
						.TpAcesso = eTiposAcessoGrupo.AcessoDireto
						.MontaSet()
						If .Retorno Then
							If Right(VisualBasic6_Support.App6.Path, 4) = "\PRJ" Then
							Else
								MsgBox6("GPS inexistente para o colaborador no cadastro! " & Rst_Func.Fields("mteNroMatrExterno").Value & "-" & Rst_Func.Fields("mteNomeExtenso").Value & " (Cód.Pessoa: " & Rst_Func.Fields("mteCodPessoa").Value & ")", MsgBoxStyle.Critical, "Crítica")
							End If
							GoTo Proximo_Funcionario
							
						End If
					End With 
					
					sTipoRecolhimento = oGRPS.ESTipoRecolhimento & ""
					
					' Maps the recolhimento type to an inscription type and number. Types 1, 2, 4,
					' 5, 6, 8, 9, 10, 90 and 91 use "1" with the branch CNPJ. Type 3 uses "4" with
					' the CEI. Types 7 and 11 use "2" with the tomador CPF. Types 21 to 24 use "3"
					' with the CAEPF. Any other value skips the person.
					Select Case Val(sTipoRecolhimento)
						Case 1, 2, 4, 5, 6, 8, 9, 10, 90, 91
							sTipoInscricao = "1"
							sNumeroInscricao = oFilial.CGCCompleto
						Case 3
							sTipoInscricao = "4"
							sNumeroInscricao = oGRPS.CodCEIRecolhCEI
						Case 7, 11
							sTipoInscricao = "2"
							sNumeroInscricao = oGRPS.ESCPFTomador
						Case 21, 22, 23, 24
							sTipoInscricao = "3"
							sNumeroInscricao = oGRPS.CodCAEPF
						Case Else
							GoTo Proximo_Funcionario
					End Select
					
					' All change flags are cleared for each person, so flags from the previous
					' person never leak into this key.
					For i = 0 To 205
						aEmpresas(i) = 0
					Next 
					
					With oEsoS2100
						
						' Each person's record starts from sLimpaPropriedades before any field is
						' assigned.
						sLimpaPropriedades()
						.DataGeracao = DataChave
						.HoraGeracao = HoraChave
						.CodEmpresa = oFilial.CodEmpresa
						.NroFilial = oFilial.NroFilial
						.cpfTrab = F_LEGAIS.oCadPes.CR_PFICPFNumeroDigito
						.CodPessoa = Rst_Func.Fields("mteNroMatrExterno").Value
						
						' Before the history lookup the identification key is the person code
						' followed by "_1". The final suffix is set again just before saving.
						.chvIdentificacao = Rst_Func.Fields("mteCodPessoa").Value & "_1"
						
						' lErro selects the matricula source. Value 1 uses the external number and
						' 2 uses the registration number. Value 3 uses the company code plus the
						' person code padded to 12 digits, so company "01" with person 345 gives
						' "01000000000345". Any other value asks CR_f77GetMatrESocial.
						If lErro = 1 Then
							.matricula = Rst_Func.Fields("mteNroMatrExterno").Value
						ElseIf lErro = 2 Then 
							.matricula = F_LEGAIS.oCadPes.CR_PFFNroRegistro
						ElseIf lErro = 3 Then 
							.matricula = CStr(oFilial.CodEmpresa) & Format6(Rst_Func.Fields("mteCodPessoa").Value, "000000000000", 0, 0)
						Else
							.matricula = oModObj.CR_f77GetMatrESocial(Rst_Func.Fields("mteCodPessoa").Value)
						End If
						.cadIni = "N"
						
						' Category and bond type are stored with a leading "0". For example,
						' category 8 becomes "08".
						.ESTipoCategoria = "0" & Rst_Func.Fields("tppESTipoCategoria").Value
						.ESTipoVinculo = "0" & Rst_Func.Fields("tppESTipoVinculo").Value
						
						.DtInicioIntervGeracao = ""
						.DtFinalIntervGeracao = ""
						.DtGeracao = txeDataReferencia.FormattedText
						.IndExportacao = "S"
						.Exportado = ""
						
						' The event code follows the pass. It is also passed to sBuscaHistorico,
						' which loads the H-prefixed values for that event.
						If mTipoAlteracao = 1 Then
							.Evento = "S-2205"
						ElseIf mTipoAlteracao = 2 Then 
							.Evento = "S-2206"
						ElseIf mTipoAlteracao = 3 Then 
							.Evento = "S-2306"
						End If
						
						.sBuscaHistorico(oFilial.CodEmpresa, oFilial.NroFilial, Rst_Func.Fields("mteCodPessoa").Value, .Evento)
						
						' Retorno 1 means no history was found for this event. In that case the
						' person is skipped unless the unconditional generation box is ticked. The
						' message is also silenced in the "\PRJ" path or when the environment
						' parameter is 2.
						If .Retorno = 1 Then
							If chkGerIncond.Value Then
							Else
								bHistAnterior = False
								If Right(VisualBasic6_Support.App6.Path, 4) = "\PRJ" Or iIdentifAmbiente = 2 Then
								Else
									MsgBox6("Colaborador sem registro de início de atividade! " & Rst_Func.Fields("mteNroMatrExterno").Value & "-" & Rst_Func.Fields("mteNomeExtenso").Value & " (Cód.Pessoa: " & Rst_Func.Fields("mteCodPessoa").Value & ")", MsgBoxStyle.Critical, "Crítica")
								End If
								GoTo Proximo_Funcionario
							End If
						Else
							' bHistAnterior records whether history existed for this person.
							bHistAnterior = True
						End If
						
						.versao = ""
						' Environment, application version and company inscription are shared by
						' all three events.
						.tpAmb = iIdentifAmbiente
						.procEmi = 1 ' Primeiro lote
                        .verProc = "Humanus_" & CType(HSIS.VERSAO, String)
						.tpInscricao = Val(sTipoEmpresa)
                        .nrInscricao = ESO_NrInsc_NatJur((.tpInscricao), Val(sNatJuridica), sNrInEmpresa)
						
						' Resetting the group flags per person keeps one person's change from
						' choosing another person's suffix.
						bAlterou = False
						bMudouCargo = False
						bMudouFuncao = False
						bMudouTexto = False
						
						.nomeTrab = ESO_Valida_Texto((F_LEGAIS.oCadPes.CR_EEMNomeExtenso), 70)
						
						' Categories 901, 903 and 904 are sent without a NIS. All other categories
						' use the PIS number with its check digit.
						Select Case F_LEGAIS.oCadPes.CR_PFUESCodCateg
							Case "901", "903", "904"
								.nisTrab = ""
							Case Else
								.nisTrab = F_LEGAIS.oCadPes.CR_PFIPISNumeroDigito
						End Select
						
						.codCateg = F_LEGAIS.oCadPes.CR_PFUESCodCateg
						.natAtividade = F_LEGAIS.oCadPes.CR_PFFESNatAtividade
						
						.CodCargo = ESO_Valida_Texto((F_LEGAIS.oCadPes.CR_PFFCodCargo), 30)
						
						' Mode 1 of the history lookup supplies sCodFuncao for the record. The
						' same helper is called later with other modes to obtain dates and
						' descriptions.
						fGetDataAltHistCargoSalarioGratif((Rst_Func.Fields("mteCodPessoa").Value), dtDataEfetivaAlt, vDataMenorAux, sDescrAlt, 1, iSeq, sCodFuncao, "", "")
						
						.CodFuncao = sCodFuncao
						
						' Salary fields are filled for every pass, but they are compared only in
						' passes 2 and 3.
						.vlrSalFixo = F_LEGAIS.oCadPes.CR_PFFValorSalario
						.unidSalFixo = oModObj.CR_fGetTipoSalESocial(F_LEGAIS.oCadPes.CR_PFUTipoSalario)
						
						.descSalVariavel = ESO_Valida_Texto(oModObj.CR_fGetDescrCarac("TIPOSAL", (F_LEGAIS.oCadPes.CR_PFFESUnidSalVariavel)), 999)
						
						.descSalVariavel1 = ""
						.descSalVariavel2 = ""
						.descSalVariavel3 = ""
						
						' S-2205 compares personal, address, disability and contact data. Each
						' difference sets its own flag position, from 29 to 95.
						If mTipoAlteracao = 1 Then
							
							If .nomeTrab <> .HnomeTrab Then
								bAlterou = True
								aEmpresas(29) = 1
							End If
							
							' A sex code of "0" becomes "F"; any other value becomes "M".
							.Sexo = If(F_LEGAIS.oCadPes.CR_PFISexo = "0", "F", "M")
							If .Sexo <> .HSexo Then
								bAlterou = True
								aEmpresas(30) = 1
							End If
							
							' Race, marital status, education, nationality and street type are
							' translated through CR_fGetCodPteCarac with the given table name
							' before comparison.
							.RacaCor = CDbl(Val(oModObj.CR_fGetCodPteCarac("RACACOR", (F_LEGAIS.oCadPes.CR_PFFRacaCor), 0)))
							If .RacaCor <> .HRacaCor Then
								bAlterou = True
								aEmpresas(31) = 1
							End If
							
							.EstadoCivil = CDbl(Val(oModObj.CR_fGetCodPteCarac("ESTCIVIL", (F_LEGAIS.oCadPes.CR_PFIEstadoCivil), 0)))
							If .EstadoCivil <> .HEstadoCivil Then
								bAlterou = True
								aEmpresas(32) = 1
							End If
							
							.grauInstrucao = ESO_Valida_Texto(Val(oModObj.CR_fGetCodPteCarac("GRAUINST", (F_LEGAIS.oCadPes.CR_PFIGrauInstrucao), 1)), 2)
							If .grauInstrucao <> .HgrauInstrucao Then
								bAlterou = True
								aEmpresas(33) = 1
							End If
							
							
							.nmSoc = ESO_Valida_Texto((F_LEGAIS.oCadPes.CR_pfiNomeSocial), 70)
							If .nmSoc <> .HnmSoc Then
								bAlterou = True
								aEmpresas(34) = 1
							End If
							
							.paisNacionalidade = ESO_Valida_Texto(oModObj.CR_fGetCodPteCarac("NACIONAL", (F_LEGAIS.oCadPes.CR_PFINacionalidade), 0), 3)
							If .paisNacionalidade <> .HpaisNacionalidade Then
								bAlterou = True
								aEmpresas(39) = 1
							End If
							
							' Only one address set is filled. A Brazilian address clears the
							' foreign fields, and a foreign address clears the Brazilian ones, so
							' the unused set always compares as empty.
							If F_LEGAIS.oCadPes.CR_PESESResidExterior = 0 Then
								.tpLogradouroEndBR = ESO_Valida_Texto(oModObj.CR_fGetCodPteCarac("TPLOGRAD", (F_LEGAIS.oCadPes.CR_PESESEndTpLogradouro), 0), 4)
								If .tpLogradouroEndBR <> .HtpLogradouroEndBR Then
									bAlterou = True
									aEmpresas(65) = 1
								End If
								
								.descLogradouroEndBR = ESO_Valida_Texto((F_LEGAIS.oCadPes.CR_PESEndRua), 80)
								If .descLogradouroEndBR <> .HdescLogradouroEndBR Then
									bAlterou = True
									aEmpresas(66) = 1
								End If
								
								.nrLogradouroEndBR = ESO_Valida_Texto((F_LEGAIS.oCadPes.CR_PESEndNumero), 10)
								If .nrLogradouroEndBR <> .HnrLogradouroEndBR Then
									bAlterou = True
									aEmpresas(67) = 1
								End If
								
								.complementoEndBR = ESO_Valida_Texto((F_LEGAIS.oCadPes.CR_PESEndComplem), 30)
								If .complementoEndBR <> .HcomplementoEndBR Then
									bAlterou = True
									aEmpresas(68) = 1
								End If
								
								.bairroEndBR = ESO_Valida_Texto((F_LEGAIS.oCadPes.CR_PESEndBairro), 30)
								If .bairroEndBR <> .HbairroEndBR Then
									bAlterou = True
									aEmpresas(69) = 1
								End If
								
								.cepEndBR = F_LEGAIS.oCadPes.CR_PESEndCEP
								If .cepEndBR <> .HcepEndBR Then
									bAlterou = True
									aEmpresas(70) = 1
								End If
								
								.codMunicipioEndBR = F_LEGAIS.oCadPes.CR_PESESEndCodMunicipio
								If .codMunicipioEndBR <> .HcodMunicipioEndBR Then
									bAlterou = True
									aEmpresas(71) = 1
								End If
								
								.ufEndBR = ESO_Valida_Texto((F_LEGAIS.oCadPes.CR_PESEndEstado), 2)
								If .ufEndBR <> .HufEndBR Then
									bAlterou = True
									aEmpresas(72) = 1
								End If
								
								.paisResidenciaEndExt = ""
								.descLogradouroEndExt = ""
								.nrLogradouroEndExt = ""
								.complementoEndExt = ""
								.bairroEndExt = ""
								.nomeCidadeEndExt = ""
								.codPostalEndExt = ""
								
								
							Else
								.paisResidenciaEndExt = ESO_Valida_Texto((F_LEGAIS.oCadPes.CR_PESESExtPaisResidencia), 3)
								If .paisResidenciaEndExt <> .HpaisResidenciaEndExt Then
									bAlterou = True
									aEmpresas(73) = 1
								End If
								
								.descLogradouroEndExt = ESO_Valida_Texto((F_LEGAIS.oCadPes.CR_PESESExtDescLogradouro), 80)
								If .descLogradouroEndExt <> .HdescLogradouroEndExt Then
									bAlterou = True
									aEmpresas(74) = 1
								End If
								
								.nrLogradouroEndExt = ESO_Valida_Texto((F_LEGAIS.oCadPes.CR_PESESExtNrLogradouro), 10)
								If .nrLogradouroEndExt <> .HnrLogradouroEndExt Then
									bAlterou = True
									aEmpresas(75) = 1
								End If
								
								.complementoEndExt = ESO_Valida_Texto((F_LEGAIS.oCadPes.CR_PESESExtComplemento), 30)
								If .complementoEndExt <> .HcomplementoEndExt Then
									bAlterou = True
									aEmpresas(76) = 1
								End If
								
								.bairroEndExt = ESO_Valida_Texto((F_LEGAIS.oCadPes.CR_PESESExtBairro), 60)
								If .bairroEndExt <> .HbairroEndExt Then
									bAlterou = True
									aEmpresas(77) = 1
								End If
								
								.nomeCidadeEndExt = ESO_Valida_Texto((F_LEGAIS.oCadPes.CR_PESESExtNomeCidade), 50)
								If .nomeCidadeEndExt <> .HnomeCidadeEndExt Then
									bAlterou = True
									aEmpresas(78) = 1
								End If
								
								.codPostalEndExt = ESO_Valida_Texto((F_LEGAIS.oCadPes.CR_PESESExtCodPostal), 10)
								If .codPostalEndExt <> .HcodPostalEndExt Then
									bAlterou = True
									aEmpresas(79) = 1
								End If
								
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
							If .tmpResid <> .HtmpResid Then
								bAlterou = True
								aEmpresas(80) = 1
							End If
							
							
							' Maps the stored foreigner condition to classTrabEstrang as follows:
							' 0→0, 4→1, 5→2, 9→3, 10→4, 11→5, 12→6, and anything else to 7.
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
							
							If .classTrabEstrang <> .HclassTrabEstrang Then
								bAlterou = True
								aEmpresas(81) = 1
							End If
							
							
							' Each disability flag equal to 1 becomes "S"; any other value becomes
							' "N".
							.defMotoraInfoDefic = If(F_LEGAIS.oCadPes.CR_PFIESDeficDeMotora = 1, "S", "N")
							If .defMotoraInfoDefic <> .HdefMotoraInfoDefic Then
								bAlterou = True
								aEmpresas(84) = 1
							End If
							
							.defVisualInfoDefic = If(F_LEGAIS.oCadPes.CR_PFIESDeficDeVisual = 1, "S", "N")
							If .defVisualInfoDefic <> .HdefVisualInfoDefic Then
								bAlterou = True
								aEmpresas(85) = 1
							End If
							
							.defAuditivaInfoDefic = If(F_LEGAIS.oCadPes.CR_PFIESDeficDeAuditiva = 1, "S", "N")
							If .defAuditivaInfoDefic <> .HdefAuditivaInfoDefic Then
								bAlterou = True
								aEmpresas(86) = 1
							End If
							
							.defMentalInfoDefic = If(F_LEGAIS.oCadPes.CR_PFIESDeficDeMental = 1, "S", "N")
							If .defMentalInfoDefic <> .HdefMentalInfoDefic Then
								bAlterou = True
								aEmpresas(87) = 1
							End If
							
							.defIntelectualInfoDefic = If(F_LEGAIS.oCadPes.CR_PFIESDeficDeIntelectual = 1, "S", "N")
							If .defIntelectualInfoDefic <> .HdefIntelectualInfoDefic Then
								bAlterou = True
								aEmpresas(88) = 1
							End If
							
							
							.reabilitacaoInfoDefic = If(F_LEGAIS.oCadPes.CR_PFIESDeficReabilitado = 1, "S", "N")
							If .reabilitacaoInfoDefic <> .HreabilitacaoInfoDefic Then
								bAlterou = True
								aEmpresas(89) = 1
							End If
							
							' The quota answer is read through sCBO after CR_f77CotaPNEBusca. It
							' is used only when the labour regime is 1 ("1" gives "S"); otherwise
							' infoCota is empty.
							bAchouAlt = oModObj.CR_f77CotaPNEBusca(Rst_Func.Fields("mteCodPessoa").Value, sCBO)
							
							If F_LEGAIS.oCadPes.CR_PFFESTpRegimeTrab = 1 Then
								.infoCota = If(sCBO = "1", "S", "N")
							Else
								.infoCota = ""
							End If
							
							If .infoCota <> .HinfoCota Then
								bAlterou = True
								aEmpresas(90) = 1
							End If
							
							.ObservacaoInfoDefic = ESO_Valida_Texto((F_LEGAIS.oCadPes.CR_PFIESDeficObservacao), 255)
							If .ObservacaoInfoDefic <> .HObservacaoInfoDefic Then
								bAlterou = True
								aEmpresas(91) = 1
							End If
							
							.fonePrincipalContato = ESO_Valida_Texto((F_LEGAIS.oCadPes.CR_PESTelefone), 13)
							If .fonePrincipalContato <> .HfonePrincipalContato Then
								bAlterou = True
								aEmpresas(93) = 1
							End If
							
							.emaiPrincipalContato = ESO_Valida_Texto((F_LEGAIS.oCadPes.CR_PESEmail), 60)
							If .emaiPrincipalContato <> .HemaiPrincipalContato Then
								bAlterou = True
								aEmpresas(95) = 1
							End If
							
							' In pass 1 any difference found so far counts as a text change. A
							' change found later by Dependentes sets bAlterou without setting
							' bMudouTexto.
							If bAlterou Then
								bMudouTexto = True
							End If
							
						ElseIf mTipoAlteracao = 2 Then 
							' No S-2206, dados de contrato
							'===============================================
							
							.tpRegimeTrab = F_LEGAIS.oCadPes.CR_PFFESTpRegimeTrab
							' S-2206 compares contract data. tpRegimeTrab is stored without
							' comparison, while tpRegimePrev is compared.
							.tpRegimePrev = F_LEGAIS.oCadPes.CR_PFFESTpRegimePrev
							If .tpRegimePrev <> .HtpRegimePrev Then
								bAlterou = True
								aEmpresas(98) = 1
							End If
							
							.tpRegimeJor = F_LEGAIS.oCadPes.CR_PFFESTpRegimeJor
							If .tpRegimeJor <> .HtpRegimeJor Then
								bAlterou = True
								aEmpresas(104) = 1
							End If
							
							' natAtividade was filled before the pass branches, so only the
							' comparison is needed here.
							If .natAtividade <> .HnatAtividade Then
								bAlterou = True
								aEmpresas(105) = 1
							End If
							
							
							' The base month and union CNPJ are both looked up from the person's
							' union code.
							.mesdataBase = oModObj.CR_f77GetMesDataBase(F_LEGAIS.oCadPes.CR_PFFCodSindicato)
							If .mesdataBase <> .HmesdataBase Then
								bAlterou = True
								aEmpresas(106) = 1
							End If
							
							.cnpjSindCategProf = ESO_Valida_Texto(oModObj.CR_fGetCNPJSind((F_LEGAIS.oCadPes.CR_PFFCodSindicato)), 14)
							If .cnpjSindCategProf <> .HcnpjSindCategProf Then
								bAlterou = True
								aEmpresas(107) = 1
							End If
							
							
							.justProrr = ESO_Valida_Texto((F_LEGAIS.oCadPes.CR_pffESJustifProrrogContr), 999)
							If .justProrr <> .HjustProrr Then
								bAlterou = True
								aEmpresas(110) = 1
							End If
							
							' The apprentice inscription type is sent as 0 whenever no apprentice
							' inscription number is stored.
							.tpInscrAprend = If(F_LEGAIS.oCadPes.CR_pffESTAprdNrInscr <> "", F_LEGAIS.oCadPes.CR_pffESTAprdTpInscr, 0)
							If .tpInscrAprend <> .HtpInscrAprend Then
								bAlterou = True
								aEmpresas(111) = 1
							End If
							
							.nrInscrAprend = F_LEGAIS.oCadPes.CR_pffESTAprdNrInscr
							If .nrInscrAprend <> .HnrInscrAprend Then
								bAlterou = True
								aEmpresas(112) = 1
							End If
							
							'Aat_Cargo_*********************************************************************************************************
							.nmCargo = oModObj.CR_f77GetNomeCargo(HSIS.CodEmpresa, F_LEGAIS.oCadPes.CR_PFFCodCargo)
							' Job name and job CBO share flag 120. Either difference marks the job
							' group, which leads to the "_2" suffix.
							If .nmCargo <> .HnmCargo Then
								bMudouCargo = True
								bAlterou = True
								aEmpresas(120) = 1
							End If
							
							.CBOCargo = oModObj.CR_f76GetCodCBO(HSIS.CodEmpresa, F_LEGAIS.oCadPes.CR_PFFCodCargo, "0")
							If .CBOCargo <> .HCBOCargo Then
								bMudouCargo = True
								bAlterou = True
								aEmpresas(120) = 1
							End If
							
							' The function description and CBO come from the history helper in
							' mode 1. They fill nmFuncao and CBOFuncao, which share flag 121 and
							' mark the function group.
							fGetDataAltHistCargoSalarioGratif((Rst_Func.Fields("mteCodPessoa").Value), dtDataEfetivaAlt, vDataMenorAux, sDescrAlt, 1, iSeq, sCodFuncao, sCBOFuncao, sDescrAtoNormativo)
							
							.nmFuncao = sDescrAtoNormativo
							If .nmFuncao <> .HnmFuncao Then
								bMudouFuncao = True
								bAlterou = True
								aEmpresas(121) = 1
							End If
							
							.CBOFuncao = sCBOFuncao
							If .CBOFuncao <> .HCBOFuncao Then
								bMudouFuncao = True
								bAlterou = True
								aEmpresas(121) = 1
							End If
							
							If .codCateg <> .HcodCateg Then
								bAlterou = True
								aEmpresas(122) = 1
							End If
							
							' A fixed salary change counts as a job change, so on its own it
							' yields a "_2" record.
							If .vlrSalFixo <> .HvlrSalFixo Then
								bMudouCargo = True
								bAlterou = True
								aEmpresas(123) = 1
							End If
							If .unidSalFixo <> .HunidSalFixo Then
								bAlterou = True
								aEmpresas(124) = 1
							End If
							
							If .descSalVariavel <> .HdescSalVariavel Then
								bAlterou = True
								aEmpresas(125) = 1
							End If
							
							' A non-indeterminate contract keeps an end date only if that date is
							' on or after the reference date. Failing that, the extension end date
							' is tried under the same rule. If neither qualifies, the contract is
							' sent as indeterminate with no end date.
							.TpContrato = CDbl(Val(oModObj.CR_fGetTipoContrESocial(F_LEGAIS.oCadPes.CR_PFUTipoContrato)))
							
							If .TpContrato = TipoContratoESocial.Indeterminado Then
								.dtTermino = ""
							Else
								If IsDate6(F_LEGAIS.oCadPes.CR_PFUDtTerminoContrato) Then
									' DateDiff6 counts days from the end date to the reference
									' date, so a value of 0 or less means the end date has not
									' passed. For example, an end date 10 days before the
									' reference gives 10, and the extension date is checked next.
									If DateDiff6("d", F_LEGAIS.oCadPes.CR_PFUDtTerminoContrato, txeDataReferencia.FormattedText) <= 0 Then
										.dtTermino = F_LEGAIS.oCadPes.CR_PFUDtTerminoContrato
									Else
										If IsDate6(F_LEGAIS.oCadPes.CR_PFUDtTermProrrogContr) Then
											If DateDiff6("d", F_LEGAIS.oCadPes.CR_PFUDtTermProrrogContr, txeDataReferencia.FormattedText) <= 0 Then
												.dtTermino = F_LEGAIS.oCadPes.CR_PFUDtTermProrrogContr
											Else
												.TpContrato = TipoContratoESocial.Indeterminado
												.dtTermino = ""
											End If
										Else
											.TpContrato = TipoContratoESocial.Indeterminado
											.dtTermino = ""
										End If
									End If
								Else
									If IsDate6(F_LEGAIS.oCadPes.CR_PFUDtTermProrrogContr) Then
										If DateDiff6("d", F_LEGAIS.oCadPes.CR_PFUDtTermProrrogContr, txeDataReferencia.FormattedText) <= 0 Then
											.dtTermino = F_LEGAIS.oCadPes.CR_PFUDtTermProrrogContr
										Else
											.TpContrato = TipoContratoESocial.Indeterminado
											.dtTermino = ""
										End If
									Else
										.TpContrato = TipoContratoESocial.Indeterminado
										.dtTermino = ""
									End If
								End If
							End If
							
							If .TpContrato <> .HtpContrato Then
								bAlterou = True
								aEmpresas(126) = 1
							End If
							
							If .dtTermino <> .HdtTermino Then
								bAlterou = True
								aEmpresas(127) = 1
							End If
							
							' Journey regimes 1 to 4 need a registered schedule. A missing one
							' skips the person, and the message is silenced for one particular
							' application path.
							If F_LEGAIS.oCadPes.CR_PFFESTpRegimeJor = 1 Or F_LEGAIS.oCadPes.CR_PFFESTpRegimeJor = 2 Or F_LEGAIS.oCadPes.CR_PFFESTpRegimeJor = 3 Or F_LEGAIS.oCadPes.CR_PFFESTpRegimeJor = 4 Then
								With oHorar
									.CodEmpresa = P_EmpHorar
									.CodHorario = F_LEGAIS.oCadPes.CR_PFFCodHorario
									.CodGrupo = ""
									.TotalSet = False
									.MontaSet()
									If .Retorno Then
										If Right(VisualBasic6_Support.App6.Path, 22) = "\CRPSF_SP26 - Beto\PRJ" Then
										Else
											MsgBox6("Horário inexistente para o colaborador no cadastro! " & Rst_Func.Fields("mteNroMatrExterno").Value & "-" & Rst_Func.Fields("mteNomeExtenso").Value & " (Cód.Pessoa: " & Rst_Func.Fields("mteCodPessoa").Value & ")", MsgBoxStyle.Critical, "Crítica")
										End If
										GoTo Proximo_Funcionario
									End If
								End With 
							Else
								' For other regimes the schedule is looked up with an empty code.
								' The oHorar fields read below then come from that lookup.
								With oHorar
									.CodEmpresa = P_EmpHorar
									.CodHorario = ""
									.CodGrupo = ""
									.TotalSet = False
									.MontaSet()
								End With 
							End If
							
							' Categories 104 and 106 send the GRPS address as the work place. All
							' other categories send the inscription type and number chosen from
							' the recolhimento type.
							If .codCateg <> "104" And .codCateg <> "106" Then
								.tpInscricaoLocTrab = sTipoInscricao
								If .tpInscricaoLocTrab <> .HtpInscricaoLocTrab Then
									bAlterou = True
									aEmpresas(128) = 1
								End If
								
								.nrInscricaoLocTrab = ESO_Valida_Texto(sNumeroInscricao, 15)
								If .nrInscricaoLocTrab <> .HnrInscricaoLocTrab Then
									bAlterou = True
									aEmpresas(129) = 1
								End If
								
							Else
								.tpLogradLocTrabDom = ESO_Valida_Texto(oModObj.CR_fGetCodPteCarac("TPLOGRAD", (oGRPS.CodTipoLogradouro), 0), 4)
								If .tpLogradLocTrabDom <> .HtpLogradLocTrabDom Then
									bAlterou = True
									aEmpresas(130) = 1
								End If
								
								.dscLogradLocTrabDom = ESO_Valida_Texto((oGRPS.EndRuaCEI), 80)
								If .dscLogradLocTrabDom <> .HdscLogradLocTrabDom Then
									bAlterou = True
									aEmpresas(131) = 1
								End If
								
								.nrLogradLocTrabDom = ESO_Valida_Texto((oGRPS.EndNumeroCEI), 10)
								If .nrLogradLocTrabDom <> .HnrLogradLocTrabDom Then
									bAlterou = True
									aEmpresas(132) = 1
								End If
								
								.complementoLocTrabDom = ESO_Valida_Texto((oGRPS.EndComplemCEI), 30)
								If .complementoLocTrabDom <> .HcomplementoLocTrabDom Then
									bAlterou = True
									aEmpresas(133) = 1
								End If
								
								.bairroLocTrabDom = ESO_Valida_Texto((oGRPS.EndBairroCEI), 60)
								If .bairroLocTrabDom <> .HbairroLocTrabDom Then
									bAlterou = True
									aEmpresas(134) = 1
								End If
								
								.cepLocTrabDom = oGRPS.EndCEPCEI
								If .cepLocTrabDom <> .HcepLocTrabDom Then
									bAlterou = True
									aEmpresas(135) = 1
								End If
								
								.codMunicLocTrabDom = oGRPS.CodMunIBGE
								If .codMunicLocTrabDom <> .HcodMunicLocTrabDom Then
									bAlterou = True
									aEmpresas(136) = 1
								End If
								
								.ufLocTrabDom = ESO_Valida_Texto((oGRPS.EndEstadoCEI), 2)
								If .ufLocTrabDom <> .HufLocTrabDom Then
									bAlterou = True
									aEmpresas(137) = 1
								End If
							End If
							
							' The schedule lookup runs again here before the journey description
							' is built from the schedule code and oHorar.Descricao.
							descrJornada = ""
							If F_LEGAIS.oCadPes.CR_PFFESTpRegimeJor = 1 Or F_LEGAIS.oCadPes.CR_PFFESTpRegimeJor = 2 Or F_LEGAIS.oCadPes.CR_PFFESTpRegimeJor = 3 Or F_LEGAIS.oCadPes.CR_PFFESTpRegimeJor = 4 Then
								With oHorar
									.CodEmpresa = P_EmpHorar
									.CodHorario = F_LEGAIS.oCadPes.CR_PFFCodHorario
									.CodGrupo = ""
									.TotalSet = False
									.MontaSet()
									If .Retorno Then
										If Right(VisualBasic6_Support.App6.Path, 4) = "\PRJ" Then
										Else
											MsgBox6("Horário inexistente para o colaborador no cadastro! " & Rst_Func.Fields("mteNroMatrExterno").Value & "-" & Rst_Func.Fields("mteNomeExtenso").Value & " (Cód.Pessoa: " & Rst_Func.Fields("mteCodPessoa").Value & ")", MsgBoxStyle.Critical, "Crítica")
										End If
										GoTo Proximo_Funcionario
									End If
								End With 
							Else
								With oHorar
									.CodEmpresa = P_EmpHorar
									.CodHorario = ""
									.CodGrupo = ""
									.TotalSet = False
									.MontaSet()
								End With 
							End If
							
							descrJornada = "Horário: " & F_LEGAIS.oCadPes.CR_PFFCodHorario & "-" & oHorar.Descricao
							.qtdHorasTF = 0
							
							.qtdHorasTF = 0
							' The weekly hours come from the schedule's group, information 1,
							' formatted with two decimals.
							sCodHorario = oModObj.CR_f76GetCodGrupoHorario(P_EmpHorar, F_LEGAIS.oCadPes.CR_PFFCodHorario)
							HorasSilc = oModObj.CR_f76GetInfGrupoHorario(P_EmpHorar, sCodHorario, 1)
							.qtdHorasTF = Format6(HorasSilc, "#0.00", 0, 0)
							
							If .qtdHorasTF <> .HqtdHorasTF Then
								bAlterou = True
								aEmpresas(138) = 1
							End If
							
							.tpJornadaTF = ESO_Valida_Texto((oHorar.ESTipoJornada), 100)
							If .tpJornadaTF <> .HtpJornadaTF Then
								bAlterou = True
								aEmpresas(139) = 1
							End If
							
							.tmpParc = oHorar.TipoJornada
							If .tmpParc <> .HtmpParc Then
								bAlterou = True
								aEmpresas(140) = 1
							End If
							
							' A night-schedule flag of 1 becomes "S"; anything else becomes "N".
							.horNoturno = IIf(oHorar.ESHorNoturno = 1, "S", "N")
							If .horNoturno <> .HhorNoturno Then
								bAlterou = True
								aEmpresas(141) = 1
							End If
							
							' sMontaDescrJornada runs on descrJornada before it is split.
							sMontaDescrJornada()
							' The description is cut into blocks at positions 1, 256, 511 and 766,
							' the last one at most 233 characters. A 600-character text fills
							' dscJorn1 and dscJorn2 with 255 each, dscJorn3 with 90, and leaves
							' dscJorn4 empty. A change in any block sets flag 142.
							.dscJorn1 = Left(descrJornada, 255)
							.dscJorn2 = Mid$(descrJornada, 256, 255)
							.dscJorn3 = Mid$(descrJornada, 511, 255)
							.dscJorn4 = Mid$(descrJornada, 766, 233)
							If .dscJorn1 <> .HdscJorn1 Or .dscJorn2 <> .HdscJorn2 Or .dscJorn3 <> .HdscJorn3 Or .dscJorn4 <> .HdscJorn4 Then
								bAlterou = True
								aEmpresas(142) = 1
							End If
							
							.nrProcJudAlvJud = ESO_Valida_Texto((F_LEGAIS.oCadPes.CR_PFFESProcJud), 20)
							If .nrProcJudAlvJud <> .HnrProcJudAlvJud Then
								bAlterou = True
								aEmpresas(151) = 1
							End If
							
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
							
							' Contract observations are built only when company eSocial parameter
							' 7 is "S". Otherwise all 21 blocks stay empty and compare against
							' history as such.
							If oModObj.CR_f77GetParamEmpESocial(HSIS.CodEmpresa, 7) = "S" Then
								sObs = ""
								' Joins the contract observation, toxicology exam history and NR
								' training history, separated by two spaces, then trims the ends.
								sObs = sObs & F_LEGAIS.oCadPes.CR_PFUObservacao
								If sObs <> "" Then
									sObs = sObs & Space(2)
								End If
								
								sObs = sObs & oModObj.CR_f77GetHistExamToxic(Rst_Func.Fields("mteCodPessoa").Value)
								If sObs <> "" Then
									sObs = sObs & Space(2)
								End If
								
								sObs = sObs & oModObj.CR_f77GetHistTreinaNR(Rst_Func.Fields("mteCodPessoa").Value)
								
								sObs = Trim(sObs)
								
								' Splits the text into 21 blocks of 255 characters, starting every
								' 255 positions from 1 to 5101, which covers up to 5355
								' characters. Any block change sets the same flag, 156.
								.obsContrTrab0 = Left(sObs, 255)
								.obsContrTrab1 = Mid$(sObs, 256, 255)
								.obsContrTrab2 = Mid$(sObs, 511, 255)
								.obsContrTrab3 = Mid$(sObs, 766, 255)
								.obsContrTrab4 = Mid$(sObs, 1021, 255)
								.obsContrTrab5 = Mid$(sObs, 1276, 255)
								.obsContrTrab6 = Mid$(sObs, 1531, 255)
								.obsContrTrab7 = Mid$(sObs, 1786, 255)
								.obsContrTrab8 = Mid$(sObs, 2041, 255)
								.obsContrTrab9 = Mid$(sObs, 2296, 255)
								.obsContrTrab10 = Mid$(sObs, 2551, 255)
								.obsContrTrab11 = Mid$(sObs, 2806, 255)
								.obsContrTrab12 = Mid$(sObs, 3061, 255)
								.obsContrTrab13 = Mid$(sObs, 3316, 255)
								.obsContrTrab14 = Mid$(sObs, 3571, 255)
								.obsContrTrab15 = Mid$(sObs, 3826, 255)
								.obsContrTrab16 = Mid$(sObs, 4081, 255)
								.obsContrTrab17 = Mid$(sObs, 4336, 255)
								.obsContrTrab18 = Mid$(sObs, 4591, 255)
								.obsContrTrab19 = Mid$(sObs, 4846, 255)
								.obsContrTrab20 = Mid$(sObs, 5101, 255)
								
								If .obsContrTrab0 <> .HobsContrTrab0 Then
									bAlterou = True
									aEmpresas(156) = 1
								End If
								
								If .obsContrTrab1 <> .HobsContrTrab1 Then
									bAlterou = True
									aEmpresas(156) = 1
								End If
								
								If .obsContrTrab2 <> .HobsContrTrab2 Then
									bAlterou = True
									aEmpresas(156) = 1
								End If
								
								If .obsContrTrab3 <> .HobsContrTrab3 Then
									bAlterou = True
									aEmpresas(156) = 1
								End If
								
								If .obsContrTrab4 <> .HobsContrTrab4 Then
									bAlterou = True
									aEmpresas(156) = 1
								End If
								
								If .obsContrTrab5 <> .HobsContrTrab5 Then
									bAlterou = True
									aEmpresas(156) = 1
								End If
								
								If .obsContrTrab6 <> .HobsContrTrab6 Then
									bAlterou = True
									aEmpresas(156) = 1
								End If
								
								If .obsContrTrab7 <> .HobsContrTrab7 Then
									bAlterou = True
									aEmpresas(156) = 1
								End If
								
								If .obsContrTrab8 <> .HobsContrTrab8 Then
									bAlterou = True
									aEmpresas(156) = 1
								End If
								
								If .obsContrTrab9 <> .HobsContrTrab9 Then
									bAlterou = True
									aEmpresas(156) = 1
								End If
								
								If .obsContrTrab10 <> .HobsContrTrab10 Then
									bAlterou = True
									aEmpresas(156) = 1
								End If
								
								If .obsContrTrab11 <> .HobsContrTrab11 Then
									bAlterou = True
									aEmpresas(156) = 1
								End If
								
								If .obsContrTrab12 <> .HobsContrTrab12 Then
									bAlterou = True
									aEmpresas(156) = 1
								End If
								
								If .obsContrTrab13 <> .HobsContrTrab13 Then
									bAlterou = True
									aEmpresas(156) = 1
								End If
								
								If .obsContrTrab14 <> .HobsContrTrab14 Then
									bAlterou = True
									aEmpresas(156) = 1
								End If
								
								If .obsContrTrab15 <> .HobsContrTrab15 Then
									bAlterou = True
									aEmpresas(156) = 1
								End If
								
								If .obsContrTrab16 <> .HobsContrTrab16 Then
									bAlterou = True
									aEmpresas(156) = 1
								End If
								
								If .obsContrTrab17 <> .HobsContrTrab17 Then
									bAlterou = True
									aEmpresas(156) = 1
								End If
								
								If .obsContrTrab18 <> .HobsContrTrab18 Then
									bAlterou = True
									aEmpresas(156) = 1
								End If
								
								If .obsContrTrab19 <> .HobsContrTrab19 Then
									bAlterou = True
									aEmpresas(156) = 1
								End If
								
								If .obsContrTrab20 <> .HobsContrTrab20 Then
									bAlterou = True
									aEmpresas(156) = 1
								End If
							End If
							
							' Treinamentos ESocial
							Call sMontaListaTreinamentos(Rst_Func.Fields("mteCodPessoa").Value)
							' sListaTreinam is filled by sMontaListaTreinamentos. It is split into
							' two 255-character blocks, and a change in either sets flag 157.
							.codTreiCap1 = Left(sListaTreinam, 255)
							.codTreiCap2 = Mid$(sListaTreinam, 256, 255)
							If .codTreiCap1 <> .HcodTreiCap1 Or .codTreiCap2 <> .HcodTreiCap2 Then
								bAlterou = True
								aEmpresas(157) = 1
							End If
						ElseIf mTipoAlteracao = 3 Then 
							
							' No S-2306, dados de contrato
							'==============================================
							
							.tpRegimePrev = F_LEGAIS.oCadPes.CR_PFFESTpRegimePrev
							' S-2306 repeats the pension regime, category, activity, job, function
							' and salary comparisons of S-2206, with the same flag positions. So a
							' job or salary change still gives "_2" and a function change gives
							' "_3".
							If .tpRegimePrev <> .HtpRegimePrev Then
								bAlterou = True
								aEmpresas(98) = 1
							End If
							
							If .codCateg <> .HcodCateg Then
								bAlterou = True
								aEmpresas(122) = 1
							End If
							
							If .natAtividade <> .HnatAtividade Then
								bAlterou = True
								aEmpresas(105) = 1
							End If
							
							
							'Aat_Cargo_*********************************************************************************************************
							.nmCargo = oModObj.CR_f77GetNomeCargo(HSIS.CodEmpresa, F_LEGAIS.oCadPes.CR_PFFCodCargo)
							If .nmCargo <> .HnmCargo Then
								bMudouCargo = True
								bAlterou = True
								aEmpresas(120) = 1
							End If
							
							.CBOCargo = oModObj.CR_f76GetCodCBO(HSIS.CodEmpresa, F_LEGAIS.oCadPes.CR_PFFCodCargo, "0")
							If .CBOCargo <> .HCBOCargo Then
								bMudouCargo = True
								bAlterou = True
								aEmpresas(120) = 1
							End If
							
							fGetDataAltHistCargoSalarioGratif((Rst_Func.Fields("mteCodPessoa").Value), dtDataEfetivaAlt, vDataMenorAux, sDescrAlt, 1, iSeq, sCodFuncao, sCBOFuncao, sDescrAtoNormativo)
							
							.nmFuncao = sDescrAtoNormativo
							If .nmFuncao <> .HnmFuncao Then
								bMudouFuncao = True
								bAlterou = True
								aEmpresas(121) = 1
							End If
							
							.CBOFuncao = sCBOFuncao
							If .CBOFuncao <> .HCBOFuncao Then
								bMudouFuncao = True
								bAlterou = True
								aEmpresas(121) = 1
							End If
							
							If .vlrSalFixo <> .HvlrSalFixo Then
								bMudouCargo = True
								bAlterou = True
								aEmpresas(123) = 1
							End If
							If .unidSalFixo <> .HunidSalFixo Then
								bAlterou = True
								aEmpresas(124) = 1
							End If
							
							If .descSalVariavel <> .HdescSalVariavel Then
								bAlterou = True
								aEmpresas(125) = 1
							End If
							
							' NAT - Natureza do Estagio
							If .ESTipoCategoria = 8 Then
								' The internship block runs only for category type 8. An
								' internship nature of 1 becomes "O", 2 becomes "N", and anything
								' else is empty.
								If F_LEGAIS.oCadPes.CR_PFFESESNatEstagio = 1 Then
									.natEstagioTSVES = "O"
								ElseIf F_LEGAIS.oCadPes.CR_PFFESESNatEstagio = 2 Then 
									.natEstagioTSVES = "N"
								Else
									.natEstagioTSVES = ""
								End If
								
								If .natEstagioTSVES <> .HnatEstagioTSVES Then
									bAlterou = True
									aEmpresas(168) = 1
								End If
								
								.nivEstagioTSVES = F_LEGAIS.oCadPes.CR_PFFESESNivEstagio
								If .nivEstagioTSVES <> .HnivEstagioTSVES Then
									bAlterou = True
									aEmpresas(169) = 1
								End If
								
								.areaAtuacaoTSVES = ESO_Valida_Texto((F_LEGAIS.oCadPes.CR_PFFESESAreaAtuacao), 50)
								If .areaAtuacaoTSVES <> .HareaAtuacaoTSVES Then
									bAlterou = True
									aEmpresas(170) = 1
								End If
								
								
								.nrApoliceTSVES = ESO_Valida_Texto((F_LEGAIS.oCadPes.CR_PFFESESNrApolice), 30)
								If .nrApoliceTSVES <> .HnrApoliceTSVES Then
									bAlterou = True
									aEmpresas(171) = 1
								End If
								
								.dtPrevistoTerminoTSVES = F_LEGAIS.oCadPes.CR_PFFESESDtPrevistaTermino
								If .dtPrevistoTerminoTSVES <> .HdtPrevistoTerminoTSVES Then
									bAlterou = True
									aEmpresas(173) = 1
								End If
								
								
								' Teaching-institution fields are filled and compared only when
								' the institution is found. When it is not found, those fields
								' keep whatever sLimpaPropriedades left.
								oInstEns.CodInstEnsino = F_LEGAIS.oCadPes.CR_PFFESESCodInstEnsino
								oInstEns.TotalSet = False
								oInstEns.MontaSet()
								If oInstEns.Retorno = 0 Then
									.cnpjInstEnsinoTSVES = ESO_Valida_Texto((oInstEns.CNPJInstEnsino), 14)
									If .cnpjInstEnsinoTSVES <> .HcnpjInstEnsinoTSVES Then
										bAlterou = True
										aEmpresas(174) = 1
									End If
									
									.nomeRazaoInstEnsTSVES = ESO_Valida_Texto((oInstEns.NomeInstEnsino), 100)
									If .nomeRazaoInstEnsTSVES <> .HnomeRazaoInstEnsTSVES Then
										bAlterou = True
										aEmpresas(175) = 1
									End If
									
									.descLogradouroInstEnsTSVES = ESO_Valida_Texto((oInstEns.DescLogradouroInst), 80)
									If .descLogradouroInstEnsTSVES <> .HdescLogradouroInstEnsTSVES Then
										bAlterou = True
										aEmpresas(176) = 1
									End If
									
									.nrLogradouroInstEnsTSVES = ESO_Valida_Texto((oInstEns.NrLogradouroInst), 10)
									If .nrLogradouroInstEnsTSVES <> .HnrLogradouroInstEnsTSVES Then
										bAlterou = True
										aEmpresas(177) = 1
									End If
									
									.bairroInstEnsTSVES = ESO_Valida_Texto((oInstEns.BairroInst), 60)
									If .bairroInstEnsTSVES <> .HbairroInstEnsTSVES Then
										bAlterou = True
										aEmpresas(178) = 1
									End If
									
									.cepInstEnsTSVES = (oInstEns.CEPInst)
									If .cepInstEnsTSVES <> .HcepInstEnsTSVES Then
										bAlterou = True
										aEmpresas(179) = 1
									End If
									
									.codMunicipioInstEnsTSVES = (oInstEns.CodMunicipioInst)
									If .codMunicipioInstEnsTSVES <> .HcodMunicipioInstEnsTSVES Then
										bAlterou = True
										aEmpresas(180) = 1
									End If
									
									.ufInstEnsTSVES = ESO_Valida_Texto((oInstEns.UFInst), 2)
									If .ufInstEnsTSVES <> .HufInstEnsTSVES Then
										bAlterou = True
										aEmpresas(181) = 1
									End If
								End If
								
								' The integration agent's CNPJ is compared only when the agent
								' record is found.
								oAgInt.CodAgenteIntegr = F_LEGAIS.oCadPes.CR_PFFESESCodAgenteIntegracao
								oAgInt.TotalSet = False
								oAgInt.MontaSet()
								If oAgInt.Retorno = 0 Then
									.cnpjAgIntTSVES = ESO_Valida_Texto((oAgInt.CNPJAgenteIntegr), 14)
									If .cnpjAgIntTSVES <> .HcnpjAgIntTSVES Then
										bAlterou = True
										aEmpresas(182) = 1
									End If
								End If
								
								.cpfCoordenadorTSVES = ESO_Valida_Texto((F_LEGAIS.oCadPes.CR_PFFESESCoordEstagioCPF), 11)
								If .cpfCoordenadorTSVES <> .HcpfCoordenadorTSVES Then
									bAlterou = True
									aEmpresas(190) = 1
								End If
								
							End If
						End If
						
						' Additional fields checked after the main block. Pass 1 has none here.
						If mTipoAlteracao = 1 Then
						ElseIf mTipoAlteracao = 2 Then 
							' Outros campos
							
							.tpPlanRP = F_LEGAIS.oCadPes.CR_pffESTTpPlanRP
							If .tpPlanRP <> .HtpPlanRP Then
								bAlterou = True
								aEmpresas(204) = 1
							End If
							
							.objDet = F_LEGAIS.oCadPes.CR_PFUESDesMotCtrPrazo
							If .objDet <> .HobjDet Then
								bAlterou = True
								aEmpresas(205) = 1
							End If
							
							.indTetoRGPS = If(F_LEGAIS.oCadPes.CR_PFFESIdTetoRegGeral = 1, "S", "N")
							' The ceiling and permanence-bonus indicators count as changes only
							' when history already holds a value, so an empty history value never
							' triggers a record by itself.
							If .indTetoRGPS <> .HindTetoRGPS And .HindTetoRGPS <> "" Then
								bAlterou = True
								aEmpresas(195) = 1
							End If
							
							.indAbonoPerm = If(F_LEGAIS.oCadPes.CR_PFFESIdAbPerman = 1, "S", "N")
							If .indAbonoPerm <> .HindAbonoPerm And .HindAbonoPerm <> "" Then
								bAlterou = True
								aEmpresas(196) = 1
							End If
							
							' Cumulative-job data is taken from the job code and sets flag 197 on
							' change.
							.acumCargo = oModObj.CR_f76GetAcumCargo(HSIS.CodEmpresa, F_LEGAIS.oCadPes.CR_PFFCodCargo)
							If .acumCargo <> .HacumCargo Then
								bAlterou = True
								aEmpresas(197) = 1
							End If
						ElseIf mTipoAlteracao = 3 Then 
							' No S-2306, dados de contrato
							'==============================================
							
							' cargo temp
							.indRemunCargo = If(F_LEGAIS.oCadPes.CR_PFFESIdRemCrgCedente = 1, "S", "N")
							' In S-2306 the ceded-remuneration indicator becomes "S" for 1 and "N"
							' otherwise.
							If .indRemunCargo <> .HindRemunCargo Then
								bAlterou = True
								aEmpresas(198) = 1
							End If
						End If
						
						
						' Dependentes
						sAux = ""
						' Dependants are checked only in S-2205. A reported event sets flag 194
						' and bAlterou.
						If mTipoAlteracao = 1 Then
							Call Dependentes(Rst_Func, bExisteEvento, bTemRAIS, bAlterou, sAux, dtDataEfetivaAlt)
							If bExisteEvento Then
								bAlterou = True
								aEmpresas(194) = 1
							End If
							
						End If
						
						
						' ExcluiVinc is called for every person who reaches this point, before the
						' decision whether anything is saved.
						.ExcluiVinc()
						
						' A person with no difference from history produces no record.
						If Not bAlterou Then
							GoTo Proximo_Funcionario
						End If
						
						If bAlterou Then
							' Pure text changes, possible only in pass 1, are saved with suffix
							' "_1" and a 194-character key.
							If bMudouTexto And Not bMudouCargo And Not bMudouFuncao Then
								
								sAux = "_1"
								
								Call Dependentes(Rst_Func, bExisteEvento, bTemRAIS, bAlterou, sAux, dtDataEfetivaAlt)
								.ChaveAlteracao = ""
								' The key is one digit per flag from index 1. If bAlterou is False
								' after the Dependentes call, every digit is 0. For example, flags
								' 29 and 30 set give a key whose 29th and 30th characters are 1.
								For i = 1 To 194
									If Not bAlterou Then
										.ChaveAlteracao = .ChaveAlteracao & 0
									Else
										.ChaveAlteracao = .ChaveAlteracao & aEmpresas(i)
									End If
								Next i
								
								' When the retification option is chosen and BuscaRetificacao
								' finds a previous record for this suffix, the record becomes
								' retification type 2 with that receipt. Otherwise it is type 1
								' with an empty receipt.
								If opRet_001.Value Then
									bAchouAlt = .BuscaRetificacao(sNrTrans, sAux)
									If bAchouAlt Then
										.indRetificacao = 2
										.nrRecibo = sNrTrans
									Else
										.indRetificacao = 1
										.nrRecibo = ""
									End If
								Else
									.indRetificacao = 1
									.nrRecibo = ""
								End If
								
								' The change date is the date as typed, and the identification key
								' becomes the person code plus the suffix, for example "345_1".
								.dtAlteracao = dtDataAlteracao
								.chvIdentificacao = Rst_Func.Fields("mteCodPessoa").Value & sAux
								Call .BuscaChave()
								
								' Each saved record gets a new event id from the company type,
								' inscription and event code, and counts toward the pass total.
								.idEvento = oModObj.CR_f77GetIdEvento(Val(sTipoEmpresa), .nrInscricao, (.Evento))
								iTotAtu = iTotAtu + 1
								.nrReciboRetorno = ""
								.Salva(eTipoRegistro.ERT_ARQUIVO)
							End If
							' Job-only changes, including a changed fixed salary, are saved as
							' "_2". The effective date comes from history mode 0 and falls back to
							' the typed date when no valid date is returned.
							If Not bMudouTexto And bMudouCargo And Not bMudouFuncao Then
								
								sAux = "_2"
								
								Call Dependentes(Rst_Func, bExisteEvento, bTemRAIS, bAlterou, sAux, dtDataEfetivaAlt)
								.ChaveAlteracao = ""
								For i = 1 To 205
									If Not bAlterou Then
										.ChaveAlteracao = .ChaveAlteracao & 0
									Else
										.ChaveAlteracao = .ChaveAlteracao & aEmpresas(i)
									End If
								Next i
								
								If opRet_001.Value Then
									bAchouAlt = .BuscaRetificacao(sNrTrans, sAux)
									If bAchouAlt Then
										.indRetificacao = 2
										.nrRecibo = sNrTrans
									Else
										.indRetificacao = 1
										.nrRecibo = ""
									End If
								Else
									.indRetificacao = 1
									.nrRecibo = ""
								End If
								
								' Mode 0 returns the date and description for the job/salary
								' history. These fill dtEf and dscAlt.
								fGetDataAltHistCargoSalarioGratif((Rst_Func.Fields("mteCodPessoa").Value), dtDataEfetivaAlt, vDataMenorAux, sDescrAlt, 0, 0, "", "", "")
								
								.dtAlteracao = dtDataAlteracao
								.dtEf = If(IsDate6(vDataMenorAux), vDataMenorAux, dtDataAlteracao)
								.dscAlt = sDescrAlt
								.chvIdentificacao = Rst_Func.Fields("mteCodPessoa").Value & sAux
								Call .BuscaChave()
								
								.idEvento = oModObj.CR_f77GetIdEvento(Val(sTipoEmpresa), .nrInscricao, (.Evento))
								iTotAtu = iTotAtu + 1
								.nrReciboRetorno = ""
								.Salva(eTipoRegistro.ERT_ARQUIVO)
							End If
							
							' Function-only changes are saved as "_3". Here the history date from
							' mode 1 replaces the change date itself, falling back to the typed
							' date.
							If Not bMudouTexto And Not bMudouCargo And bMudouFuncao Then
								
								sAux = "_3"
								
								Call Dependentes(Rst_Func, bExisteEvento, bTemRAIS, bAlterou, sAux, dtDataEfetivaAlt)
								.ChaveAlteracao = ""
								For i = 1 To 205
									If Not bAlterou Then
										.ChaveAlteracao = .ChaveAlteracao & 0
									Else
										.ChaveAlteracao = .ChaveAlteracao & aEmpresas(i)
									End If
								Next i
								
								If opRet_001.Value Then
									bAchouAlt = .BuscaRetificacao(sNrTrans, sAux)
									If bAchouAlt Then
										.indRetificacao = 2
										.nrRecibo = sNrTrans
									Else
										.indRetificacao = 1
										.nrRecibo = ""
									End If
								Else
									.indRetificacao = 1
									.nrRecibo = ""
								End If
								
								fGetDataAltHistCargoSalarioGratif((Rst_Func.Fields("mteCodPessoa").Value), dtDataEfetivaAlt, vDataMenorAux, sDescrAlt, 1, 0, "", "", "")
								
								.dtAlteracao = If(IsDate6(vDataMenorAux), vDataMenorAux, dtDataAlteracao)
								.dscAlt = sDescrAlt
								.chvIdentificacao = Rst_Func.Fields("mteCodPessoa").Value & sAux
								Call .BuscaChave()
								
								.idEvento = oModObj.CR_f77GetIdEvento(Val(sTipoEmpresa), .nrInscricao, (.Evento))
								iTotAtu = iTotAtu + 1
								.nrReciboRetorno = ""
								.Salva(eTipoRegistro.ERT_ARQUIVO)
							End If
							
							' When both the job and function groups changed, two records are saved
							' for the same person: "_2" with the job history date as dtEf, then
							' "_3" with the function history date as dtAlteracao.
							If Not bMudouTexto And bMudouCargo And bMudouFuncao Then
								
								sAux = "_2"
								
								Call Dependentes(Rst_Func, bExisteEvento, bTemRAIS, bAlterou, sAux, dtDataEfetivaAlt)
								.ChaveAlteracao = ""
								For i = 1 To 205
									If Not bAlterou Then
										.ChaveAlteracao = .ChaveAlteracao & 0
									Else
										.ChaveAlteracao = .ChaveAlteracao & aEmpresas(i)
									End If
								Next i
								
								If opRet_001.Value Then
									bAchouAlt = .BuscaRetificacao(sNrTrans, sAux)
									If bAchouAlt Then
										.indRetificacao = 2
										.nrRecibo = sNrTrans
									Else
										.indRetificacao = 1
										.nrRecibo = ""
									End If
								Else
									.indRetificacao = 1
									.nrRecibo = ""
								End If
								
								fGetDataAltHistCargoSalarioGratif((Rst_Func.Fields("mteCodPessoa").Value), dtDataEfetivaAlt, vDataMenorAux, sDescrAlt, 0, 0, "", "", "")
								
								.dtAlteracao = dtDataAlteracao
								.dtEf = If(IsDate6(vDataMenorAux), vDataMenorAux, dtDataAlteracao)
								.dscAlt = sDescrAlt
								.chvIdentificacao = Rst_Func.Fields("mteCodPessoa").Value & sAux
								Call .BuscaChave()
								
								.idEvento = oModObj.CR_f77GetIdEvento(Val(sTipoEmpresa), .nrInscricao, (.Evento))
								iTotAtu = iTotAtu + 1
								.nrReciboRetorno = ""
								.Salva(eTipoRegistro.ERT_ARQUIVO)
								
								' The second record reuses the same flags but builds a
								' 194-character key. Both records increment iTotAtu, so this
								' person counts twice in the totals.
								sAux = "_3"
								Call Dependentes(Rst_Func, bExisteEvento, bTemRAIS, bAlterou, sAux, dtDataEfetivaAlt)
								.ChaveAlteracao = ""
								For i = 1 To 194
									If Not bAlterou Then
										.ChaveAlteracao = .ChaveAlteracao & 0
									Else
										.ChaveAlteracao = .ChaveAlteracao & aEmpresas(i)
									End If
								Next i
								
								If opRet_001.Value Then
									bAchouAlt = .BuscaRetificacao(sNrTrans, sAux)
									If bAchouAlt Then
										.indRetificacao = 2
										.nrRecibo = sNrTrans
									Else
										.indRetificacao = 1
										.nrRecibo = ""
									End If
								Else
									.indRetificacao = 1
									.nrRecibo = ""
								End If
								
								fGetDataAltHistCargoSalarioGratif((Rst_Func.Fields("mteCodPessoa").Value), dtDataEfetivaAlt, vDataMenorAux, sDescrAlt, 1, 0, "", "", "")
								
								.dtAlteracao = If(IsDate6(vDataMenorAux), vDataMenorAux, dtDataAlteracao)
								.dscAlt = sDescrAlt
								.chvIdentificacao = Rst_Func.Fields("mteCodPessoa").Value & sAux
								Call .BuscaChave()
								
								.idEvento = oModObj.CR_f77GetIdEvento(Val(sTipoEmpresa), .nrInscricao, (.Evento))
								iTotAtu = iTotAtu + 1
								.nrReciboRetorno = ""
								.Salva(eTipoRegistro.ERT_ARQUIVO)
							End If
							
							' Changes outside the three groups, such as dependants found after the
							' text check or contract fields in passes 2 and 3, are saved as "_1"
							' with a 205-character key.
							If Not bMudouTexto And Not bMudouCargo And Not bMudouFuncao Then
								
								sAux = "_1"
								
								Call Dependentes(Rst_Func, bExisteEvento, bTemRAIS, bAlterou, sAux, dtDataEfetivaAlt)
								.ChaveAlteracao = ""
								For i = 1 To 205
									If Not bAlterou Then
										.ChaveAlteracao = .ChaveAlteracao & 0
									Else
										.ChaveAlteracao = .ChaveAlteracao & aEmpresas(i)
									End If
								Next i
								
								If opRet_001.Value Then
									bAchouAlt = .BuscaRetificacao(sNrTrans, sAux)
									If bAchouAlt Then
										.indRetificacao = 2
										.nrRecibo = sNrTrans
									Else
										.indRetificacao = 1
										.nrRecibo = ""
									End If
								Else
									.indRetificacao = 1
									.nrRecibo = ""
								End If
								
								.dtAlteracao = dtDataAlteracao
								.chvIdentificacao = Rst_Func.Fields("mteCodPessoa").Value & sAux
								Call .BuscaChave()
								
								.idEvento = oModObj.CR_f77GetIdEvento(Val(sTipoEmpresa), .nrInscricao, (.Evento))
								iTotAtu = iTotAtu + 1
								.nrReciboRetorno = ""
								.Salva(eTipoRegistro.ERT_ARQUIVO)
							End If
							
						End If
						
					End With 
					
' Every skip for this person lands here, so the recordset always advances to the next person.
Proximo_Funcionario: 
					Rst_Func.MoveNext()
				End While
				
' Reached after the last person of a branch, or directly when the branch had none. The recordset
' is closed before the next branch opens a new one.
Proxima_Filial: 
				Rst_Func.Close()
				iContProcess = iContProcess + 1
				oProgresso.CR_iTituloProcesso = "Processando ...Filial: " & oFilial.NroFilial
				If mTipoAlteracao = 1 Then
                    ' Progress is iContProcess times PercProcess. It resets with each pass, so the
                    ' bar refills once per event.
                    oProgresso.CR_SetProgresso("Alteração de Dados Cadastrais do Trabalhador (S-2205)...", iContProcess * PercProcess)
                ElseIf mTipoAlteracao = 2 Then
                    oProgresso.CR_SetProgresso("Alteração de Contrato de Trabalho (S-2206)...", iContProcess * PercProcess)
                ElseIf mTipoAlteracao = 3 Then
                    oProgresso.CR_SetProgresso("Trabalhador Sem Vínculo - Alteração Contratual (S-2306)...", iContProcess * PercProcess)
                End If
				
				' When employees were picked by hand and as many rows as picked have been
				' processed, the remaining branches are not queried. With no picks UBound6 is 0,
				' and the NumFuncionarios <> 0 test keeps the walk going.
				If NumFuncionarios <> 0 And NumFuncionarios = UBound6(aFuncionarios) Then
					If mTipoAlteracao = 1 Then
                        oProgresso.CR_SetProgresso("Alteração de Dados Cadastrais do Trabalhador (S-2205)...", 100)
                        Exit While
                    ElseIf mTipoAlteracao = 2 Then
                        oProgresso.CR_SetProgresso("Alteração de Contrato de Trabalho (S-2206)...", 100)
                        Exit While
                    ElseIf mTipoAlteracao = 3 Then
                        oProgresso.CR_SetProgresso("Trabalhador Sem Vínculo - Alteração Contratual (S-2306)...", 100)
                        Exit While
                    End If
                    Exit While
				End If
				
				oFilial.LeProximo()
				' DoEvents6 lets the form repaint between branches during the long loop.
				DoEvents6()
			End While
			
			' The count of records saved in this pass is stored under its event for the summary.
			If mTipoAlteracao = 1 Then
				iTotS2205 = iTotAtu
			ElseIf mTipoAlteracao = 2 Then 
				iTotS2206 = iTotAtu
			ElseIf mTipoAlteracao = 3 Then 
				iTotS2306 = iTotAtu
			End If
		Next iTipoAlt
		
		' mTipoAlteracao is set back to 1 before the list is reloaded, since the last pass left it
		' at 3.
		mTipoAlteracao = 1
		Call sCarregaListaAltCad() ' Lista a grade com o log de movimentos registrados
		
		SSTab1.Tab = 0
		
        ' A generation header with the shared date and time keys is written only when at least one
        ' record was saved. The totals are always written.
        If iTotS2205 + iTotS2206 + iTotS2306 <> 0 Then

            oResumo.CR_GravaTexto("Geração " & CStr(DataChave) & " - " & HoraChave)
            oResumo.CR_GravaTexto(" ")

        End If

        oResumo.CR_GravaTexto("Total de Registros S-2205......................: " & CStr(iTotS2205))
        oResumo.CR_GravaTexto("Total de Registros S-2206......................: " & CStr(iTotS2206))
        oResumo.CR_GravaTexto("Total de Registros S-2306......................: " & CStr(iTotS2306))
        oResumo.CR_GravaTexto("Total Geral de Registros Processados...........: " & CStr(iTotS2205 + iTotS2206 + iTotS2306))
        oResumo.CR_GravaTexto(" ")
		oResumo.CR_GravaTexto("FIM DA GERAÇÃO DO ARQUIVO " & Today & " - " & TimeOfDay)
		
		' Shows the summary log to the user. The resumo object is released afterwards.
		Call oResumo.CR_ExibeResumo(True)
		
		If lUnit <> 0 Then
			FileClose6(lUnit)
		End If
		oResumo = Nothing
	
' Common exit for normal end, early validation stops and errors. It closes progress, re-enables
' the button and resets the pointer.
Sai_Sub: 
	oProgresso.CR_Termina()
	cmdAtualizacao.Enabled = True
	MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
	
	Exit Sub
	'
Trata_Erro: 
	
	' The message names the pass held in mTipoAlteracao. An error before the first pass is shown
	' under the list type chosen on the screen, or under a general title when none is (0).
	If mTipoAlteracao = 1 Then
    Call CR77Lib.oErr.CR_ExibeErros(Err.Number, Err.Description, 16, "Alteração de Dados Cadastrais do Trabalhador (S-2205)...", 0)
    ElseIf mTipoAlteracao = 2 Then
        Call CR77Lib.oErr.CR_ExibeErros(Err.Number, Err.Description, 16, "Alteração de Contrato de Trabalho (S-2206)...", 0)
    ElseIf mTipoAlteracao = 3 Then
        Call CR77Lib.oErr.CR_ExibeErros(Err.Number, Err.Description, 16, "Trabalhador Sem Vínculo - Alteração Contratual (S-2306)...", 0)
    Else
        Call CR77Lib.oErr.CR_ExibeErros(Err.Number, Err.Description, 16, "Alterações Cadastrais/Contratuais", 0)
    End If

    ' Resuming at Sai_Sub clears the error state and reaches the same cleanup as a normal exit.
    Resume Sai_Sub
    Resume
	
End Sub
	End Class
