' Fills the process editing form from the oProcESoc record and switches the toolbar and the
' lfModoEdicao, lfLoading and lfTbVz flags between states. sMostraTela does one of three things.
' Operation 1 clears every field for a new entry. Operation 2 clears and locks the form. Any other
' operation value loads the record chosen by L_LIB.P_eprNroFilial and L_LIB.P_eprNrProcesso
' through MontaSet and copies its fields into the controls. lfLoading is set True before controls
' are written, so cbIndDecisao_Click can tell code changes from user edits. A user change of that
' combo then sets lfModoEdicao to 2 and enables Save and Delete, unless the form is already in
' mode 1.
Imports VBLibrary.VBRUN
Imports CRToolBar80

Partial Friend Class f77ProcessoCadastroEdita
    Inherits VBLibrary.VB6Form

    ''' <summary>
    ''' Sets the form up for operation pOper. Cases 1 and 2 return early. Cases 3 and 4 only set
    ''' toolbar and mode state, then continue to the shared load after End Select. Any unlisted
    ''' value goes straight to that load without touching the toolbar.
    ''' </summary>
    Private Sub sMostraTela(ByVal pOper As Short)
        ' Any runtime error jumps to TrataErro, where the shared handler may choose to resume at
        ' the statement after the failing one.
        On Error GoTo TrataErro
        ' Every way out of the method, including the error handler, puts the pointer back to
        ' vbDefault.
        MousePointer = MousePointerConstants.vbHourglass
        Select Case pOper
            Case 1
                ' New entry: Save and Delete are enabled at once. lfModoEdicao 1 marks a new
                ' record, and cbIndDecisao_Click never changes mode 1.
                CRTBAR1.CR_SetBotao(crEnumTBBotoes.crEnumTBBotaoSalvar, crEnumTBBotaoStatus.crTBPermitido)
                CRTBAR1.CR_SetBotao(crEnumTBBotoes.crEnumTBBotaoExcluir, crEnumTBBotaoStatus.crTBPermitido)
                lfModoEdicao = 1
                ' lfLoading is set here but not cleared before this case returns, so it stays True
                ' until a later call of sMostraTela resets it.
                lfLoading = True
                ' Only company and branch are preset on the business object. The branch comes from
                ' the current iNroFilial, which cbFilial_Click keeps in step with the branch
                ' combo, not from L_LIB as in the load path.
                With oProcESoc
                    .CodEmpresa = HSIS.CodEmpresa
                    .NroFilial = iNroFilial
                End With
                txNrProcesso.Text = ""
                txCodSusp.Text = ""
                ' Option arrays go back to their first button. Combos are set to ListIndex -1,
                ' which means no selection.
                opTpProcesso(0).Value = True
                txeDtInicio.Text = ""
                txeDtEncerramento.Text = ""
                cbIndDecisao.ListIndex = -1
                txeDtDecisao.Text = ""
                opIndDeposito(0).Value = True
                txUFVaraProcJud.Text = ""
                ' The mask is cleared before Format is set and Text emptied; the load path below
                ' uses the same three-step order.
                txeCodMunicProcJud.Mask = ""
                txeCodMunicProcJud.Format = CodMnIBGEformat
                txeCodMunicProcJud.Text = ""
                txIdVaraProcJud.Text = ""
                opIndAutoria(0).Value = True
                chkDesabilitado.Value = CheckBoxConstants.vbUnchecked
                txObservacao.Text = ""
                cboMateria.ListIndex = -1
                ' The sixteen numbered sets of code, decision, date and deposit controls are
                ' blanked one by one. Each set is filled later from the same-numbered fields of
                ' oProcESoc.
                txCodSusp1.Text = ""
                txCodSusp2.Text = ""
                txCodSusp3.Text = ""
                txCodSusp4.Text = ""
                txCodSusp5.Text = ""
                txCodSusp6.Text = ""
                txCodSusp7.Text = ""
                txCodSusp8.Text = ""
                txCodSusp9.Text = ""
                txCodSusp10.Text = ""
                txCodSusp11.Text = ""
                txCodSusp12.Text = ""
                txCodSusp13.Text = ""
                txCodSusp14.Text = ""
                txCodSusp15.Text = ""
                txCodSusp16.Text = ""
                cbIndDecisao1.ListIndex = -1
                cbIndDecisao2.ListIndex = -1
                cbIndDecisao3.ListIndex = -1
                cbIndDecisao4.ListIndex = -1
                cbIndDecisao5.ListIndex = -1
                cbIndDecisao6.ListIndex = -1
                cbIndDecisao7.ListIndex = -1
                cbIndDecisao8.ListIndex = -1
                cbIndDecisao9.ListIndex = -1
                cbIndDecisao10.ListIndex = -1
                cbIndDecisao11.ListIndex = -1
                cbIndDecisao12.ListIndex = -1
                cbIndDecisao13.ListIndex = -1
                cbIndDecisao14.ListIndex = -1
                cbIndDecisao15.ListIndex = -1
                cbIndDecisao16.ListIndex = -1
                txeDtDecisao1.Text = ""
                txeDtDecisao2.Text = ""
                txeDtDecisao3.Text = ""
                txeDtDecisao4.Text = ""
                txeDtDecisao5.Text = ""
                txeDtDecisao6.Text = ""
                txeDtDecisao7.Text = ""
                txeDtDecisao8.Text = ""
                txeDtDecisao9.Text = ""
                txeDtDecisao10.Text = ""
                txeDtDecisao11.Text = ""
                txeDtDecisao12.Text = ""
                txeDtDecisao13.Text = ""
                txeDtDecisao14.Text = ""
                txeDtDecisao15.Text = ""
                txeDtDecisao16.Text = ""
                chkIndDeposito1.Value = CheckBoxConstants.vbUnchecked
                chkIndDeposito2.Value = CheckBoxConstants.vbUnchecked
                chkIndDeposito3.Value = CheckBoxConstants.vbUnchecked
                chkIndDeposito4.Value = CheckBoxConstants.vbUnchecked
                chkIndDeposito5.Value = CheckBoxConstants.vbUnchecked
                chkIndDeposito6.Value = CheckBoxConstants.vbUnchecked
                chkIndDeposito7.Value = CheckBoxConstants.vbUnchecked
                chkIndDeposito8.Value = CheckBoxConstants.vbUnchecked
                chkIndDeposito9.Value = CheckBoxConstants.vbUnchecked
                chkIndDeposito10.Value = CheckBoxConstants.vbUnchecked
                chkIndDeposito11.Value = CheckBoxConstants.vbUnchecked
                chkIndDeposito12.Value = CheckBoxConstants.vbUnchecked
                chkIndDeposito13.Value = CheckBoxConstants.vbUnchecked
                chkIndDeposito14.Value = CheckBoxConstants.vbUnchecked
                chkIndDeposito15.Value = CheckBoxConstants.vbUnchecked
                chkIndDeposito16.Value = CheckBoxConstants.vbUnchecked
                ' Only this case makes the process number editable, and focus is placed there
                ' first.
                txNrProcesso.Enabled = True
                txNrProcesso.SetFocus()
                MousePointer = MousePointerConstants.vbDefault
                Exit Sub

            Case 2
                ' lfTbVz, together with lfLoading, makes cbIndDecisao_Click ignore combo changes.
                ' Unlike lfLoading, it stays True after this case returns, until operation 3 sets
                ' it back to False.
                lfTbVz = True
                lfLoading = True
                cboMateria.ListIndex = -1
                txNrProcesso.Text = ""
                txCodSusp.Text = ""
                opTpProcesso(0).Value = True
                txeDtInicio.Text = ""
                txeDtEncerramento.Text = ""
                ' Unlike operation 1, the main decision combo is set to its first item (index 0)
                ' rather than to no selection.
                cbIndDecisao.ListIndex = 0
                txeDtDecisao.Text = ""
                opIndDeposito(0).Value = True
                txUFVaraProcJud.Text = ""
                txeCodMunicProcJud.Mask = ""
                txeCodMunicProcJud.Format = CodMnIBGEformat
                txeCodMunicProcJud.Text = ""
                txIdVaraProcJud.Text = ""
                opIndAutoria(0).Value = True
                txObservacao.Text = ""
                chkDesabilitado.Value = CheckBoxConstants.vbUnchecked
                txCodSusp1.Text = ""
                txCodSusp2.Text = ""
                txCodSusp3.Text = ""
                txCodSusp4.Text = ""
                txCodSusp5.Text = ""
                txCodSusp6.Text = ""
                txCodSusp7.Text = ""
                txCodSusp8.Text = ""
                txCodSusp9.Text = ""
                txCodSusp10.Text = ""
                txCodSusp11.Text = ""
                txCodSusp12.Text = ""
                txCodSusp13.Text = ""
                txCodSusp14.Text = ""
                txCodSusp15.Text = ""
                txCodSusp16.Text = ""
                cbIndDecisao1.ListIndex = -1
                cbIndDecisao2.ListIndex = -1
                cbIndDecisao3.ListIndex = -1
                cbIndDecisao4.ListIndex = -1
                cbIndDecisao5.ListIndex = -1
                cbIndDecisao6.ListIndex = -1
                cbIndDecisao7.ListIndex = -1
                cbIndDecisao8.ListIndex = -1
                cbIndDecisao9.ListIndex = -1
                cbIndDecisao10.ListIndex = -1
                cbIndDecisao11.ListIndex = -1
                cbIndDecisao12.ListIndex = -1
                cbIndDecisao13.ListIndex = -1
                cbIndDecisao14.ListIndex = -1
                cbIndDecisao15.ListIndex = -1
                cbIndDecisao16.ListIndex = -1
                txeDtDecisao1.Text = ""
                txeDtDecisao2.Text = ""
                txeDtDecisao3.Text = ""
                txeDtDecisao4.Text = ""
                txeDtDecisao5.Text = ""
                txeDtDecisao6.Text = ""
                txeDtDecisao7.Text = ""
                txeDtDecisao8.Text = ""
                txeDtDecisao9.Text = ""
                txeDtDecisao10.Text = ""
                txeDtDecisao11.Text = ""
                txeDtDecisao12.Text = ""
                txeDtDecisao13.Text = ""
                txeDtDecisao14.Text = ""
                txeDtDecisao15.Text = ""
                txeDtDecisao16.Text = ""
                chkIndDeposito1.Value = CheckBoxConstants.vbUnchecked
                chkIndDeposito2.Value = CheckBoxConstants.vbUnchecked
                chkIndDeposito3.Value = CheckBoxConstants.vbUnchecked
                chkIndDeposito4.Value = CheckBoxConstants.vbUnchecked
                chkIndDeposito5.Value = CheckBoxConstants.vbUnchecked
                chkIndDeposito6.Value = CheckBoxConstants.vbUnchecked
                chkIndDeposito7.Value = CheckBoxConstants.vbUnchecked
                chkIndDeposito8.Value = CheckBoxConstants.vbUnchecked
                chkIndDeposito9.Value = CheckBoxConstants.vbUnchecked
                chkIndDeposito10.Value = CheckBoxConstants.vbUnchecked
                chkIndDeposito11.Value = CheckBoxConstants.vbUnchecked
                chkIndDeposito12.Value = CheckBoxConstants.vbUnchecked
                chkIndDeposito13.Value = CheckBoxConstants.vbUnchecked
                chkIndDeposito14.Value = CheckBoxConstants.vbUnchecked
                chkIndDeposito15.Value = CheckBoxConstants.vbUnchecked
                chkIndDeposito16.Value = CheckBoxConstants.vbUnchecked
                ' The branch combo and the process number are locked and Save and Delete disabled.
                ' This leaves a blank, read-only form in lfModoEdicao 0.
                cbFilial.Enabled = False
                txNrProcesso.Enabled = False
                CRTBAR1.CR_SetBotao(crEnumTBBotoes.crEnumTBBotaoSalvar, crEnumTBBotaoStatus.crTBNaoPermitido)
                CRTBAR1.CR_SetBotao(crEnumTBBotoes.crEnumTBBotaoExcluir, crEnumTBBotaoStatus.crTBNaoPermitido)
                lfModoEdicao = 0
                ' lfLoading is cleared before returning, but lfTbVz stays True, so user clicks on
                ' cbIndDecisao still do not enable saving.
                lfLoading = False
                MousePointer = MousePointerConstants.vbDefault
                Exit Sub

            ' Disables Save and Delete and resets the mode, then continues to the load below.
            ' lfTbVz is left as it was, so after operation 2 the decision combo stays ignored.
            Case 4
                CRTBAR1.CR_SetBotao(crEnumTBBotoes.crEnumTBBotaoSalvar, crEnumTBBotaoStatus.crTBNaoPermitido)
                CRTBAR1.CR_SetBotao(crEnumTBBotoes.crEnumTBBotaoExcluir, crEnumTBBotaoStatus.crTBNaoPermitido)
                lfModoEdicao = 0

            Case 3
                ' Also clears lfTbVz, so after the load cbIndDecisao_Click reacts to user changes
                ' again.
                lfTbVz = False
                CRTBAR1.CR_SetBotao(crEnumTBBotoes.crEnumTBBotaoSalvar, crEnumTBBotaoStatus.crTBNaoPermitido)
                CRTBAR1.CR_SetBotao(crEnumTBBotoes.crEnumTBBotaoExcluir, crEnumTBBotaoStatus.crTBNaoPermitido)
                lfModoEdicao = 0
        End Select

        ' Shared load path for operations 3, 4 and any unlisted value. lfLoading keeps the control
        ' writes below from being read as user edits.
        lfLoading = True
        With oProcESoc
            .CodEmpresa = HSIS.CodEmpresa
            ' The lookup key comes from L_LIB. iNroFilial is synced to the same branch before the
            ' branch combo is positioned from it.
            .NroFilial = L_LIB.P_eprNroFilial
            iNroFilial = L_LIB.P_eprNroFilial
            .nrProcesso = L_LIB.P_eprNrProcesso
            ' TotalSet is cleared before MontaSet runs. Retorno then decides the outcome: only 0
            ' copies data into the form.
            .TotalSet = False
            .MontaSet()

            ' On any nonzero Retorno the controls keep the values they already had and stay
            ' enabled or disabled as before.
            If .Retorno = 0 Then
                Dim iCont As Short
                Dim iInd As Integer

                ' A nonzero branch selects the first combo entry whose ItemData equals it; if none
                ' matches, the selection is left unchanged. Branch 0 selects the first entry.
                ' Example: with ItemData 0, 3 and 5, branch 5 gives ListIndex 2.
                If iNroFilial Then
                    For iCont = 0 To cbFilial.ListCount - 1
                        If cbFilial.ItemData(iCont) = iNroFilial Then
                            cbFilial.ListIndex = iCont
                            Exit For
                        End If
                    Next iCont
                Else
                    cbFilial.ListIndex = 0
                End If

                txNrProcesso.Text = .nrProcesso
                txCodSusp.Text = .CodSusp
                ' tpProcesso values 1 to 4 select option buttons 0 to 3. Any other value leaves
                ' the current option as it is.
                If .tpProcesso = 1 Then
                    opTpProcesso(0).Value = True
                ElseIf .tpProcesso = 2 Then
                    opTpProcesso(1).Value = True
                ElseIf .tpProcesso = 3 Then
                    opTpProcesso(2).Value = True
                ElseIf .tpProcesso = 4 Then
                    opTpProcesso(3).Value = True
                End If
                txeDtInicio.Text = .DtInicio
                txeDtEncerramento.Text = .DtEncerramento

                ' Each combo entry is matched on the numeric value of its first two characters.
                ' Example: an item starting "03" matches a stored IndDecisao of "3" or "03", since
                ' Val reads 3 from both. With no match, the combo keeps its previous ListIndex.
                For iInd = 0 To cbIndDecisao.ListCount - 1
                    If Val(Strings.Left(cbIndDecisao.List(iInd), 2)) = Val(.IndDecisao) Then
                        cbIndDecisao.ListIndex = iInd
                        Exit For
                    End If
                Next
                ' Decision and other dates are copied into the masked boxes as they come from the
                ' object, with no conversion here.
                txeDtDecisao.Text = .dtDecisao
                ' indDeposito 1 and 2 map to option buttons 0 and 1. Any other value keeps the
                ' current choice.
                If .indDeposito = 1 Then
                    opIndDeposito(0).Value = True
                ElseIf .indDeposito = 2 Then
                    opIndDeposito(1).Value = True
                End If
                txUFVaraProcJud.Text = .UFVaraProcJud
                ' Same order as in operation 1: mask cleared, format set, then the stored
                ' municipality code written.
                txeCodMunicProcJud.Mask = ""
                txeCodMunicProcJud.Format = CodMnIBGEformat
                txeCodMunicProcJud.Text = .CodMunicProcJud
                txIdVaraProcJud.Text = .IdvaraProcJud
                ' Only IndAutoriaProcJud 1 selects the first option. Every other value, including
                ' 0, selects the second.
                If .IndAutoriaProcJud = 1 Then
                    opIndAutoria(0).Value = True
                Else
                    opIndAutoria(1).Value = True
                End If
                ' The observation is stored in two parts and shown joined, Observacao1 first.
                txObservacao.Text = .Observacao1 + .Observacao2
                ' The Habilitado value is assigned to the check box as it is, with no mapping
                ' between stored value and check state.
                chkDesabilitado.Value = .Habilitado
                ' IndMatProc 1 selects the first materia item and 7 the second. Any other positive
                ' value keeps the current selection; zero or a negative value clears it to -1.
                If .IndMatProc > 0 Then
                    Select Case .IndMatProc
                        Case 1
                            cboMateria.ListIndex = 0
                        Case 7
                            cboMateria.ListIndex = 1
                    End Select
                Else
                    cboMateria.ListIndex = -1
                End If
                ' The sixteen numbered suspension codes are copied one to one into the boxes of
                ' the same number.
                txCodSusp1.Text = .CodSusp1
                txCodSusp2.Text = .CodSusp2
                txCodSusp3.Text = .CodSusp3
                txCodSusp4.Text = .CodSusp4
                txCodSusp5.Text = .CodSusp5
                txCodSusp6.Text = .CodSusp6
                txCodSusp7.Text = .CodSusp7
                txCodSusp8.Text = .CodSusp8
                txCodSusp9.Text = .CodSusp9
                txCodSusp10.Text = .CodSusp10
                txCodSusp11.Text = .CodSusp11
                txCodSusp12.Text = .CodSusp12
                txCodSusp13.Text = .CodSusp13
                txCodSusp14.Text = .CodSusp14
                txCodSusp15.Text = .CodSusp15
                txCodSusp16.Text = .CodSusp16

                ' Each numbered decision combo uses the same two-character numeric match as
                ' cbIndDecisao against its own IndDecisao field. An unmatched value keeps that
                ' combo's previous index.
                For iInd = 0 To cbIndDecisao1.ListCount - 1
                    If Val(Strings.Left(cbIndDecisao1.List(iInd), 2)) = Val(.IndDecisao1) Then
                        cbIndDecisao1.ListIndex = iInd
                        Exit For
                    End If
                Next

                For iInd = 0 To cbIndDecisao2.ListCount - 1
                    If Val(Strings.Left(cbIndDecisao2.List(iInd), 2)) = Val(.IndDecisao2) Then
                        cbIndDecisao2.ListIndex = iInd
                        Exit For
                    End If
                Next

                For iInd = 0 To cbIndDecisao3.ListCount - 1
                    If Val(Strings.Left(cbIndDecisao3.List(iInd), 2)) = Val(.IndDecisao3) Then
                        cbIndDecisao3.ListIndex = iInd
                        Exit For
                    End If
                Next

                For iInd = 0 To cbIndDecisao4.ListCount - 1
                    If Val(Strings.Left(cbIndDecisao4.List(iInd), 2)) = Val(.IndDecisao4) Then
                        cbIndDecisao4.ListIndex = iInd
                        Exit For
                    End If
                Next

                For iInd = 0 To cbIndDecisao6.ListCount - 1
                    If Val(Strings.Left(cbIndDecisao6.List(iInd), 2)) = Val(.IndDecisao6) Then
                        cbIndDecisao6.ListIndex = iInd
                        Exit For
                    End If
                Next

                For iInd = 0 To cbIndDecisao5.ListCount - 1
                    If Val(Strings.Left(cbIndDecisao5.List(iInd), 2)) = Val(.IndDecisao5) Then
                        cbIndDecisao5.ListIndex = iInd
                        Exit For
                    End If
                Next

                For iInd = 0 To cbIndDecisao7.ListCount - 1
                    If Val(Strings.Left(cbIndDecisao7.List(iInd), 2)) = Val(.IndDecisao7) Then
                        cbIndDecisao7.ListIndex = iInd
                        Exit For
                    End If
                Next

                For iInd = 0 To cbIndDecisao8.ListCount - 1
                    If Val(Strings.Left(cbIndDecisao8.List(iInd), 2)) = Val(.IndDecisao8) Then
                        cbIndDecisao8.ListIndex = iInd
                        Exit For
                    End If
                Next

                For iInd = 0 To cbIndDecisao9.ListCount - 1
                    If Val(Strings.Left(cbIndDecisao9.List(iInd), 2)) = Val(.IndDecisao9) Then
                        cbIndDecisao9.ListIndex = iInd
                        Exit For
                    End If
                Next

                For iInd = 0 To cbIndDecisao10.ListCount - 1
                    If Val(Strings.Left(cbIndDecisao10.List(iInd), 2)) = Val(.IndDecisao10) Then
                        cbIndDecisao10.ListIndex = iInd
                        Exit For
                    End If
                Next

                For iInd = 0 To cbIndDecisao11.ListCount - 1
                    If Val(Strings.Left(cbIndDecisao11.List(iInd), 2)) = Val(.IndDecisao11) Then
                        cbIndDecisao11.ListIndex = iInd
                        Exit For
                    End If
                Next

                For iInd = 0 To cbIndDecisao12.ListCount - 1
                    If Val(Strings.Left(cbIndDecisao12.List(iInd), 2)) = Val(.IndDecisao12) Then
                        cbIndDecisao12.ListIndex = iInd
                        Exit For
                    End If
                Next

                For iInd = 0 To cbIndDecisao13.ListCount - 1
                    If Val(Strings.Left(cbIndDecisao13.List(iInd), 2)) = Val(.IndDecisao13) Then
                        cbIndDecisao13.ListIndex = iInd
                        Exit For
                    End If
                Next

                For iInd = 0 To cbIndDecisao14.ListCount - 1
                    If Val(Strings.Left(cbIndDecisao14.List(iInd), 2)) = Val(.IndDecisao14) Then
                        cbIndDecisao14.ListIndex = iInd
                        Exit For
                    End If
                Next

                For iInd = 0 To cbIndDecisao16.ListCount - 1
                    If Val(Strings.Left(cbIndDecisao16.List(iInd), 2)) = Val(.IndDecisao16) Then
                        cbIndDecisao16.ListIndex = iInd
                        Exit For
                    End If
                Next

                For iInd = 0 To cbIndDecisao15.ListCount - 1
                    If Val(Strings.Left(cbIndDecisao15.List(iInd), 2)) = Val(.IndDecisao15) Then
                        cbIndDecisao15.ListIndex = iInd
                        Exit For
                    End If
                Next

                ' The sixteen decision dates are written straight into the boxes of the same
                ' number.
                txeDtDecisao1.Text = .dtDecisao1
                txeDtDecisao2.Text = .dtDecisao2
                txeDtDecisao3.Text = .dtDecisao3
                txeDtDecisao4.Text = .dtDecisao4
                txeDtDecisao5.Text = .dtDecisao5
                txeDtDecisao6.Text = .dtDecisao6
                txeDtDecisao7.Text = .dtDecisao7
                txeDtDecisao8.Text = .dtDecisao8
                txeDtDecisao9.Text = .dtDecisao9
                txeDtDecisao10.Text = .dtDecisao10
                txeDtDecisao11.Text = .dtDecisao11
                txeDtDecisao12.Text = .dtDecisao12
                txeDtDecisao13.Text = .dtDecisao13
                txeDtDecisao14.Text = .dtDecisao14
                txeDtDecisao15.Text = .dtDecisao15
                txeDtDecisao16.Text = .dtDecisao16

                ' Each numbered deposit flag checks its box only when it equals 1. Any other
                ' value, such as 0 or 2, leaves the box unchecked.
                If .indDeposito1 = 1 Then
                    chkIndDeposito1.Value = CheckBoxConstants.vbChecked
                Else
                    chkIndDeposito1.Value = CheckBoxConstants.vbUnchecked
                End If

                If .indDeposito2 = 1 Then
                    chkIndDeposito2.Value = CheckBoxConstants.vbChecked
                Else
                    chkIndDeposito2.Value = CheckBoxConstants.vbUnchecked
                End If

                If .indDeposito3 = 1 Then
                    chkIndDeposito3.Value = CheckBoxConstants.vbChecked
                Else
                    chkIndDeposito3.Value = CheckBoxConstants.vbUnchecked
                End If

                If .indDeposito4 = 1 Then
                    chkIndDeposito4.Value = CheckBoxConstants.vbChecked
                Else
                    chkIndDeposito4.Value = CheckBoxConstants.vbUnchecked
                End If

                If .indDeposito5 = 1 Then
                    chkIndDeposito5.Value = CheckBoxConstants.vbChecked
                Else
                    chkIndDeposito5.Value = CheckBoxConstants.vbUnchecked
                End If

                If .indDeposito6 = 1 Then
                    chkIndDeposito6.Value = CheckBoxConstants.vbChecked
                Else
                    chkIndDeposito6.Value = CheckBoxConstants.vbUnchecked
                End If

                If .indDeposito7 = 1 Then
                    chkIndDeposito7.Value = CheckBoxConstants.vbChecked
                Else
                    chkIndDeposito7.Value = CheckBoxConstants.vbUnchecked
                End If

                If .indDeposito8 = 1 Then
                    chkIndDeposito8.Value = CheckBoxConstants.vbChecked
                Else
                    chkIndDeposito8.Value = CheckBoxConstants.vbUnchecked
                End If

                If .indDeposito9 = 1 Then
                    chkIndDeposito9.Value = CheckBoxConstants.vbChecked
                Else
                    chkIndDeposito9.Value = CheckBoxConstants.vbUnchecked
                End If

                If .indDeposito10 = 1 Then
                    chkIndDeposito10.Value = CheckBoxConstants.vbChecked
                Else
                    chkIndDeposito10.Value = CheckBoxConstants.vbUnchecked
                End If

                If .indDeposito11 = 1 Then
                    chkIndDeposito11.Value = CheckBoxConstants.vbChecked
                Else
                    chkIndDeposito11.Value = CheckBoxConstants.vbUnchecked
                End If

                If .indDeposito12 = 1 Then
                    chkIndDeposito12.Value = CheckBoxConstants.vbChecked
                Else
                    chkIndDeposito12.Value = CheckBoxConstants.vbUnchecked
                End If

                If .indDeposito13 = 1 Then
                    chkIndDeposito13.Value = CheckBoxConstants.vbChecked
                Else
                    chkIndDeposito13.Value = CheckBoxConstants.vbUnchecked
                End If

                If .indDeposito14 = 1 Then
                    chkIndDeposito14.Value = CheckBoxConstants.vbChecked
                Else
                    chkIndDeposito14.Value = CheckBoxConstants.vbUnchecked
                End If

                If .indDeposito15 = 1 Then
                    chkIndDeposito15.Value = CheckBoxConstants.vbChecked
                Else
                    chkIndDeposito15.Value = CheckBoxConstants.vbUnchecked
                End If

                If .indDeposito16 = 1 Then
                    chkIndDeposito16.Value = CheckBoxConstants.vbChecked
                Else
                    chkIndDeposito16.Value = CheckBoxConstants.vbUnchecked
                End If

                ' After a successful load, the branch and process number used as the lookup key
                ' above are locked against editing.
                cbFilial.Enabled = False
                txNrProcesso.Enabled = False
            End If
        End With
        ' Cleared whatever Retorno was, so later user changes reach cbIndDecisao_Click unless
        ' lfTbVz is still True.
        lfLoading = False

        MousePointer = MousePointerConstants.vbDefault
        Exit Sub
' The shared handler gets the error number, its message, 0 and the screen title. An Ignore answer
' resumes at the statement after the failing one, so one bad field does not stop the rest of the
' form from filling. Any other answer ends the method with the pointer reset.
TrataErro:
        Select Case oErr.CR_TrataErros(Err.Number, ErrorToString(), 0, "Exibição da Tela")
            Case MsgBoxResult.Ignore
                Resume Next
        End Select
        MousePointer = MousePointerConstants.vbDefault
    End Sub

    Private Sub cbFilial_Click() Handles cbFilial.Click
        ' Keeps iNroFilial equal to the ItemData of the chosen branch; the new-entry setup reads
        ' this value.
        iNroFilial = cbFilial.ItemData(cbFilial.ListIndex)
    End Sub

    Private Sub cbIndDecisao_Click() Handles cbIndDecisao.Click
        ' Both flags are Boolean, so the Or result equals 0 only when neither lfLoading nor lfTbVz
        ' is set. The change then came from the user, not from sMostraTela, and the form is not in
        ' the blanked state of operation 2.
        If (lfLoading Or lfTbVz) = 0 Then
            ' A new entry keeps mode 1. Otherwise the change marks the record as edited (mode 2)
            ' and enables Save and Delete.
            If lfModoEdicao <> 1 Then
                lfModoEdicao = 2
                CRTBAR1.CR_SetBotao(crEnumTBBotoes.crEnumTBBotaoSalvar, crEnumTBBotaoStatus.crTBPermitido)
                CRTBAR1.CR_SetBotao(crEnumTBBotoes.crEnumTBBotaoExcluir, crEnumTBBotaoStatus.crTBPermitido)
            End If
        End If
    End Sub
End Class
