' Lists benefit records in a tree grouped by person and lets the user view, insert, change or
' delete one benefit at a time. o_CarregaMatriculas runs oCadBnfPrev as a set (TotalSet True,
' MontaSet, then LeProximo until Retorno is non-zero) to build the tree. sMostraTela loads one
' record (TotalSet False) into the controls, and sSalva copies the controls back and calls Salva.
' The shared flag lfLoading is True while code fills controls, so the change handlers ignore those
' changes. lfModoEdicao is 0 when viewing, 1 for a record started by INCLUI and 2 once a handler
' sees a user change. Form_Load must set the connection, masks and combo items before the first
' load.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports CR77Libs
Imports VBLibrary

Partial Friend Class f77CadBenefPrevid
    Inherits VBLibrary.VB6Form

    ''' <summary>
    ''' Loads the record keyed by lCodPessoa and iNroSeql into the controls. Unlike
    ''' o_CarregaMatriculas, it sets TotalSet False and reads no further records. When Retorno is
    ''' non-zero the screen is cleared instead.
    ''' </summary>
    Private Sub sMostraTela()

        ' With Resume Next, a failing assignment is skipped and the remaining fields still load,
        ' so one bad value leaves its control showing the previous content.
        On Error Resume Next

        Me.SSTab1.Tab = 0

        'captura os dados referen da marticula
        With oCadBnfPrev

            .CodPessoa = lCodPessoa
            .NroSeqlBenef = iNroSeql
            .TotalSet = False
            .MontaSet()

            If .Retorno = 0 Then

                ' While lfLoading is True, the click handlers return at once, so filling combos
                ' and check boxes here does not switch the form into edit mode.
                lfLoading = True

                frBenef.Enabled = True

                ' Points the person selector at the loaded person and sets CR_iBloqueado to 1. The
                ' INCLUI branch sets it back to 0 after CR_Reset.
                CRMATR1.CR_SetPessoa(lCodPessoa)
                CRMATR1.CR_iBloqueado = 1

                txNroSeq.Text = CStr(.NroSeqlBenef)
                txMatrESocial.Text = .MatrESocial
                txeCNPJOrigem.Text = .CnpjOrigem

                txeSACnpjOrgaoAnt.Text = .SACnpjOrgaoAnt
                txNroBenef.Text = .NroBenef

                txTipoBenef.Text = .TipoBenef
                ' Looks up the description in table "TPBNPRPP", the same table the pick list
                ' opened by index 0 of cmdPlst_Click shows.
                lblNomeBenef.Caption = oModObj.CR_fGetDescrCarac("TPBNPRPP", VB6SpecialMethods.ByVal6(.TipoBenef))
                txeDataInicio.Text = VB6Methods.Format6(.DataInicio, "dd/mm/yyyy", 0, 0)

                ' Maps the code straight to ListIndex, which works because Form_Load adds items 0
                ' to 3 in order with ItemData equal to their position. A code outside 0–3 leaves
                ' the combo on whatever item it already had.
                Select Case .TpPlanRP

                    Case 0 : cbTpPlanRP.ListIndex = 0
                    Case 1 : cbTpPlanRP.ListIndex = 1
                    Case 2 : cbTpPlanRP.ListIndex = 2
                    Case 3 : cbTpPlanRP.ListIndex = 3

                End Select

                ' Uses the same code-equals-position rule as cbTpPlanRP, relying on the order in
                ' which Form_Load adds items to cbIndSitBenef.
                Select Case .IndSitBenef

                    Case 0 : cbIndSitBenef.ListIndex = 0
                    Case 1 : cbIndSitBenef.ListIndex = 1
                    Case 2 : cbIndSitBenef.ListIndex = 2
                    Case 3 : cbIndSitBenef.ListIndex = 3

                End Select

                txeDtPublic.Text = VB6Methods.Format6(.DtPublic, "dd/mm/yyyy", 0, 0)
                txSAnrBeneficioAnt.Text = .SANrBeneficioAnt
                txMDnrBeneficioAnt.Text = .MDNrBeneficioAnt
                txeSAdtTransf.Text = VB6Methods.Format6(.SADtTransf, "dd/mm/yyyy", 0, 0)
                txeMDdtAltCPF.Text = VB6Methods.Format6(.MDDtAltCpf, "dd/mm/yyyy", 0, 0)
                txeSUCnpjOrgaoSuc.Text = .SUCnpjOrgaoSuc
                txDescrSitOrigem.Text = .DescrSitOrigem
                chkIndDecJud.Value = .IndDecJud

                ' Code 1 selects the first option and 2 the second. Any other code clears all
                ' three, and sSalva then writes it back as 0, because it reads only the first two
                ' options.
                If (.TpPenMorte = 1) Then
                    Me.opTpPenMorte.Item(0).Value = True
                ElseIf (.TpPenMorte = 2) Then
                    Me.opTpPenMorte.Item(1).Value = True
                Else
                    Me.opTpPenMorte.Item(0).Value = False
                    Me.opTpPenMorte.Item(1).Value = False
                    Me.opTpPenMorte.Item(2).Value = False
                End If
                txePenMorteCpfInst.Text = .PenMorteCpfInst
                txePenMorteDtObito.Text = VB6Methods.Format6(.PenMorteDtObito, "dd/mm/yyyy", 0, 0)

                chkIndSuspensao.Value = .IndSuspensao

                ' Code 1 selects the first option and 99 the second. Anything else clears both,
                ' which sSalva saves as 0.
                If (.MtvSuspensao = 1) Then
                    Me.opMtvSuspensao.Item(0).Value = True
                ElseIf (.MtvSuspensao = 99) Then
                    Me.opMtvSuspensao.Item(1).Value = True
                Else
                    Me.opMtvSuspensao.Item(0).Value = False
                    Me.opMtvSuspensao.Item(1).Value = False
                End If

                txeMDCpfAnt.Text = .MDCpfAnt
                txeSUNovoCpf.Text = .SUNovoCpf
                txDescrSuspensao.Text = .DescrSuspensao
                txSAObservacao.Text = .SAObservacao
                txMDObservacao.Text = .MDObservacao

                txeDataAlteracao.Text = VB6Methods.Format6(.DataAlteracao, "dd/mm/yyyy", 0, 0)
                txeDataFim.Text = VB6Methods.Format6(.DataFim, "dd/mm/yyyy", 0, 0)
                txMotivoFim.Text = .MotivoFim
                ' Both cessation labels look up table "TPCEBNPR", the table cmdPlst_Click opens
                ' for indexes 1 and 2.
                lblMotivoCessacao.Caption = oModObj.CR_fGetDescrCarac("TPCEBNPR", VB6SpecialMethods.ByVal6(.MotivoFim))
                txeDtTermBenefAnterior.Text = VB6Methods.Format6(.DtTermBenefIn, "dd/mm/yyyy", 0, 0)
                txMotivoFimAnterior.Text = .MtvTermBenefIn
                lblMotivoCessacaoAnterior.Caption = oModObj.CR_fGetDescrCarac("TPCEBNPR", VB6SpecialMethods.ByVal6(.MtvTermBenefIn))
                txeDtEfetivReativ.Text = VB6Methods.Format6(.DtEfetivReativ, "dd/mm/yyyy", 0, 0)
                txeDtEfeitReativ.Text = VB6Methods.Format6(.DtEfeitoReativ, "dd/mm/yyyy", 0, 0)

                frBenef.Enabled = True

                lfLoading = False

            Else

                sLimpaTela()

            End If

        End With

    End Sub

    ''' <summary>
    ''' Saves the benefit on the screen: copies the controls into oCadBnfPrev (the reverse of
    ''' sMostraTela), then BuscaChave and Salva(lfModoEdicao), 1 inserting and 2 updating. On
    ''' success it audits, reloads the tree and returns to view mode.
    ''' </summary>
    Private Sub sSalva()

        On Error GoTo Trata_Erro

        With oCadBnfPrev

            .CodPessoa = lCodPessoa
            ' Val of an empty box gives 0, so a blank sequence reaches the object as 0 rather than
            ' raising an error.
            .NroSeqlBenef = CShort(Val(txNroSeq.Text))
            .MatrESocial = txMatrESocial.Text
            ' Masked document boxes go through GetTextBoxValue, date boxes through fDataTela, and
            ' plain boxes are copied as typed.
            .CnpjOrigem = oModObj.GetTextBoxValue(txeCNPJOrigem)
            .SACnpjOrgaoAnt = oModObj.GetTextBoxValue(txeSACnpjOrgaoAnt)
            .NroBenef = txNroBenef.Text
            .TipoBenef = txTipoBenef.Text
            .DataInicio = fDataTela(txeDataInicio)
            ' Stores the ItemData of the selected item, not its position. Form_Load and INCLUI
            ' both leave ListIndex at 0, so a selection normally exists.
            .TpPlanRP = CShort(cbTpPlanRP.ItemData(cbTpPlanRP.ListIndex))
            .IndSitBenef = CShort(cbIndSitBenef.ItemData(cbIndSitBenef.ListIndex))
            .DtPublic = fDataTela(txeDtPublic)
            .SANrBeneficioAnt = txSAnrBeneficioAnt.Text
            .MDNrBeneficioAnt = txMDnrBeneficioAnt.Text
            .SADtTransf = fDataTela(txeSAdtTransf)
            .MDDtAltCpf = fDataTela(txeMDdtAltCPF)
            .SUCnpjOrgaoSuc = oModObj.GetTextBoxValue(txeSUCnpjOrgaoSuc)
            .DescrSitOrigem = txDescrSitOrigem.Text
            .IndDecJud = chkIndDecJud.Value

            ' The first option is 1 (Vitalícia) and the second 2 (Temporária), as sMostraTela reads them.
            .TpPenMorte = If(opTpPenMorte(0).Value, 1, If(opTpPenMorte(1).Value, 2, 0))
            .PenMorteCpfInst = oModObj.GetTextBoxValue(txePenMorteCpfInst)
            .PenMorteDtObito = fDataTela(txePenMorteDtObito)

            .IndSuspensao = chkIndSuspensao.Value
            ' The first option is 1 (Não Recadastro) and the second 99 (Outros Motivos).
            .MtvSuspensao = If(opMtvSuspensao(0).Value, 1, If(opMtvSuspensao(1).Value, 99, 0))
            .MDCpfAnt = oModObj.GetTextBoxValue(txeMDCpfAnt)
            .SUNovoCpf = oModObj.GetTextBoxValue(txeSUNovoCpf)
            .DescrSuspensao = txDescrSuspensao.Text
            .SAObservacao = txSAObservacao.Text
            .MDObservacao = txMDObservacao.Text

            .DataAlteracao = fDataTela(txeDataAlteracao)
            .DataFim = fDataTela(txeDataFim)
            .MotivoFim = txMotivoFim.Text
            .DtTermBenefIn = fDataTela(txeDtTermBenefAnterior)
            .MtvTermBenefIn = txMotivoFimAnterior.Text
            .DtEfetivReativ = fDataTela(txeDtEfetivReativ)
            .DtEfeitoReativ = fDataTela(txeDtEfeitReativ)

            ' BuscaChave is called on the fully filled object right before Salva. lfModoEdicao is
            ' passed unchanged, so a save with no marked change sends whatever mode is current.
            .BuscaChave()
            .Salva(lfModoEdicao)

            If .Retorno = 0 Then
                ' Example: lfModoEdicao 2, sequence box "3" and type box "01" produce
                ' ".../Individual/Altera/Matr:<external reg.> Nro.Seql.Benef./TipoBenef.: 3/01".
                Call oAudit.CR_Registra("Cad.Benefícios Previdenciários/Individual/" & If(lfModoEdicao = 1, "Inclui", "Altera") & "/Matr:" & oModObj.CR_fGetMatrExterna(lCodPessoa) & " Nro.Seql.Benef./TipoBenef.: " & txNroSeq.Text & "/" & txTipoBenef.Text)
                ' The mode is reset before reloading. o_CarregaMatriculas calls sLimpaTela once
                ' its date checks pass, so the saved record leaves the screen and shows again in
                ' the rebuilt tree.
                lfModoEdicao = 0
                Call o_CarregaMatriculas()
                sSetBotoesEdit(False)
            End If

        End With

        Exit Sub

' On error the mode and buttons are left as they were, so the user can correct the fields and save
' again.
Trata_Erro:

        Dim iAux As Short
        iAux = oErr.CR_ExibeErros(Err.Number, Err.Description, 16, "Salva", 0)

    End Sub

    ''' <summary>The date typed in a box as dd/mm/yyyy, or "" when it is not a date.</summary>
    Private Function fDataTela(ByVal pCaixa As VBLibrary.VB6MaskEdBox) As String
        ' A partly filled or empty mask is not a date, so the object receives "" instead of a
        ' malformed date string.
        Return If(VB6Methods.IsDate6(pCaixa.FormattedText), pCaixa.FormattedText, "")
    End Function

    ' Trata o estado dos botões conforme o modo de operação
    '
    Private Sub sSetBotoesEdit(ByVal pModo As Boolean)

        ' True means editing: OK and Cancel become enabled and Edit is made unavailable. False
        ' reverses all three. The change handlers pass True, while save, cancel and each tree
        ' reload pass False.
        If pModo Then

            Call CRTBAR1.CR_SetBotao(CRToolBar80.crEnumTBBotoes.tbbOK, CRToolBar80.crEnumTBBotaoStatus.tbbEnabled)
            Call CRTBAR1.CR_SetBotao(CRToolBar80.crEnumTBBotoes.tbbCancel, CRToolBar80.crEnumTBBotaoStatus.tbbEnabled)
            Call CRTBAR1.CR_SetBotao(CRToolBar80.crEnumTBBotoes.tbbEDIT, CRToolBar80.crEnumTBBotaoStatus.tbbNotAvailable)

        Else

            Call CRTBAR1.CR_SetBotao(CRToolBar80.crEnumTBBotoes.tbbOK, CRToolBar80.crEnumTBBotaoStatus.tbbNotAvailable)
            Call CRTBAR1.CR_SetBotao(CRToolBar80.crEnumTBBotoes.tbbCancel, CRToolBar80.crEnumTBBotaoStatus.tbbNotAvailable)
            Call CRTBAR1.CR_SetBotao(CRToolBar80.crEnumTBBotoes.tbbEDIT, CRToolBar80.crEnumTBBotaoStatus.tbbEnabled)

        End If

    End Sub

    ' Carrega a lista de beneficiários
    '
    Private Sub o_CarregaMatriculas()

        ' Checks the date filter, clears the screen and rebuilds LWMatr. The tree has a root "R",
        ' a node "P"&CodPessoa for each person, and under it one node per benefit keyed
        ' "P<cod>@<seq>". A person node is added only when CodPessoa differs from the previous
        ' record, so the set must arrive grouped by person. A person reappearing later would add a
        ' second node with the same key.
        Dim sClnNivel As String = ""
        Dim sClnNivel1 As String = ""

        On Error GoTo TrataErro

        Dim iPessoa As Integer

        ' Not binds tighter than And, so this fires when the start date is missing but the end
        ' date is valid. The next check covers the reverse case, so either both dates are given or
        ' neither.
        If Not VB6Methods.IsDate6(txeDataSelInicio.Text) And VB6Methods.IsDate6(txeDataSelFinal.Text) Then
            Me.X = oErr.CR_Msg(22, 64, "Crítica")
            Me.txeDataSelInicio.SetFocus()
            Exit Sub
        End If

        If VB6Methods.IsDate6(txeDataSelInicio.Text) And Not VB6Methods.IsDate6(txeDataSelFinal.Text) Then
            Me.X = oErr.CR_Msg(22, 64, "Crítica")
            Me.txeDataSelFinal.SetFocus()
            Exit Sub
        End If

        If VB6Methods.IsDate6(txeDataSelInicio.Text) Then
            ' Counts days from start to end. An end date five days before the start gives -5,
            ' which shows message 238 and returns focus to the start box.
            If VB6VariantMethods.DateDiff6("d", txeDataSelInicio.Text, txeDataSelFinal.Text, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) < 0 Then
                Me.X = oErr.CR_Msg(238, 16, "Crítica")
                Me.txeDataSelInicio.SetFocus()
                Exit Sub
            End If
        End If

        Me.MousePointer = VBRUN.MousePointerConstants.vbHourglass

        sLimpaTela()

        ' The tree is emptied and the root added before the query, so a set that fails or is empty
        ' leaves only the root node.
        With LWMatr
            .Nodes.Clear()
            .Style = 7
            .Indentation = 2
            .LabelEdit = 1
            .ImageList = FMDI.ImageList1
            LWMatrItem = .Nodes.Add(, 2, "R", "Beneficiários", 0, 0)
            LWMatrItem.Image = 10
            LWMatrItem.Expanded = True
        End With

        With oCadBnfPrev
            .CodEmpresa = HSIS.CodEmpresa
            .NroFilial = iNroFilial
            ' OrdemSet is 1 when the first ordering option is chosen and 2 otherwise.
            ' TipoEnquadramento is 1–3 for the first three opDtEnq options and 4 when none of them
            ' is set.
            .OrdemSet = CShort(If(opOrdem(0).Value, 1, 2))
            ' An empty box passes "" in place of a date.
            .DataSelInicio = If(oModObj.GetTextBoxValue(txeDataSelInicio) = "", "", txeDataSelInicio.FormattedText)
            .DataSelFinal = If(oModObj.GetTextBoxValue(txeDataSelFinal) = "", "", txeDataSelFinal.Text)
            If opDtEnq(0).Value Then
                .TipoEnquadramento = 1
            ElseIf opDtEnq(1).Value Then
                .TipoEnquadramento = 2
            ElseIf opDtEnq(2).Value Then
                .TipoEnquadramento = 3
            Else
                .TipoEnquadramento = 4
            End If
            .TotalSet = True
            ' On a non-zero Retorno only the cursor is restored. The buttons keep their previous
            ' state.
            .MontaSet()
            If .Retorno <> 0 Then
                Me.MousePointer = VBRUN.MousePointerConstants.vbDefault
                Exit Sub
            End If
        End With

        ' iPessoa starts at 0, so the first record opens a person node unless its CodPessoa is 0.
        ' L keeps the first 10 characters of the current person's name.
        L = ""
        iPessoa = 0

        ' The first pass uses the record MontaSet already positioned. Each later pass follows a
        ' LeProximo that returned 0.
        Do While True

            If oCadBnfPrev.CodPessoa <> iPessoa Then

                K = "P" & oCadBnfPrev.CodPessoa
                LWMatrItem = LWMatr.Nodes.Add("R", 4, K, _
                             oCadBnfPrev.NroMatrExterno & " - " & oCadBnfPrev.NomeExtenso, 0, 0)
                LWMatrItem.Tag = CStr(oCadBnfPrev.CodPessoa)
                LWMatrItem.Image = 11
                LWMatrItem.Expanded = True

                L = VB.Left(oCadBnfPrev.NomeExtenso, 10)

                iPessoa = oCadBnfPrev.CodPessoa

            End If

            sClnNivel = K
            ' Example: person 57 with sequence 2 hangs under "P57" with key "P57@2" and tag
            ' "%2$57". The person node's tag holds just "57".
            sClnNivel1 = sClnNivel & "@" & oCadBnfPrev.NroSeqlBenef

            LWMatrItem = LWMatr.Nodes.Add(sClnNivel, 4, sClnNivel1, _
                         oCadBnfPrev.NroSeqlBenef & "   " & oCadBnfPrev.TipoBenef & "-" & oModObj.CR_fGetDescrCarac("TPBNPRPP", VB6SpecialMethods.ByVal6(oCadBnfPrev.TipoBenef)), 0, 0)
            LWMatrItem.Tag = "%" & oCadBnfPrev.NroSeqlBenef & "$" & oCadBnfPrev.CodPessoa
            LWMatrItem.Image = 12
            LWMatrItem.Expanded = True

            oCadBnfPrev.LeProximo()

            If oCadBnfPrev.Retorno <> 0 Then
                Exit Do
            End If

        Loop

        ' Focus moves to the tree only outside loading. During Form_Load, lfLoading stays True
        ' across this call.
        If Not lfLoading Then LWMatr.SetFocus()
        sSetBotoesEdit(False)
        Me.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Exit Sub

TrataErro:

        ' When the handler answers vbIgnore, execution resumes after the failing statement, so the
        ' tree keeps being filled. Otherwise the cursor is restored and the method returns.
        X = oErr.CR_TrataErros(Err.Number, ErrorToString(), 0, "Lista Beneficiários")
        If X = vbIgnore Then Resume Next

        Me.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Exit Sub
        Resume

    End Sub

    ''' <summary>
    ''' Only stores the branch number: "TODAS" maps to 0, any other item to its ItemData. The value
    ''' is used by the next o_CarregaMatriculas as NroFilial.
    ''' </summary>
    Private Sub cbFilial_Click() Handles cbFilial.Click
        If cbFilial.Text = "TODAS" Then
            iNroFilial = 0
        Else
            iNroFilial = CShort(cbFilial.ItemData(cbFilial.ListIndex))
        End If
    End Sub

    ''' <summary>
    ''' Ignored while lfLoading is set. An insert keeps mode 1, any other mode becomes 2, so sSalva
    ''' updates, and the editing buttons are turned on.
    ''' </summary>
    Private Sub cbTpPlanRP_Click() Handles cbTpPlanRP.Click

        If lfLoading Then Exit Sub
        If lfModoEdicao <> 1 Then lfModoEdicao = 2
        sSetBotoesEdit(True)

    End Sub

    ''' <summary>
    ''' Same rule as cbTpPlanRP_Click.
    ''' </summary>
    Private Sub cbindsitbenef_Click() Handles cbIndSitBenef.Click
        If lfLoading Then Exit Sub
        If lfModoEdicao <> 1 Then lfModoEdicao = 2
        sSetBotoesEdit(True)
    End Sub

    ''' <summary>
    ''' Same rule as cbTpPlanRP_Click.
    ''' </summary>
    Private Sub chkIndDecJud_Click() Handles chkIndDecJud.Click
        If lfLoading Then Exit Sub
        If lfModoEdicao <> 1 Then lfModoEdicao = 2
        sSetBotoesEdit(True)
    End Sub

    ''' <summary>
    ''' Same rule as cbTpPlanRP_Click.
    ''' </summary>
    Private Sub chkIndSuspensao_Click() Handles chkIndSuspensao.Click
        If lfLoading Then Exit Sub
        If lfModoEdicao <> 1 Then lfModoEdicao = 2
        sSetBotoesEdit(True)
    End Sub

    Private Sub CmdBusca_Click() Handles cmdBusca.Click
        Call o_CarregaMatriculas()
    End Sub

    ''' <summary>
    ''' Opens a table pick list: index 0 lists "TPBNPRPP" and indexes 1 and 2 list "TPCEBNPR".
    ''' Indice records which button opened it. Any other index keeps the Tipo, Titulo and Sql of the
    ''' previous call.
    ''' </summary>
    Private Sub cmdPlst_Click(ByRef Index As Short)

        Me.MousePointer = VBRUN.MousePointerConstants.vbHourglass

        With PL1
            .DBClasse = HSIS.BDClasse
            .DBConexao = HSIS.BDConexao
            .Indice = Index
            Select Case Index
                Case 0
                    .Tipo = CRPLst80.crEnumTipoPickList.prcTabelas
                    .Titulo = "Tipos de Benefícios"
                    .Sql = "TPBNPRPP"
                Case 1, 2
                    .Tipo = CRPLst80.crEnumTipoPickList.prcTabelas
                    .Titulo = "Motivos de Cessação de Benefícios"
                    .Sql = "TPCEBNPR"
            End Select
            .Ativa()
        End With

    End Sub

    Private Sub CRMATR1_Erro(ByVal CodErro As Integer, ByVal Descricao As String, ByVal Onde As String, ByVal Tipo As Short) Handles CRMATR1.Erro
        Dim iAux As Short
        iAux = oErr.CR_ExibeErros(CodErro, Descricao, 16, "Seleção de Matrícula", Tipo)
    End Sub

    ''' <summary>
    ''' DoEvents lets pending UI messages run first. A confirmed choice becomes lCodPessoa, and in
    ''' insert mode it also fills the next sequence number from ProximoRegistro plus the person's
    ''' eSocial registration. A cancelled choice sets lCodPessoa to 0.
    ''' </summary>
    Private Sub CRMATR1_Resposta(ByVal Status As Boolean) Handles CRMATR1.Resposta

        VB6Methods.DoEvents6()

        If Status Then

            lCodPessoa = CRMATR1.CR_oCodPessoa

            If lfModoEdicao = 1 Then

                oCadBnfPrev.CodPessoa = lCodPessoa

                txNroSeq.Text = oCadBnfPrev.ProximoRegistro()
                txMatrESocial.Text = oModObj.CR_f77GetMatrESocial(lCodPessoa)

            End If

        Else

            lCodPessoa = 0

        End If

    End Sub

    ''' <summary>
    ''' Dispatches on the button key. Any error is shown under "Operação", then Resume Saida
    ''' restores the cursor.
    ''' </summary>
    Private Sub CRTBAR1_Clicado(ByVal Button As VB6Button) Handles CRTBAR1.Clicado

        On Error GoTo Trata_Erro

        Dim lCodPessoaVal As Integer

        Select Case Button.Key

            Case "SAI"
                Me.Close()
                Exit Sub

            Case "INCLUI"

                ' Each action checks its own privilege: INCLUI needs PRIV_INSERE, EDITA
                ' PRIV_ACESSA, EXCLUI PRIV_REMOVE and IMPRIME PRIV_MONTA. SALVA and CANCELA check
                ' none here.
                If Not CR_f76ChecaUsrPriv(L_LIB.P_Priv.PagDiver, CRSegMgr80.crEnumPrivilegios.PRIV_INSERE, 0) Then Exit Sub

                ' Blanks every field under lfLoading so the handlers stay quiet. The sequence box
                ' stays empty until CRMATR1_Resposta fills it after a person is chosen.
                lfLoading = True

                frBenef.Enabled = True

                CRMATR1.CR_Reset()
                CRMATR1.CR_iBloqueado = 0

                lCodPessoa = 0
                txNroSeq.Text = ""

                txMatrESocial.Text = ""
                txeSACnpjOrgaoAnt.Text = ""
                txeCNPJOrigem.Text = ""
                txeSUCnpjOrgaoSuc.Text = ""
                txNroBenef.Text = ""
                txSAnrBeneficioAnt.Text = ""
                txMDnrBeneficioAnt.Text = ""
                txTipoBenef.Text = ""
                lblNomeBenef.Caption = ""
                txeDataInicio.Text = ""
                txeDtPublic.Text = ""
                txeSAdtTransf.Text = ""
                txeMDdtAltCPF.Text = ""
                ' Position 0 holds code 0 in both combos, so a new record starts with code 0.
                cbTpPlanRP.ListIndex = 0
                cbIndSitBenef.ListIndex = 0
                txDescrSitOrigem.Text = ""

                chkIndDecJud.Value = 0

                opTpPenMorte.Item(0).Value = 0
                opTpPenMorte.Item(1).Value = 0
                opTpPenMorte.Item(2).Value = 0
                txePenMorteCpfInst.Text = ""

                txeMDCpfAnt.Text = ""
                txeSUNovoCpf.Text = ""
                txePenMorteDtObito.Text = ""

                chkIndSuspensao.Value = 0
                opMtvSuspensao.Item(0).Value = 0
                opMtvSuspensao.Item(1).Value = 0

                txDescrSuspensao.Text = ""

                txeDtTermBenefAnterior.Text = ""
                txSAObservacao.Text = ""
                txMDObservacao.Text = ""
                txeDataAlteracao.Text = ""
                txeDataFim.Text = ""
                txMotivoFim.Text = ""
                lblMotivoCessacao.Caption = ""
                txMotivoFimAnterior.Text = ""
                lblMotivoCessacaoAnterior.Caption = ""
                txeDtEfetivReativ.Text = ""
                txeDtEfeitReativ.Text = ""

                frBenef.Enabled = True

                SSTab1.Tab = 0

                lfModoEdicao = 1
                sSetBotoesEdit(True)

                lfLoading = False


            Case "EDITA"

                If Not CR_f76ChecaUsrPriv(L_LIB.P_Priv.PagDiver, CRSegMgr80.crEnumPrivilegios.PRIV_ACESSA, 0) Then Exit Sub
                ' Reloads the record for the current lCodPessoa and iNroSeql. The mode only
                ' changes later, when a handler sees a user edit.
                sMostraTela()

            Case "SALVA"

                sSalva()

            Case "EXCLUI"

                If Not CR_f76ChecaUsrPriv(L_LIB.P_Priv.PagDiver, CRSegMgr80.crEnumPrivilegios.PRIV_REMOVE, 0) Then Exit Sub

                ' The delete button is disabled before confirmation and enabled again if the user
                ' declines.
                Call CRTBAR1.CR_SetBotao(CRToolBar80.crEnumTBBotoes.tbbDELETE, CRToolBar80.crEnumTBBotaoStatus.tbbNotAvailable)

                If oErr.CR_Msg(12, 292, "Confirmação") <> vbYes Then
                    Call CRTBAR1.CR_SetBotao(CRToolBar80.crEnumTBBotoes.tbbDELETE, CRToolBar80.crEnumTBBotaoStatus.tbbEnabled)
                    Exit Sub
                End If

                Me.MousePointer = VBRUN.MousePointerConstants.vbHourglass

                ' The record to delete is keyed by lCodPessoa and the number in the sequence box,
                ' not by the tree selection.
                With oCadBnfPrev
                    .CodPessoa = lCodPessoa
                    .NroSeqlBenef = CShort(Val(txNroSeq.Text))
                    .Exclui()
                    If .Retorno = 0 Then
                        'Já criticou na rotina de exclusão como este campo pode até não estar
                        'preenchido lCodPessoaVal traz -1
                        lCodPessoaVal = oModObj.CR_fGetMatrExterna(lCodPessoa)
                        Call oAudit.CR_Registra("Cad.Benefícios Previdenciários/Individual/Exclui/Matr:" & lCodPessoaVal & " Nro.Seql.Benef./TipoBenef.: " & txNroSeq.Text & "/" & txTipoBenef.Text)
                        Call o_CarregaMatriculas()
                        Call sLimpaTela()
                        ' Runs only when Exclui succeeded.
                        oModObj.CR_f77CtrGerEventoAlt("S-2400")
                    End If
                End With

                Me.MousePointer = VBRUN.MousePointerConstants.vbDefault

            ' A cancelled insert clears the screen. Otherwise the record is reloaded, discarding
            ' unsaved edits, and the form returns to view mode.
            Case "CANCELA"

                If lfModoEdicao = 1 Then
                    sLimpaTela()
                Else
                    sMostraTela()
                End If
                sSetBotoesEdit(False)
                lfModoEdicao = 0

            Case "IMPRIME"

                ' After the privilege check this branch only sets the hourglass, processes pending
                ' messages and refreshes the form.
                If Not CR_f76ChecaUsrPriv(L_LIB.P_Priv.PagDiver, CRSegMgr80.crEnumPrivilegios.PRIV_MONTA, 0) Then Exit Sub

                Me.MousePointer = VBRUN.MousePointerConstants.vbHourglass

                VB6Methods.DoEvents6()
                Me.Refresh()

                Me.MousePointer = VBRUN.MousePointerConstants.vbDefault

        End Select

Saida:

        Me.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Exit Sub

Trata_Erro:

        Dim iAux As Short
        iAux = oErr.CR_ExibeErros(Err.Number, Err.Description, 16, "Operação", 0)
        Resume Saida

    End Sub

    ''' <summary>
    ''' The connection is handed to oCadBnfPrev before any query runs. If either mask lookup returns
    ''' a value above 0, a message is shown, the toolbar is set to "0" and loading stops before the
    ''' combos and tree are filled.
    ''' </summary>
    Private Sub Form_Load() Handles MyBase.Load

        Call setaHelpContextID(Me)

        Me.Icon = FMDI.Icon
        Me.Top = 45
        Me.Left = 45
        CRTBAR1.CR_MostraTitulo(HSIS.MostraTituloTBar)
        Call CRTBAR1.CR_SetBarra("1222200")

        lfLoading = True

        With oCadBnfPrev
            .BDConexao = HSIS.BDConexao
            .BDClasse = HSIS.BDClasse
        End With

        lblNomeBenef.Caption = ""
        lblMotivoCessacao.Caption = ""
        lblMotivoCessacaoAnterior.Caption = ""

        ' Carrega combo de filiais
        Call oModObj.CR_sCarregaFiliais(cbFilial, 3)

        If oModObj.CR_fGetMascEdicao(4, "global", CGCMask, CGCFormat) > 0 Then
            Call oErr.CR_Msg(30, 64, "Crítica")
            Call CRTBAR1.CR_SetBarra("0")
            Exit Sub
        End If

        txeCNPJOrigem.Mask = CGCMask

        txeSACnpjOrgaoAnt.Mask = CGCMask
        txeSUCnpjOrgaoSuc.Mask = CGCMask

        If oModObj.CR_fGetMascEdicao(6, "global", CPFMask, CPFFormat) > 0 Then
            Call oErr.CR_Msg(32, 64, "Crítica")
            Call CRTBAR1.CR_SetBarra("0")
            Exit Sub
        End If

        txePenMorteCpfInst.Mask = CPFMask

        txeMDCpfAnt.Mask = CPFMask
        txeSUNovoCpf.Mask = CPFMask

        ' Each item's ItemData equals its leading code and its position, which sMostraTela's
        ' Select Case depends on.
        cbTpPlanRP.Clear()

        cbTpPlanRP.AddItem("0-Sem segregação da massa", -1)
        cbTpPlanRP.set_ItemData(cbTpPlanRP.NewIndex, 0)

        cbTpPlanRP.AddItem("1-Fundo em capitalização", -1)
        cbTpPlanRP.set_ItemData(cbTpPlanRP.NewIndex, 1)

        cbTpPlanRP.AddItem("2-Fundo em repartição", -1)
        cbTpPlanRP.set_ItemData(cbTpPlanRP.NewIndex, 2)

        cbTpPlanRP.AddItem("3-Mantido pelo Tesouro", -1)
        cbTpPlanRP.set_ItemData(cbTpPlanRP.NewIndex, 3)

        cbTpPlanRP.ListIndex = 0

        'Carrega combo de Ind. de Sit. do Benef.
        cbIndSitBenef.Clear()

        cbIndSitBenef.AddItem("0-Não se Aplica N/A", -1)
        cbIndSitBenef.set_ItemData(cbIndSitBenef.NewIndex, 0)

        cbIndSitBenef.AddItem("1-Benefício concedido pelo próprio órgão declarante", -1)
        cbIndSitBenef.set_ItemData(cbIndSitBenef.NewIndex, 1)

        cbIndSitBenef.AddItem("2-Benefício transferido de outro órgão", -1)
        cbIndSitBenef.set_ItemData(cbIndSitBenef.NewIndex, 2)

        cbIndSitBenef.AddItem("3-Mudança de CPF do beneficiário", -1)
        cbIndSitBenef.set_ItemData(cbIndSitBenef.NewIndex, 3)

        cbIndSitBenef.ListIndex = 0

        ' If CR_fStartMATRIC fails, the form closes. Otherwise the frame is disabled, and the form
        ' is shown with messages processed before CmdBusca_Click builds the tree. lfLoading drops
        ' only after that.
        With MATRIC

            .Cadastro = 1
            .Pessoa = 1
            .Situacao = 0
            .PermiteSelecao = True

            'Carrega o combo de matriculas
            If CRLibMatric.CR_fStartMATRIC(CRMATR1) Then

                frBenef.Enabled = False

                Me.Show(0, Nothing)

                VB6Methods.DoEvents6()

                Call CmdBusca_Click()

                lfLoading = False

                VB6Methods.DoEvents6()

            Else
                Me.Close()
            End If

        End With

    End Sub

    ''' <summary>
    ''' Only toggles the cursor; it releases nothing.
    ''' </summary>
    Private Sub Form_Unload(ByRef Cancel As Short) Handles Me.Unload

        On Error Resume Next

        Me.MousePointer = VBRUN.MousePointerConstants.vbHourglass

        Me.MousePointer = VBRUN.MousePointerConstants.vbDefault

    End Sub

End Class
