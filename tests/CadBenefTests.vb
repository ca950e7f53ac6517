Imports VBLibrary

''' <summary>The benefit register screen, f77CadBenefPrevid, opened from the menu.</summary>
Public Class CadBenefTests
    Inherits TesteBase

    ''' <summary>
    ''' Menu caption that Tela passes to Abre; every test in the class reaches the screen through
    ''' it.
    ''' </summary>
    Private Const Titulo As String = "Cadastro de Benefícios Previdenciários"

    ''' <summary>
    ''' Every test starts from this data. Company '1' has two branches. Person 10 is on branch 1
    ''' with external matrícula 501, and person 20 is on branch 2 with 502; each also has an eSocial
    ''' matrícula. There are two benefit types, two cessation reasons and one benefit per person at
    ''' sequence 1. Because each person already holds sequence 1, a new benefit for person 10 is
    ''' expected to be proposed as sequence 2.
    ''' </summary>
    Public Sub New()
        Sql("INSERT INTO FILIAL (filCodEmpresa, filNroFilial, filNomeFilial, filHabilitado) VALUES ('1', 1, 'Matriz', 0), ('1', 2, 'Filial Sul', 0)")
        Sql("INSERT INTO MATRICULA_EXTERNA (mteCodPessoa, mteCodEmpresa, mteNroFilial, mteNomeExtenso, mteNroMatrExterno) VALUES (10, '1', 1, 'Ana Souza', 501), (20, '1', 2, 'Bruno Lima', 502)")
        Sql("INSERT INTO PESSOA_FIS_FUNC (pffCodPessoa, pffESMatrESocialTx) VALUES (10, 'ES-501'), (20, 'ES-502')")
        ' TPBNPRPP rows give benefit-type descriptions and TPCEBNPR rows give cessation-reason
        ' descriptions. The screen's labels and the tree's "code-description" text are checked
        ' against these; for example, '0601' shows as "Pensão por morte".
        Sql("INSERT INTO CAD_CARACTERISTICA (carTabela, carCodigo, carDescricao) VALUES ('TPBNPRPP', '0101', 'Aposentadoria por idade'), ('TPBNPRPP', '0601', 'Pensão por morte'), ('TPCEBNPR', '01', 'Óbito'), ('TPCEBNPR', '07', 'Outros')")
        ' Person 10's row is open-ended (NULL end) with plan 2, an observation and a previous CPF,
        ' which the click test reads back. Person 20's row has an end date and reason '01'. Its
        ' end is the only date of either row that falls inside the range the search test uses.
        Sql("INSERT INTO CAD_BENEF_PREVIDENCIA (cbpCodPessoa, cbpNroSeqlBenef, cbpNroBenef, cbpTipoBenef, cbpDataInicio, cbpDataFim, cbpTpPlanRP, cbpIndSitBenef, cbpTpPenMorte, cbpMotivoFim, cbpSAObservacao, cbpMDCpfAnt) VALUES " &
            "(10, 1, 'B-100', '0101', '2024-01-10', NULL, 2, 1, 0, '', 'transferido', '52998224725'), (20, 1, 'B-200', '0601', '2023-06-01', '2024-03-15', 0, 0, 2, '01', '', '')")
    End Sub

    Private Function Tela() As f77CadBenefPrevid
        Return CType(Abre(Titulo), f77CadBenefPrevid)
    End Function

    ''' <summary>
    ''' Flattens the tree two levels below the first root node: each person node's children are its
    ''' benefits, and each entry joins the two texts with " | ". It reads Nodes(0) unconditionally,
    ''' so the empty-result assertion relies on the root node staying when a search finds nothing.
    ''' </summary>
    Private Shared Function Beneficios(ByVal f As f77CadBenefPrevid) As List(Of String)
        Dim r As New List(Of String)
        For Each pessoa As TreeNode In CType(f.LWMatr, TreeView).Nodes(0).Nodes
            For Each b As TreeNode In pessoa.Nodes
                r.Add(pessoa.Text & " | " & b.Text)
            Next
        Next
        Return r
    End Function

    Private Shared Function No(ByVal f As f77CadBenefPrevid, ByVal chave As String) As TreeNode
        ' Searches all levels for the node whose key is "P" + person code + "@" + sequence, e.g.
        ' "P20@1" for person 20's first benefit. Indexing the result with (0) throws when no node
        ' has that key, so the test fails at the lookup.
        Return CType(f.LWMatr, TreeView).Nodes.Find(chave, True)(0)
    End Function

    <Fact>
    Public Sub Busca_ListsBenefitsByOrderAndDateKind()
        Dim f As f77CadBenefPrevid = Tela()
        ' The initial load lists both people ordered by matrícula. Each benefit reads as its
        ' sequence, three spaces, then the type code and its description.
        Assert.Equal({"501 - Ana Souza | 1   0101-Aposentadoria por idade", "502 - Bruno Lima | 1   0601-Pensão por morte"}, Beneficios(f))

        ' Sort option and date kind are set before the click. With date kind 2, only person 20's
        ' row comes back, the only row whose end date lies in the range. With date kind 0, no row
        ' comes back, and neither row's start date lies in the range.
        f.opOrdem(1).Value = True
        f.txeDataSelInicio.Text = "01/03/2024"
        f.txeDataSelFinal.Text = "31/03/2024"
        f.opDtEnq(2).Value = True
        f.cmdBusca.PerformClick()
        Assert.Equal({"502 - Bruno Lima | 1   0601-Pensão por morte"}, Beneficios(f))

        f.opDtEnq(0).Value = True
        f.cmdBusca.PerformClick()
        Assert.Empty(Beneficios(f))
    End Sub

    <Fact>
    Public Sub Busca_RefusesHalfARangeAndAnEndBeforeTheStart()
        Dim f As f77CadBenefPrevid = Tela()
        ' With only the start date typed, the search is refused. An end before the start is
        ' refused with a second message. The tree still holds both rows, so a refused search
        ' leaves the previous result in place.
        f.txeDataSelInicio.Text = "01/03/2024"
        f.cmdBusca.PerformClick()
        Assert.Equal("Informe as duas datas do período.", Mensagens.Last())

        f.txeDataSelFinal.Text = "01/02/2024"
        f.cmdBusca.PerformClick()
        Assert.Equal("A data final não pode ser anterior à data inicial.", Mensagens.Last())
        Assert.Equal(2, Beneficios(f).Count)
    End Sub

    <Fact>
    Public Sub ClickOnABenefit_FillsItsTabs()
        Dim f As f77CadBenefPrevid = Tela()
        ' Selecting a node is enough to load its row into every tab. The plan combo's ListIndex
        ' equals the stored cbpTpPlanRP value 2, the start date comes back as dd/MM/yyyy, and the
        ' person selector is set to the row's code 10.
        f.LWMatr.SelectedNode = No(f, "P10@1")
        Assert.Equal("B-100", f.txNroBenef.Text)
        Assert.Equal("Aposentadoria por idade", f.lblNomeBenef.Caption)
        Assert.Equal("10/01/2024", f.txeDataInicio.FormattedText)
        Assert.Equal(2, f.cbTpPlanRP.ListIndex)
        Assert.Equal("transferido", f.txSAObservacao.Text)
        Assert.Equal("52998224725", CR77Lib.oModObj.GetTextBoxValue(f.txeMDCpfAnt))
        Assert.Equal(10, f.CRMATR1.CR_oCodPessoa)
    End Sub

    <Fact>
    Public Sub Inclui_PicksAPersonAndSavesANewBenefit()
        Dim f As f77CadBenefPrevid = Tela()
        ' crNovo starts an inclusion. Choosing the first person in the selector (person 10, as the
        ' ES-501 check shows) makes the screen propose the next free sequence, 2, and copy that
        ' person's eSocial matrícula.
        f.CRTBAR1.CR_ClicaBotao(CRToolBar80.crEnumTBBotoes.crNovo)
        f.CRMATR1.cbPessoa.SelectedIndex = 0
        Assert.Equal("2", f.txNroSeq.Text)
        Assert.Equal("ES-501", f.txMatrESocial.Text)
        f.txNroBenef.Text = "B-101"
        f.txTipoBenef.Text = "0601"
        f.txeDataInicio.Text = "05/02/2024"
        f.cbTpPlanRP.ListIndex = 1
        ' Option index 1 is saved as cbpTpPenMorte 2, while the plan combo's ListIndex 1 is saved
        ' as cbpTpPlanRP 1, as the asserts on the stored row show.
        f.opTpPenMorte(1).Value = True
        f.CRTBAR1.CR_ClicaBotao(CRToolBar80.crEnumTBBotoes.tbbOK)

        Dim rs As ADODB.Recordset = Sql("SELECT * FROM CAD_BENEF_PREVIDENCIA WHERE cbpCodPessoa = 10 AND cbpNroSeqlBenef = 2")
        Assert.False(rs.EOF)
        Assert.Equal("B-101", rs("cbpNroBenef").Value)
        Assert.Equal(New Date(2024, 2, 5), rs("cbpDataInicio").Value)
        Assert.Equal(1L, rs("cbpTpPlanRP").Value)
        Assert.Equal(2L, rs("cbpTpPenMorte").Value)
        Assert.Equal("ES-501", rs("cbpMatrESocial").Value)
        Assert.Contains("501 - Ana Souza | 2   0601-Pensão por morte", Beneficios(f))
        ' The audit line names the person by external matrícula 501, not by person code 10.
        Assert.Equal(1, Conta("AUDITORIA", "audTexto LIKE '%/Inclui/Matr:501%'"))
    End Sub

    <Fact>
    Public Sub Edita_SavesTheChange_AndCancelaBringsBackTheStoredRow()
        Dim f As f77CadBenefPrevid = Tela()
        ' Cancel after an edit brings back the stored "B-200". The later OK then updates the same
        ' row in place, so the person still has one row and the untouched end date keeps its
        ' stored value.
        f.LWMatr.SelectedNode = No(f, "P20@1")
        f.txNroBenef.Text = "B-999"
        f.CRTBAR1.CR_ClicaBotao(CRToolBar80.crEnumTBBotoes.tbbCancel)
        Assert.Equal("B-200", f.txNroBenef.Text)

        f.txNroBenef.Text = "B-201"
        f.chkIndSuspensao.Value = 1
        f.CRTBAR1.CR_ClicaBotao(CRToolBar80.crEnumTBBotoes.tbbOK)
        Dim rs As ADODB.Recordset = Sql("SELECT * FROM CAD_BENEF_PREVIDENCIA WHERE cbpCodPessoa = 20")
        Assert.Equal("B-201", rs("cbpNroBenef").Value)
        Assert.Equal(1L, rs("cbpIndSuspensao").Value)
        Assert.Equal(New Date(2024, 3, 15), rs("cbpDataFim").Value)
        Assert.Equal(1, Conta("CAD_BENEF_PREVIDENCIA", "cbpCodPessoa = 20"))
    End Sub

    <Fact>
    Public Sub Edita_KeepsBracketsAndQuotesTypedInAField_AsText()
        Dim f As f77CadBenefPrevid = Tela()
        f.LWMatr.SelectedNode = No(f, "P20@1")
        ' The typed value mixes a closing bracket, a comment marker and a quote. It must be saved
        ' literally to person 20's row only, with person 10's number left as seeded.
        f.txNroBenef.Text = "5550002] --'x"
        f.CRTBAR1.CR_ClicaBotao(CRToolBar80.crEnumTBBotoes.tbbOK)
        Assert.Equal("5550002] --'x", Sql("SELECT cbpNroBenef FROM CAD_BENEF_PREVIDENCIA WHERE cbpCodPessoa = 20")("cbpNroBenef").Value)
        Assert.Equal("B-100", Sql("SELECT cbpNroBenef FROM CAD_BENEF_PREVIDENCIA WHERE cbpCodPessoa = 10")("cbpNroBenef").Value)
    End Sub

    <Fact>
    Public Sub Exclui_AfterConfirmation_DeletesAndAudits()
        Dim f As f77CadBenefPrevid = Tela()
        f.LWMatr.SelectedNode = No(f, "P20@1")
        ' Resposta is the answer the confirmation box receives. No leaves the row in place. Yes
        ' deletes it, writes an audit line ending in "/Exclui/Matr:502 Nro.Seql.Benef./TipoBenef.:
        ' 1/0601" and removes the benefit from the tree.
        Resposta = MsgBoxResult.No
        f.CRTBAR1.CR_ClicaBotao(CRToolBar80.crEnumTBBotoes.tbbDELETE)
        Assert.Equal(1, Conta("CAD_BENEF_PREVIDENCIA", "cbpCodPessoa = 20"))

        Resposta = MsgBoxResult.Yes
        f.CRTBAR1.CR_ClicaBotao(CRToolBar80.crEnumTBBotoes.tbbDELETE)
        Assert.Equal("Confirma a exclusão?", Mensagens.Last())
        Assert.Equal(0, Conta("CAD_BENEF_PREVIDENCIA", "cbpCodPessoa = 20"))
        Assert.Equal(1, Conta("AUDITORIA", "audTexto LIKE '%/Exclui/Matr:502 Nro.Seql.Benef./TipoBenef.: 1/0601'"))
        Assert.Equal(1, Beneficios(f).Count)
    End Sub

    <Fact>
    Public Sub PickButtons_FillTypeAndBothCessationReasons()
        Dim f As f77CadBenefPrevid = Tela()
        f.LWMatr.SelectedNode = No(f, "P10@1")
        ' One chooser serves all three pick buttons: it returns the index of the first offered row
        ' whose first cell is "0601" or "07". The type button therefore lands on 0601 and the
        ' reason button on 07, and the change also enables the OK button.
        CRPLst80.PL.Escolha = Function(linhas) linhas.FindIndex(Function(l) l(0) = "0601" OrElse l(0) = "07")
        f.cmdPLst(0).PerformClick()
        ' The reason buttons are pressed with tab 2 showing, and tab 0 is shown again before the
        ' type button is reused.
        f.SSTab1.Tab = 2
        f.cmdPLst(1).PerformClick()
        f.cmdPLst(2).PerformClick()
        Assert.Equal("0601", f.txTipoBenef.Text)
        Assert.Equal("Pensão por morte", f.lblNomeBenef.Caption)
        Assert.Equal("07", f.txMotivoFim.Text)
        Assert.Equal("Outros", f.lblMotivoCessacaoAnterior.Caption)
        Assert.True(f.CRTBAR1.CR_BotaoAtivo(CRToolBar80.crEnumTBBotoes.tbbOK))

        ' Returning -1 means no row was chosen, and the type box is then emptied rather than kept.
        CRPLst80.PL.Escolha = Function(linhas) -1
        f.SSTab1.Tab = 0
        f.cmdPLst(0).PerformClick()
        Assert.Equal("", f.txTipoBenef.Text)
    End Sub

    <Fact>
    Public Sub EnterInACpfBox_RefusesAWrongCpf()
        Dim f As f77CadBenefPrevid = Tela()
        f.txePenMorteCpfInst.Text = "52998224725"
        ' Enter in the CPF box triggers its check. The first number passes silently; the same
        ' number with its last digit changed gets "CPF inválido.".
        Tecla(f.txePenMorteCpfInst, Keys.Enter)
        Assert.Empty(Mensagens)
        f.txePenMorteCpfInst.Text = "52998224724"
        Tecla(f.txePenMorteCpfInst, Keys.Enter)
        Assert.Equal("CPF inválido.", Mensagens.Last())
    End Sub

    <Fact>
    Public Sub Sai_ClosesTheScreen()
        Dim f As f77CadBenefPrevid = Tela()
        ' Toolbar button 8 is passed by number through a cast. The assertion accepts either a
        ' disposed form or a hidden one as closed.
        f.CRTBAR1.CR_ClicaBotao(CType(8, CRToolBar80.crEnumTBBotoes))
        Assert.True(f.IsDisposed OrElse Not f.Visible)
    End Sub
End Class
