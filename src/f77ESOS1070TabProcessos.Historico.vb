' Loads the previously sent S-1070 process data for one company, branch and process identifier
' into the form's H-prefixed history fields, and sets bHistAnterior to say whether that history is
' usable. sBuscaHistorico first clears every history field, then queries ESO_S1070_TAB_PROCESSO
' for exported, receipted rows in the current eSocial environment, sorted newest first. It reads
' only the first row. If there is no row, or that row's Operacao is "E" or "A", the fields stay
' blank and bHistAnterior stays False. Otherwise every column is copied, and database nulls become
' "" or 0. The fields are shared form state, so callers should read them only after this call
' returns.
Imports VB = Microsoft.VisualBasic
Partial Friend Class f77ESOS1070TabProcessos
	Inherits VBLibrary.VB6Form


	'Efetua a busca do último S-1070 enviada ao eSocial para o processo em questão
	Private Sub sBuscaHistorico(pCodEmpresa As String, pNroFilial As Short, pIdentProcesso As String)

		' Holds the SELECT text, which is built up one clause at a time below.
		Dim sSQL As String
		Dim RR As ADODB.Recordset

		sSQL = ""

		' From here on, any runtime error jumps to Erro_BuscaHistorico, including one from the
		' query or from reading a column. The handler may retry the failing line, skip it, or
		' leave through the shared exit.
		On Error GoTo Erro_BuscaHistorico

		' Every history field is reset before the query runs. As a result, a missing record, an
		' "E"/"A" operation or an early error never leaves values from a previous process in the
		' form. Text and date fields go to "" and indicator fields go to 0, which are the same
		' defaults the null checks below use.
		bHistAnterior = False
		HdtIniValidade = ""
		HdtFimValidade = ""
		HtpProcesso = ""
		HnrProcesso = ""
		HufVara = ""
		HcodMunicipio = ""
		HidVara = ""
		HindAuditoria = 0
		HindMatProc = 0
		Hobservacao = ""
		' The unnumbered suspension group and groups 1 to 20 all share one four-field pattern:
		' code, indicator, decision date and deposit indicator. Adding or removing a group means
		' changing the reset here and the read further down together.
		HcodSusp = ""
		hindSusp = ""
		HdtDecisao = ""
		HindDeposito = 0
		HcodSusp1 = ""
		hindSusp1 = ""
		HdtDecisao1 = ""
		HindDeposito1 = 0
		HcodSusp2 = ""
		hindSusp2 = ""
		HdtDecisao2 = ""
		HindDeposito2 = 0
		HcodSusp3 = ""
		hindSusp3 = ""
		HdtDecisao3 = ""
		HindDeposito3 = 0
		HcodSusp4 = ""
		hindSusp4 = ""
		HdtDecisao4 = ""
		HindDeposito4 = 0
		HcodSusp5 = ""
		hindSusp5 = ""
		HdtDecisao5 = ""
		HindDeposito5 = 0
		HcodSusp6 = ""
		hindSusp6 = ""
		HdtDecisao6 = ""
		HindDeposito6 = 0
		HcodSusp7 = ""
		hindSusp7 = ""
		HdtDecisao7 = ""
		HindDeposito7 = 0
		HcodSusp8 = ""
		hindSusp8 = ""
		HdtDecisao8 = ""
		HindDeposito8 = 0
		HcodSusp9 = ""
		hindSusp9 = ""
		HdtDecisao9 = ""
		HindDeposito9 = 0
		HcodSusp10 = ""
		hindSusp10 = ""
		HdtDecisao10 = ""
		HindDeposito10 = 0

		' Groups 11 to 20 repeat the same reset pattern as groups 1 to 10.
		HcodSusp11 = ""
		hindSusp11 = ""
		HdtDecisao11 = ""
		HindDeposito11 = 0
		HcodSusp12 = ""
		hindSusp12 = ""
		HdtDecisao12 = ""
		HindDeposito12 = 0
		HcodSusp13 = ""
		hindSusp13 = ""
		HdtDecisao13 = ""
		HindDeposito13 = 0
		HcodSusp14 = ""
		hindSusp14 = ""
		HdtDecisao14 = ""
		HindDeposito14 = 0
		HcodSusp15 = ""
		hindSusp15 = ""
		HdtDecisao15 = ""
		HindDeposito15 = 0
		HcodSusp16 = ""
		hindSusp16 = ""
		HdtDecisao16 = ""
		HindDeposito16 = 0
		HcodSusp17 = ""
		hindSusp17 = ""
		HdtDecisao17 = ""
		HindDeposito17 = 0
		HcodSusp18 = ""
		hindSusp18 = ""
		HdtDecisao18 = ""
		HindDeposito18 = 0
		HcodSusp19 = ""
		hindSusp19 = ""
		HdtDecisao19 = ""
		HindDeposito19 = 0
		HcodSusp20 = ""
		hindSusp20 = ""
		HdtDecisao20 = ""
		HindDeposito20 = 0

		' SELECT * is used so that every column read below can be reached by name. If a named
		' column is missing from the table, the read raises an error and control goes to the
		' handler.
		sSQL = "SELECT * FROM ESO_S1070_TAB_PROCESSO"
		' Single quotes in the text parameters are doubled before being placed inside quoted
		' literals, so an identifier O'X is sent as 'O''X'. pNroFilial is numeric and is appended
		' without quotes.
		sSQL = sSQL & " WHERE CodEmpresa = '" & Replace(pCodEmpresa, "'", "''") & "'"
		sSQL = sSQL & " AND NroFilial = " & pNroFilial
		sSQL = sSQL & " AND IdentProcesso = '" & Replace(pIdentProcesso, "'", "''") & "'"

		'Ajusta o filtro para retornar apenas os registros gerados para o Ambiente atual.
		sSQL = sSQL & " AND Exportado = 'S'"
		' The current environment code is appended unquoted, so only rows generated for the
		' environment now in use match.
		sSQL = sSQL & " AND tpAmb = " & gTipoAmbAtualeSocial
		' A row counts as history only if it has a receipt number.
		sSQL = sSQL & " AND nroRecibo Is not Null"
		' Rows with an empty-string receipt are excluded for every database class except
		' prvAccess. On Access, only the null test above filters receipts.
		If HSIS.BDClasse <> ClasseADO.prvAccess Then
			sSQL = sSQL & " AND nroRecibo <> '' "
		End If

		'Busca o registro mais recente que gerou arquivo de envio para o Governo
		sSQL = sSQL & " ORDER BY DataGeracao DESC, HoraGeracao DESC, nroRecibo DESC"

		' The ORDER BY puts the most recent generation first, using date, then time, then receipt
		' number as tie-breakers. Only the current row of the returned recordset is read, so older
		' rows never affect the result.
		RR = HSIS.BDConexao.Execute(sSQL)

		' EOF right after the query means no exported, receipted row exists for this process in
		' the current environment. The fields keep the defaults set above.
		If RR.EOF Then
			bHistAnterior = False
			GoTo Exit_BuscaHistorico
		Else
			' Only the newest row's Operacao is checked. If it is "E" or "A", the method reports
			' no usable history even when older rows exist, because they are never looked at. Any
			' other Operacao value, including one not tested here, marks the history as present.
			If RR.Fields("Operacao").Value = "E" _
			 Or RR.Fields("Operacao").Value = "A" Then
				bHistAnterior = False
				GoTo Exit_BuscaHistorico
			Else
				bHistAnterior = True
			End If
		End If

		' Each column below follows the same pattern. A database null becomes the same default
		' used in the reset, and any other value is assigned directly, relying on implicit
		' conversion. A value that cannot be converted raises an error and goes to the handler.
		If IsDBNull(RR.Fields("dtIniValidade").Value) Then
			HdtIniValidade = ""
		Else
			HdtIniValidade = RR.Fields("dtIniValidade").Value
		End If

		If IsDBNull(RR.Fields("dtFimValidade").Value) Then
			HdtFimValidade = ""
		Else
			HdtFimValidade = RR.Fields("dtFimValidade").Value
		End If

		If IsDBNull(RR.Fields("tpProcesso").Value) Then
			HtpProcesso = ""
		Else
			HtpProcesso = RR.Fields("tpProcesso").Value
		End If

		If IsDBNull(RR.Fields("nrProcesso").Value) Then
			HnrProcesso = ""
		Else
			HnrProcesso = RR.Fields("nrProcesso").Value
		End If

		If IsDBNull(RR.Fields("ufVara").Value) Then
			HufVara = ""
		Else
			HufVara = RR.Fields("ufVara").Value
		End If

		If IsDBNull(RR.Fields("CodMunicipio").Value) Then
			HcodMunicipio = ""
		Else
			HcodMunicipio = RR.Fields("CodMunicipio").Value
		End If

		If IsDBNull(RR.Fields("idVara").Value) Then
			HidVara = ""
		Else
			HidVara = RR.Fields("idVara").Value
		End If

		' The indicator columns default to 0 on null, not "", matching their reset values.
		If IsDBNull(RR.Fields("indAuditoria").Value) Then
			HindAuditoria = 0
		Else
			HindAuditoria = RR.Fields("indAuditoria").Value
		End If

		If IsDBNull(RR.Fields("IndMatProc").Value) Then
			HindMatProc = 0
		Else
			HindMatProc = RR.Fields("IndMatProc").Value
		End If

		If IsDBNull(RR.Fields("Observacao").Value) Then
			Hobservacao = ""
		Else
			Hobservacao = RR.Fields("Observacao").Value
		End If

		' The suspension columns are read in the same group order as the reset: the unnumbered
		' group first, then 1 to 20. Each group's column names match its field suffix.
		If IsDBNull(RR.Fields("CodSusp").Value) Then
			HcodSusp = ""
		Else
			HcodSusp = RR.Fields("CodSusp").Value
		End If

		If IsDBNull(RR.Fields("indSusp").Value) Then
			hindSusp = ""
		Else
			hindSusp = RR.Fields("indSusp").Value
		End If

		If IsDBNull(RR.Fields("dtDecisao").Value) Then
			HdtDecisao = ""
		Else
			HdtDecisao = RR.Fields("dtDecisao").Value
		End If

		If IsDBNull(RR.Fields("indDeposito").Value) Then
			HindDeposito = 0
		Else
			HindDeposito = RR.Fields("indDeposito").Value
		End If

		' Group 1 uses the same four columns, each with a numeric suffix.
		If IsDBNull(RR.Fields("CodSusp1").Value) Then
			HcodSusp1 = ""
		Else
			HcodSusp1 = RR.Fields("CodSusp1").Value
		End If

		If IsDBNull(RR.Fields("indSusp1").Value) Then
			hindSusp1 = ""
		Else
			hindSusp1 = RR.Fields("indSusp1").Value
		End If

		If IsDBNull(RR.Fields("dtDecisao1").Value) Then
			HdtDecisao1 = ""
		Else
			HdtDecisao1 = RR.Fields("dtDecisao1").Value
		End If

		If IsDBNull(RR.Fields("indDeposito1").Value) Then
			HindDeposito1 = 0
		Else
			HindDeposito1 = RR.Fields("indDeposito1").Value
		End If

		If IsDBNull(RR.Fields("CodSusp2").Value) Then
			HcodSusp2 = ""
		Else
			HcodSusp2 = RR.Fields("CodSusp2").Value
		End If

		If IsDBNull(RR.Fields("indSusp2").Value) Then
			hindSusp2 = ""
		Else
			hindSusp2 = RR.Fields("indSusp2").Value
		End If

		If IsDBNull(RR.Fields("dtDecisao2").Value) Then
			HdtDecisao2 = ""
		Else
			HdtDecisao2 = RR.Fields("dtDecisao2").Value
		End If

		If IsDBNull(RR.Fields("indDeposito2").Value) Then
			HindDeposito2 = 0
		Else
			HindDeposito2 = RR.Fields("indDeposito2").Value
		End If

		If IsDBNull(RR.Fields("CodSusp3").Value) Then
			HcodSusp3 = ""
		Else
			HcodSusp3 = RR.Fields("CodSusp3").Value
		End If

		If IsDBNull(RR.Fields("indSusp3").Value) Then
			hindSusp3 = ""
		Else
			hindSusp3 = RR.Fields("indSusp3").Value
		End If

		If IsDBNull(RR.Fields("dtDecisao3").Value) Then
			HdtDecisao3 = ""
		Else
			HdtDecisao3 = RR.Fields("dtDecisao3").Value
		End If

		If IsDBNull(RR.Fields("indDeposito3").Value) Then
			HindDeposito3 = 0
		Else
			HindDeposito3 = RR.Fields("indDeposito3").Value
		End If
		If IsDBNull(RR.Fields("CodSusp4").Value) Then
			HcodSusp4 = ""
		Else
			HcodSusp4 = RR.Fields("CodSusp4").Value
		End If

		If IsDBNull(RR.Fields("indSusp4").Value) Then
			hindSusp4 = ""
		Else
			hindSusp4 = RR.Fields("indSusp4").Value
		End If

		If IsDBNull(RR.Fields("dtDecisao4").Value) Then
			HdtDecisao4 = ""
		Else
			HdtDecisao4 = RR.Fields("dtDecisao4").Value
		End If

		If IsDBNull(RR.Fields("indDeposito4").Value) Then
			HindDeposito4 = 0
		Else
			HindDeposito4 = RR.Fields("indDeposito4").Value
		End If
		If IsDBNull(RR.Fields("CodSusp5").Value) Then
			HcodSusp5 = ""
		Else
			HcodSusp5 = RR.Fields("CodSusp5").Value
		End If

		If IsDBNull(RR.Fields("indSusp5").Value) Then
			hindSusp5 = ""
		Else
			hindSusp5 = RR.Fields("indSusp5").Value
		End If

		If IsDBNull(RR.Fields("dtDecisao5").Value) Then
			HdtDecisao5 = ""
		Else
			HdtDecisao5 = RR.Fields("dtDecisao5").Value
		End If

		If IsDBNull(RR.Fields("indDeposito5").Value) Then
			HindDeposito5 = 0
		Else
			HindDeposito5 = RR.Fields("indDeposito5").Value
		End If
		If IsDBNull(RR.Fields("CodSusp6").Value) Then
			HcodSusp6 = ""
		Else
			HcodSusp6 = RR.Fields("CodSusp6").Value
		End If

		If IsDBNull(RR.Fields("indSusp6").Value) Then
			hindSusp6 = ""
		Else
			hindSusp6 = RR.Fields("indSusp6").Value
		End If

		If IsDBNull(RR.Fields("dtDecisao6").Value) Then
			HdtDecisao6 = ""
		Else
			HdtDecisao6 = RR.Fields("dtDecisao6").Value
		End If

		If IsDBNull(RR.Fields("indDeposito6").Value) Then
			HindDeposito6 = 0
		Else
			HindDeposito6 = RR.Fields("indDeposito6").Value
		End If
		If IsDBNull(RR.Fields("CodSusp7").Value) Then
			HcodSusp7 = ""
		Else
			HcodSusp7 = RR.Fields("CodSusp7").Value
		End If

		If IsDBNull(RR.Fields("indSusp7").Value) Then
			hindSusp7 = ""
		Else
			hindSusp7 = RR.Fields("indSusp7").Value
		End If

		If IsDBNull(RR.Fields("dtDecisao7").Value) Then
			HdtDecisao7 = ""
		Else
			HdtDecisao7 = RR.Fields("dtDecisao7").Value
		End If

		If IsDBNull(RR.Fields("indDeposito7").Value) Then
			HindDeposito7 = 0
		Else
			HindDeposito7 = RR.Fields("indDeposito7").Value
		End If

		If IsDBNull(RR.Fields("CodSusp8").Value) Then
			HcodSusp8 = ""
		Else
			HcodSusp8 = RR.Fields("CodSusp8").Value
		End If

		If IsDBNull(RR.Fields("indSusp8").Value) Then
			hindSusp8 = ""
		Else
			hindSusp8 = RR.Fields("indSusp8").Value
		End If

		If IsDBNull(RR.Fields("dtDecisao8").Value) Then
			HdtDecisao8 = ""
		Else
			HdtDecisao8 = RR.Fields("dtDecisao8").Value
		End If

		If IsDBNull(RR.Fields("indDeposito8").Value) Then
			HindDeposito8 = 0
		Else
			HindDeposito8 = RR.Fields("indDeposito8").Value
		End If

		If IsDBNull(RR.Fields("CodSusp9").Value) Then
			HcodSusp9 = ""
		Else
			HcodSusp9 = RR.Fields("CodSusp9").Value
		End If

		If IsDBNull(RR.Fields("indSusp9").Value) Then
			hindSusp9 = ""
		Else
			hindSusp9 = RR.Fields("indSusp9").Value
		End If

		If IsDBNull(RR.Fields("dtDecisao9").Value) Then
			HdtDecisao9 = ""
		Else
			HdtDecisao9 = RR.Fields("dtDecisao9").Value
		End If

		If IsDBNull(RR.Fields("indDeposito9").Value) Then
			HindDeposito9 = 0
		Else
			HindDeposito9 = RR.Fields("indDeposito9").Value
		End If

		' Group 10 closes the first half of the numbered suspension groups.
		If IsDBNull(RR.Fields("CodSusp10").Value) Then
			HcodSusp10 = ""
		Else
			HcodSusp10 = RR.Fields("CodSusp10").Value
		End If

		If IsDBNull(RR.Fields("indSusp10").Value) Then
			hindSusp10 = ""
		Else
			hindSusp10 = RR.Fields("indSusp10").Value
		End If

		If IsDBNull(RR.Fields("dtDecisao10").Value) Then
			HdtDecisao10 = ""
		Else
			HdtDecisao10 = RR.Fields("dtDecisao10").Value
		End If

		If IsDBNull(RR.Fields("indDeposito10").Value) Then
			HindDeposito10 = 0
		Else
			HindDeposito10 = RR.Fields("indDeposito10").Value
		End If

		' Groups 11 to 20 continue the same per-column null handling.
		If IsDBNull(RR.Fields("CodSusp11").Value) Then
			HcodSusp11 = ""
		Else
			HcodSusp11 = RR.Fields("CodSusp11").Value
		End If

		If IsDBNull(RR.Fields("indSusp11").Value) Then
			hindSusp11 = ""
		Else
			hindSusp11 = RR.Fields("indSusp11").Value
		End If

		If IsDBNull(RR.Fields("dtDecisao11").Value) Then
			HdtDecisao11 = ""
		Else
			HdtDecisao11 = RR.Fields("dtDecisao11").Value
		End If

		If IsDBNull(RR.Fields("indDeposito11").Value) Then
			HindDeposito11 = 0
		Else
			HindDeposito11 = RR.Fields("indDeposito11").Value
		End If

		If IsDBNull(RR.Fields("CodSusp12").Value) Then
			HcodSusp12 = ""
		Else
			HcodSusp12 = RR.Fields("CodSusp12").Value
		End If

		If IsDBNull(RR.Fields("indSusp12").Value) Then
			hindSusp12 = ""
		Else
			hindSusp12 = RR.Fields("indSusp12").Value
		End If

		If IsDBNull(RR.Fields("dtDecisao12").Value) Then
			HdtDecisao12 = ""
		Else
			HdtDecisao12 = RR.Fields("dtDecisao12").Value
		End If

		If IsDBNull(RR.Fields("indDeposito12").Value) Then
			HindDeposito12 = 0
		Else
			HindDeposito12 = RR.Fields("indDeposito12").Value
		End If

		If IsDBNull(RR.Fields("CodSusp13").Value) Then
			HcodSusp13 = ""
		Else
			HcodSusp13 = RR.Fields("CodSusp13").Value
		End If

		If IsDBNull(RR.Fields("indSusp13").Value) Then
			hindSusp13 = ""
		Else
			hindSusp13 = RR.Fields("indSusp13").Value
		End If

		If IsDBNull(RR.Fields("dtDecisao13").Value) Then
			HdtDecisao13 = ""
		Else
			HdtDecisao13 = RR.Fields("dtDecisao13").Value
		End If

		If IsDBNull(RR.Fields("indDeposito13").Value) Then
			HindDeposito13 = 0
		Else
			HindDeposito13 = RR.Fields("indDeposito13").Value
		End If

		If IsDBNull(RR.Fields("CodSusp14").Value) Then
			HcodSusp14 = ""
		Else
			HcodSusp14 = RR.Fields("CodSusp14").Value
		End If

		If IsDBNull(RR.Fields("indSusp14").Value) Then
			hindSusp14 = ""
		Else
			hindSusp14 = RR.Fields("indSusp14").Value
		End If

		If IsDBNull(RR.Fields("dtDecisao14").Value) Then
			HdtDecisao14 = ""
		Else
			HdtDecisao14 = RR.Fields("dtDecisao14").Value
		End If

		If IsDBNull(RR.Fields("indDeposito14").Value) Then
			HindDeposito14 = 0
		Else
			HindDeposito14 = RR.Fields("indDeposito14").Value
		End If

		If IsDBNull(RR.Fields("CodSusp15").Value) Then
			HcodSusp15 = ""
		Else
			HcodSusp15 = RR.Fields("CodSusp15").Value
		End If

		If IsDBNull(RR.Fields("indSusp15").Value) Then
			hindSusp15 = ""
		Else
			hindSusp15 = RR.Fields("indSusp15").Value
		End If

		If IsDBNull(RR.Fields("dtDecisao15").Value) Then
			HdtDecisao15 = ""
		Else
			HdtDecisao15 = RR.Fields("dtDecisao15").Value
		End If

		If IsDBNull(RR.Fields("indDeposito15").Value) Then
			HindDeposito15 = 0
		Else
			HindDeposito15 = RR.Fields("indDeposito15").Value
		End If

		If IsDBNull(RR.Fields("CodSusp16").Value) Then
			HcodSusp16 = ""
		Else
			HcodSusp16 = RR.Fields("CodSusp16").Value
		End If

		If IsDBNull(RR.Fields("indSusp16").Value) Then
			hindSusp16 = ""
		Else
			hindSusp16 = RR.Fields("indSusp16").Value
		End If

		If IsDBNull(RR.Fields("dtDecisao16").Value) Then
			HdtDecisao16 = ""
		Else
			HdtDecisao16 = RR.Fields("dtDecisao16").Value
		End If

		If IsDBNull(RR.Fields("indDeposito16").Value) Then
			HindDeposito16 = 0
		Else
			HindDeposito16 = RR.Fields("indDeposito16").Value
		End If

		If IsDBNull(RR.Fields("CodSusp17").Value) Then
			HcodSusp17 = ""
		Else
			HcodSusp17 = RR.Fields("CodSusp17").Value
		End If

		If IsDBNull(RR.Fields("indSusp17").Value) Then
			hindSusp17 = ""
		Else
			hindSusp17 = RR.Fields("indSusp17").Value
		End If

		If IsDBNull(RR.Fields("dtDecisao17").Value) Then
			HdtDecisao17 = ""
		Else
			HdtDecisao17 = RR.Fields("dtDecisao17").Value
		End If

		If IsDBNull(RR.Fields("indDeposito17").Value) Then
			HindDeposito17 = 0
		Else
			HindDeposito17 = RR.Fields("indDeposito17").Value
		End If

		If IsDBNull(RR.Fields("CodSusp18").Value) Then
			HcodSusp18 = ""
		Else
			HcodSusp18 = RR.Fields("CodSusp18").Value
		End If

		If IsDBNull(RR.Fields("indSusp18").Value) Then
			hindSusp18 = ""
		Else
			hindSusp18 = RR.Fields("indSusp18").Value
		End If

		If IsDBNull(RR.Fields("dtDecisao18").Value) Then
			HdtDecisao18 = ""
		Else
			HdtDecisao18 = RR.Fields("dtDecisao18").Value
		End If

		If IsDBNull(RR.Fields("indDeposito18").Value) Then
			HindDeposito18 = 0
		Else
			HindDeposito18 = RR.Fields("indDeposito18").Value
		End If

		If IsDBNull(RR.Fields("CodSusp19").Value) Then
			HcodSusp19 = ""
		Else
			HcodSusp19 = RR.Fields("CodSusp19").Value
		End If

		If IsDBNull(RR.Fields("indSusp19").Value) Then
			hindSusp19 = ""
		Else
			hindSusp19 = RR.Fields("indSusp19").Value
		End If

		If IsDBNull(RR.Fields("dtDecisao19").Value) Then
			HdtDecisao19 = ""
		Else
			HdtDecisao19 = RR.Fields("dtDecisao19").Value
		End If

		If IsDBNull(RR.Fields("indDeposito19").Value) Then
			HindDeposito19 = 0
		Else
			HindDeposito19 = RR.Fields("indDeposito19").Value
		End If

		If IsDBNull(RR.Fields("CodSusp20").Value) Then
			HcodSusp20 = ""
		Else
			HcodSusp20 = RR.Fields("CodSusp20").Value
		End If

		If IsDBNull(RR.Fields("indSusp20").Value) Then
			hindSusp20 = ""
		Else
			hindSusp20 = RR.Fields("indSusp20").Value
		End If

		If IsDBNull(RR.Fields("dtDecisao20").Value) Then
			HdtDecisao20 = ""
		Else
			HdtDecisao20 = RR.Fields("dtDecisao20").Value
		End If

		' This is the last suspension field. After it, control falls through to the shared exit
		' with bHistAnterior already True.
		If IsDBNull(RR.Fields("indDeposito20").Value) Then
			HindDeposito20 = 0
		Else
			HindDeposito20 = RR.Fields("indDeposito20").Value
		End If

' Every path ends here: no row found, an "E"/"A" operation, a full read, or the error handler's
' final Resume.
Exit_BuscaHistorico: 

		' Errors are ignored during cleanup. If Execute failed, RR was never assigned, and the
		' Close call would otherwise raise a second error inside the exit path.
		On Error Resume Next
		RR.Close()
		' The reference is released so that the recordset is not kept alive by this method after
		' it returns.
		RR = Nothing

		' Exit Sub stops control from falling into the error handler below.
		Exit Sub

Erro_BuscaHistorico: 

		' The shared error routine decides how to continue. A result of 4 re-executes the failing
		' statement, and 5 continues with the statement after it. Because the History fields were
		' already reset, a skipped read leaves that field at its default.
		Select Case oErr.CR_TrataErros(Err.Number, Err.Description,, "BuscaHistorico")
			Case 4 : Resume
			Case 5 : Resume Next
		End Select

		' Any other result from the error routine abandons the read and goes to cleanup.
		' bHistAnterior keeps whatever value it had reached, so it can be True while later fields
		' stay at their defaults.
		Resume Exit_BuscaHistorico

	End Sub

End Class
