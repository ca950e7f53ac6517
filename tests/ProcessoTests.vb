''' <summary>The process register screen, f77ProcessoCadastroEdita, opened from the menu.</summary>
Public Class ProcessoTests
    Inherits TesteBase

    ''' <summary>
    ''' Seeds two branches, three municipalities (two of them in SP, which the pick-list test
    ''' counts) and one judicial process in branch 2. Its observation is split across two columns,
    ''' 'Primeira' and ' parte', and the screen shows them joined.
    ''' </summary>
    Public Sub New()
        Sql("INSERT INTO FILIAL (filCodEmpresa, filNroFilial, filNomeFilial, filHabilitado) VALUES ('1', 1, 'Matriz', 0), ('1', 2, 'Filial Sul', 0)")
        Sql("INSERT INTO CAD_MUNICIPIO VALUES ('SP', 'Campinas', '3509502'), ('SP', 'Santos', '3548500'), ('RJ', 'Niterói', '3303302')")
        Sql("INSERT INTO ESO_PROCESSO_ESOCIAL (eprCodEmpresa, eprNroFilial, eprNrProcesso, eprTpProcesso, eprDtInicio, eprIndDecisao, eprIndDeposito, eprUFVaraProcJud, eprCodMunicProcJud, eprIdVaraProcJud, eprIndAutoriaProcJud, eprObservacao1, eprObservacao2, eprHabilitado, eprCodSusp, eprIndMatProc, eprCodSusp1, eprIndDecisao1) " &
            "VALUES ('1', 2, '00012345620245030001', 2, '2024-02-01', 5, 2, 'RJ', '3303302', '12', 1, 'Primeira', ' parte', 0, '1001', 1, '2002', 8)")
    End Sub

    Private Function Novo() As f77ProcessoCadastroEdita
        ' Abre finds the menu item by its caption and returns the form it opened.
        Return CType(Abre("Processo eSocial - Novo"), f77ProcessoCadastroEdita)
    End Function

    ''' <summary>The existing process, opened as the menu's "Abrir" does after asking branch and number.</summary>
    Private Function Existente() As f77ProcessoCadastroEdita
        ' AbreProcesso takes company, branch and number, and Mostra displays the form it returns.
        Return CType(Mostra(PrivSoc30.AbreProcesso(1, 2, "00012345620245030001")), f77ProcessoCadastroEdita)
    End Function

    Private Function Linha() As ADODB.Recordset
        ' Queries again on every call, so assertions see the row as it stands after each save or
        ' delete.
        Return Sql("SELECT * FROM ESO_PROCESSO_ESOCIAL WHERE eprNrProcesso = '00012345620245030001'")
    End Function

    <Fact>
    Public Sub NewJudicialProcess_IsSavedWithItsDecisionsAndVara()
        Sql("INSERT INTO ESO_PARAMETRO_EMPRESA VALUES ('1', 1, '1')") ' the responsible branch, first of the list: the combo is locked on it
        Dim f As f77ProcessoCadastroEdita = Novo()
        ' Once the responsible-branch parameter is set, the new record is locked to branch 1, and
        ' it is saved there.
        Assert.False(f.cbFilial.Enabled)
        ' Choosing the second type option is stored as type 2. It also sets the number to 20
        ' characters and fills 12 decision entries.
        f.opTpProcesso(1).Value = True
        Assert.Equal(20, f.txNrProcesso.MaxLength)
        Assert.Equal(12, f.cbIndDecisao.ListCount)
        f.txNrProcesso.Text = "50001112220245030000"
        f.txeDtInicio.Text = "15/03/2024"
        f.txCodSusp.Text = "3003"
        ' FindString matches an entry by its leading code, so "04" selects decision 4, which is
        ' the stored value.
        f.cbIndDecisao.ListIndex = f.cbIndDecisao.FindString("04")
        f.txeDtDecisao.Text = "20/03/2024"
        f.opIndDeposito(1).Value = True
        f.txUFVaraProcJud.Text = "sp"
        ' Enter validates the state and turns "sp" into "SP".
        Tecla(f.txUFVaraProcJud, Keys.Enter)
        Assert.Equal("SP", f.txUFVaraProcJud.Text)
        f.txeCodMunicProcJud.Text = "3509502"
        f.txIdVaraProcJud.Text = "7"
        f.opIndAutoria(1).Value = True
        ' Subject index 1 is stored as eprIndMatProc 7.
        f.cboMateria.ListIndex = 1
        f.txCodSusp1.Text = "4004"
        f.cbIndDecisao1.ListIndex = f.cbIndDecisao1.FindString("90")
        f.chkIndDeposito1.Value = 1
        f.CRTBAR1.CR_ClicaBotao(CRToolBar80.crEnumTBBotoes.crTbSalvar)

        Dim rs As ADODB.Recordset = Sql("SELECT * FROM ESO_PROCESSO_ESOCIAL WHERE eprNrProcesso = '50001112220245030000'")
        Assert.False(rs.EOF)
        Assert.Equal(1L, rs("eprNroFilial").Value)
        Assert.Equal(2L, rs("eprTpProcesso").Value)
        Assert.Equal(New Date(2024, 3, 15), rs("eprDtInicio").Value)
        Assert.Equal(4L, rs("eprIndDecisao").Value)
        Assert.Equal(2L, rs("eprIndDeposito").Value)
        Assert.Equal("SP", rs("eprUFVaraProcJud").Value)
        Assert.Equal("3509502", rs("eprCodMunicProcJud").Value)
        Assert.Equal(2L, rs("eprIndAutoriaProcJud").Value)
        Assert.Equal(7L, rs("eprIndMatProc").Value)
        Assert.Equal("4004", rs("eprCodSusp1").Value)
        Assert.Equal(90L, rs("eprIndDecisao1").Value)
        Assert.Equal(1L, rs("eprIndDeposito1").Value)
        ' A complete save raises no message.
        Assert.Empty(Mensagens)
    End Sub

    <Fact>
    Public Sub EnterOnAnUnknownUf_ShowsMessage24_AndSavingAnExistingNumberShowsError15()
        Dim f As f77ProcessoCadastroEdita = Novo()
        f.txUFVaraProcJud.Text = "XX"
        ' Enter on a state missing from CAD_MUNICIPIO shows this message.
        Tecla(f.txUFVaraProcJud, Keys.Enter)
        Assert.Equal("UF não cadastrada.", Mensagens.Last())

        ' Index 1 is branch 2, where this number already exists. The save fails with error 15, and
        ' the existing row's type stays 2.
        f.cbFilial.ListIndex = 1
        f.txNrProcesso.Text = "00012345620245030001"
        f.CRTBAR1.CR_ClicaBotao(CRToolBar80.crEnumTBBotoes.crTbSalvar)
        Assert.StartsWith("Erro 15", Mensagens.Last())
        Assert.Equal(2L, Linha()("eprTpProcesso").Value)
    End Sub

    <Fact>
    Public Sub OpenedProcess_ShowsItsFields_SavesChanges_AndCancelaRestores()
        Dim f As f77ProcessoCadastroEdita = Existente()
        Assert.Equal("00012345620245030001", f.txNrProcesso.Text)
        ' Stored type 2 comes back as the second option, and decisions 5 and 8 are shown as the
        ' zero-padded codes "05" and "08".
        Assert.True(f.opTpProcesso(1).Value)
        Assert.Equal("05", Strings.Left(f.cbIndDecisao.Text, 2))
        Assert.Equal("08", Strings.Left(f.cbIndDecisao1.Text, 2))
        Assert.True(f.opIndDeposito(1).Value)
        Assert.Equal("Primeira parte", f.txObservacao.Text)
        Assert.Equal("01/02/2024", f.txeDtInicio.FormattedText)
        ' With the caret at the start, typing "03" overwrites the day of the masked date.
        f.txeDtInicio.SelStart = 0
        Digita(f.txeDtInicio, "03")
        Assert.Equal("03/02/2024", f.txeDtInicio.FormattedText)

        f.txIdVaraProcJud.Text = "99"
        ' Cancel reloads the stored value 12 and discards the edit.
        f.CRTBAR1.CR_ClicaBotao(CRToolBar80.crEnumTBBotoes.crTbCancelar)
        Assert.Equal("12", f.txIdVaraProcJud.Text)

        f.txIdVaraProcJud.Text = "34"
        f.txeDtInicio.Text = "02/02/2024"
        ' Saving an opened process updates its row in place. Decision 5 is untouched, and the
        ' table still holds one row.
        f.CRTBAR1.CR_ClicaBotao(CRToolBar80.crEnumTBBotoes.crTbSalvar)
        Assert.Equal("34", Linha()("eprIdVaraProcJud").Value)
        Assert.Equal(New Date(2024, 2, 2), Linha()("eprDtInicio").Value)
        Assert.Equal(5L, Linha()("eprIndDecisao").Value)
        Assert.Equal(1, Conta("ESO_PROCESSO_ESOCIAL"))
    End Sub

    <Fact>
    Public Sub SavingAProcessDeletedMeanwhile_ShowsError45()
        Dim f As f77ProcessoCadastroEdita = Existente()
        ' The row disappears while the form is open. Saving then fails with error 45 and does not
        ' insert the row again.
        Sql("DELETE FROM ESO_PROCESSO_ESOCIAL")
        f.txIdVaraProcJud.Text = "34"
        f.CRTBAR1.CR_ClicaBotao(CRToolBar80.crEnumTBBotoes.crTbSalvar)
        Assert.StartsWith("Erro 45", Mensagens.Last())
        Assert.Equal(0, Conta("ESO_PROCESSO_ESOCIAL"))
    End Sub

    <Fact>
    Public Sub Exclui_DeletesTheProcessAfterConfirmation()
        Dim f As f77ProcessoCadastroEdita = Existente()
        ' Makes the record dirty first, so the delete runs on a changed form. Answering No leaves
        ' the row in place.
        f.cbIndDecisao.ListIndex = 0
        Resposta = MsgBoxResult.No
        f.CRTBAR1.CR_ClicaBotao(CRToolBar80.crEnumTBBotoes.crEnumTBBotaoExcluir)
        Assert.Equal(1, Conta("ESO_PROCESSO_ESOCIAL"))
        Resposta = MsgBoxResult.Yes
        ' Yes deletes the row and clears the form.
        f.CRTBAR1.CR_ClicaBotao(CRToolBar80.crEnumTBBotoes.crEnumTBBotaoExcluir)
        Assert.Equal("Confirma a exclusão?", Mensagens.Last())
        Assert.Equal(0, Conta("ESO_PROCESSO_ESOCIAL"))
        Assert.Equal("", f.txNrProcesso.Text)
    End Sub

    <Fact>
    Public Sub PickButtons_FillStateAndMunicipality()
        Dim f As f77ProcessoCadastroEdita = Novo()
        ' The Escolha hook receives the list's rows and returns the index to pick. For the state
        ' list, column 0 is the UF.
        CRPLst80.PL.Escolha = Function(linhas) linhas.FindIndex(Function(l) l(0) = "SP")
        f.cmdPList(0).PerformClick()
        Assert.Equal("SP", f.txUFVaraProcJud.Text)
        ' The municipality list is filtered by the chosen UF, so for SP it holds Campinas and
        ' Santos, and column 1 is the name.
        CRPLst80.PL.Escolha = Function(linhas)
                                  Assert.Equal(2, linhas.Count)
                                  Return linhas.FindIndex(Function(l) l(1) = "Santos")
                              End Function
        f.cmdPList(1).PerformClick()
        Assert.Equal("3548500", f.txeCodMunicProcJud.Text)
    End Sub

    <Fact>
    Public Sub ClosingWithChanges_YesSaves_NoClosesWithoutSaving()
        Dim f As f77ProcessoCadastroEdita = Existente()
        f.txIdVaraProcJud.Text = "56"
        ' Closing a changed form asks whether to save. With the default answer the change is saved
        ' and the form stays open.
        f.Close()
        Assert.Equal("Salva os dados?", Mensagens.Last())
        Assert.Equal("56", Linha()("eprIdVaraProcJud").Value)
        Assert.False(f.IsDisposed)

        f.txIdVaraProcJud.Text = "78"
        Resposta = MsgBoxResult.No
        ' Button 8 is called by its numeric value. Answering No closes and disposes the form
        ' without saving "78".
        f.CRTBAR1.CR_ClicaBotao(CType(8, CRToolBar80.crEnumTBBotoes))
        Assert.True(f.IsDisposed)
        Assert.Equal("56", Linha()("eprIdVaraProcJud").Value)
    End Sub
End Class
