' Generates the eSocial S-2410 XML files for one chosen generation batch, one file per table row.
' pGeraXML2410 reads the batch date and time from lstLista and selects the matching
' ESO_S2410_BENEF_PREVID rows. It maps each row onto a new HGeraXML_S eSocial object, writes it
' with ClsGeraXML into gCaminhoGeraXMLeSocial and signs it with ClsAssinaXML. Rows that are both
' generated and signed are marked Exportado = S. Parameter 630 of the responsible branch decides
' whether already marked rows are selected again.
Partial Friend Class f77EsoS2410BeneficiosPrevid
	'
	Inherits VBLibrary.VB6Form
	'
	'--------------------
	'--- Declarações ----
	'--------------------
	'
#Region "Pré-Validação XML S-2410 - Benefícios ou Renúncias Previdenciárias"

	''' <summary>
	''' Runs the whole batch in one pass: a failure on any row only records a rejection text and
	''' moves on, and the outcome is reported once at the end.
	''' </summary>
	Private Sub pGeraXML2410()

		'--

		Dim sSQL As String = ""
		Dim rsrc As ADODB.Recordset
		Dim xES As HGeraXML_S.ns_evtCdBenIn.eSocial
		Dim oGeraXML As New HGeraXML_S.ClsGeraXML
		Dim oAssinaXML As New HAssinaXML.ClsAssinaXML
		Dim _HGERA As Short
		' Starts False and becomes True only when at least one row is read, so an empty selection
		' ends with the warning message instead of the success one.
		Dim itemSucesso As Boolean
		Dim lsMsgRejeicao As String = ""
		Dim _HASSINA As Short
		Dim fator As Double
		Dim nCtde As Short
		Dim totreg As Integer
		Dim sParam As String = ""

		'\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\

		On Error GoTo Trata_Erro

		' The routine returns at once, with nothing read or written, when this check returns
		' False.
		If Not CR77Lib.CR_f76ChecaUsrPriv(lsUsrPrivInd, crChecaModeloAlterar, 0) Then
			Exit Sub
		End If

		' Parameter 1 of the company's eSocial settings gives the branch number whose specific
		' parameters are read next.
		iFilialResp = Val(CR77Lib.oModObj.CR_f77GetParamEmpESocial(CR77LibLogin.HSIS.CodEmpresa, 1))

		oParFil.FilCodEmpresa = CR77LibLogin.HSIS.CodEmpresa
		oParFil.FilNroFilial = iFilialResp
		oParFil.FilNroSequencial = 630 'Numérico 1, parâmetro especifico
		oParFil.MontaSet()

		' A failed lookup (Retorno other than 0) falls back to "0", which makes the filter below
		' select marked and unmarked rows alike.
		If oParFil.Retorno = 0 Then
			sParam = oParFil.FilConteudoParam
		Else
			sParam = "0"
		End If

		' The batch key is taken from fixed character positions of the selected list entry: the
		' first ten characters as the generation date and characters 14 to 21 as the generation
		' time.
		totreg = CR77Lib.ESO_ContaReg(Strings.Left(lstLista.Text, 10), Mid(lstLista.Text, 14, 8), CR77LibLogin.HSIS.CodEmpresa, "ESO_S2410_BENEF_PREVID", sParam)

		' Converts row counts to percentages for the progress bar: with 4 rows, fator is 25 and
		' the bar moves 25, 50, 75, 100. With a count of 0, fator stays 0.
		If totreg <> 0 Then fator = 100 / totreg
		sSQL = ""
		sSQL = sSQL & " SELECT * FROM ESO_S2410_BENEF_PREVID "
		sSQL = sSQL & " WHERE DataGeracao = @" & Strings.Left(lstLista.Text, 10)
		sSQL = sSQL & " AND HoraGeracao = $[" & Mid(lstLista.Text, 14, 8) & "]"
		sSQL = sSQL & " AND CodEmpresa = $[" & CR77LibLogin.HSIS.CodEmpresa & "]"
		sSQL = sSQL & " AND Evento = $[S-2410]"
		' Only the value "1" skips rows already marked Exportado = S. Any other value regenerates
		' every row of the batch.
		If sParam = "1" Then sSQL = sSQL & " AND (Exportado Is Null OR Exportado <> $[S]) "

		' The query uses the library's own placeholder notation. Only the text produced by
		' CR_Traduz in CR_SQLGerado is sent to the database.
		If CR77Lib.oSQL.CR_Traduz(sSQL, False) Then
			rsrc = CR77LibLogin.HSIS.BDConexao.Execute(CR77Lib.oSQL.CR_SQLGerado, , 0)
		Else
			_HGERA = CR77Lib.oErr.CR_ExibeErros(1019, CR77Lib.oSQL.CR_MsgErro & vbCrLf & CR77Lib.oSQL.CR_SQLGerado, 16, "Método: MontaSet", 0)
			Exit Sub
		End If

		' The output folder is checked before any row is marked exported.
		If CR77LibWS_eSocial.gCaminhoGeraXMLeSocial = "" Then
			VBLibrary.VB6Methods.MsgBox6("Informe o parâmetro de empresa nº 4", MsgBoxStyle.Information, Nothing)
			Exit Sub
		End If

		If rsrc.EOF = False Then
			itemSucesso = True
			nCtde = 0
			Do While Not rsrc.EOF


				' A new object for each row, so optional groups set to Nothing for one row do not
				' carry over to the next.
				xES = New HGeraXML_S.ns_evtCdBenIn.eSocial

				nCtde = nCtde + 1

				' Every null column is replaced by a neutral value: an empty string for text, 0
				' for codes, Empty6 for dates.
				xES.evtCdBenIn.Id = If(IsDBNull(rsrc.Fields("idEvento").Value), "", rsrc.Fields("idEvento").Value)
				xES.evtCdBenIn.ideEvento.indRetif = If(IsDBNull(rsrc.Fields("indRetificacao").Value), 0, rsrc.Fields("indRetificacao").Value)
				' The receipt number is filled only for indRetificacao = 2. Any other value, or
				' null, leaves nrRecibo as Empty6.
				If Not IsDBNull(rsrc.Fields("indRetificacao").Value) AndAlso rsrc.Fields("indRetificacao").Value = 2 Then
					xES.evtCdBenIn.ideEvento.nrRecibo = If(IsDBNull(rsrc.Fields("nrRecibo").Value), "", rsrc.Fields("nrRecibo").Value)
				Else : xES.evtCdBenIn.ideEvento.nrRecibo = VBLibrary.VB6VariantMethods.Empty6
				End If
				xES.evtCdBenIn.ideEvento.tpAmb = If(IsDBNull(rsrc.Fields("tpAmb").Value), 0, rsrc.Fields("tpAmb").Value)
				xES.evtCdBenIn.ideEvento.procEmi = If(IsDBNull(rsrc.Fields("procEmi").Value), 0, rsrc.Fields("procEmi").Value)
				xES.evtCdBenIn.ideEvento.verProc = If(IsDBNull(rsrc.Fields("verProc").Value), "", rsrc.Fields("verProc").Value)
				xES.evtCdBenIn.ideEmpregador.tpInsc = If(IsDBNull(rsrc.Fields("tpInscricao").Value), 0, rsrc.Fields("tpInscricao").Value)
				xES.evtCdBenIn.ideEmpregador.nrInsc = If(IsDBNull(rsrc.Fields("nrInscricao").Value), "", rsrc.Fields("nrInscricao").Value)
				xES.evtCdBenIn.beneficiario.cpfBenef = If(IsDBNull(rsrc.Fields("cpfTrab").Value), "", rsrc.Fields("cpfTrab").Value)
				xES.evtCdBenIn.beneficiario.matricula = If(IsDBNull(rsrc.Fields("matricula").Value), "", rsrc.Fields("matricula").Value)
				xES.evtCdBenIn.beneficiario.cnpjOrigem = If(IsDBNull(rsrc.Fields("cnpjOrigem").Value), "", rsrc.Fields("cnpjOrigem").Value)
				xES.evtCdBenIn.infoBenInicio.cadIni = If(IsDBNull(rsrc.Fields("cadIni").Value), "", rsrc.Fields("cadIni").Value)
				xES.evtCdBenIn.infoBenInicio.indSitBenef = If(IsDBNull(rsrc.Fields("IndSitBenef").Value), 0, rsrc.Fields("IndSitBenef").Value)
				xES.evtCdBenIn.infoBenInicio.nrBeneficio = If(IsDBNull(rsrc.Fields("nrbenef").Value), "", rsrc.Fields("nrbenef").Value)
				xES.evtCdBenIn.infoBenInicio.dtIniBeneficio = If(IsDBNull(rsrc.Fields("dtBenef").Value), VBLibrary.VB6VariantMethods.Empty6, CR77Lib.ESO_Valida_Data(rsrc.Fields("dtBenef").Value))
				xES.evtCdBenIn.infoBenInicio.dtPublic = If(IsDBNull(rsrc.Fields("DtPublic").Value), VBLibrary.VB6VariantMethods.Empty6, CR77Lib.ESO_Valida_Data(rsrc.Fields("DtPublic").Value))
				xES.evtCdBenIn.infoBenInicio.dadosBeneficio.tpBeneficio = If(IsDBNull(rsrc.Fields("tpBenef").Value), "", rsrc.Fields("tpBenef").Value)
				xES.evtCdBenIn.infoBenInicio.dadosBeneficio.tpPlanRP = If(IsDBNull(rsrc.Fields("tpPlanRP").Value), 0, rsrc.Fields("tpPlanRP").Value)
				xES.evtCdBenIn.infoBenInicio.dadosBeneficio.dsc = If(IsDBNull(rsrc.Fields("dscSit").Value), "", rsrc.Fields("dscSit").Value)
				xES.evtCdBenIn.infoBenInicio.dadosBeneficio.indDecJud = If(IsDBNull(rsrc.Fields("indDecJud").Value), "", rsrc.Fields("indDecJud").Value)
				' The death-pension group is kept only when tpPenMorte is present and not 0.
				' Inside it, the instituting-person data is kept only when cpfInst is non-empty.
				If Not IsDBNull(rsrc.Fields("tpPenMorte").Value) AndAlso rsrc.Fields("tpPenMorte").Value <> 0 Then
					xES.evtCdBenIn.infoBenInicio.dadosBeneficio.infoPenMorte.tpPenMorte = If(IsDBNull(rsrc.Fields("tpPenMorte").Value), 0, rsrc.Fields("tpPenMorte").Value)
					If Not IsDBNull(rsrc.Fields("cpfInst").Value) AndAlso rsrc.Fields("cpfInst").Value <> "" Then
						xES.evtCdBenIn.infoBenInicio.dadosBeneficio.infoPenMorte.instPenMorte.cpfInst = If(IsDBNull(rsrc.Fields("cpfInst").Value), "", rsrc.Fields("cpfInst").Value)
						xES.evtCdBenIn.infoBenInicio.dadosBeneficio.infoPenMorte.instPenMorte.dtInst = If(IsDBNull(rsrc.Fields("dtInst").Value), VBLibrary.VB6VariantMethods.Empty6, CR77Lib.ESO_Valida_Data(rsrc.Fields("dtInst").Value))
					Else
						xES.evtCdBenIn.infoBenInicio.dadosBeneficio.infoPenMorte.instPenMorte = Nothing
					End If
				Else
					xES.evtCdBenIn.infoBenInicio.dadosBeneficio.infoPenMorte = Nothing
				End If
				' Each optional group below is switched on by one key column: SACnpjOrgaoAnt for
				' succession, MDCpfAnt for the CPF change, and a valid date in dtTermBeneficio for
				' the end of benefit. When the key is missing, the whole group is set to Nothing.
				If Not IsDBNull(rsrc.Fields("SACnpjOrgaoAnt").Value) AndAlso rsrc.Fields("SACnpjOrgaoAnt").Value <> "" Then
					xES.evtCdBenIn.infoBenInicio.sucessaoBenef.cnpjOrgaoAnt = If(IsDBNull(rsrc.Fields("SACnpjOrgaoAnt").Value), "", rsrc.Fields("SACnpjOrgaoAnt").Value)
					xES.evtCdBenIn.infoBenInicio.sucessaoBenef.nrBeneficioAnt = If(IsDBNull(rsrc.Fields("SANrBeneficioAnt").Value), "", rsrc.Fields("SANrBeneficioAnt").Value)
					xES.evtCdBenIn.infoBenInicio.sucessaoBenef.dtTransf = If(IsDBNull(rsrc.Fields("SADtTransf").Value), VBLibrary.VB6VariantMethods.Empty6, CR77Lib.ESO_Valida_Data(rsrc.Fields("SADtTransf").Value))
					xES.evtCdBenIn.infoBenInicio.sucessaoBenef.observacao = If(IsDBNull(rsrc.Fields("SAObservacao").Value), "", rsrc.Fields("SAObservacao").Value)
				Else
					xES.evtCdBenIn.infoBenInicio.sucessaoBenef = Nothing
				End If
				If Not IsDBNull(rsrc.Fields("MDCpfAnt").Value) AndAlso rsrc.Fields("MDCpfAnt").Value <> "" Then
					xES.evtCdBenIn.infoBenInicio.mudancaCPF.cpfAnt = If(IsDBNull(rsrc.Fields("MDCpfAnt").Value), "", rsrc.Fields("MDCpfAnt").Value)
					xES.evtCdBenIn.infoBenInicio.mudancaCPF.nrBeneficioAnt = If(IsDBNull(rsrc.Fields("MDNrBeneficioAnt").Value), "", rsrc.Fields("MDNrBeneficioAnt").Value)
					xES.evtCdBenIn.infoBenInicio.mudancaCPF.dtAltCPF = If(IsDBNull(rsrc.Fields("MDDtAltCpf").Value), VBLibrary.VB6VariantMethods.Empty6, CR77Lib.ESO_Valida_Data(rsrc.Fields("MDDtAltCpf").Value))
					xES.evtCdBenIn.infoBenInicio.mudancaCPF.observacao = If(IsDBNull(rsrc.Fields("MDObservacao").Value), "", rsrc.Fields("MDObservacao").Value)
				Else
					xES.evtCdBenIn.infoBenInicio.mudancaCPF = Nothing
				End If
				If Not IsDBNull(rsrc.Fields("dtTermBeneficio").Value) AndAlso VBLibrary.VB6Methods.IsDate6(rsrc.Fields("dtTermBeneficio").Value) Then
					xES.evtCdBenIn.infoBenInicio.infoBenTermino.dtTermBeneficio = If(IsDBNull(rsrc.Fields("dtTermBeneficio").Value), VBLibrary.VB6VariantMethods.Empty6, CR77Lib.ESO_Valida_Data(rsrc.Fields("dtTermBeneficio").Value))
					xES.evtCdBenIn.infoBenInicio.infoBenTermino.mtvTermino = If(IsDBNull(rsrc.Fields("mtvBeneficio").Value), "", rsrc.Fields("mtvBeneficio").Value)
				Else
					xES.evtCdBenIn.infoBenInicio.infoBenTermino = Nothing
				End If

				' Dir6 with the Directory attribute returns an empty string when the folder does
				' not exist, and then it is created. The check repeats for every row.
				Dim sCaminho As String = VBLibrary.VB6Methods.Dir6(CR77LibWS_eSocial.gCaminhoGeraXMLeSocial, FileAttribute.Directory)
				If sCaminho = "" Then
					MkDir(CR77LibWS_eSocial.gCaminhoGeraXMLeSocial)
				End If

				oGeraXML.CaminhoArquivo = CR77LibWS_eSocial.gCaminhoGeraXMLeSocial
				_HGERA = oGeraXML.GerarArquivo(HGeraXML_S.ClsGeraXML.hTipoArquivoXSD.tpS2410, xES)
				If _HGERA = 0 Then
					' The signer opens the file by concatenating the folder setting, "S2410_", the
					' event id and ".xml" with no separator added, so signing runs only after
					' generation returned 0.
					_HASSINA = oAssinaXML.AssinarArquivo(CR77LibWS_eSocial.gCaminhoGeraXMLeSocial & "S2410_" & If(IsDBNull(rsrc.Fields("idEvento").Value), "", rsrc.Fields("idEvento").Value) & ".xml", CR77LibWS_eSocial.vSerialCertificado, CR77LibWS_eSocial.vCaminhoCertificado)
				End If

				CR77Lib.oProgresso.CR_iTituloProcesso = "Processando... "
				CR77Lib.oProgresso.CR_iTituloJanela = "Gerando Dados para Emissão do XML"
				' Progress is nCtde * fator, the running row count scaled to a percentage.
				CR77Lib.oProgresso.CR_SetProgresso("Gerando envio do Evento ao Ambiente do eSocial...", nCtde * fator)

				' Generation errors take priority in the rejection text. _HASSINA is checked only
				' when generation succeeded in this same iteration.
				If _HGERA <> 0 Then
					itemSucesso = False
					lsMsgRejeicao = lsMsgRejeicao & " " & rsrc.Fields("idEvento").Value & " - HGERA " & _HGERA
				ElseIf _HASSINA <> 0 Then
					itemSucesso = False
					lsMsgRejeicao = lsMsgRejeicao & " " & rsrc.Fields("idEvento").Value & " - HASSINA " & _HASSINA
				Else
					' The mark is written only once the file is generated and signed. A record whose
					' generation or signing fails stays unmarked, so the next run takes it again.
					sSQL = ""
					sSQL = sSQL & " UPDATE ESO_S2410_BENEF_PREVID SET "
					sSQL = sSQL & " Exportado = $[S] "
					sSQL = sSQL & " WHERE DataGeracao = @" & Strings.Left(lstLista.Text, 10)
					sSQL = sSQL & " AND HoraGeracao = $[" & Mid(lstLista.Text, 14, 8) & "]"
					sSQL = sSQL & " AND CodEmpresa = $[" & CR77LibLogin.HSIS.CodEmpresa & "]"
					sSQL = sSQL & " AND Evento = $[S-2410]"
					' The update is narrowed to the single event id of the current row, on top of
					' the same batch key used by the SELECT.
					sSQL = sSQL & " AND idEvento = $[" & rsrc.Fields("idEvento").Value & "]"

					If CR77Lib.oSQL.CR_Traduz(sSQL, False) Then
						CR77LibLogin.HSIS.BDConexao.Execute(CR77Lib.oSQL.CR_SQLGerado, , ADODB.ExecuteOptionEnum.adOptionUnspecified)
					Else
						' A failed translation of the update stops the routine here, so the
						' remaining rows are not processed.
						_HGERA = CR77Lib.oErr.CR_ExibeErros(1019, CR77Lib.oSQL.CR_MsgErro & vbCrLf & CR77Lib.oSQL.CR_SQLGerado, 16, "Método: MontaSet", 0)
						Exit Sub
					End If
				End If

				rsrc.MoveNext()
			Loop
		End If

		' Forces the bar to 100 even when the row count and fator did not add up to it exactly.
		CR77Lib.oProgresso.CR_SetProgresso("Gerando envio do Evento ao Ambiente do eSocial...", 100)
		CR77Lib.oProgresso.CR_Termina()

		VBLibrary.VB6Methods.DoEvents6()

		' A single failed row makes the whole run report failure. Rows that succeeded are still
		' marked, but the event control is updated only when every row succeeded.
		If itemSucesso Then
			VBLibrary.VB6Methods.MsgBox6("Arquivos XML gerados com sucesso em " & CR77LibWS_eSocial.gCaminhoGeraXMLeSocial & " ", MsgBoxStyle.Information, Nothing)
			CR77Lib.oModObj.CR_f77CtrGerEventoSet("S-2410")
		Else
			VBLibrary.VB6Methods.MsgBox6("ATENÇÃO - Não houve geração de arquivos XML!" & lsMsgRejeicao, MsgBoxStyle.Exclamation, Nothing)
		End If

		rsrc = Nothing

		Exit Sub

Trata_Erro:
		' Any runtime error in the routine jumps here. The error number and description are shown,
		' and the routine exits without reaching the final summary.
		_HGERA = CR77Lib.oErr.CR_ExibeErros(Err.Number, Err.Description, 16, "Exportação XML ambiente eSocial Lin.: " & Erl(), 0)
		Exit Sub
		Resume

	End Sub

#End Region
End Class
