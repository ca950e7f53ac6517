Partial Friend Class f77ProcessoCadastroEdita
    Inherits VBLibrary.VB6Form

    Private oProcESoc As New o77EsoProcessoESocial
    Private CodMnIBGEformat As String = ""
    Private CodMnIBGEmask As String = ""

    'Exigido pelo Windows Form Designer

    Private Sub txeDtInicio_Change() Handles txeDtInicio.Change
        ' The flags are Short and combined with a bitwise Or, so the change is ignored whenever
        ' either flag is nonzero.
        If (lfLoading Or lfTbVz) Then Exit Sub
        ' A new record stays in inclusion mode, as in the form's other change handlers.
        If (lfModoEdicao = e77ModoEdicao.emInclusao) Then Exit Sub
        lfModoEdicao = e77ModoEdicao.emEdicao
        'Perceba que a barra de ferramentas é um componente isolado, sendo manipulado de standard.
        Me.CRTBAR1.CR_SetBotao(CRToolBar80.crEnumTBBotoes.crTBbtnSalvar, CRToolBar80.crEnumTBBotaoStatus.crTBbtnStHabilitado)
        Me.CRTBAR1.CR_SetBotao(CRToolBar80.crEnumTBBotoes.crtbBtnCancelarEdicao, CRToolBar80.crEnumTBBotaoStatus.crTBbtnStHabilitado)
    End Sub

    Private Sub txObservacao_Change() Handles txObservacao.Change
        If (lfLoading Or lfTbVz) Then Exit Sub
        If (lfModoEdicao = e77ModoEdicao.emInclusao) Then Exit Sub

        lfModoEdicao = e77ModoEdicao.emEdicao
        'Perceba que a barra de ferramentas é um componente isolado, sendo manipulado de standard.
        Me.CRTBAR1.CR_SetBotao(CRToolBar80.crEnumTBBotoes.crTBbtnSalvar, CRToolBar80.crEnumTBBotaoStatus.crTBbtnStHabilitado)
        Me.CRTBAR1.CR_SetBotao(CRToolBar80.crEnumTBBotoes.crtbBtnCancelarEdicao, CRToolBar80.crEnumTBBotaoStatus.crTBbtnStHabilitado)
    End Sub

    Private Sub txUFVaraProcJud_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short) Handles txUFVaraProcJud.KeyDown
        If (KeyCode = vbKeyReturn) Then
            ' A blank state is left as entered and is not checked.
            If (Trim(Me.txUFVaraProcJud.Text) <> "") Then
                ' Uppercasing first lets lowercase input match the list of states.
                Me.txUFVaraProcJud.Text = UCase(Me.txUFVaraProcJud.Text)

                ' An empty description means the code is not a known state, so message 24 is shown
                ' and focus returns to the field.
                If CR77Lib.oModObj.CR_fGetDescrCarac("ESTADO", Me.txUFVaraProcJud.Text) = "" Then
                    CR77Lib.oErr.CR_Msg(24, vbInformation, "Crítica")
                    Me.txUFVaraProcJud.SetFocus()
                    Exit Sub
                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' The toolbar: SALVA copies the fields into oProcESoc (the reverse of sMostraTela) and saves,
    ''' EXCLUI deletes after confirmation, CANCELA brings back the stored values and SAI closes.
    ''' </summary>
    Private Sub CRTBAR1_Clicado(ByVal Button As VBLibrary.VB6Button) Handles CRTBAR1.Clicado

        On Error GoTo Trata_Erro

        Dim i As Short

        Select Case Button.Key

            Case "SAI"
                Me.Close()

            Case "SALVA"

                With oProcESoc
                    .CodEmpresa = HSIS.CodEmpresa
                    .NroFilial = iNroFilial
                    .nrProcesso = txNrProcesso.Text
                    .CodSusp = txCodSusp.Text
                    For i = 0 To 3
                        If opTpProcesso(i).Value Then .tpProcesso = i + 1
                    Next
                    .DtInicio = fDataTela(txeDtInicio)
                    .DtEncerramento = fDataTela(txeDtEncerramento)
                    .IndDecisao = fCodigoLista(cbIndDecisao)
                    .dtDecisao = fDataTela(txeDtDecisao)
                    .indDeposito = If(opIndDeposito(0).Value, 1, 2)
                    .UFVaraProcJud = txUFVaraProcJud.Text
                    .CodMunicProcJud = txeCodMunicProcJud.Text
                    .IdvaraProcJud = txIdVaraProcJud.Text
                    .IndAutoriaProcJud = If(opIndAutoria(0).Value, 1, 2)
                    ' sMostraTela shows the two observation parts as one text.
                    .Observacao1 = Strings.Left(txObservacao.Text, 128)
                    .Observacao2 = Mid(txObservacao.Text, 129)
                    .Habilitado = chkDesabilitado.Value
                    .IndMatProc = fCodigoLista(cboMateria)
                    ' History slots 1 to 16: code, decision, date and deposit of each.
                    For i = 1 To 16
                        CallByName(oProcESoc, "CodSusp" & i, CallType.Let, CallByName(Me, "txCodSusp" & i, CallType.Get).Text)
                        CallByName(oProcESoc, "IndDecisao" & i, CallType.Let, fCodigoLista(CallByName(Me, "cbIndDecisao" & i, CallType.Get)))
                        CallByName(oProcESoc, "dtDecisao" & i, CallType.Let, fDataTela(CallByName(Me, "txeDtDecisao" & i, CallType.Get)))
                        CallByName(oProcESoc, "indDeposito" & i, CallType.Let, CallByName(Me, "chkIndDeposito" & i, CallType.Get).Value)
                    Next
                    .BuscaChave()
                    .Salva(lfModoEdicao)
                    Select Case .Retorno
                        Case 0
                            ' The saved process is now the one shown, as if opened by its key.
                            L_LIB.P_eprNroFilial = iNroFilial
                            L_LIB.P_eprNrProcesso = .nrProcesso
                            Call sMostraTela(3)
                        Case 15, 45
                            Call oErr.CR_ExibeErros(.Retorno, "", 16, "Salva", 0)
                    End Select
                End With

            Case "EXCLUI"

                If oErr.CR_Msg(12, 292, "Exclusão") <> vbYes Then Exit Sub
                oProcESoc.Exclui()
                If oProcESoc.Retorno = 0 Then Call sMostraTela(2)

            Case "CANCELA"

                ' A new process is cleared again; a stored one is read back.
                Call sMostraTela(If(lfModoEdicao = 1, 1, 3))

        End Select

        Exit Sub

Trata_Erro:

        Call oErr.CR_ExibeErros(Err.Number, Err.Description, 16, "Operação", 0)

    End Sub

    ''' <summary>The date typed in a box as dd/mm/yyyy, or "" when it is not a date.</summary>
    Private Function fDataTela(ByVal pCaixa As VBLibrary.VB6MaskEdBox) As String
        Return If(VBLibrary.VB6Methods.IsDate6(pCaixa.FormattedText), pCaixa.FormattedText, "")
    End Function

    ''' <summary>The code (ItemData) of the chosen item; 0 when none is chosen.</summary>
    Private Function fCodigoLista(ByVal pLista As VBLibrary.VB6ComboBox) As Short
        Return If(pLista.ListIndex < 0, 0, pLista.ItemData(pLista.ListIndex))
    End Function

    Private Sub Me_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()

        InitializeComponents()

    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        opTpProcesso = New VBLibrary.VB6ControlArray(Of VBLibrary.VB6OptionButton)(New VBLibrary.VB6OptionButton() {opTpProcesso_000, opTpProcesso_001, opTpProcesso_002, opTpProcesso_003})
        cmdPList = New VBLibrary.VB6ControlArray(Of VBLibrary.VB6CommandButton)(New VBLibrary.VB6CommandButton() {cmdPList_001, cmdPList_000})
        opIndAutoria = New VBLibrary.VB6ControlArray(Of VBLibrary.VB6OptionButton)(New VBLibrary.VB6OptionButton() {opIndAutoria_000, opIndAutoria_001})
        opIndDeposito = New VBLibrary.VB6ControlArray(Of VBLibrary.VB6OptionButton)(New VBLibrary.VB6OptionButton() {opIndDeposito_000, opIndDeposito_001})
        MyBase.ObjectIsInitializing = False
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' In Finally, the base form is disposed even if disposing the components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
