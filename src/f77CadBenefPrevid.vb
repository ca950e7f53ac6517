Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports VBLibrary
Imports VBLibrary.VBRUN
Imports CRCadPes80
Imports CRLibFAD80
Imports CREmpMgr80
Imports CRPLst80
Imports CRSql80
Imports CRCustom80.Functions
Imports CRSelMat80
Imports CRLib80
Imports CRToolBar80

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend Class f77CadBenefPrevid
	Inherits VBLibrary.VB6Form
	Private lfLoading As Boolean
	' flag para controle de carga de conteudo nos controles
	Private lfTbVz As Short
	' flag para nao deixar o 'treeview' disparar o evento 'event click'
	'  na sua carga(inicio da tela, pois como nao e' possivel desabilita-lo
	'  na carga da tela via programacao, o 'event click' dispara e o codigo
	'  verifica sempre as dependencias da pessoa, transformando o processo
	'  de carga da tela muito demorado
	
	' item do treeview que foi selecionado(armazena a chave quando dá
	'  "edit" em um item do treeview)
	Private LWMatrItem As VB6Node
	Private X As Short
	' controla o modo de edição da tela
	Private lfModoEdicao As Short
	Private lCodPessoa As Integer
	Private iNroSeql As Short
	' filial que o usuario selecionou no combo de filiais
	Private iNroFilial As Short
	
	' VARIAVEIS QUE GUARDAM A FORMATACAO DE CPFs e CNPJs:

	Private components As System.ComponentModel.IContainer
	Public opOrdem As VBLibrary.VB6ControlArray(Of VBLibrary.VB6OptionButton)
	Public opDtEnq As VBLibrary.VB6ControlArray(Of VBLibrary.VB6OptionButton)
	Public Label1 As VBLibrary.VB6ControlArray(Of VBLibrary.VB6Label)
	Public Label2 As VBLibrary.VB6ControlArray(Of VBLibrary.VB6Label)
	Public cmdPLst As VBLibrary.VB6ControlArray(Of VBLibrary.VB6CommandButton)
	Public opMtvSuspensao As VBLibrary.VB6ControlArray(Of VBLibrary.VB6OptionButton)
	Public opTpPenMorte As VBLibrary.VB6ControlArray(Of VBLibrary.VB6OptionButton)
	Public Label72 As VBLibrary.VB6ControlArray(Of VBLibrary.VB6Label)
	
	''' <summary>
	''' Returns every field on the benefit screen to empty so a new record can be typed in or
	''' another one loaded. Nothing is saved or deleted here; only the controls and the toolbar
	''' change.
	''' </summary>
	Private Sub sLimpaTela()
		' Set before any control is touched, so every change made below counts as loading and not
		' as user input. There is no Try/Finally, so if a step throws, the flag stays True.
		lfLoading = True
		' The matricula selector is reset inside the loading window, together with the text
		' fields.
		CRMATR1.CR_Reset()
		'Tela
		txNroSeq.Text = ""
		txMatrESocial.Text = ""
		txeCNPJOrigem.Text = ""
		txeSACnpjOrgaoAnt.Text = ""
		txSAnrBeneficioAnt.Text = ""
		txMDnrBeneficioAnt.Text = ""
		txeSUCnpjOrgaoSuc.Text = ""
		txNroBenef.Text = ""
		txTipoBenef.Text = ""
		' The beneficiary name is shown in a label, so it is cleared through Caption and not Text.
		lblNomeBenef.Caption = ""
		txeDataInicio.Text = ""
		txeDtPublic.Text = ""
		txeSAdtTransf.Text = ""
		txeMDdtAltCPF.Text = ""
		' Sets the first entry rather than leaving the combo blank. The list must already hold at
		' least one item when this runs.
		cbTpPlanRP.ListIndex = 0
		' Same rule as the plan type combo: the first entry is the starting state, so the list
		' must already be filled.
		cbIndSitBenef.ListIndex = 0
		txDescrSitOrigem.Text = ""
		chkIndDecJud.Value = CheckBoxConstants.vbUnchecked
		' Setting all three death-pension type options to False leaves none of them selected.
		' Selecting one would clear the others anyway, but only clearing all of them gives an
		' empty choice.
		opTpPenMorte(0).Value = False
		opTpPenMorte(1).Value = False
		opTpPenMorte(2).Value = False
		' The masked CPF and date boxes are cleared through Text. The mask itself is left as it
		' is.
		txePenMorteCpfInst.Text = ""
		txeMDCpfAnt.Text = ""
		txeSUNovoCpf.Text = ""
		txePenMorteDtObito.Text = ""
		chkIndSuspensao.Value = CheckBoxConstants.vbUnchecked
		' Each suspension reason option is set to False on its own so that no reason stays
		' selected from the previous record.
		opMtvSuspensao(0).Value = False
		opMtvSuspensao(1).Value = False
		txDescrSuspensao.Text = ""
		txSAObservacao.Text = ""
		txMDObservacao.Text = ""
		txeDataAlteracao.Text = ""
		txeDataFim.Text = ""
		txMotivoFim.Text = ""
		txMotivoFimAnterior.Text = ""
		lblMotivoCessacao.Caption = ""
		lblMotivoCessacaoAnterior.Caption = ""
		' Two separate reactivation date boxes exist with near-identical names. Both must be
		' cleared, or one would keep the previous record's date.
		txeDtEfetivReativ.Text = ""
		txeDtEfeitReativ.Text = ""
		txeDtTermBenefAnterior.Text = ""
		' põe Toolbar no modo inicial
		CRTBAR1.CR_SetBotao(CRToolBar80.crEnumTBBotoes.TBSalvar, CRToolBar80.crEnumTBBotaoStatus.TBHABILITADO)
		' Cleared only after the toolbar step, so that step also runs with the loading flag set.
		lfLoading = False
	End Sub
End Class
