' Code-behind for a form that edits one benefit record. Picking a tree node puts the form in
' browse state: it clears the screen, reads a sequence number and a person code from the node's
' tag, and triggers a toolbar button. Every edit control shares one pattern: outside of loading, a
' change sets the edit mode flag and turns on the edit buttons. Lookup (picklist) results fill
' code and description pairs. CPF fields are checked when Enter is pressed.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic

Partial Class f77CadBenefPrevid
    Inherits VBLibrary.VB6Form


    ''' <summary>
    ''' One instance is created with each form. It lives as long as the form does.
    ''' </summary>
    Private oCadBnfPrev As New PrvSoc30.o77CadBenefPrevid

	Dim K As String = ""
	Dim L As String = ""
    Dim CPFFormat As String = ""
    Dim CPFMask As String = ""
    Dim CGCFormat As String = ""
    Dim CGCMask As String = ""

    'Exigido pelo Windows Form Designer

	Private Sub LWMatr_NodeClick(ByVal Node As VBLibrary.VB6Node) Handles LWMatr.NodeClick
		' Errors are ignored for the rest of this handler. A malformed tag therefore cannot stop
		' the node click; the failing statement is skipped instead.
		On Error Resume Next

        'se Clicar na dependende
		Call sLimpaTela()
		' Each node click first resets the form to browse state, with an empty screen, edit
		' buttons off and mode 0. This happens even when the node turns out not to be a record
		' node.
		Call sSetBotoesEdit(False)
		lfModoEdicao = 0
        
		' Only nodes whose tag starts with "%" carry a record. Any other node leaves the form
		' cleared.
		If VB.Left(Node.Tag, 1) <> "%" Then Exit Sub

		If VB.Left(Node.Tag, 1) = "%" Then
			Dim I As Short
			Dim Pos As Short
			I = 1
			' The tag has the form "%<sequence>$<person code>". For example, with "%12$345", Pos
			' is 4. The sequence comes from Mid(tag, 2, 2) = "12", and the person code comes from
			' Mid(tag, 5) = "345".
			Pos = InStr(2, Node.Tag, "$")

			' Val turns the text into a number and stops at the first character that is not a
			' digit. If "$" is missing, Pos is 0, the length becomes negative and Mid raises an
			' error. Under On Error Resume Next that statement is skipped, and iNroSeql keeps its
			' earlier value.
			iNroSeql = Val(Mid(Node.Tag, I + 1, Pos - 1 - I))
			I = Pos
			lCodPessoa = Val(Mid(Node.Tag, I + 1))
			
			' Sets toolbar buttons 5 and 4 to status 1. Button 4 is then clicked in code only if
			' the toolbar reports it as active, so the work bound to that button runs for the
			' chosen record.
			Call CRTBAR1.CR_SetBotao(CType(5, CRToolBar80.crEnumTBBotoes), (CType(1, CRToolBar80.crEnumTBBotaoStatus)))
			Call CRTBAR1.CR_SetBotao(CType(4, CRToolBar80.crEnumTBBotoes), (CType(1, CRToolBar80.crEnumTBBotaoStatus)))
			If CRTBAR1.CR_BotaoAtivo(CType(4, CRToolBar80.crEnumTBBotoes)) Then Call CRTBAR1.CR_ClicaBotao(CType(4, CRToolBar80.crEnumTBBotoes))
		End If
	End Sub

    Private Sub opMtvSuspensao_Click(ByRef Index As Short)
        If Not lfLoading Then
            ' A mode of 1 is kept as it is; any other mode becomes 2. Mode 1 therefore survives
            ' later edits, while a browsed record switches to mode 2 on its first change. The
            ' lfLoading guard stops values filled in by code from counting as user edits.
            If lfModoEdicao <> 1 Then lfModoEdicao = 2
            Call sSetBotoesEdit(True)
        End If
    End Sub

    Private Sub opMtvSuspensao_DblClick(ByRef Index As Short)
        If Not lfLoading Then
            ' Works like the Click handler, so a double click marks the form as edited in the same
            ' way.
            If lfModoEdicao <> 1 Then
                lfModoEdicao = 2
            End If
            Call sSetBotoesEdit(True)
        End If
    End Sub


    Private Sub opTpPenMorte_Click(ByRef Index As Short)
        If Not lfLoading Then
            If lfModoEdicao <> 1 Then lfModoEdicao = 2
            Call sSetBotoesEdit(True)
        End If
    End Sub


    Private Sub opTpPenMorte_DblClick(ByRef Index As Short)
        If Not lfLoading Then
            If lfModoEdicao <> 1 Then
                lfModoEdicao = 2
            End If
            Call sSetBotoesEdit(True)

            ' After the edit is marked, the option that was double-clicked is set to False. A
            ' double click therefore leaves that option unselected.
            opTpPenMorte(Index).Value = False
        End If
    End Sub

    Private Sub PL1_Change(ByVal Indice As Short, ByVal Status As Boolean) Handles PL1.Change
        ' Indice picks one code/description pair: 0 for benefit type, 1 for end reason, 2 for the
        ' earlier end reason. When Status is False, the pair is blanked instead of filled.
        If Not Status Then
            Select Case Indice
                Case 0
                    txTipoBenef.Text = ""
                    lblNomeBenef.Caption = ""
                Case 1
                    txMotivoFim.Text = ""
                    lblMotivoCessacao.Caption = ""
                Case 2
                    txMotivoFimAnterior.Text = ""
                    lblMotivoCessacaoAnterior.Caption = ""
            End Select
            Me.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
            Exit Sub
        End If
        Select Case Indice
            Case 0
                ' Retorno1 goes into the code text box and Retorno2 into the description label of
                ' the same pair.
                txTipoBenef.Text = PL1.Retorno1
                lblNomeBenef.Caption = PL1.Retorno2
            Case 1
                txMotivoFim.Text = PL1.Retorno1
                lblMotivoCessacao.Caption = PL1.Retorno2
            Case 2
                txMotivoFimAnterior.Text = PL1.Retorno1
                lblMotivoCessacaoAnterior.Caption = PL1.Retorno2
        End Select

        ' The default mouse pointer is restored on both the clear path and the fill path.
        Me.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
    End Sub
    Private Sub PL1_TrapError(ByVal Tipo As Short, ByVal CodErro As Integer, ByVal Descricao As String, ByVal OndeOcorreu As String) Handles PL1.TrapError

        ' Passes the picklist's error code and text to the shared error handler, with 16 and the
        ' "Picklist" label as arguments. The pointer is then reset so it does not stay in a busy
        ' state after the error.
        CR77Lib.oErr.CR_TrataErros(CodErro, Descricao, 16, "Picklist")
        Me.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault

    End Sub

    ''' <summary>
    ''' The same edit-marking pattern as the other Change handlers. While lfLoading is true, changes
    ''' made in code leave the mode and buttons alone.
    ''' </summary>
    Private Sub txeCNPJOrigem_Change() Handles txeCNPJOrigem.Change
        If Not lfLoading Then
            If lfModoEdicao <> 1 Then
                lfModoEdicao = 2
            End If
            Call sSetBotoesEdit(True)
        End If
    End Sub

    Private Sub txeSUCnpjOrgaoSuc_Change() Handles txeSUCnpjOrgaoSuc.Change
        If Not lfLoading Then
            If lfModoEdicao <> 1 Then
                lfModoEdicao = 2
            End If
            Call sSetBotoesEdit(True)
        End If
    End Sub


    Private Sub txeSACnpjOrgaoAnt_Change() Handles txeSACnpjOrgaoAnt.Change
        If Not lfLoading Then
            If lfModoEdicao <> 1 Then
                lfModoEdicao = 2
            End If
            Call sSetBotoesEdit(True)
        End If

    End Sub


    Private Sub txeDataInicio_Change() Handles txeDataInicio.Change
        If Not lfLoading Then
            If lfModoEdicao <> 1 Then
                lfModoEdicao = 2
            End If
            Call sSetBotoesEdit(True)
        End If
    End Sub

    Private Sub txeDtPublic_Change() Handles txeDtPublic.Change
        If Not lfLoading Then
            If lfModoEdicao <> 1 Then
                lfModoEdicao = 2
            End If
            Call sSetBotoesEdit(True)
        End If

    End Sub

    Private Sub txeSAdtTransf_Change() Handles txeSAdtTransf.Change
        If Not lfLoading Then
            If lfModoEdicao <> 1 Then
                lfModoEdicao = 2
            End If
            Call sSetBotoesEdit(True)
        End If

    End Sub

    Private Sub txeMDdtAltCPF_Change() Handles txeMDdtAltCPF.Change
        If Not lfLoading Then
            If lfModoEdicao <> 1 Then
                lfModoEdicao = 2
            End If
            Call sSetBotoesEdit(True)
        End If
    End Sub


    Private Sub txeDtTermBenefAnterior_Change() Handles txeDtTermBenefAnterior.Change
        If Not lfLoading Then
            If lfModoEdicao <> 1 Then
                lfModoEdicao = 2
            End If
            Call sSetBotoesEdit(True)
        End If

    End Sub

    Private Sub txePenMorteCpfInst_Change() Handles txePenMorteCpfInst.Change
        If Not lfLoading Then
            If lfModoEdicao <> 1 Then
                lfModoEdicao = 2
            End If
            Call sSetBotoesEdit(True)
        End If

    End Sub


    Private Sub txeMDCpfAnt_Change() Handles txeMDCpfAnt.Change
        If Not lfLoading Then
            If lfModoEdicao <> 1 Then
                lfModoEdicao = 2
            End If
            Call sSetBotoesEdit(True)
        End If
    End Sub

    Private Sub txeSUNovoCpf_Change() Handles txeSUNovoCpf.Change
        If Not lfLoading Then
            If lfModoEdicao <> 1 Then
                lfModoEdicao = 2
            End If
            Call sSetBotoesEdit(True)
        End If
    End Sub


    Private Sub txePenMorteCpfInst_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short) Handles txePenMorteCpfInst.KeyDown

        ' Only Enter (key code 13) starts the check. Other keys, and leaving the field, do not
        ' validate. When CR_fCalcDgCPF returns False, message 275 is shown and focus goes back to
        ' the field, so the user stays on it until the value passes.
        If KeyCode = 13 Then
            If Not CR77Lib.oLib.CR_fCalcDgCPF(CR77Lib.oModObj.GetTextBoxValue(txePenMorteCpfInst)) Then
                Call CR77Lib.oErr.CR_Msg(275, vbInformation, "Crítica")
                txePenMorteCpfInst.SetFocus()
                Exit Sub
            End If
        End If

    End Sub

    Private Sub txeMDCpfAnt_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short) Handles txeMDCpfAnt.KeyDown

        If KeyCode = 13 Then
            ' The same Enter-only CPF check, applied to the earlier CPF field.
            If Not CR77Lib.oLib.CR_fCalcDgCPF(CR77Lib.oModObj.GetTextBoxValue(txeMDCpfAnt)) Then
                Call CR77Lib.oErr.CR_Msg(275, vbInformation, "Crítica")
                txeMDCpfAnt.SetFocus()
                Exit Sub
            End If
        End If

    End Sub

    Private Sub txeSUNovoCpf_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short) Handles txeSUNovoCpf.KeyDown

        If KeyCode = 13 Then
            ' The same Enter-only CPF check, applied to the new CPF field.
            If Not CR77Lib.oLib.CR_fCalcDgCPF(CR77Lib.oModObj.GetTextBoxValue(txeSUNovoCpf)) Then
                Call CR77Lib.oErr.CR_Msg(275, vbInformation, "Crítica")
                txeSUNovoCpf.SetFocus()
                Exit Sub
            End If
        End If

    End Sub

    ''' <summary>
    ''' Every text field below repeats the edit-marking pattern. A new field that must count as an
    ''' edit needs the same lfLoading guard and mode rule.
    ''' </summary>
    Private Sub txMatrESocial_Change() Handles txMatrESocial.Change
        If Not lfLoading Then
            If lfModoEdicao <> 1 Then
                lfModoEdicao = 2
            End If
            Call sSetBotoesEdit(True)
        End If
    End Sub


    Private Sub txMotivoFim_Change() Handles txMotivoFim.Change
        If Not lfLoading Then
            If lfModoEdicao <> 1 Then
                lfModoEdicao = 2
            End If
            Call sSetBotoesEdit(True)
        End If
    End Sub

    Private Sub txMotivoFimAnterior_Change() Handles txMotivoFimAnterior.Change
        If Not lfLoading Then
            If lfModoEdicao <> 1 Then
                lfModoEdicao = 2
            End If
            Call sSetBotoesEdit(True)
        End If
    End Sub


    Private Sub txNroBenef_Change() Handles txNroBenef.Change
        If Not lfLoading Then
            If lfModoEdicao <> 1 Then
                lfModoEdicao = 2
            End If
            Call sSetBotoesEdit(True)
        End If

    End Sub

    Private Sub txDescrSitOrigem_Change() Handles txDescrSitOrigem.Change
        If Not lfLoading Then
            If lfModoEdicao <> 1 Then
                lfModoEdicao = 2
            End If
            Call sSetBotoesEdit(True)
        End If
    End Sub

    Private Sub txDescrSuspensao_Change() Handles txDescrSuspensao.Change
        If Not lfLoading Then
            If lfModoEdicao <> 1 Then
                lfModoEdicao = 2
            End If
            Call sSetBotoesEdit(True)
        End If
    End Sub

    Private Sub txsaObservacao_Change() Handles txSAObservacao.Change
        If Not lfLoading Then
            If lfModoEdicao <> 1 Then
                lfModoEdicao = 2
            End If
            Call sSetBotoesEdit(True)
        End If
    End Sub

    Private Sub txmdObservacao_Change() Handles txMDObservacao.Change
        If Not lfLoading Then
            If lfModoEdicao <> 1 Then
                lfModoEdicao = 2
            End If
            Call sSetBotoesEdit(True)
        End If
    End Sub

    Private Sub txSAnrBeneficioAnt_Change() Handles txSAnrBeneficioAnt.Change
        If Not lfLoading Then
            If lfModoEdicao <> 1 Then
                lfModoEdicao = 2
            End If
            Call sSetBotoesEdit(True)
        End If
    End Sub

    Private Sub txMDnrBeneficioAnt_Change() Handles txMDnrBeneficioAnt.Change
        If Not lfLoading Then
            If lfModoEdicao <> 1 Then
                lfModoEdicao = 2
            End If
            Call sSetBotoesEdit(True)
        End If

    End Sub

    Private Sub txNroSeq_GotFocus() Handles txNroSeq.GotFocus
        ' Selection errors are ignored. Selecting the whole text means the first key typed
        ' replaces the old value.
        On Error Resume Next
        txNroSeq.SelStart = 0
        txNroSeq.SelLength = VBLibrary.VB6Methods.Len6(txNroSeq.Text)
    End Sub

    Private Sub txNroSeq_KeyPress(ByRef KeyAscii As Short) Handles txNroSeq.KeyPress
        ' Chr6, UCase and Asc convert each typed letter to upper case before it is inserted.
        ' Digits and other characters come back unchanged.
        KeyAscii = Asc(UCase(VBLibrary.VB6VariantMethods.Chr6(KeyAscii))) ' Maiusculo
    End Sub

    Private Sub txTipoBenef_Change() Handles txTipoBenef.Change
        If Not lfLoading Then
            If lfModoEdicao <> 1 Then
                lfModoEdicao = 2
            End If
            Call sSetBotoesEdit(True)
        End If
    End Sub

    Private Sub Me_Shown(sender As System.Object, e As System.EventArgs) Handles MyBase.Shown
        ' Auto-sizing is turned on only after the form is first shown. GrowAndShrink lets the form
        ' become smaller as well as larger to fit its contents.
        Me.AutoSize = True
        Me.AutoSizeMode = Windows.Forms.AutoSizeMode.GrowAndShrink
    End Sub

    ''' <summary>
    ''' Marks the form as edited when the date field changes, following the shared rule.
    ''' </summary>
    Private Sub txePenMorteDtObito_Change() Handles txePenMorteDtObito.Change
        If Not lfLoading Then
            If lfModoEdicao <> 1 Then
                lfModoEdicao = 2
            End If
            Call sSetBotoesEdit(True)
        End If
    End Sub

    Private Sub txeDataAlteracao_Change() Handles txeDataAlteracao.Change
        If Not lfLoading Then
            If lfModoEdicao <> 1 Then
                lfModoEdicao = 2
            End If
            Call sSetBotoesEdit(True)
        End If
    End Sub

    Private Sub txeDataFim_Change() Handles txeDataFim.Change
        If Not lfLoading Then
            If lfModoEdicao <> 1 Then
                lfModoEdicao = 2
            End If
            Call sSetBotoesEdit(True)
        End If
    End Sub

    Private Sub txeDtEfetivReativ_Change() Handles txeDtEfetivReativ.Change
        If Not lfLoading Then
            If lfModoEdicao <> 1 Then
                lfModoEdicao = 2
            End If
            Call sSetBotoesEdit(True)
        End If
    End Sub
    ''' <summary>
    ''' This field uses the same edit-marking rule as the field handled just above it.
    ''' </summary>
    Private Sub txeDtEfeitReativ_Change() Handles txeDtEfeitReativ.Change
        If Not lfLoading Then
            If lfModoEdicao <> 1 Then
                lfModoEdicao = 2
            End If
            Call sSetBotoesEdit(True)
        End If
    End Sub

	''' <summary>
	''' The constructor builds the designer controls and then groups them into control arrays.
	''' ObjectIsInitializing is true while this runs and false once the arrays are in place.
	''' </summary>
	<System.Diagnostics.DebuggerNonUserCode()> _
	Public Sub New()
		InitializeComponents()
	End Sub

	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overrides Sub InitializeComponents()
		MyBase.ObjectIsInitializing = True
		InitializeComponent()
		opMtvSuspensao = New VBLibrary.VB6ControlArray(Of VBLibrary.VB6OptionButton)(New VBLibrary.VB6OptionButton() {opMtvSuspensao_002, opMtvSuspensao_001, opMtvSuspensao_000})
		Label2 = New VBLibrary.VB6ControlArray(Of VBLibrary.VB6Label)(New VBLibrary.VB6Label() {Label2_003, Label2_002, Label2_000})
		opTpPenMorte = New VBLibrary.VB6ControlArray(Of VBLibrary.VB6OptionButton)(New VBLibrary.VB6OptionButton() {opTpPenMorte_002, opTpPenMorte_001, opTpPenMorte_000})
		cmdPLst = New VBLibrary.VB6ControlArray(Of VBLibrary.VB6CommandButton)(New VBLibrary.VB6CommandButton() {cmdPLst_002, cmdPLst_001, cmdPLst_000})
		Label72 = New VBLibrary.VB6ControlArray(Of VBLibrary.VB6Label)(New VBLibrary.VB6Label() {Label72_041})
		Label1 = New VBLibrary.VB6ControlArray(Of VBLibrary.VB6Label)(New VBLibrary.VB6Label() {Label1_001, Label1_000})
		opOrdem = New VBLibrary.VB6ControlArray(Of VBLibrary.VB6OptionButton)(New VBLibrary.VB6OptionButton() {opOrdem_001, opOrdem_000})
		opDtEnq = New VBLibrary.VB6ControlArray(Of VBLibrary.VB6OptionButton)(New VBLibrary.VB6OptionButton() {opDtEnq_003, opDtEnq_002, opDtEnq_001, opDtEnq_000})
		MyBase.ObjectIsInitializing = False
	End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		Try
			' Managed components are released only when called with disposing True and only if the
			' component list exists.
			If disposing AndAlso components IsNot Nothing Then
				components.Dispose()
			End If
		Finally
			' Because this call sits in Finally, the base form is always disposed, even if
			' releasing the components throws.
			MyBase.Dispose(disposing)
		End Try
	End Sub

End Class
