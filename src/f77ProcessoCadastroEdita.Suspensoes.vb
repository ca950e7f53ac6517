' Event handlers that track whether the record on this form has been edited, and that copy results
' from the PL1 lookup into two court-location boxes. Nearly every handler follows one rule. A
' Change in a watched box counts as an edit only when both lfLoading and lfTbVz are 0. An edit
' moves lfModoEdicao to 2 unless it is already 1, and it turns on the crTBDesfazer and crTBGravar
' buttons of CRTBAR1. Code that fills these boxes must keep lfLoading or lfTbVz nonzero while it
' works, or the fill itself marks the record as changed. PL1_Change writes into txUFVaraProcJud or
' txeCodMunicProcJud, whose own Change handlers then apply the same rule.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Xml.Serialization
Partial Friend Class f77ProcessoCadastroEdita
    Inherits VBLibrary.VB6Form

    '//Declara????o de var??veis de controle para o sistema

	Private Sub PL1_Change(ByVal Indice As Short, ByVal Status As Boolean) Handles PL1.Change
        ' A False Status means the lookup gave no usable result, so neither box is touched. The
        ' cursor is still reset before leaving, so a cancelled lookup does not leave the busy
        ' pointer showing. Example: Status False with Indice 0 leaves txUFVaraProcJud as it was,
        ' and MousePointer ends at 0.
        If (Status = False) Then
            MousePointer = 0
            Exit Sub
        End If

        ' Indice chooses which box gets filled and from which result property: 0 takes Retorno1
        ' into the UF box, and 1 takes Retorno3 into the municipal code box. Any other index falls
        ' through and copies nothing, though the cursor is still reset at the end.
        If Indice = 0 Then
            ' If the text box raises Change when its Text is set, as a VB6-style box does, this
            ' write goes through txUFVaraProcJud_Change and can mark the record as edited.
            txUFVaraProcJud.Text = PL1.Retorno1
        ElseIf Indice = 1 Then
            ' Retorno3, not Retorno1, feeds the municipal code. The value lands in a masked box,
            ' so whether it is accepted depends on the mask that the GotFocus handler sets.
            txeCodMunicProcJud.Text = PL1.Retorno3
        End If

        ' Reached on every non-False path, including an unmatched Indice, so the pointer returns
        ' to 0, the VB6 default cursor, once the result has been handled.
        MousePointer = 0
    End Sub

    ''' <summary>
    ''' Template for all the Change handlers below. It only records that something was edited and
    ''' updates the toolbar; it never checks or stores the typed value. Trace: with both flags 0 and
    ''' lfModoEdicao 0, the mode becomes 2 and both buttons turn on. With lfModoEdicao 2, it is set
    ''' to 2 again and the buttons are re-enabled with no other effect.
    ''' </summary>
    Private Sub txCodSusp_Change() Handles txCodSusp.Change
        ' VB's And evaluates both sides, which does no harm here because both are plain
        ' comparisons. A nonzero value in either field suppresses the whole handler, so changes
        ' made while loading or while lfTbVz is set never count as edits.
        If lfLoading = 0 And lfTbVz = 0 Then
            ' Mode 1 is left alone: an edit made in that mode neither switches it to 2 nor touches
            ' the toolbar, so whatever state mode 1 set up stays in place.
            If lfModoEdicao <> 1 Then
                Me.lfModoEdicao = 2
                ' Nothing in these handlers ever sets the buttons back to inactive. After the
                ' first counted edit they stay on until other code resets them.
                Me.CRTBAR1.CR_SetBotao(CRToolBar80.crEnumTBBotoes.crTBDesfazer, CRToolBar80.crEnumTBBotaoStatus.crTBBotaoAtivo)
                Me.CRTBAR1.CR_SetBotao(CRToolBar80.crEnumTBBotoes.crTBGravar, CRToolBar80.crEnumTBBotaoStatus.crTBBotaoAtivo)
            End If
        End If
    End Sub
    ''' <summary>
    ''' txCodSusp1 through txCodSusp16 repeat the txCodSusp handler word for word. A change to the
    ''' edit rule has to be made in every copy, including the court and date handlers further down,
    ''' or some boxes will disagree about what counts as an edit.
    ''' </summary>
    Private Sub txCodSusp1_Change() Handles txCodSusp1.Change
        If lfLoading = 0 And lfTbVz = 0 Then
            If lfModoEdicao <> 1 Then
                Me.lfModoEdicao = 2
                Me.CRTBAR1.CR_SetBotao(CRToolBar80.crEnumTBBotoes.crTBDesfazer, CRToolBar80.crEnumTBBotaoStatus.crTBBotaoAtivo)
                Me.CRTBAR1.CR_SetBotao(CRToolBar80.crEnumTBBotoes.crTBGravar, CRToolBar80.crEnumTBBotaoStatus.crTBBotaoAtivo)
            End If
        End If
    End Sub
    Private Sub txCodSusp2_Change() Handles txCodSusp2.Change
        If lfLoading = 0 And lfTbVz = 0 Then
            If lfModoEdicao <> 1 Then
                Me.lfModoEdicao = 2
                Me.CRTBAR1.CR_SetBotao(CRToolBar80.crEnumTBBotoes.crTBDesfazer, CRToolBar80.crEnumTBBotaoStatus.crTBBotaoAtivo)
                Me.CRTBAR1.CR_SetBotao(CRToolBar80.crEnumTBBotoes.crTBGravar, CRToolBar80.crEnumTBBotaoStatus.crTBBotaoAtivo)
            End If
        End If
    End Sub
    Private Sub txCodSusp3_Change() Handles txCodSusp3.Change
        If lfLoading = 0 And lfTbVz = 0 Then
            If lfModoEdicao <> 1 Then
                Me.lfModoEdicao = 2
                Me.CRTBAR1.CR_SetBotao(CRToolBar80.crEnumTBBotoes.crTBDesfazer, CRToolBar80.crEnumTBBotaoStatus.crTBBotaoAtivo)
                Me.CRTBAR1.CR_SetBotao(CRToolBar80.crEnumTBBotoes.crTBGravar, CRToolBar80.crEnumTBBotaoStatus.crTBBotaoAtivo)
            End If
        End If
    End Sub
    Private Sub txCodSusp4_Change() Handles txCodSusp4.Change
        If lfLoading = 0 And lfTbVz = 0 Then
            If lfModoEdicao <> 1 Then
                Me.lfModoEdicao = 2
                Me.CRTBAR1.CR_SetBotao(CRToolBar80.crEnumTBBotoes.crTBDesfazer, CRToolBar80.crEnumTBBotaoStatus.crTBBotaoAtivo)
                Me.CRTBAR1.CR_SetBotao(CRToolBar80.crEnumTBBotoes.crTBGravar, CRToolBar80.crEnumTBBotaoStatus.crTBBotaoAtivo)
            End If
        End If
    End Sub
    Private Sub txCodSusp5_Change() Handles txCodSusp5.Change
        If lfLoading = 0 And lfTbVz = 0 Then
            If lfModoEdicao <> 1 Then
                Me.lfModoEdicao = 2
                Me.CRTBAR1.CR_SetBotao(CRToolBar80.crEnumTBBotoes.crTBDesfazer, CRToolBar80.crEnumTBBotaoStatus.crTBBotaoAtivo)
                Me.CRTBAR1.CR_SetBotao(CRToolBar80.crEnumTBBotoes.crTBGravar, CRToolBar80.crEnumTBBotaoStatus.crTBBotaoAtivo)
            End If
        End If
    End Sub
    Private Sub txCodSusp6_Change() Handles txCodSusp6.Change
        If lfLoading = 0 And lfTbVz = 0 Then
            If lfModoEdicao <> 1 Then
                Me.lfModoEdicao = 2
                Me.CRTBAR1.CR_SetBotao(CRToolBar80.crEnumTBBotoes.crTBDesfazer, CRToolBar80.crEnumTBBotaoStatus.crTBBotaoAtivo)
                Me.CRTBAR1.CR_SetBotao(CRToolBar80.crEnumTBBotoes.crTBGravar, CRToolBar80.crEnumTBBotaoStatus.crTBBotaoAtivo)
            End If
        End If
    End Sub
    Private Sub txCodSusp7_Change() Handles txCodSusp7.Change
        If lfLoading = 0 And lfTbVz = 0 Then
            If lfModoEdicao <> 1 Then
                Me.lfModoEdicao = 2
                Me.CRTBAR1.CR_SetBotao(CRToolBar80.crEnumTBBotoes.crTBDesfazer, CRToolBar80.crEnumTBBotaoStatus.crTBBotaoAtivo)
                Me.CRTBAR1.CR_SetBotao(CRToolBar80.crEnumTBBotoes.crTBGravar, CRToolBar80.crEnumTBBotaoStatus.crTBBotaoAtivo)
            End If
        End If
    End Sub
    Private Sub txCodSusp8_Change() Handles txCodSusp8.Change
        If lfLoading = 0 And lfTbVz = 0 Then
            If lfModoEdicao <> 1 Then
                Me.lfModoEdicao = 2
                Me.CRTBAR1.CR_SetBotao(CRToolBar80.crEnumTBBotoes.crTBDesfazer, CRToolBar80.crEnumTBBotaoStatus.crTBBotaoAtivo)
                Me.CRTBAR1.CR_SetBotao(CRToolBar80.crEnumTBBotoes.crTBGravar, CRToolBar80.crEnumTBBotaoStatus.crTBBotaoAtivo)
            End If
        End If
    End Sub
    Private Sub txCodSusp9_Change() Handles txCodSusp9.Change
        If lfLoading = 0 And lfTbVz = 0 Then
            If lfModoEdicao <> 1 Then
                Me.lfModoEdicao = 2
                Me.CRTBAR1.CR_SetBotao(CRToolBar80.crEnumTBBotoes.crTBDesfazer, CRToolBar80.crEnumTBBotaoStatus.crTBBotaoAtivo)
                Me.CRTBAR1.CR_SetBotao(CRToolBar80.crEnumTBBotoes.crTBGravar, CRToolBar80.crEnumTBBotaoStatus.crTBBotaoAtivo)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same rule again. Each box has its own handler because every Handles clause names a single
    ''' control here; none of them shares a method.
    ''' </summary>
    Private Sub txCodSusp10_Change() Handles txCodSusp10.Change
        If lfLoading = 0 And lfTbVz = 0 Then
            If lfModoEdicao <> 1 Then
                Me.lfModoEdicao = 2
                Me.CRTBAR1.CR_SetBotao(CRToolBar80.crEnumTBBotoes.crTBDesfazer, CRToolBar80.crEnumTBBotaoStatus.crTBBotaoAtivo)
                Me.CRTBAR1.CR_SetBotao(CRToolBar80.crEnumTBBotoes.crTBGravar, CRToolBar80.crEnumTBBotaoStatus.crTBBotaoAtivo)
            End If
        End If
    End Sub
    Private Sub txCodSusp11_Change() Handles txCodSusp11.Change
        If lfLoading = 0 And lfTbVz = 0 Then
            If lfModoEdicao <> 1 Then
                Me.lfModoEdicao = 2
                Me.CRTBAR1.CR_SetBotao(CRToolBar80.crEnumTBBotoes.crTBDesfazer, CRToolBar80.crEnumTBBotaoStatus.crTBBotaoAtivo)
                Me.CRTBAR1.CR_SetBotao(CRToolBar80.crEnumTBBotoes.crTBGravar, CRToolBar80.crEnumTBBotaoStatus.crTBBotaoAtivo)
            End If
        End If
    End Sub
    Private Sub txCodSusp12_Change() Handles txCodSusp12.Change
        If lfLoading = 0 And lfTbVz = 0 Then
            If lfModoEdicao <> 1 Then
                Me.lfModoEdicao = 2
                Me.CRTBAR1.CR_SetBotao(CRToolBar80.crEnumTBBotoes.crTBDesfazer, CRToolBar80.crEnumTBBotaoStatus.crTBBotaoAtivo)
                Me.CRTBAR1.CR_SetBotao(CRToolBar80.crEnumTBBotoes.crTBGravar, CRToolBar80.crEnumTBBotaoStatus.crTBBotaoAtivo)
            End If
        End If
    End Sub
    Private Sub txCodSusp13_Change() Handles txCodSusp13.Change
        If lfLoading = 0 And lfTbVz = 0 Then
            If lfModoEdicao <> 1 Then
                Me.lfModoEdicao = 2
                Me.CRTBAR1.CR_SetBotao(CRToolBar80.crEnumTBBotoes.crTBDesfazer, CRToolBar80.crEnumTBBotaoStatus.crTBBotaoAtivo)
                Me.CRTBAR1.CR_SetBotao(CRToolBar80.crEnumTBBotoes.crTBGravar, CRToolBar80.crEnumTBBotaoStatus.crTBBotaoAtivo)
            End If
        End If
    End Sub
    Private Sub txCodSusp14_Change() Handles txCodSusp14.Change
        If lfLoading = 0 And lfTbVz = 0 Then
            If lfModoEdicao <> 1 Then
                Me.lfModoEdicao = 2
                Me.CRTBAR1.CR_SetBotao(CRToolBar80.crEnumTBBotoes.crTBDesfazer, CRToolBar80.crEnumTBBotaoStatus.crTBBotaoAtivo)
                Me.CRTBAR1.CR_SetBotao(CRToolBar80.crEnumTBBotoes.crTBGravar, CRToolBar80.crEnumTBBotaoStatus.crTBBotaoAtivo)
            End If
        End If
    End Sub
    Private Sub txCodSusp15_Change() Handles txCodSusp15.Change
        If lfLoading = 0 And lfTbVz = 0 Then
            If lfModoEdicao <> 1 Then
                Me.lfModoEdicao = 2
                Me.CRTBAR1.CR_SetBotao(CRToolBar80.crEnumTBBotoes.crTBDesfazer, CRToolBar80.crEnumTBBotaoStatus.crTBBotaoAtivo)
                Me.CRTBAR1.CR_SetBotao(CRToolBar80.crEnumTBBotoes.crTBGravar, CRToolBar80.crEnumTBBotaoStatus.crTBBotaoAtivo)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Last of the txCodSusp series, which makes 17 boxes in all counting the unnumbered txCodSusp.
    ''' Each one moves the form into mode 2 on the first counted change.
    ''' </summary>
    Private Sub txCodSusp16_Change() Handles txCodSusp16.Change
        If lfLoading = 0 And lfTbVz = 0 Then
            If lfModoEdicao <> 1 Then
                Me.lfModoEdicao = 2
                Me.CRTBAR1.CR_SetBotao(CRToolBar80.crEnumTBBotoes.crTBDesfazer, CRToolBar80.crEnumTBBotaoStatus.crTBBotaoAtivo)
                Me.CRTBAR1.CR_SetBotao(CRToolBar80.crEnumTBBotoes.crTBGravar, CRToolBar80.crEnumTBBotaoStatus.crTBBotaoAtivo)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Also reached after PL1_Change writes Retorno3 into this box, if Text assignment raises
    ''' Change. A lookup made outside loading therefore counts as an edit, just like typing.
    ''' </summary>
    Private Sub txeCodMunicProcJud_Change() Handles txeCodMunicProcJud.Change
        If lfLoading = 0 And lfTbVz = 0 Then
            If lfModoEdicao <> 1 Then
                Me.lfModoEdicao = 2
                Me.CRTBAR1.CR_SetBotao(CRToolBar80.crEnumTBBotoes.crTBDesfazer, CRToolBar80.crEnumTBBotaoStatus.crTBBotaoAtivo)
                Me.CRTBAR1.CR_SetBotao(CRToolBar80.crEnumTBBotoes.crTBGravar, CRToolBar80.crEnumTBBotaoStatus.crTBBotaoAtivo)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Sets the mask when the box gains focus. The mask applies to input, so what the user can type
    ''' here depends on CodMnIBGEmask at that moment.
    ''' </summary>
    Private Sub txeCodMunicProcJud_GotFocus() Handles txeCodMunicProcJud.GotFocus
        ' Assigning the mask on every focus rather than once keeps it in place even if other code
        ' changes Mask between visits.
        txeCodMunicProcJud.Mask = CodMnIBGEmask
        ' Clearing Format means the text is shown without display formatting while the box has
        ' focus, so the user edits the value the mask governs rather than a formatted copy.
        txeCodMunicProcJud.Format = ""
    End Sub
    ''' <summary>
    ''' Same rule for txIdVaraProcJud. No PL1 index writes into this box, so only typing or other
    ''' code can trigger it.
    ''' </summary>
    Private Sub txIdVaraProcJud_Change() Handles txIdVaraProcJud.Change
        If lfLoading = 0 And lfTbVz = 0 Then
            If lfModoEdicao <> 1 Then
                Me.lfModoEdicao = 2
                Me.CRTBAR1.CR_SetBotao(CRToolBar80.crEnumTBBotoes.crTBDesfazer, CRToolBar80.crEnumTBBotaoStatus.crTBBotaoAtivo)
                Me.CRTBAR1.CR_SetBotao(CRToolBar80.crEnumTBBotoes.crTBGravar, CRToolBar80.crEnumTBBotaoStatus.crTBBotaoAtivo)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same rule for the process number box. Like every handler here it ignores the content, so
    ''' clearing the box counts as an edit just as typing does.
    ''' </summary>
    Private Sub txNrProcesso_Change() Handles txNrProcesso.Change
        If lfLoading = 0 And lfTbVz = 0 Then
            If lfModoEdicao <> 1 Then
                Me.lfModoEdicao = 2
                Me.CRTBAR1.CR_SetBotao(CRToolBar80.crEnumTBBotoes.crTBDesfazer, CRToolBar80.crEnumTBBotaoStatus.crTBBotaoAtivo)
                Me.CRTBAR1.CR_SetBotao(CRToolBar80.crEnumTBBotoes.crTBGravar, CRToolBar80.crEnumTBBotaoStatus.crTBBotaoAtivo)
            End If
        End If
    End Sub
    ''' <summary>
    ''' The UF box is also the target of PL1 index 0. A lookup result and manual typing are treated
    ''' the same way by this rule.
    ''' </summary>
    Private Sub txUFVaraProcJud_Change() Handles txUFVaraProcJud.Change
        If lfLoading = 0 And lfTbVz = 0 Then
            If lfModoEdicao <> 1 Then
                Me.lfModoEdicao = 2
                Me.CRTBAR1.CR_SetBotao(CRToolBar80.crEnumTBBotoes.crTBDesfazer, CRToolBar80.crEnumTBBotaoStatus.crTBBotaoAtivo)
                Me.CRTBAR1.CR_SetBotao(CRToolBar80.crEnumTBBotoes.crTBGravar, CRToolBar80.crEnumTBBotaoStatus.crTBBotaoAtivo)
            End If
        End If
    End Sub
    ''' <summary>
    ''' txeDtDecisao and txeDtDecisao1 through txeDtDecisao16 make 17 date boxes, all using the same
    ''' edit rule. The date value itself is not checked in any of these handlers.
    ''' </summary>
    Private Sub txeDtDecisao_Change() Handles txeDtDecisao.Change
        If lfLoading = 0 And lfTbVz = 0 Then
            If lfModoEdicao <> 1 Then
                Me.lfModoEdicao = 2
                Me.CRTBAR1.CR_SetBotao(CRToolBar80.crEnumTBBotoes.crTBDesfazer, CRToolBar80.crEnumTBBotaoStatus.crTBBotaoAtivo)
                Me.CRTBAR1.CR_SetBotao(CRToolBar80.crEnumTBBotoes.crTBGravar, CRToolBar80.crEnumTBBotaoStatus.crTBBotaoAtivo)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same as txeDtDecisao. With lfTbVz nonzero, for example, a change here leaves lfModoEdicao
    ''' and the toolbar exactly as they were.
    ''' </summary>
    Private Sub txeDtDecisao1_Change() Handles txeDtDecisao1.Change
        If lfLoading = 0 And lfTbVz = 0 Then
            If lfModoEdicao <> 1 Then
                Me.lfModoEdicao = 2
                Me.CRTBAR1.CR_SetBotao(CRToolBar80.crEnumTBBotoes.crTBDesfazer, CRToolBar80.crEnumTBBotaoStatus.crTBBotaoAtivo)
                Me.CRTBAR1.CR_SetBotao(CRToolBar80.crEnumTBBotoes.crTBGravar, CRToolBar80.crEnumTBBotaoStatus.crTBBotaoAtivo)
            End If
        End If
    End Sub
    Private Sub txeDtDecisao2_Change() Handles txeDtDecisao2.Change
        If lfLoading = 0 And lfTbVz = 0 Then
            If lfModoEdicao <> 1 Then
                Me.lfModoEdicao = 2
                Me.CRTBAR1.CR_SetBotao(CRToolBar80.crEnumTBBotoes.crTBDesfazer, CRToolBar80.crEnumTBBotaoStatus.crTBBotaoAtivo)
                Me.CRTBAR1.CR_SetBotao(CRToolBar80.crEnumTBBotoes.crTBGravar, CRToolBar80.crEnumTBBotaoStatus.crTBBotaoAtivo)
            End If
        End If
    End Sub
    Private Sub txeDtDecisao3_Change() Handles txeDtDecisao3.Change
        If lfLoading = 0 And lfTbVz = 0 Then
            If lfModoEdicao <> 1 Then
                Me.lfModoEdicao = 2
                Me.CRTBAR1.CR_SetBotao(CRToolBar80.crEnumTBBotoes.crTBDesfazer, CRToolBar80.crEnumTBBotaoStatus.crTBBotaoAtivo)
                Me.CRTBAR1.CR_SetBotao(CRToolBar80.crEnumTBBotoes.crTBGravar, CRToolBar80.crEnumTBBotaoStatus.crTBBotaoAtivo)
            End If
        End If
    End Sub
    Private Sub txeDtDecisao4_Change() Handles txeDtDecisao4.Change
        If lfLoading = 0 And lfTbVz = 0 Then
            If lfModoEdicao <> 1 Then
                Me.lfModoEdicao = 2
                Me.CRTBAR1.CR_SetBotao(CRToolBar80.crEnumTBBotoes.crTBDesfazer, CRToolBar80.crEnumTBBotaoStatus.crTBBotaoAtivo)
                Me.CRTBAR1.CR_SetBotao(CRToolBar80.crEnumTBBotoes.crTBGravar, CRToolBar80.crEnumTBBotaoStatus.crTBBotaoAtivo)
            End If
        End If
    End Sub
    Private Sub txeDtDecisao5_Change() Handles txeDtDecisao5.Change
        If lfLoading = 0 And lfTbVz = 0 Then
            If lfModoEdicao <> 1 Then
                Me.lfModoEdicao = 2
                Me.CRTBAR1.CR_SetBotao(CRToolBar80.crEnumTBBotoes.crTBDesfazer, CRToolBar80.crEnumTBBotaoStatus.crTBBotaoAtivo)
                Me.CRTBAR1.CR_SetBotao(CRToolBar80.crEnumTBBotoes.crTBGravar, CRToolBar80.crEnumTBBotaoStatus.crTBBotaoAtivo)
            End If
        End If
    End Sub
    Private Sub txeDtDecisao6_Change() Handles txeDtDecisao6.Change
        If lfLoading = 0 And lfTbVz = 0 Then
            If lfModoEdicao <> 1 Then
                Me.lfModoEdicao = 2
                Me.CRTBAR1.CR_SetBotao(CRToolBar80.crEnumTBBotoes.crTBDesfazer, CRToolBar80.crEnumTBBotaoStatus.crTBBotaoAtivo)
                Me.CRTBAR1.CR_SetBotao(CRToolBar80.crEnumTBBotoes.crTBGravar, CRToolBar80.crEnumTBBotaoStatus.crTBBotaoAtivo)
            End If
        End If
    End Sub
    Private Sub txeDtDecisao7_Change() Handles txeDtDecisao7.Change
        If lfLoading = 0 And lfTbVz = 0 Then
            If lfModoEdicao <> 1 Then
                Me.lfModoEdicao = 2
                Me.CRTBAR1.CR_SetBotao(CRToolBar80.crEnumTBBotoes.crTBDesfazer, CRToolBar80.crEnumTBBotaoStatus.crTBBotaoAtivo)
                Me.CRTBAR1.CR_SetBotao(CRToolBar80.crEnumTBBotoes.crTBGravar, CRToolBar80.crEnumTBBotaoStatus.crTBBotaoAtivo)
            End If
        End If
    End Sub
    Private Sub txeDtDecisao8_Change() Handles txeDtDecisao8.Change
        If lfLoading = 0 And lfTbVz = 0 Then
            If lfModoEdicao <> 1 Then
                Me.lfModoEdicao = 2
                Me.CRTBAR1.CR_SetBotao(CRToolBar80.crEnumTBBotoes.crTBDesfazer, CRToolBar80.crEnumTBBotaoStatus.crTBBotaoAtivo)
                Me.CRTBAR1.CR_SetBotao(CRToolBar80.crEnumTBBotoes.crTBGravar, CRToolBar80.crEnumTBBotaoStatus.crTBBotaoAtivo)
            End If
        End If
    End Sub
    Private Sub txeDtDecisao9_Change() Handles txeDtDecisao9.Change
        If lfLoading = 0 And lfTbVz = 0 Then
            If lfModoEdicao <> 1 Then
                Me.lfModoEdicao = 2
                Me.CRTBAR1.CR_SetBotao(CRToolBar80.crEnumTBBotoes.crTBDesfazer, CRToolBar80.crEnumTBBotaoStatus.crTBBotaoAtivo)
                Me.CRTBAR1.CR_SetBotao(CRToolBar80.crEnumTBBotoes.crTBGravar, CRToolBar80.crEnumTBBotaoStatus.crTBBotaoAtivo)
            End If
        End If
    End Sub
    Private Sub txeDtDecisao10_Change() Handles txeDtDecisao10.Change
        If lfLoading = 0 And lfTbVz = 0 Then
            If lfModoEdicao <> 1 Then
                Me.lfModoEdicao = 2
                Me.CRTBAR1.CR_SetBotao(CRToolBar80.crEnumTBBotoes.crTBDesfazer, CRToolBar80.crEnumTBBotaoStatus.crTBBotaoAtivo)
                Me.CRTBAR1.CR_SetBotao(CRToolBar80.crEnumTBBotoes.crTBGravar, CRToolBar80.crEnumTBBotaoStatus.crTBBotaoAtivo)
            End If
        End If
    End Sub
    Private Sub txeDtDecisao11_Change() Handles txeDtDecisao11.Change
        If lfLoading = 0 And lfTbVz = 0 Then
            If lfModoEdicao <> 1 Then
                Me.lfModoEdicao = 2
                Me.CRTBAR1.CR_SetBotao(CRToolBar80.crEnumTBBotoes.crTBDesfazer, CRToolBar80.crEnumTBBotaoStatus.crTBBotaoAtivo)
                Me.CRTBAR1.CR_SetBotao(CRToolBar80.crEnumTBBotoes.crTBGravar, CRToolBar80.crEnumTBBotaoStatus.crTBBotaoAtivo)
            End If
        End If
    End Sub
    Private Sub txeDtDecisao12_Change() Handles txeDtDecisao12.Change
        If lfLoading = 0 And lfTbVz = 0 Then
            If lfModoEdicao <> 1 Then
                Me.lfModoEdicao = 2
                Me.CRTBAR1.CR_SetBotao(CRToolBar80.crEnumTBBotoes.crTBDesfazer, CRToolBar80.crEnumTBBotaoStatus.crTBBotaoAtivo)
                Me.CRTBAR1.CR_SetBotao(CRToolBar80.crEnumTBBotoes.crTBGravar, CRToolBar80.crEnumTBBotaoStatus.crTBBotaoAtivo)
            End If
        End If
    End Sub
    Private Sub txeDtDecisao13_Change() Handles txeDtDecisao13.Change
        If lfLoading = 0 And lfTbVz = 0 Then
            If lfModoEdicao <> 1 Then
                Me.lfModoEdicao = 2
                Me.CRTBAR1.CR_SetBotao(CRToolBar80.crEnumTBBotoes.crTBDesfazer, CRToolBar80.crEnumTBBotaoStatus.crTBBotaoAtivo)
                Me.CRTBAR1.CR_SetBotao(CRToolBar80.crEnumTBBotoes.crTBGravar, CRToolBar80.crEnumTBBotaoStatus.crTBBotaoAtivo)
            End If
        End If
    End Sub
    Private Sub txeDtDecisao14_Change() Handles txeDtDecisao14.Change
        If lfLoading = 0 And lfTbVz = 0 Then
            If lfModoEdicao <> 1 Then
                Me.lfModoEdicao = 2
                Me.CRTBAR1.CR_SetBotao(CRToolBar80.crEnumTBBotoes.crTBDesfazer, CRToolBar80.crEnumTBBotaoStatus.crTBBotaoAtivo)
                Me.CRTBAR1.CR_SetBotao(CRToolBar80.crEnumTBBotoes.crTBGravar, CRToolBar80.crEnumTBBotaoStatus.crTBBotaoAtivo)
            End If
        End If
    End Sub
    Private Sub txeDtDecisao15_Change() Handles txeDtDecisao15.Change
        If lfLoading = 0 And lfTbVz = 0 Then
            If lfModoEdicao <> 1 Then
                Me.lfModoEdicao = 2
                Me.CRTBAR1.CR_SetBotao(CRToolBar80.crEnumTBBotoes.crTBDesfazer, CRToolBar80.crEnumTBBotaoStatus.crTBBotaoAtivo)
                Me.CRTBAR1.CR_SetBotao(CRToolBar80.crEnumTBBotoes.crTBGravar, CRToolBar80.crEnumTBBotaoStatus.crTBBotaoAtivo)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Last of the txeDtDecisao series. It behaves the same as the sixteen before it, so it needs
    ''' any rule change applied to the other copies as well.
    ''' </summary>
    Private Sub txeDtDecisao16_Change() Handles txeDtDecisao16.Change
        If lfLoading = 0 And lfTbVz = 0 Then
            If lfModoEdicao <> 1 Then
                Me.lfModoEdicao = 2
                Me.CRTBAR1.CR_SetBotao(CRToolBar80.crEnumTBBotoes.crTBDesfazer, CRToolBar80.crEnumTBBotaoStatus.crTBBotaoAtivo)
                Me.CRTBAR1.CR_SetBotao(CRToolBar80.crEnumTBBotoes.crTBGravar, CRToolBar80.crEnumTBBotaoStatus.crTBBotaoAtivo)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Final watched box, for the closure date, using the same rule as every other handler here.
    ''' </summary>
    Private Sub txeDtEncerramento_Change() Handles txeDtEncerramento.Change
        If lfLoading = 0 And lfTbVz = 0 Then
            ' Trace: lfLoading 0, lfTbVz 0 and lfModoEdicao 1 leave the mode at 1 and the toolbar
            ' unchanged. With lfModoEdicao 0 the mode becomes 2 and both buttons turn on.
            If lfModoEdicao <> 1 Then
                Me.lfModoEdicao = 2
                Me.CRTBAR1.CR_SetBotao(CRToolBar80.crEnumTBBotoes.crTBDesfazer, CRToolBar80.crEnumTBBotaoStatus.crTBBotaoAtivo)
                Me.CRTBAR1.CR_SetBotao(CRToolBar80.crEnumTBBotoes.crTBGravar, CRToolBar80.crEnumTBBotaoStatus.crTBBotaoAtivo)
            End If
        End If
    End Sub

End Class
