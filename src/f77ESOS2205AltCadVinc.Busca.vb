' Loads the worker-registration change records selected in lstLista into GridHeader, highlights
' the fields each record changed, and drives the grid's selection, dependents and export buttons.
' CmdBusca_Click makes two passes over oEsoS2100. The first pass only counts records to size the
' progress step. The second pass adds one grid row per record, turning codes into labels, and
' paints the columns flagged in ChaveAlteracao. The other handlers read the filled grid, toggle
' the exclusion mode tracked in idEvExcl, or generate the XML for event S-2205, S-2206 or S-2306
' according to opAlter.
Imports Microsoft.VisualBasic
Imports System
Imports CR_IntegraSoc_S
Imports Microsoft.VisualBasic.FileIO
Imports System.Xml
Imports System.Security
Imports HGeraXML_S1_0.HGeraXML





Partial Class f77ESOS2205AltCadVinc
Inherits VBLibrary.VB6Form

    ''' <summary>
    ''' Clears the picture in column 0 of each data row whose column 1 (generation date) is
    ''' non-empty, so blank padding rows are skipped. The loop starts at 1, which leaves header row
    ''' 0 alone.
    ''' </summary>
    Private Sub cmdDesmarcaTodos_Click() Handles cmdDesmarcaTodos.Click
		Dim i As Short
		For i = 1 To GridHeader.Rows - 1
			GridHeader.Row = i
			GridHeader.Col = 1
			If GridHeader.Text <> "" Then
				GridHeader.Col = 0
				GridHeader.CellPicture = VBLibrary.VB6Methods.LoadPicture6(Nothing, Nothing, Nothing, Nothing, Nothing)
			End If
		Next 
    End Sub
    Private Sub CmdBusca_Click() Handles CmdBusca.Click
		Dim vProgresso As Double
		Dim i As Short
		Dim LIN As Short
		Dim NroEvento As Integer
		Dim vMensagem As String
		Dim mESTipoCategoria As String
		Dim mESTipoVinculo As String
		Dim mRacaCor As String
		Dim mEstadoCivil As String
		Dim mGrauInstrucao As String
		Dim mClassTrabEstrang As String
		Dim mTmpResid As String
		Dim mTpPlanRP As String

		' Any runtime error jumps to TrataErro, which turns redraw back on and closes the progress
		' window before reporting.
		On Error GoTo TrataErro
		LIN = 0

		' The list entry holds the key in fixed positions: date in characters 1-10, time in 14-21
		' and branch number in 25-28. An empty selection exits at once.
		If lstLista.Text = "" Then GoTo FIM
		With oEsoS2100
			.DataGeracao = Strings.Left(lstLista.Text, 10)
			.HoraGeracao = Mid(lstLista.Text, 14, 8)
			.CodEmpresa = HSIS.CodEmpresa
			.NroFilial = CShort(Mid(lstLista.Text, 25, 4))
			.TotalSet = True
			' mTipoAlteracao 1, 2 and 3 select TipoEvento 5, 6 and 7. Any other value leaves
			' TipoEvento as it already was.
			If mTipoAlteracao = 1 Then
				.TipoEvento = 5
			ElseIf mTipoAlteracao = 2 Then 
				.TipoEvento = 6
			ElseIf mTipoAlteracao = 3 Then 
				.TipoEvento = 7
			End If
			
			.MontaSet()
			If .Retorno <> 0 Then GoTo FIM
			' Counting pass: LeProximo is called until Retorno becomes nonzero, and nothing is
			' read.
			NroEvento = 0
			
			Do While .Retorno = 0
				NroEvento = NroEvento + 1
				.LeProximo()
			Loop 
		End With

		' vProgresso is the percent per record. For example, 8 records give 12.5, so record 4
		' reports 50. With no records it stays 0.
		If NroEvento <> 0 Then vProgresso = 100 / NroEvento
		With oEsoS2100
			.DataGeracao = Strings.Left(lstLista.Text, 10)
			.HoraGeracao = Mid(lstLista.Text, 14, 8)
			.CodEmpresa = HSIS.CodEmpresa
			.NroFilial = CShort(Mid(lstLista.Text, 25, 4))
			' Unlike the counting pass, this opening also assigns idEvento from midEvento before
			' MontaSet.
			.idEvento = midEvento
			.TotalSet = True
			If mTipoAlteracao = 1 Then
				.TipoEvento = 5
			ElseIf mTipoAlteracao = 2 Then 
				.TipoEvento = 6
			ElseIf mTipoAlteracao = 3 Then 
				.TipoEvento = 7
			End If
			
            .MontaSet()
            ' gAbrirSomenteEvento is cleared after the set is opened, whether or not MontaSet
            ' succeeded.
            gAbrirSomenteEvento = False
            If .Retorno <> 0 Then GoTo FIM

			sMontaGrid()
			' Resetting Rows to 1 keeps only the header, so each AddItem lands at row index LIN.
			' Later TextMatrix and cell-colour calls rely on this.
			GridHeader.Redraw = False
			GridHeader.Rows = 1
			Do While .Retorno = 0
				LIN = LIN + 1


						mESTipoCategoria = ""
						' An unmatched code leaves an empty description.
						For i = 1 To UBound(vtESTipoCategoria)
							If .ESTipoCategoria = vtESTipoCategoria(i).CodTipo Then
								mESTipoCategoria = vtESTipoCategoria(i).DenTipo
								Exit For
							End If
						Next 
						
						mESTipoVinculo = ""
						' Only the first 10 entries of vtESTipoVinculo are searched, while the
						' category lookup above runs to UBound.
						For i = 1 To 10
							If .ESTipoVinculo = vtESTipoVinculo(i).CodTipo Then
								mESTipoVinculo = vtESTipoVinculo(i).DenTipo
								Exit For
							End If
						Next 

						Select Case (.RacaCor)
							Case 1 : mRacaCor = "1 - Branca"
							Case 2 : mRacaCor = "2 - Negra"
							Case 3 : mRacaCor = "3 - Parda"
							Case 4 : mRacaCor = "4 - Amarela"
							Case 5 : mRacaCor = "5 - Indígena"
							' Any code outside 1-5, including 0, is shown as "6 - Não Informado".
							Case Else : mRacaCor = "6 - Não Informado"
						End Select

						' This Select and the next have no Case Else and the variables are not
						' reset per record. An unmatched code therefore keeps the previous
						' record's text.
						Select Case (.EstadoCivil)
							Case 1 : mEstadoCivil = "1 - Solteiro"
							Case 2 : mEstadoCivil = "2 - Casado"
							Case 3 : mEstadoCivil = "3 - Divorciado"
							Case 4 : mEstadoCivil = "4 - Separado"
							Case 5 : mEstadoCivil = "5 - Viúvo"
						End Select

						Select Case (.grauInstrucao)
							Case 1 : mGrauInstrucao = "01 - Analfabeto, inclusive o que, embora tenha "
							mGrauInstrucao = mGrauInstrucao & "recebido instrução, não se alfabetizou"
							Case 2 : mGrauInstrucao = "02 - Até o 5º ano incompleto do Ensino Fundamental "
							mGrauInstrucao = mGrauInstrucao & "(antiga 4ªsérie) ou que se tenha "
							mGrauInstrucao = mGrauInstrucao & "alfabetizado sem ter frequentado escolaregular"
							Case 3 : mGrauInstrucao = "03 - 5º ano completo do Ensino Fundamental"
							Case 4 : mGrauInstrucao = "04 - Do 6º ao 9º ano do Ensino Fundamental "
							mGrauInstrucao = mGrauInstrucao & "incompleto (antiga 5ª a 8ª série)"
							Case 5 : mGrauInstrucao = "05 - Ensino Fundamental Completo"
							Case 6 : mGrauInstrucao = "06 - Ensino Médio incompleto"
							Case 7 : mGrauInstrucao = "07 - Ensino Médio completo"
							Case 8 : mGrauInstrucao = "08 - Educação Superior incompleta"
							Case 9 : mGrauInstrucao = "09 - Educação Superior completa"
							Case 10 : mGrauInstrucao = "10 - Pós-Graduação completa"
							Case 11 : mGrauInstrucao = "11 - Mestrado completo"
							Case 12 : mGrauInstrucao = "12 - Doutorado completo"

						End Select

						' Only 1 and 2 get a label; any other value leaves the column empty.
						If .tmpResid = 1 Then
							mTmpResid = "1-Prazo Indeterminado"
						ElseIf .tmpResid = 2 Then 
							mTmpResid = "2-Prazo Determinado"
						Else
							mTmpResid = ""
						End If

						Select Case (.classTrabEstrang)
							Case 1 : mClassTrabEstrang = "1 - Refugiado"
							Case 2 : mClassTrabEstrang = "2 - Solicitante de Refúgio"
							Case 3 : mClassTrabEstrang = "3 - Permanência no Brasil em razão de reunião familiar"
							Case 4 : mClassTrabEstrang = "4 - Beneficiado pelo acordo entre países do Mercosul"
							Case 5 : mClassTrabEstrang = "5 - Dependente de agente diplomático e/ou consular "
							mClassTrabEstrang = mClassTrabEstrang & "de países que mantém convênio de reciprocidade "
							mClassTrabEstrang = mClassTrabEstrang & "para o exercício de atividade remunerada no Brasil"
							Case 6 : mClassTrabEstrang = "6 - Beneficiado pelo Tratado de Amizade, Cooperação e Consulta " & "entre a República Federativa do Brasil e a República Portuguesa"
							Case 7 : mClassTrabEstrang = "7 - Deficiente físico e com mais de 51 anos"
							Case Else : mClassTrabEstrang = ""
						End Select


						' The first field is empty because column 0 is the selection-picture
						' column. Counting from it, column 1 is the date, 2 the time, 3 the
						' company, 4 the branch, 8 CodPessoa, 9 chvIdentificacao and 29 nomeTrab.
						' Consecutive vbTab leave columns blank. Index -1 appends the row at the
						' end.
						GridHeader.AddItem(vbTab & .DataGeracao & vbTab & .HoraGeracao & vbTab & .CodEmpresa & vbTab & CStr(.NroFilial) & vbTab & oModObj.CR_f77GetNomeFilial(.CodEmpresa, .NroFilial) & vbTab & .cpfTrab & vbTab & .nisTrab & vbTab & CStr(.CodPessoa) & vbTab & .chvIdentificacao & vbTab & .matricula & vbTab & mESTipoCategoria & vbTab & mESTipoVinculo & vbTab & VBLibrary.VB6Methods.Format6(.DtInicioIntervGeracao, "dd/mm/yyyy", 0, 0) & vbTab & VBLibrary.VB6Methods.Format6(.DtFinalIntervGeracao, "dd/mm/yyyy", 0, 0) & vbTab & VBLibrary.VB6Methods.Format6(.DtGeracao, "dd/mm/yyyy", 0, 0) & vbTab & .IndExportacao & vbTab & .Exportado & vbTab & .Evento & vbTab & .versao & vbTab & .idEvento & vbTab & CStr(.indRetificacao) & vbTab & .nrRecibo & vbTab & CStr(.tpAmb) & vbTab & CStr(.procEmi) & vbTab & vbTab & .verProc & vbTab & CStr(.tpInscricao) & vbTab & .nrInscricao & vbTab & .nomeTrab & vbTab & .Sexo & vbTab & mRacaCor & vbTab & mEstadoCivil & vbTab & mGrauInstrucao & vbTab & .nmSoc & vbTab & vbTab & vbTab & vbTab & vbTab & .paisNacionalidade & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & .nrRG & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & .tpLogradouroEndBR & vbTab & .descLogradouroEndBR & vbTab & .nrLogradouroEndBR & vbTab & .complementoEndBR & vbTab & .bairroEndBR & vbTab & .cepEndBR & vbTab & .codMunicipioEndBR & vbTab & .ufEndBR & vbTab & .paisResidenciaEndExt & vbTab & .descLogradouroEndExt & vbTab & .nrLogradouroEndExt & vbTab & .complementoEndExt & vbTab & .bairroEndExt & vbTab & .nomeCidadeEndExt & vbTab & .codPostalEndExt & vbTab & mTmpResid & vbTab & mClassTrabEstrang & vbTab & vbTab & vbTab & .defMotoraInfoDefic & vbTab & .defVisualInfoDefic & vbTab & .defAuditivaInfoDefic & vbTab & .defMentalInfoDefic & vbTab & .defIntelectualInfoDefic & vbTab & .reabilitacaoInfoDefic & vbTab & If(.infoCota = "S", "S", "N") & vbTab & .ObservacaoInfoDefic & vbTab & vbTab & .fonePrincipalContato & vbTab & vbTab & .emaiPrincipalContato & vbTab & vbTab & vbTab & CStr(.tpRegimePrev) & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & CStr(.tpRegimeJor) & vbTab & CStr(.natAtividade) & vbTab & CStr(.mesdataBase) & vbTab & .cnpjSindCategProf & vbTab & vbTab & vbTab & .justProrr & vbTab & CStr(.tpInscrAprend) & vbTab & .nrInscrAprend & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & .CBOCargo & "-" & .nmCargo & vbTab & .CBOFuncao & "-" & .nmFuncao & vbTab & .codCateg & vbTab & VBLibrary.VB6Methods.Format6(.vlrSalFixo, "#,##0.00", 0, 0) & vbTab & CStr(.unidSalFixo) & vbTab & .descSalVariavel & .descSalVariavel1 & .descSalVariavel2 & .descSalVariavel3 & vbTab & CStr(.TpContrato) & vbTab & VBLibrary.VB6Methods.Format6(.dtTermino, "dd/mm/yyyy", 0, 0) & vbTab & CStr(.tpInscricaoLocTrab) & vbTab & .nrInscricaoLocTrab & vbTab & .tpLogradLocTrabDom & vbTab & .dscLogradLocTrabDom & vbTab & .nrLogradLocTrabDom & vbTab & .complementoLocTrabDom & vbTab & .bairroLocTrabDom & vbTab & .cepLocTrabDom & vbTab & .codMunicLocTrabDom & vbTab & .ufLocTrabDom & vbTab & CStr(.qtdHorasTF) & vbTab & CStr(.tpJornadaTF) & vbTab & .tmpParc & vbTab & .horNoturno & vbTab & .dscJorn1 & .dscJorn2 & .dscJorn3 & .dscJorn4 & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & .nrProcJudAlvJud & vbTab & vbTab & vbTab & vbTab & vbTab & .obsContrTrab0 & .obsContrTrab1 & .obsContrTrab2 & .obsContrTrab3 & vbTab & .codTreiCap1 & .codTreiCap2 & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & .natEstagioTSVES & vbTab & .nivEstagioTSVES & vbTab & .areaAtuacaoTSVES & vbTab & .nrApoliceTSVES & vbTab & vbTab & VBLibrary.VB6Methods.Format6(.dtPrevistoTerminoTSVES, "dd/mm/yyyy", 0, 0) & vbTab & .cnpjInstEnsinoTSVES & vbTab & .nomeRazaoInstEnsTSVES & vbTab & .descLogradouroInstEnsTSVES & vbTab & .nrLogradouroInstEnsTSVES & vbTab & .bairroInstEnsTSVES & vbTab & .cepInstEnsTSVES & vbTab & .codMunicipioInstEnsTSVES & vbTab & .ufInstEnsTSVES & vbTab & .cnpjAgIntTSVES & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & .cpfCoordenadorTSVES & vbTab & vbTab & .nrReciboRetorno & vbTab & .ChaveAlteracao, -1)
					' Columns 195 onward are written directly into the row just added, at index
					' LIN, rather than through the AddItem string.
					GridHeader.TextMatrix(LIN, 195) = .indTetoRGPS
					GridHeader.TextMatrix(LIN, 196) = .indAbonoPerm
					GridHeader.TextMatrix(LIN, 197) = .acumCargo
					GridHeader.TextMatrix(LIN, 198) = .indRemunCargo

					GridHeader.TextMatrix(LIN, 199) = ""
					GridHeader.TextMatrix(LIN, 200) = ""
					GridHeader.TextMatrix(LIN, 201) = ""

					GridHeader.TextMatrix(LIN, 202) = VBLibrary.VB6Methods.Format6(.dtIngrCargo, "dd/mm/yyyy", 0, 0)
					GridHeader.TextMatrix(LIN, 203) = VBLibrary.VB6Methods.Format6(.dtIniCessao, "dd/mm/yyyy", 0, 0)

						' tpPlanRP 0-3 map to their labels, and any other value gives an empty
						' cell.
						If .tpPlanRP = 0 Then
							mTpPlanRP = "0-Sem segregação da massa"
						ElseIf .tpPlanRP = 1 Then 
							mTpPlanRP = "1-Fundo em capitalização"
						ElseIf .tpPlanRP = 2 Then 
							mTpPlanRP = "2-Fundo em repartição"
						ElseIf .tpPlanRP = 3 Then 
							mTpPlanRP = "3-Mantido pelo Tesouro"
						Else
							mTpPlanRP = ""
						End If

					GridHeader.TextMatrix(LIN, 204) = mTpPlanRP
					GridHeader.TextMatrix(LIN, 205) = .objDet

				' ChaveAlteracao holds one flag character per grid column. A "1" at position i
				' paints column i yellow (OLE &HFFFF). For example, "01" paints column 2.
				' Positions past the string's end return "" from Mid, so they are never painted.
				For i = 1 To 205
					If Mid(.ChaveAlteracao,i,1) = "1" Then
						GridHeader.Col = i
						GridHeader.Row = LIN
						GridHeader.CellBackColor = VBLibrary.VB6Support.FromOleColor6(&HFFFF)
					End If
					' Column 194 gets text as well as colour: "Alterou" when its flag is "1",
					' otherwise "Não Alterou" with no colour change.
					If i = 194 Then
						If Mid(.ChaveAlteracao,i,1) = "1" Then
								GridHeader.Col = i
								GridHeader.Row = LIN
								GridHeader.Text = "Alterou"
								GridHeader.CellBackColor = VBLibrary.VB6Support.FromOleColor6(&HFFFF)
						Else
								GridHeader.Col = i
								GridHeader.Row = LIN
								GridHeader.Text = "Não Alterou"
						End If
					End If
				Next i

				oProgresso.CR_iTituloProcesso = "Carregando... "
				oProgresso.CR_iTituloJanela = "Lendo informações"
				' The progress value is LIN times vProgresso converted to Short. Record 3 of 8
				' gives 37.5, which converts to 38.
				oProgresso.CR_SetProgresso("Processando Registros...",CShort(LIN * vProgresso))
				.LeProximo()
			Loop 


			' Thirty blank rows are appended after the data. Their empty column 1 is what makes
			' cmdDesmarcaTodos skip them.
			For i = 1 To 30
				GridHeader.AddItem("", -1)
			Next i

			' With fewer than 14 records, the total row count is set to Height/230. A height of
			' 3450 gives 15 rows, and every row beyond that count is dropped.
			If LIN < 14 Then
				GridHeader.Rows = GridHeader.Height / 230
			End If

			' Export is allowed only when at least one record was loaded.
			If LIN > 0 Then
				cmdExportacao.Enabled = True
			Else
				cmdExportacao.Enabled = False
			End If

		End With
		oProgresso.CR_SetProgresso("Processando Registros......",100)
		oProgresso.CR_Termina()

		GridHeader.Redraw = True
		GoTo FIM
' Restores redraw and closes progress before showing the error, then resumes at FIM so the mouse
' pointer is still reset.
TrataErro: 
		GridHeader.Redraw = True
		oProgresso.CR_Termina()
		X = oErr.CR_ExibeErros(Err.Number, Err.Description, 16, "CmdBusca_Click", 0)
		Resume FIM
		Resume
FIM: 
		' FIM is reached on every path: empty selection, failed MontaSet, normal end and error.
		MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
	End Sub
    ''' <summary>
    ''' Passes the selected row's key columns to the dependents form. CR_NroMatricula receives
    ''' column 8, which holds CodPessoa. Because of Resume Next, a failed conversion skips only that
    ''' assignment, and the form still opens. A blank padding row makes CShort("") fail, for
    ''' example.
    ''' </summary>
    Private Sub cmdDependentes_Click() Handles cmdDependentes.Click
		On Error Resume Next
		My.Forms.f77ESOS2100CadInicialVincDep.CR_DataGeracao = GridHeader.TextMatrix(GridHeader.RowSel, 1)
		My.Forms.f77ESOS2100CadInicialVincDep.CR_HoraGeracao = GridHeader.TextMatrix(GridHeader.RowSel, 2)
		My.Forms.f77ESOS2100CadInicialVincDep.CR_CodEmpresa = GridHeader.TextMatrix(GridHeader.RowSel, 3)
		My.Forms.f77ESOS2100CadInicialVincDep.CR_NroFilial = CShort(GridHeader.TextMatrix(GridHeader.RowSel, 4))
		My.Forms.f77ESOS2100CadInicialVincDep.CR_chvIdentificacao = GridHeader.TextMatrix(GridHeader.RowSel, 9)
		My.Forms.f77ESOS2100CadInicialVincDep.CR_NroMatricula = CInt(GridHeader.TextMatrix(GridHeader.RowSel, 8))
		My.Forms.f77ESOS2100CadInicialVincDep.CR_NomeTrabalhador = GridHeader.TextMatrix(GridHeader.RowSel, 29)
		' Show(1, ...) opens the dependents form modally, so this handler waits until it closes.
		My.Forms.f77ESOS2100CadInicialVincDep.Show(1, Nothing)
	End Sub
    ''' <summary>
    ''' Toggles exclusion mode. When idEvExcl is True, column 0 is visible at width 500 and the
    ''' select, clear and generate-exclusion buttons are enabled. Otherwise column 0 is hidden at
    ''' width 0 and those buttons are disabled.
    ''' </summary>
    Private Sub cmdExcluiEvento_Click() Handles cmdExcluiEvento.Click
		If idEvExcl Then
            GridHeader.ColWidth(0) = 0
			cmdSelecionaTodos.Enabled = False
			cmdDesmarcaTodos.Enabled = False
			cmdGeraExclEvento.Enabled = False
			idEvExcl = False
		Else
            GridHeader.ColWidth(0) = 500
			cmdSelecionaTodos.Enabled = True
			cmdDesmarcaTodos.Enabled = True
			cmdGeraExclEvento.Enabled = True
			idEvExcl = True
		End If
	End Sub
    Private Sub cmdExportacao_Click() Handles cmdExportacao.Click
		' opAlter options 0, 1 and 2 choose S-2205, S-2206 or S-2306 generation. If none is
		' selected, nothing happens.
		If opAlter(0).Value = True Then
			VBLibrary.VB6Methods.MsgBox6("Atenção - Serão gerados apenas os arquivos XML do Evento S-2205", MsgBoxStyle.Information, Nothing)
			Call pGeraXML2205()
		ElseIf opAlter(1).Value = True Then 
			VBLibrary.VB6Methods.MsgBox6("Atenção - Serão gerados apenas os arquivos XML do Evento S-2206", MsgBoxStyle.Information, Nothing)
			Call pGeraXML2206()
		ElseIf opAlter(2).Value = True Then 
			VBLibrary.VB6Methods.MsgBox6("Atenção - Serão gerados apenas os arquivos XML do Evento S-2306", MsgBoxStyle.Information, Nothing)
			Call pGeraXML2306()
		End If
	End Sub

End Class
