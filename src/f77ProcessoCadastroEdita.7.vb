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
        ' In browse mode a change does not switch the record to edit mode or enable the buttons.
        If (lfModoEdicao = e77ModoEdicao.emConsultaNavegacao) Then Exit Sub
        lfModoEdicao = e77ModoEdicao.emEdicao
        'Perceba que a barra de ferramentas é um componente isolado, sendo manipulado de standard.
        Me.CRTBAR1.CR_SetBotao(CRToolBar80.crEnumTBBotoes.crTBbtnSalvar, CRToolBar80.crEnumTBBotaoStatus.crTBbtnStHabilitado)
        Me.CRTBAR1.CR_SetBotao(CRToolBar80.crEnumTBBotoes.crtbBtnCancelarEdicao, CRToolBar80.crEnumTBBotaoStatus.crTBbtnStHabilitado)
    End Sub

    Private Sub txObservacao_Change() Handles txObservacao.Change
        If (lfLoading Or lfTbVz) Then Exit Sub
        If (lfModoEdicao = e77ModoEdicao.emConsultaNavegacao) Then Exit Sub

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
