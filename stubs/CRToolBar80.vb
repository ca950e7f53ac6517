' Stand-in for CRToolBar80, the maker's toolbar control: the buttons INCLUI, EDITA, EXCLUI, SALVA,
' CANCELA, BUSCA and IMPRIME (positions 1 to 7 of CR_SetBarra's mask) and SAI, raising Clicado with
' the button's key when one is clicked.
Imports VBLibrary

Namespace CRToolBar80

    Public Enum crEnumTBBotoes
        crNovo = 1
        TBSalvar = 2
        tbbOK = 2
        crEnumTBBotaoSalvar = 2
        crTBGravar = 2
        crTBSalva = 2
        crTbSalvar = 2
        crTBbtnSalvar = 2
        TBBotaoGravar = 2
        tbbCancel = 3
        TBCancela = 3
        crCancela = 3
        crTBDesfazer = 3
        crTbCancelar = 3
        crtbBtnCancelarEdicao = 3
        TBBotaoRestaurar = 3
        tbbEDIT = 4
        TBAltera = 4
        tbbDELETE = 5
        crEnumTBBotaoExcluir = 5
        crBotImprimir = 6
        CR_Buscar = 7
        ctlbPesquisar = 7
        crTBAR80_DESMARCATODOS = 9
        ''' <summary>No button: the pointer goes back to the arrow.</summary>
        crToolSetArrow = 10
    End Enum

    Public Enum crEnumTBBotaoStatus
        tbbEnabled = 1
        TBHABILITADO = 1
        crTb_DisponivelSelecionado = 1
        crTBBotaoAtivo = 1
        crTBbtnStHabilitado = 1
        crTBPermitido = 1
        crtBtnHabilitado = 1
        TBBotaoHabilitado = 1
        tbbNotAvailable = 2
        crTBNaoPermitido = 2
    End Enum

    Public Class CRTBAR
        Inherits VB6UserControl

        Public Event Clicado(ByVal Button As VB6Button)

        ''' <summary>The keys in the toolbar's order, which is the order of CR_SetBarra's mask.</summary>
        Private Shared ReadOnly Chaves As String() = {"INCLUI", "EDITA", "EXCLUI", "SALVA", "CANCELA", "BUSCA", "IMPRIME", "SAI"}
        Private Shared ReadOnly Titulos As String() = {"Incluir", "Editar", "Excluir", "Salvar", "Cancelar", "Buscar", "Imprimir", "Sair"}
        ''' <summary>The key of each crEnumTBBotoes value (1 to 8).</summary>
        Private Shared ReadOnly ChavePorBotao As String() = {"", "INCLUI", "SALVA", "CANCELA", "EDITA", "EXCLUI", "IMPRIME", "BUSCA", "SAI"}
        Private ReadOnly mBarra As New ToolStrip With {.Dock = DockStyle.Fill, .GripStyle = ToolStripGripStyle.Hidden}

        Public Sub New()
            For i As Integer = 0 To Chaves.Length - 1
                Dim b As New ToolStripButton(Titulos(i)) With {.Name = Chaves(i), .Tag = Chaves(i)}
                AddHandler b.Click, Sub(s, e) RaiseEvent Clicado(New VB6Button(CStr(CType(s, ToolStripButton).Tag)))
                mBarra.Items.Add(b)
            Next
            Controls.Add(mBarra)
        End Sub

        Private Function Botao(ByVal pBotao As crEnumTBBotoes) As ToolStripItem
            Return mBarra.Items(ChavePorBotao(CInt(pBotao)))
        End Function

        ''' <summary>One character per button 1 to 7: 0 hidden, 1 enabled, 2 disabled.</summary>
        Public Sub CR_SetBarra(ByVal pMascara As String)
            For i As Integer = 0 To 6
                Dim estado As Char = If(i < pMascara.Length, pMascara(i), "0"c)
                mBarra.Items(i).Visible = estado <> "0"c
                mBarra.Items(i).Enabled = estado = "1"c
            Next
        End Sub

        Public Sub CR_SetBotao(ByVal pBotao As crEnumTBBotoes, ByVal pStatus As crEnumTBBotaoStatus)
            Botao(pBotao).Visible = True
            Botao(pBotao).Enabled = pStatus = crEnumTBBotaoStatus.tbbEnabled
        End Sub

        Public Function CR_BotaoAtivo(ByVal pBotao As crEnumTBBotoes) As Boolean
            Return Botao(pBotao).Enabled
        End Function

        ''' <summary>Clicks the button, as the user would: a disabled button, or one this bar has not, does nothing.</summary>
        Public Sub CR_ClicaBotao(ByVal pBotao As crEnumTBBotoes)
            If CInt(pBotao) >= ChavePorBotao.Length Then Exit Sub
            If Botao(pBotao).Enabled Then RaiseEvent Clicado(New VB6Button(ChavePorBotao(CInt(pBotao))))
        End Sub

        ''' <summary>The buttons have no pictures here, so their titles always show.</summary>
        Public Sub CR_MostraTitulo(ByVal pMostra As Boolean)
        End Sub
    End Class

End Namespace
