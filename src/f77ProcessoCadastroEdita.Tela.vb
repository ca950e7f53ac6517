' Sets up and runs a form for registering or editing a process record. Form_Load connects
' oProcESoc to the database and fills the branch combo, locking it to the company's responsible
' branch. It then reads a municipality option, fills the decision and subject combos with coded
' items, and applies an edit mask. Finally it shows the screen in mode 1 or 0, depending on
' L_LIB.P_eprModoAbre. While lfLoading is True, the two option-button handlers ignore clicks;
' otherwise a click marks the form as edited (lfModoEdicao = 2) and enables Save and Cancel, which
' Form_QueryUnload later checks to offer saving.
Imports VB = Microsoft.VisualBasic
Imports VBLibrary.ConstantesVb

Partial Friend Class f77ProcessoCadastroEdita
    Inherits VBLibrary.VB6Form


    ''' <summary>
    ''' Any runtime error after the On Error line jumps to Trata_Erro, which reports the error and
    ''' closes the form, so a failed load never leaves a half-filled form open.
    ''' </summary>
    Private Sub Form_Load() Handles MyBase.Load
        Dim i As Short
        Dim x As Short, CodMnIBGE$
        Call setaHelpContextID(Me)
        Me.Icon = FMDI.Icon

        ' CodMnIBGE starts empty; it stays empty, and the municipality becomes 0, unless
        ' CR_fGetOpcaoModulo fills it below.
        CodMnIBGE = ""
        On Error GoTo Trata_Erro

        CR_s76CenterForm(Me)
        CRTBAR1.CR_MostraTitulo(HSIS.MostraTituloTBar)

        CRTBAR1.CR_SetBarra("0002200")
        ' The connection and database class must be set on oProcESoc before sMostraTela runs at
        ' the end of the load.
        With (oProcESoc)
            .BD = HSIS.BDConexao
            .TipoBanco = HSIS.BDClasse
        End With

        ' Raised during filling and preselection so the option click handlers, which test
        ' lfLoading, do not treat programmatic changes as user edits.
        lfLoading = True

        Call oModObj.CR_sCarregaFiliais(Me.cbFilial, 2)

        ' Val yields 0 for an empty or non-numeric parameter, so the loop then only matches an
        ' item whose ItemData is 0.
        iFilialResp = Val(oModObj.CR_f77GetParamEmpESocial(HSIS.CodEmpresa, 1))

        ' On a match the branch is selected and the combo disabled so the user cannot change it;
        ' with no match the combo stays enabled and unselected here.
        For i = 0 To cbFilial.ListCount - 1
            If cbFilial.ItemData(i) = iFilialResp Then
                cbFilial.ListIndex = i
                cbFilial.Enabled = False
                Exit For
            End If
        Next

        Call oFAD.CR_fGetOpcaoModulo(1, 5, CodMnIBGE)

        ' When this column check fails, the option value is discarded so iMunicipioCorreios falls
        ' back to 0.
        If oModObj.CR_f77ExisteColunaTabela("CAD_END_LOCALIDADE", "*") = False Then
            CodMnIBGE = ""
        End If

        ' Example: an option value of "123" gives iMunicipioCorreios = 123; an empty value gives
        ' 0.
        If CodMnIBGE = "" Then
            iMunicipioCorreios = 0
        Else
            iMunicipioCorreios = Val(CodMnIBGE)
        End If

        ' Each of the 17 combos, cbIndDecisao and cbIndDecisao1 to cbIndDecisao16, gets the same
        ' three items. Clearing first keeps a repeated load from duplicating them. NewIndex is the
        ' index of the item just added, so each ItemData holds the code in its text's prefix, e.g.
        ' "14 - ..." gets 14.
        cbIndDecisao.Clear()
        cbIndDecisao.AddItem("03 - Depósito Administrativo do Montante Integral", -1)
        cbIndDecisao.ItemData(cbIndDecisao.NewIndex) = 3

        cbIndDecisao.AddItem("14 - Contestação Administrativa FAP", -1)
        cbIndDecisao.ItemData(cbIndDecisao.NewIndex) = 14

        cbIndDecisao.AddItem("92 - Sem suspensão da exigibilidade", -1)
        cbIndDecisao.ItemData(cbIndDecisao.NewIndex) = 92

        cbIndDecisao1.Clear()
        cbIndDecisao1.AddItem("03 - Depósito Administrativo do Montante Integral", -1)
        cbIndDecisao1.ItemData(cbIndDecisao1.NewIndex) = 3

        cbIndDecisao1.AddItem("14 - Contestação Administrativa FAP", -1)
        cbIndDecisao1.ItemData(cbIndDecisao1.NewIndex) = 14

        cbIndDecisao1.AddItem("92 - Sem suspensão da exigibilidade", -1)
        cbIndDecisao1.ItemData(cbIndDecisao1.NewIndex) = 92

        cbIndDecisao2.Clear()
        cbIndDecisao2.AddItem("03 - Depósito Administrativo do Montante Integral", -1)
        cbIndDecisao2.ItemData(cbIndDecisao2.NewIndex) = 3

        cbIndDecisao2.AddItem("14 - Contestação Administrativa FAP", -1)
        cbIndDecisao2.ItemData(cbIndDecisao2.NewIndex) = 14

        cbIndDecisao2.AddItem("92 - Sem suspensão da exigibilidade", -1)
        cbIndDecisao2.ItemData(cbIndDecisao2.NewIndex) = 92

        cbIndDecisao3.Clear()
        cbIndDecisao3.AddItem("03 - Depósito Administrativo do Montante Integral", -1)
        cbIndDecisao3.ItemData(cbIndDecisao3.NewIndex) = 3

        cbIndDecisao3.AddItem("14 - Contestação Administrativa FAP", -1)
        cbIndDecisao3.ItemData(cbIndDecisao3.NewIndex) = 14

        cbIndDecisao3.AddItem("92 - Sem suspensão da exigibilidade", -1)
        cbIndDecisao3.ItemData(cbIndDecisao3.NewIndex) = 92

        cbIndDecisao4.Clear()
        cbIndDecisao4.AddItem("03 - Depósito Administrativo do Montante Integral", -1)
        cbIndDecisao4.ItemData(cbIndDecisao4.NewIndex) = 3

        cbIndDecisao4.AddItem("14 - Contestação Administrativa FAP", -1)
        cbIndDecisao4.ItemData(cbIndDecisao4.NewIndex) = 14

        cbIndDecisao4.AddItem("92 - Sem suspensão da exigibilidade", -1)
        cbIndDecisao4.ItemData(cbIndDecisao4.NewIndex) = 92

        cbIndDecisao5.Clear()
        cbIndDecisao5.AddItem("03 - Depósito Administrativo do Montante Integral", -1)
        cbIndDecisao5.ItemData(cbIndDecisao5.NewIndex) = 3

        cbIndDecisao5.AddItem("14 - Contestação Administrativa FAP", -1)
        cbIndDecisao5.ItemData(cbIndDecisao5.NewIndex) = 14

        cbIndDecisao5.AddItem("92 - Sem suspensão da exigibilidade", -1)
        cbIndDecisao5.ItemData(cbIndDecisao5.NewIndex) = 92

        cbIndDecisao6.Clear()
        cbIndDecisao6.AddItem("03 - Depósito Administrativo do Montante Integral", -1)
        cbIndDecisao6.ItemData(cbIndDecisao6.NewIndex) = 3

        cbIndDecisao6.AddItem("14 - Contestação Administrativa FAP", -1)
        cbIndDecisao6.ItemData(cbIndDecisao6.NewIndex) = 14

        cbIndDecisao6.AddItem("92 - Sem suspensão da exigibilidade", -1)
        cbIndDecisao6.ItemData(cbIndDecisao6.NewIndex) = 92

        cbIndDecisao7.Clear()
        cbIndDecisao7.AddItem("03 - Depósito Administrativo do Montante Integral", -1)
        cbIndDecisao7.ItemData(cbIndDecisao7.NewIndex) = 3

        cbIndDecisao7.AddItem("14 - Contestação Administrativa FAP", -1)
        cbIndDecisao7.ItemData(cbIndDecisao7.NewIndex) = 14

        cbIndDecisao7.AddItem("92 - Sem suspensão da exigibilidade", -1)
        cbIndDecisao7.ItemData(cbIndDecisao7.NewIndex) = 92

        cbIndDecisao8.Clear()
        cbIndDecisao8.AddItem("03 - Depósito Administrativo do Montante Integral", -1)
        cbIndDecisao8.ItemData(cbIndDecisao8.NewIndex) = 3

        cbIndDecisao8.AddItem("14 - Contestação Administrativa FAP", -1)
        cbIndDecisao8.ItemData(cbIndDecisao8.NewIndex) = 14

        cbIndDecisao8.AddItem("92 - Sem suspensão da exigibilidade", -1)
        cbIndDecisao8.ItemData(cbIndDecisao8.NewIndex) = 92

        cbIndDecisao9.Clear()
        cbIndDecisao9.AddItem("03 - Depósito Administrativo do Montante Integral", -1)
        cbIndDecisao9.ItemData(cbIndDecisao9.NewIndex) = 3

        cbIndDecisao9.AddItem("14 - Contestação Administrativa FAP", -1)
        cbIndDecisao9.ItemData(cbIndDecisao9.NewIndex) = 14

        cbIndDecisao9.AddItem("92 - Sem suspensão da exigibilidade", -1)
        cbIndDecisao9.ItemData(cbIndDecisao9.NewIndex) = 92

        cbIndDecisao10.Clear()
        cbIndDecisao10.AddItem("03 - Depósito Administrativo do Montante Integral", -1)
        cbIndDecisao10.ItemData(cbIndDecisao10.NewIndex) = 3

        cbIndDecisao10.AddItem("14 - Contestação Administrativa FAP", -1)
        cbIndDecisao10.ItemData(cbIndDecisao10.NewIndex) = 14

        cbIndDecisao10.AddItem("92 - Sem suspensão da exigibilidade", -1)
        cbIndDecisao10.ItemData(cbIndDecisao10.NewIndex) = 92

        cbIndDecisao11.Clear()
        cbIndDecisao11.AddItem("03 - Depósito Administrativo do Montante Integral", -1)
        cbIndDecisao11.ItemData(cbIndDecisao11.NewIndex) = 3

        cbIndDecisao11.AddItem("14 - Contestação Administrativa FAP", -1)
        cbIndDecisao11.ItemData(cbIndDecisao11.NewIndex) = 14

        cbIndDecisao11.AddItem("92 - Sem suspensão da exigibilidade", -1)
        cbIndDecisao11.ItemData(cbIndDecisao11.NewIndex) = 92

        cbIndDecisao12.Clear()
        cbIndDecisao12.AddItem("03 - Depósito Administrativo do Montante Integral", -1)
        cbIndDecisao12.ItemData(cbIndDecisao12.NewIndex) = 3

        cbIndDecisao12.AddItem("14 - Contestação Administrativa FAP", -1)
        cbIndDecisao12.ItemData(cbIndDecisao12.NewIndex) = 14

        cbIndDecisao12.AddItem("92 - Sem suspensão da exigibilidade", -1)
        cbIndDecisao12.ItemData(cbIndDecisao12.NewIndex) = 92

        cbIndDecisao13.Clear()
        cbIndDecisao13.AddItem("03 - Depósito Administrativo do Montante Integral", -1)
        cbIndDecisao13.ItemData(cbIndDecisao13.NewIndex) = 3

        cbIndDecisao13.AddItem("14 - Contestação Administrativa FAP", -1)
        cbIndDecisao13.ItemData(cbIndDecisao13.NewIndex) = 14

        cbIndDecisao13.AddItem("92 - Sem suspensão da exigibilidade", -1)
        cbIndDecisao13.ItemData(cbIndDecisao13.NewIndex) = 92

        cbIndDecisao14.Clear()
        cbIndDecisao14.AddItem("03 - Depósito Administrativo do Montante Integral", -1)
        cbIndDecisao14.ItemData(cbIndDecisao14.NewIndex) = 3

        cbIndDecisao14.AddItem("14 - Contestação Administrativa FAP", -1)
        cbIndDecisao14.ItemData(cbIndDecisao14.NewIndex) = 14

        cbIndDecisao14.AddItem("92 - Sem suspensão da exigibilidade", -1)
        cbIndDecisao14.ItemData(cbIndDecisao14.NewIndex) = 92

        cbIndDecisao15.Clear()
        cbIndDecisao15.AddItem("03 - Depósito Administrativo do Montante Integral", -1)
        cbIndDecisao15.ItemData(cbIndDecisao15.NewIndex) = 3

        cbIndDecisao15.AddItem("14 - Contestação Administrativa FAP", -1)
        cbIndDecisao15.ItemData(cbIndDecisao15.NewIndex) = 14

        cbIndDecisao15.AddItem("92 - Sem suspensão da exigibilidade", -1)
        cbIndDecisao15.ItemData(cbIndDecisao15.NewIndex) = 92

        cbIndDecisao16.Clear()
        cbIndDecisao16.AddItem("03 - Depósito Administrativo do Montante Integral", -1)
        cbIndDecisao16.ItemData(cbIndDecisao16.NewIndex) = 3

        cbIndDecisao16.AddItem("14 - Contestação Administrativa FAP", -1)
        cbIndDecisao16.ItemData(cbIndDecisao16.NewIndex) = 14

        cbIndDecisao16.AddItem("92 - Sem suspensão da exigibilidade", -1)
        cbIndDecisao16.ItemData(cbIndDecisao16.NewIndex) = 92

        ' Same pattern: ItemData holds 1 or 7, matching the two-digit prefix of each text.
        cboMateria.Clear()
        cboMateria.AddItem("01 - EXclusivamente tributária ou tributária e FGTS", -1)
        cboMateria.ItemData(cboMateria.NewIndex) = 1

        cboMateria.AddItem("07 - EXclusivamente FGTS e/ou Contribuição Social Rescisória (Lei Compl. 110/2001)", -1)
        cboMateria.ItemData(cboMateria.NewIndex) = 7

        ' A result above 0 means the mask lookup failed: message 34 is shown, the toolbar is reset
        ' with "0" and the load stops. On this path lfLoading stays True, so both option click
        ' handlers keep returning early.
        If oModObj.CR_fGetMascEdicao(12, "global", CodMnIBGEmask, CodMnIBGEformat) > 0 Then
            Call oErr.CR_Msg(34, vbOKOnly + vbInformation, "Crítica")
            Call CRTBAR1.CR_SetBarra("0")
            Exit Sub
        End If

        ' The municipality field takes the display format returned by the mask lookup.
        txeCodMunicProcJud.Format = CodMnIBGEformat

        ' In mode 0 the branch from L_LIB.P_eprNroFilial is preselected, overriding any
        ' responsible-branch selection made above. The screen is then shown with sMostraTela(1);
        ' any other mode calls sMostraTela(0) and keeps the earlier selection.
        If L_LIB.P_eprModoAbre = 0 Then

            iNroFilial = L_LIB.P_eprNroFilial

            ' A nonzero branch that matches no item leaves the current selection unchanged; a zero
            ' branch forces the first item, even when the combo was locked above.
            If iNroFilial <> 0 Then

                For x = 0 To cbFilial.ListCount - 1

                    If cbFilial.ItemData(x) = iNroFilial Then

                        cbFilial.ListIndex = x
                        Exit For

                    End If

                Next

            Else

                cbFilial.ListIndex = 0

            End If

            Call sMostraTela(1)
        Else
            Call sMostraTela(0)
        End If

        ' Reached only when the load succeeds; from here the option click handlers react to the
        ' user.
        lfLoading = False

        Exit Sub
' Reports the error number and description under the "Abertura" context, then closes the form.
Trata_Erro:
        Call oErr.CR_TrataErros(Err.Number, Err.Description, 0, "Abertura")
        Me.Close()
    End Sub

    ''' <summary>
    ''' lfModoEdicao is tested as a boolean, so any nonzero mode (1 or 2) triggers the question. Yes
    ''' clicks Save through the toolbar and sets Cancel = 1 so the form stays open; No lets the
    ''' close continue without saving.
    ''' </summary>
    Private Sub Form_QueryUnload(ByRef Cancel As Short, ByRef UnloadMode As Short) Handles Me.QueryUnload
        If Me.lfModoEdicao Then
            If VBLibrary.VB6Methods.MsgBox6("Salva os dados?", vbQuestion + vbYesNo, "Aviso") = vbYes Then
                Call CRTBAR1.CR_ClicaBotao(CRToolBar80.crEnumTBBotoes.crtbSalvar)
                Cancel = 1
            End If
        End If
    End Sub

    ''' <summary>
    ''' On Error Resume Next makes any failure here silent; the pointer is set to hourglass and
    ''' immediately back to default.
    ''' </summary>
    Private Sub Form_Unload(ByRef Cancel As Short) Handles Me.Unload
        On Error Resume Next
        Me.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbHourglass
        Me.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
    End Sub

    ''' <summary>
    ''' Ignored while loading or when lfTbVz is set. Mode 1 is left as it is rather than replaced by
    ''' 2; any other mode becomes 2 and enables Save and Cancel. Index is not used, so every button
    ''' in the group behaves the same.
    ''' </summary>
    Private Sub opIndAutoria_Click(ByRef Index As Short)
        If Me.lfLoading Or Me.lfTbVz Then Exit Sub
        If Me.lfModoEdicao = 1 Then Exit Sub

        lfModoEdicao = 2
        Call CRTBAR1.CR_SetBotao(CRToolBar80.crEnumTBBotoes.crtbSalvar, CRToolBar80.crEnumTBBotaoStatus.crtBtnHabilitado)
        Call CRTBAR1.CR_SetBotao(CRToolBar80.crEnumTBBotoes.crtbCancelar, CRToolBar80.crEnumTBBotaoStatus.crtBtnHabilitado)

    End Sub

    ''' <summary>
    ''' Same rules as opIndAutoria_Click; keep the two handlers in step when changing either.
    ''' </summary>
    Private Sub opIndDeposito_Click(ByRef Index As Short)
        If Me.lfLoading Or Me.lfTbVz Then Exit Sub
        If Me.lfModoEdicao = 1 Then Exit Sub

        lfModoEdicao = 2
        Call CRTBAR1.CR_SetBotao(CRToolBar80.crEnumTBBotoes.crtbSalvar, CRToolBar80.crEnumTBBotaoStatus.crtBtnHabilitado)
        Call CRTBAR1.CR_SetBotao(CRToolBar80.crEnumTBBotoes.crtbCancelar, CRToolBar80.crEnumTBBotaoStatus.crtBtnHabilitado)

    End Sub

End Class
