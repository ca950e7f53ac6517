' Sets up one screen for several eSocial worker registration events, chosen by mTipoEvento, and
' handles its list and grid. Form_Load picks the captions, privilege index and layout, and
' disables the main-window menu entries for the chosen event. It also points every shared data
' object at the session's database, builds the category and bond-type lookup tables, and loads the
' tabs and list. Form_Unload re-enables those menu entries. Clicking a list item runs a search.
' Clicking a grid row loads that event into oEsoS2100 and shows its export and receipt fields,
' while idEvExcl, iExclGeracao and PosVt carry the mode between handlers.
Option Strict Off
Option Explicit On

Imports VBLibrary
Imports VBLibrary.VB6Methods

Partial Friend Class f77ESOS2100CadInicialVinc
	Inherits VBLibrary.VB6Form
	
	'Var Globais
	
	'Mont_Tab_Dependentes
	
	'MONTADOR eSocial
	
	'pARAMETROS
	
	' SAUDE_OCUPACIONAL
	
	'OBJETO PARA EXCLUSãO DE EVENTOS
	
	'Conta o numero de ocorrências encontradas...Se o retorno for zero - "Processo encerrado com êxito"
	
	' Variáveis para montagem do Meta Evento
	
	Public WithEvents picOk As VBLibrary.VB6PictureBox
	Public WithEvents frCompetencia As VBLibrary.VB6Frame
	Public WithEvents lblDescrTitulo As VBLibrary.VB6Label
	Public WithEvents lblTitulo As VBLibrary.VB6Label
	Public WithEvents lblTitLista As VBLibrary.VB6Label
	Public WithEvents SSTab1 As VBLibrary.VB6SSTab
	Public WithEvents cmdExcluiEvento As VBLibrary.VB6CommandButton
	Public WithEvents cmdDependentes As VBLibrary.VB6CommandButton
	Public WithEvents cmdAtualizacao As VBLibrary.VB6CommandButton
	Public WithEvents SSTab2 As VBLibrary.VB6SSTab
	Public WithEvents frDtReferencia As VBLibrary.VB6Frame
	Public WithEvents frGeracao As VBLibrary.VB6Frame
	
	
	''' <summary>
	''' mTipoEvento must be set before the form loads: only values 1, 2, 3, 4 and 8 are handled. Any
	''' other value leaves the designed captions and layout, disables no menu entry and still runs
	''' the setup below.
	''' </summary>
	Private Sub Form_Load() Handles MyBase.Load
		
		Call CR77Lib.setaHelpContextID(Me)
		Me.Icon = CR77LibView.FMDI.Icon
		Me.Top = 0
		Me.Left = 0
		SSTab1.Tab = 0
		' Modes 1 and 8 are initial registrations: they show the reference-date frame, hide the
		' competence and interval frames and give the list a taller area. Modes 2, 3 and 4 do the
		' reverse.
		If mTipoEvento = 1 Then
			lsUsrPrivInd = P_Priv.CadIniVinc
			Me.Caption = "Cadastramento Inicial"
			lblTitulo.Caption = "Cadastramento Inicial (S-2200)"
			lblDescrTitulo.Caption = "Rotina de geração do cadastramento inicial de trabalhador COM vínculo."
			lblTitLista.Top = 1380
			lstLista.Height = 6200
			lstLista.Top = 1600
			frCompetencia.Visible = False
			frIntervaloGeracao.Visible = False
			frDtReferencia.Visible = True
			cmdAtualizacao.Caption = "Geração Cad. Inicial do Vínculo"
			CR77LibView.FMDI.mnueSocEventos(0).Enabled = False
			CR77LibView.FMDI.mnueSocEventos(1).Enabled = False
			CR77LibView.FMDI.mnueSocEventos(2).Enabled = False
			CR77LibView.FMDI.mnueSocialTipoEventosCadINI(2).Enabled = False
			frGeracao.Caption = "Geração Cad. Inicial do Vínculo"
		ElseIf mTipoEvento = 2 Then 
			lsUsrPrivInd = P_Priv.Admissao
			Me.Caption = "Admissões"
			lblTitulo.Caption = "Admissões (S-2200)"
			lblDescrTitulo.Caption = "Rotina de geração das admissões."
			lblTitLista.Top = 1950
			lstLista.Height = 5700
			frCompetencia.Visible = True
			frIntervaloGeracao.Visible = True
			frDtReferencia.Visible = False
			cmdAtualizacao.Caption = "Geração Admissões"
			CR77LibView.FMDI.mnueSocialTipoEventos(7).Enabled = False
			CR77LibView.FMDI.mnueSocEventos(0).Enabled = False
			CR77LibView.FMDI.mnueSocEventos(2).Enabled = False
			frGeracao.Caption = "Geração Admissões"
		ElseIf mTipoEvento = 3 Then 
			lsUsrPrivInd = P_Priv.TrabSVinc
			Me.Caption = "Trabalhador Sem Vínculo - Início"
			lblTitulo.Caption = "Trabalhador Sem Vínculo - Início  (S-2300)"
			
			lblDescrTitulo.Caption = "Rotina do evento trabalhador sem vínculo - início."
			lblTitLista.Top = 1950
			lstLista.Height = 5700
			frCompetencia.Visible = True
			frIntervaloGeracao.Visible = True
			frDtReferencia.Visible = False
			cmdAtualizacao.Caption = "Geração Trabalhador Sem Vínculo"
			
			CR77LibView.FMDI.mnueSocialTipoEventos(7).Enabled = False
			CR77LibView.FMDI.mnueSocEventos(0).Enabled = False
			CR77LibView.FMDI.mnueSocEventos(1).Enabled = False
			frGeracao.Caption = "Geração Trabalhador Sem Vínculo"
		ElseIf mTipoEvento = 4 Then 
			lsUsrPrivInd = P_Priv.AdmPrelim
			Me.Caption = "Registro Preliminar"
			lblTitulo.Caption = "Admissão de Trabalhador - Registro Preliminar (S-2190)"
			
			lblDescrTitulo.Caption = "Rotina de geração das admissões."
			lblTitLista.Top = 1950
			lstLista.Height = 5700
			frCompetencia.Visible = True
			frIntervaloGeracao.Visible = True
			frDtReferencia.Visible = False
			cmdAtualizacao.Caption = "Registro Preliminar"
			
			CR77LibView.FMDI.mnueSocialTipoEventos(7).Enabled = False
			CR77LibView.FMDI.mnueSocEventos(1).Enabled = False
			CR77LibView.FMDI.mnueSocEventos(2).Enabled = False
			frGeracao.Caption = "Registro Preliminar"
			
			
		ElseIf mTipoEvento = 8 Then 
			lsUsrPrivInd = P_Priv.CadIniVinc
			Me.Caption = "Cadastramento Inicial"
			lblTitulo.Caption = "Cadastramento Inicial (S-2300)"
			lblDescrTitulo.Caption = "Rotina de geração do cadastramento inicial de trabalhador SEM vínculo."
			lblTitLista.Top = 1380
			lstLista.Height = 6200
			lstLista.Top = 1600
			frCompetencia.Visible = False
			frIntervaloGeracao.Visible = False
			frDtReferencia.Visible = True
			cmdAtualizacao.Caption = "Geração Trabalhador Sem Vínculo"
			CR77LibView.FMDI.mnueSocEventos(0).Enabled = False
			CR77LibView.FMDI.mnueSocEventos(1).Enabled = False
			CR77LibView.FMDI.mnueSocEventos(2).Enabled = False
			CR77LibView.FMDI.mnueSocialTipoEventosCadINI(1).Enabled = False
			frGeracao.Caption = "Geração Trabalhador Sem Vínculo"
		End If
		
		
		
		Call CRTBAR1.CR_MostraTitulo(CR77LibLogin.HSIS.MostraTituloTBar)
		Call CRTBAR1.CR_SetBarra("2222200") 'Nenhum botão ativado
		
		
		' Each data object gets the same connection and database class from the session before
		' sCarregaDados, sMontaGrid and the list loaders run further down.
		oEsoS2100.BDConexao = CR77LibLogin.HSIS.BDConexao
		oEsoS2100.BDClasse = CR77LibLogin.HSIS.BDClasse
		oEsoS2100Dep.BDConexao = CR77LibLogin.HSIS.BDConexao
		oEsoS2100Dep.BDClasse = CR77LibLogin.HSIS.BDClasse
		
		'CONFIGURA O OBJETO DOS EMPREGADOS (EST e HIST)
		CR77Lib.oEmp.CR_BDClasse = CR77LibLogin.HSIS.BDClasse
		CR77Lib.oEmp.CR_BDConexao = CR77LibLogin.HSIS.BDConexao
		CR77Lib.oEmp.CR_TempPath = CR77LibLogin.HSIS.DiretorioTemp
		
		
		oFilial.BDConexao = CR77LibLogin.HSIS.BDConexao
		oFilial.BDClasse = CR77LibLogin.HSIS.BDClasse
		
		oParFil.BD = CR77LibLogin.HSIS.BDConexao
		oParFil.TipoBanco = CR77LibLogin.HSIS.BDClasse
		
		oGRPS.BD = CR77LibLogin.HSIS.BDConexao
		oGRPS.TipoBanco = CR77LibLogin.HSIS.BDClasse
		
		oHorar.BDConexao = CR77LibLogin.HSIS.BDConexao
		oHorar.BDClasse = CR77LibLogin.HSIS.BDClasse
		oHorarDia.BDConexao = CR77LibLogin.HSIS.BDConexao
		oHorarDia.BDClasse = CR77LibLogin.HSIS.BDClasse
		oDep.BD = CR77LibLogin.HSIS.BDConexao
		oDep.TipoBanco = CR77LibLogin.HSIS.BDClasse
		
		oSauASO.BD = CR77LibLogin.HSIS.BDConexao
		oSauASO.TipoBanco = CR77LibLogin.HSIS.BDClasse
		
		oAgInt.BDConexao = CR77LibLogin.HSIS.BDConexao
		oAgInt.BDClasse = CR77LibLogin.HSIS.BDClasse
		
		oInstEns.BDConexao = CR77LibLogin.HSIS.BDConexao
		oInstEns.BDClasse = CR77LibLogin.HSIS.BDClasse
		
		oParGlo.BD = CR77LibLogin.HSIS.BDConexao
		oParGlo.TipoBanco = CR77LibLogin.HSIS.BDClasse
		
		oExclEventos.BDConexao = CR77LibLogin.HSIS.BDConexao
		oExclEventos.BDClasse = CR77LibLogin.HSIS.BDClasse
		
		'TIPO DE CATEGORIA
		
		ReDim vtESTipoCategoria(11)
		' ReDim (11) gives indexes 0 to 11; index 0 is left unset and indexes 1 to 11 hold codes 0
		' to 10, so a code sits at code + 1, e.g. code 7 at index 8.
		vtESTipoCategoria(1).CodTipo = 0
		vtESTipoCategoria(1).DenTipo = ""
		
		vtESTipoCategoria(2).CodTipo = 1
		vtESTipoCategoria(2).DenTipo = "1-Empregado"
		
		vtESTipoCategoria(3).CodTipo = 2
		vtESTipoCategoria(3).DenTipo = "2-Avulso Portuário"
		
		vtESTipoCategoria(4).CodTipo = 3
		vtESTipoCategoria(4).DenTipo = "3-Avulso Não Portuário"
		
		vtESTipoCategoria(5).CodTipo = 4
		vtESTipoCategoria(5).DenTipo = "4-Servidor Público"
		
		vtESTipoCategoria(6).CodTipo = 5
		vtESTipoCategoria(6).DenTipo = "5-Cessão-Dirigente Sindical"
		
		vtESTipoCategoria(7).CodTipo = 6
		vtESTipoCategoria(7).DenTipo = "6-Cessão-Trabalhador Cedido"
		
		vtESTipoCategoria(8).CodTipo = 7
		vtESTipoCategoria(8).DenTipo = "7-Contribuinte Individual"
		
		vtESTipoCategoria(9).CodTipo = 8
		vtESTipoCategoria(9).DenTipo = "8-Estagiário"
		
		vtESTipoCategoria(10).CodTipo = 9
		vtESTipoCategoria(10).DenTipo = "9-Médico Residente"
		
		vtESTipoCategoria(11).CodTipo = 10
		vtESTipoCategoria(11).DenTipo = "10-Outros"
		
		
		
		'****************************************************************************************
		'TIPO DE Vínculo
		'****************************************************************************************
		ReDim vtESTipoVinculo(10)
		' ReDim (10) gives indexes 0 to 10 but only 1 to 5 are filled, and code 9 sits at index 5,
		' so here the index is not code + 1; indexes 6 to 10 keep default values.
		vtESTipoVinculo(1).CodTipo = 0
		vtESTipoVinculo(1).DenTipo = ""
		
		vtESTipoVinculo(2).CodTipo = 1
		vtESTipoVinculo(2).DenTipo = "1-Vínculo Normal de Empregado"
		
		vtESTipoVinculo(3).CodTipo = 2
		vtESTipoVinculo(3).DenTipo = "2-Sem Vínculo COM Inf. Início e Fim de Atividade"
		
		vtESTipoVinculo(4).CodTipo = 3
		vtESTipoVinculo(4).DenTipo = "3-Sem Vínculo SEM Inf. Início e Fim de Atividade"
		
		vtESTipoVinculo(5).CodTipo = 9
		vtESTipoVinculo(5).DenTipo = "9-Outros"
		
		' The matriculation selector is configured before CR_fStartMATRIC starts it: active
		' records of natural persons only, any last situation, with selection allowed.
		With MATRIC
			.Cadastro = CRSelMat80.crEnumTipoCadastro.crSomenteAtivos
			.Pessoa = CRSelMat80.crEnumTipoPessoa.crSomenteFisica
			.Situacao = CRSelMat80.crEnumUltimaSituacao.crListaTodos
			.PermiteSelecao = True
			.TituloQuadro = "Seleção Individual"
		End With
		Call CR_fStartMATRIC(CRMATR1)
		SSTab2.Tab = 0
		SSTab1.Tab = 0
		' All four tabs are made visible just here, so the three checks below always pass and
		' sCarregaDados runs for tabs 0, 1 and 2; tab 3 gets no load call.
		SSTab2.TabVisible(0) = True
		SSTab2.TabVisible(1) = True
		SSTab2.TabVisible(2) = True
		SSTab2.TabVisible(3) = True
		
		If SSTab2.TabVisible(0) Then
			Call sCarregaDados(0)
		End If
		If SSTab2.TabVisible(1) Then
			Call sCarregaDados(1)
		End If
		If SSTab2.TabVisible(2) Then
			Call sCarregaDados(2)
		End If
		Call sMontaGrid()
		' Fields start locked; only GridHeader_DblClick unlocks them.
		Call sBloqueiaCampos(True)
		Call sDefineTamCampo()
		' Modes 1 and 8 fill the list at once. Other modes only prefill the competence as the year
		' followed by the two-digit month, so month 3 gives "03" after the year.
		If mTipoEvento = 1 Then
			Call sCarregaListaVincInicial()
		ElseIf mTipoEvento = 8 Then 
			Call sCarregaListaSemVinc()
		Else
			txeCompet.Text = Year(Today) & Format6(Month(Today), "0#", 0, 0)
		End If
		
	End Sub
	
	
	
	''' <summary>
	''' Errors are ignored so a missing menu item cannot block closing. The menu entries below are
	''' the union of those any Form_Load branch disables, so all are re-enabled whichever mode was
	''' loaded.
	''' </summary>
	Private Sub Form_Unload(ByRef Cancel As Short) Handles Me.Unload
		On Error Resume Next
		
		midEvento = ""
		
		'Complementa o modulo anterior 03
		CR77LibView.FMDI.mnueSocEventos(0).Enabled = True
		CR77LibView.FMDI.mnueSocEventos(1).Enabled = True
		CR77LibView.FMDI.mnueSocEventos(2).Enabled = True
		CR77LibView.FMDI.mnueSocialTipoEventos(7).Enabled = True
		CR77LibView.FMDI.mnueSocialTipoEventosCadINI(1).Enabled = True
		CR77LibView.FMDI.mnueSocialTipoEventosCadINI(2).Enabled = True
		
	End Sub
	
	
	
	
	
	
	''' <summary>
	''' An empty column 1 on the selected row acts as the toolbar New button. In exclusion mode the
	''' column 0 check picture is toggled. Every other click then loads the record keyed by columns
	''' 1, 2, 3, 4 and 9 into oEsoS2100.
	''' </summary>
	Private Sub GridHeader_Click() Handles GridHeader.Click
		On Error GoTo L_Erro
		
		With GridHeader
			
			If GridHeader.TextMatrix(GridHeader.RowSel, 1) = "" Then
				Call CRTBAR1.CR_ClicaBotao(CRToolBar80.crEnumTBBotoes.crNovo)
				Exit Sub
			End If
			If (idEvExcl And cmdExcluiEvento.Enabled) Then 'Exclusão de eventos transmitidos
				GridHeader.Col = 1
				If GridHeader.Text = "" Then
					Exit Sub
				End If
				' Only rows with "S" in column 17 and a non-empty column 203 can be marked; any
				' other row gets a message and its picture cleared.
				If GridHeader.TextMatrix(GridHeader.RowSel, 17) <> "S" Or GridHeader.TextMatrix(GridHeader.RowSel, 203) = "" Then
					Call MsgBox6("Somente registros com Recibo de Retorno do ambiente do eSocial podem ser selecionados!", MsgBoxStyle.Critical, "Crítica")
					GridHeader.Col = 0
					GridHeader.CellPicture = LoadPicture6()
					Exit Sub
				End If
				GridHeader.Col = 0
				' The toggle compares picture object identity with picOk.Picture, so a cell counts
				' as marked only if it holds that exact picture.
				If GridHeader.CellPicture Is picOk.Picture Then
					GridHeader.CellPicture = LoadPicture6()
				Else
					GridHeader.CellPicture = picOk.Picture
				End If
			End If
			' This runs on every click that reaches this point, even outside exclusion mode.
			cmdExcluiEvento.Enabled = True
			
			With oEsoS2100
				.DataGeracao = GridHeader.TextMatrix(GridHeader.RowSel, 1)
				.HoraGeracao = GridHeader.TextMatrix(GridHeader.RowSel, 2)
				.CodEmpresa = GridHeader.TextMatrix(GridHeader.RowSel, 3)
				' CShort raises an error if column 4 is not numeric; L_Erro shows it through
				' CR_ExibeErros and resumes at L_Err_cmd, which resets the mouse pointer.
				.NroFilial = CShort(GridHeader.TextMatrix(GridHeader.RowSel, 4))
				.chvIdentificacao = GridHeader.TextMatrix(GridHeader.RowSel, 9)
				.TotalSet = False
				.MontaSet()
				' A non-zero Retorno from MontaSet leaves txCampo and the toolbar unchanged and
				' keeps cmdDependentes in its previous state.
				If .Retorno <> 0 Then
					Exit Sub
				End If
				txCampo(0).Text = .IndExportacao
				txCampo(1).Text = .Exportado
				txCampo(2).Text = .nrRecibo
				txCampo(3).Text = .indRetificacao
				txCampo(4).Text = .nrReciboRetorno
				Call CRTBAR1.CR_SetBarra("2122200") 'Padrão Botão
				
			End With
			
			cmdDependentes.Enabled = True
			
			' Setting Col to 0 and ColSel to the last column highlights the whole selected row.
			.Col = 0
			.ColSel = .Cols - 1
		End With
L_Err_cmd: 
		Me.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
		Exit Sub
L_Erro: 
		X = CR77Lib.oErr.CR_ExibeErros(Err.Number, Err.Description, 16, "GridHeader_Click", 0)
		Resume L_Err_cmd
		Resume
	End Sub
	
	''' <summary>
	''' An empty column 1 triggers New and returns early, so the fields stay locked. Otherwise
	''' column 20 supplies the event id for the summary panel, which is shown with Show(0).
	''' </summary>
	Private Sub GridHeader_DblClick() Handles GridHeader.DblClick
		
		With GridHeader
			.Col = 1
			
			If Trim(.Text) = "" Then
				'abre novo filiacao
				Call CRTBAR1.CR_ClicaBotao(CRToolBar80.crEnumTBBotoes.crNovo)
				Exit Sub
			End If
			
			.Col = 20
			f77ESOPainelComunicacaoResumo.CR_IdEvento = Trim(.Text)
			.Col = 0
			f77ESOPainelComunicacaoResumo.Show(0)
			
		End With
		
		Call sBloqueiaCampos(False)
		
		Call CRTBAR1.CR_SetBarra("2211100")
		' Clearing iExclGeracao here while lstLista_Click sets it True marks which of the two
		' actions ran last.
		iExclGeracao = False
	End Sub
	
	''' <summary>
	''' Every click returns to the first tab, leaves exclusion mode and disables the action buttons.
	''' With an empty list nothing else happens. Otherwise it resets PosVt to 0, disables block
	''' navigation and runs CmdBusca_Click.
	''' </summary>
	Private Sub lstLista_Click() Handles lstLista.Click
		
		SSTab1.Tab = 0
		idEvExcl = False
		
		cmdExcluiEvento.Enabled = False
		cmdSelecionaTodos.Enabled = False
		cmdDesmarcaTodos.Enabled = False
		cmdGeraExclEvento.Enabled = False
		cmdDependentes.Enabled = False
		cmdExportacao.Enabled = False
		
		If lstLista.ListCount > 0 Then
			PosVt = 0
			
			
			frVisualizacaoBloco.Enabled = False
			cmdAnterior.Enabled = False
			cmpProximo.Enabled = False
			Call CmdBusca_Click()
			
			Call CRTBAR1.CR_SetBarra("2212200")
			
			iExclGeracao = True
		End If
		
	End Sub
	
	''' <summary>
	''' Covers the same five txCampo boxes that GridHeader_Click fills; True makes them read-only.
	''' </summary>
	Private Sub sBloqueiaCampos(ByVal pTipo As Boolean)
		Dim I As Short
		For I = 0 To 4
			txCampo.Item(I).Locked = pTipo
		Next 
	End Sub
	
	
	''' <summary>
	''' The lengths follow the mapping in GridHeader_Click: indexes 0, 1 and 3 take IndExportacao,
	''' Exportado and indRetificacao (1 character); indexes 2 and 4 take nrRecibo and
	''' nrReciboRetorno (40 characters).
	''' </summary>
	Public Sub sDefineTamCampo()
		txCampo(0).MaxLength = 1
		txCampo(1).MaxLength = 1
		txCampo(2).MaxLength = 40
		txCampo(3).MaxLength = 1
		txCampo(4).MaxLength = 40
		
	End Sub
	
	''' <summary>
	''' Clears the five fields and disables the buttons a grid click or exclusion mode may have
	''' enabled.
	''' </summary>
	Private Sub sLimpaCampos()
		Dim I As Short
		For I = 0 To 4
			txCampo(I).Text = ""
		Next 
		cmdDependentes.Enabled = False
		cmdExcluiEvento.Enabled = False
		cmdSelecionaTodos.Enabled = False
		cmdDesmarcaTodos.Enabled = False
		cmdGeraExclEvento.Enabled = False
	End Sub
End Class
