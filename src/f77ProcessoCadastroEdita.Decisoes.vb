' Tracks user edits on the decision and deposit indicators, the subject combo and the disabled
' flag, and prepares a pick list of states or municipalities. Every change handler shares one
' rule: it does nothing while lfLoading or lfTbVz is set. Otherwise it moves lfModoEdicao to 2
' unless it is already 1, and sets the Save and Cancel buttons on CRTBAR1 to
' crTb_DisponivelSelecionado. cmdPlist_Click fills PL1 with the connection, the table expression,
' column titles, field names and ordering for the requested Index, and then calls PL1.Ativa. The
' municipality query reads txUFVaraProcJud to narrow the list to one state.
Partial Friend Class f77ProcessoCadastroEdita
    Inherits VBLibrary.VB6Form

    ''' <summary>
    ''' Marks the form as edited when the first decision indicator is clicked. The fifteen handlers
    ''' for cbIndDecisao2 to cbIndDecisao16 repeat this body exactly, so any change to the rule has
    ''' to be made in each of them.
    ''' </summary>
    Private Sub cbIndDecisao1_Click() Handles cbIndDecisao1.Click
        ' Both flags must be False for the click to count. If either is True, the handler returns
        ' before touching the edit mode or the toolbar, so both stay as they were.
        If lfLoading Or lfTbVz Then Exit Sub

        ' A mode of 1 is kept as it is, and the buttons are not touched. Any other value becomes
        ' 2, including a mode that is already 2. For example, 0 becomes 2 and the buttons are set,
        ' while 1 stays 1.
        If lfModoEdicao <> 1 Then
            lfModoEdicao = 2
            ' Save and Cancel always receive the same state together, so the user gets both
            ' choices at once whenever the mode is moved to 2.
            CRTBAR1.CR_SetBotao(crTbSalvar, crTb_DisponivelSelecionado)
            CRTBAR1.CR_SetBotao(crTbCancelar, crTb_DisponivelSelecionado)
        End If
    End Sub

    ''' <summary>
    ''' Same rule as the first decision indicator: the click is ignored under lfLoading or lfTbVz,
    ''' otherwise the mode becomes 2 unless it is 1, and Save and Cancel are set.
    ''' </summary>
    Private Sub cbIndDecisao2_Click() Handles cbIndDecisao2.Click
        If lfLoading Or lfTbVz Then Exit Sub

        If lfModoEdicao <> 1 Then
            lfModoEdicao = 2
            CRTBAR1.CR_SetBotao(crTbSalvar, crTb_DisponivelSelecionado)
            CRTBAR1.CR_SetBotao(crTbCancelar, crTb_DisponivelSelecionado)
        End If
    End Sub

    Private Sub cbIndDecisao3_Click() Handles cbIndDecisao3.Click
        If lfLoading Or lfTbVz Then Exit Sub

        If lfModoEdicao <> 1 Then
            lfModoEdicao = 2
            CRTBAR1.CR_SetBotao(crTbSalvar, crTb_DisponivelSelecionado)
            CRTBAR1.CR_SetBotao(crTbCancelar, crTb_DisponivelSelecionado)
        End If
    End Sub

    Private Sub cbIndDecisao4_Click() Handles cbIndDecisao4.Click
        If lfLoading Or lfTbVz Then Exit Sub

        If lfModoEdicao <> 1 Then
            lfModoEdicao = 2
            CRTBAR1.CR_SetBotao(crTbSalvar, crTb_DisponivelSelecionado)
            CRTBAR1.CR_SetBotao(crTbCancelar, crTb_DisponivelSelecionado)
        End If
    End Sub

    Private Sub cbIndDecisao5_Click() Handles cbIndDecisao5.Click
        If lfLoading Or lfTbVz Then Exit Sub

        If lfModoEdicao <> 1 Then
            lfModoEdicao = 2
            CRTBAR1.CR_SetBotao(crTbSalvar, crTb_DisponivelSelecionado)
            CRTBAR1.CR_SetBotao(crTbCancelar, crTb_DisponivelSelecionado)
        End If
    End Sub

    Private Sub cbIndDecisao6_Click() Handles cbIndDecisao6.Click
        If lfLoading Or lfTbVz Then Exit Sub

        If lfModoEdicao <> 1 Then
            lfModoEdicao = 2
            CRTBAR1.CR_SetBotao(crTbSalvar, crTb_DisponivelSelecionado)
            CRTBAR1.CR_SetBotao(crTbCancelar, crTb_DisponivelSelecionado)
        End If
    End Sub

    Private Sub cbIndDecisao7_Click() Handles cbIndDecisao7.Click
        If lfLoading Or lfTbVz Then Exit Sub

        If lfModoEdicao <> 1 Then
            lfModoEdicao = 2
            CRTBAR1.CR_SetBotao(crTbSalvar, crTb_DisponivelSelecionado)
            CRTBAR1.CR_SetBotao(crTbCancelar, crTb_DisponivelSelecionado)
        End If
    End Sub

    Private Sub cbIndDecisao8_Click() Handles cbIndDecisao8.Click
        If lfLoading Or lfTbVz Then Exit Sub

        If lfModoEdicao <> 1 Then
            lfModoEdicao = 2
            CRTBAR1.CR_SetBotao(crTbSalvar, crTb_DisponivelSelecionado)
            CRTBAR1.CR_SetBotao(crTbCancelar, crTb_DisponivelSelecionado)
        End If
    End Sub

    Private Sub cbIndDecisao9_Click() Handles cbIndDecisao9.Click
        If lfLoading Or lfTbVz Then Exit Sub

        If lfModoEdicao <> 1 Then
            lfModoEdicao = 2
            CRTBAR1.CR_SetBotao(crTbSalvar, crTb_DisponivelSelecionado)
            CRTBAR1.CR_SetBotao(crTbCancelar, crTb_DisponivelSelecionado)
        End If
    End Sub

    Private Sub cbIndDecisao10_Click() Handles cbIndDecisao10.Click
        If lfLoading Or lfTbVz Then Exit Sub

        If lfModoEdicao <> 1 Then
            lfModoEdicao = 2
            CRTBAR1.CR_SetBotao(crTbSalvar, crTb_DisponivelSelecionado)
            CRTBAR1.CR_SetBotao(crTbCancelar, crTb_DisponivelSelecionado)
        End If
    End Sub

    Private Sub cbIndDecisao11_Click() Handles cbIndDecisao11.Click
        If lfLoading Or lfTbVz Then Exit Sub

        If lfModoEdicao <> 1 Then
            lfModoEdicao = 2
            CRTBAR1.CR_SetBotao(crTbSalvar, crTb_DisponivelSelecionado)
            CRTBAR1.CR_SetBotao(crTbCancelar, crTb_DisponivelSelecionado)
        End If
    End Sub

    Private Sub cbIndDecisao12_Click() Handles cbIndDecisao12.Click
        If lfLoading Or lfTbVz Then Exit Sub

        If lfModoEdicao <> 1 Then
            lfModoEdicao = 2
            CRTBAR1.CR_SetBotao(crTbSalvar, crTb_DisponivelSelecionado)
            CRTBAR1.CR_SetBotao(crTbCancelar, crTb_DisponivelSelecionado)
        End If

    End Sub

    Private Sub cbIndDecisao13_Click() Handles cbIndDecisao13.Click
        If lfLoading Or lfTbVz Then Exit Sub

        If lfModoEdicao <> 1 Then
            lfModoEdicao = 2
            CRTBAR1.CR_SetBotao(crTbSalvar, crTb_DisponivelSelecionado)
            CRTBAR1.CR_SetBotao(crTbCancelar, crTb_DisponivelSelecionado)
        End If

    End Sub

    Private Sub cbIndDecisao14_Click() Handles cbIndDecisao14.Click
        If lfLoading Or lfTbVz Then Exit Sub

        If lfModoEdicao <> 1 Then
            lfModoEdicao = 2
            CRTBAR1.CR_SetBotao(crTbSalvar, crTb_DisponivelSelecionado)
            CRTBAR1.CR_SetBotao(crTbCancelar, crTb_DisponivelSelecionado)
        End If

    End Sub

    Private Sub cbIndDecisao15_Click() Handles cbIndDecisao15.Click
        If lfLoading Or lfTbVz Then Exit Sub

        If lfModoEdicao <> 1 Then
            lfModoEdicao = 2
            CRTBAR1.CR_SetBotao(crTbSalvar, crTb_DisponivelSelecionado)
            CRTBAR1.CR_SetBotao(crTbCancelar, crTb_DisponivelSelecionado)
        End If
    End Sub

    Private Sub cbIndDecisao16_Click() Handles cbIndDecisao16.Click
        If lfLoading Or lfTbVz Then Exit Sub

        If lfModoEdicao <> 1 Then
            lfModoEdicao = 2
            CRTBAR1.CR_SetBotao(crTbSalvar, crTb_DisponivelSelecionado)
            CRTBAR1.CR_SetBotao(crTbCancelar, crTb_DisponivelSelecionado)
        End If
    End Sub

    ''' <summary>
    ''' The subject combo follows the same edit rule, so picking another item affects the mode and
    ''' toolbar exactly like a checkbox click.
    ''' </summary>
    Private Sub cboMateria_Click() Handles cboMateria.Click
        If lfLoading Or lfTbVz Then Exit Sub

        If lfModoEdicao <> 1 Then
            lfModoEdicao = 2
            CRTBAR1.CR_SetBotao(crTbSalvar, crTb_DisponivelSelecionado)
            CRTBAR1.CR_SetBotao(crTbCancelar, crTb_DisponivelSelecionado)
        End If
    End Sub

    ''' <summary>
    ''' Prepares and opens the PL1 pick list for the lookup chosen by Index: 0 lists states and 1
    ''' lists municipalities. Any other Index matches no Case, so Ativa runs with only the
    ''' connection, class and Indice assigned by this call.
    ''' </summary>
    Private Sub cmdPlist_Click(ByRef Index As Short)
        ' Starts empty and is built up only in the municipality branches, then copied to PL1.Sql.
        Dim lsSql As String = ""

        ' The hourglass stays until PL1.Ativa returns, because the default pointer is restored
        ' only as the last step.
        Me.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbHourglass

        ' Connection and class are read from CR77LibLogin.HSIS on each call, so the pick list uses
        ' the session values current at that moment.
        PL1.DBConexao = CR77LibLogin.HSIS.BDConexao
        PL1.DBClasse = CR77LibLogin.HSIS.BDClasse
        ' Indice is assigned before the Select, so it is set even for an Index that no Case
        ' handles.
        PL1.Indice = Index
        Select Case Index
            Case 0
                ' For states, the table name alone is given as Sql, with the code-type pick list
                ' and no column titles, fields or ordering set here.
                PL1.Tipo = CRPLst80.crEnumTipoPickList.crTipoPLCod
                PL1.Titulo = "Estados"
                PL1.Sql = "ESTADO"
            Case 1
                ' iMunicipioCorreios picks the source table: False reads CAD_MUNICIPIO and True
                ' reads CAD_END_LOCALIDADE. Both branches show the same three column titles but
                ' map them to different field names.
                If iMunicipioCorreios = False Then
                    PL1.Tipo = CRPLst80.crEnumTipoPickList.crTipoPLDesc
                    PL1.Titulo = "Municípios"
                    PL1.TituloCol1 = "Estado"
                    PL1.TituloCol2 = "Denominação"
                    PL1.TituloCol3 = "Cód.Municipio"
                    lsSql = "CAD_MUNICIPIO"
                    ' An empty UF text adds no condition, so every row of CAD_MUNICIPIO is
                    ' offered.
                    If txUFVaraProcJud.Text <> "" Then
                        ' Single quotes in the typed UF are doubled so they stay inside the string
                        ' literal. For UF SP the expression becomes CAD_MUNICIPIO WHERE Estado =
                        ' 'SP'.
                        lsSql = lsSql & " WHERE Estado = '" & Replace(txUFVaraProcJud.Text, "'", "''") & "'"
                    End If
                    PL1.Sql = lsSql
                    PL1.Campo1 = "Estado"
                    PL1.Campo2 = "Denominacao"
                    PL1.Campo3 = "CodMunIBGE"
                    ' Rows are ordered by state and then by name, matching Campo1 and Campo2.
                    PL1.SqlOrdAlfa = "ORDER BY Estado, Denominacao ASC"
                Else
                    PL1.Tipo = CRPLst80.crEnumTipoPickList.crTipoPLDesc
                    PL1.Titulo = "Municípios"
                    PL1.TituloCol1 = "Estado"
                    PL1.TituloCol2 = "Denominação"
                    PL1.TituloCol3 = "Cód.Municipio"
                    lsSql = "CAD_END_LOCALIDADE"
                    ' This table is first restricted to rows with LOC_IN_TIPO_LOC = 'M', so the UF
                    ' condition below is joined with AND rather than WHERE.
                    lsSql = lsSql & " WHERE LOC_IN_TIPO_LOC = 'M'"
                    If txUFVaraProcJud.Text <> "" Then
                        ' With UF SP the full expression is CAD_END_LOCALIDADE WHERE
                        ' LOC_IN_TIPO_LOC = 'M' AND UFE_SG = 'SP'. Quotes are doubled as in the
                        ' other branch, and an empty UF leaves only the type filter.
                        lsSql = lsSql & " AND UFE_SG = '" & Replace(txUFVaraProcJud.Text, "'", "''") & "'"
                    End If
                    PL1.Sql = lsSql
                    PL1.Campo1 = "UFE_SG"
                    PL1.Campo2 = "LOC_NO"
                    ' MUN_NU fills the third column, which carries the same Cód.Municipio title
                    ' that CodMunIBGE has in the other branch.
                    PL1.Campo3 = "MUN_NU"
                    PL1.SqlOrdAlfa = "ORDER BY UFE_SG, LOC_NO ASC"
                End If

        End Select
        ' Ativa is called only after every property for the chosen Index has been assigned.
        PL1.Ativa()
        Me.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault

    End Sub

#Region "Depósitos"

    ''' <summary>
    ''' The deposit indicators 1 to 16 use the same edit rule as the decision indicators: the click
    ''' is ignored while lfLoading or lfTbVz is set, otherwise the mode becomes 2 unless it is 1,
    ''' and Save and Cancel are set.
    ''' </summary>
    Private Sub chkIndDeposito1_Click() Handles chkIndDeposito1.Click
        If lfLoading Or lfTbVz Then Exit Sub

        If lfModoEdicao <> 1 Then
            lfModoEdicao = 2
            CRTBAR1.CR_SetBotao(crTbSalvar, crTb_DisponivelSelecionado)
            CRTBAR1.CR_SetBotao(crTbCancelar, crTb_DisponivelSelecionado)
        End If
    End Sub

    Private Sub chkIndDeposito2_Click() Handles chkIndDeposito2.Click
        If lfLoading Or lfTbVz Then Exit Sub

        If lfModoEdicao <> 1 Then
            lfModoEdicao = 2
            CRTBAR1.CR_SetBotao(crTbSalvar, crTb_DisponivelSelecionado)
            CRTBAR1.CR_SetBotao(crTbCancelar, crTb_DisponivelSelecionado)
        End If
    End Sub

    Private Sub chkIndDeposito3_Click() Handles chkIndDeposito3.Click
        If lfLoading Or lfTbVz Then Exit Sub

        If lfModoEdicao <> 1 Then
            lfModoEdicao = 2
            CRTBAR1.CR_SetBotao(crTbSalvar, crTb_DisponivelSelecionado)
            CRTBAR1.CR_SetBotao(crTbCancelar, crTb_DisponivelSelecionado)
        End If
    End Sub

    Private Sub chkIndDeposito4_Click() Handles chkIndDeposito4.Click
        If lfLoading Or lfTbVz Then Exit Sub

        If lfModoEdicao <> 1 Then
            lfModoEdicao = 2
            CRTBAR1.CR_SetBotao(crTbSalvar, crTb_DisponivelSelecionado)
            CRTBAR1.CR_SetBotao(crTbCancelar, crTb_DisponivelSelecionado)
        End If
    End Sub

    Private Sub chkIndDeposito5_Click() Handles chkIndDeposito5.Click
        If lfLoading Or lfTbVz Then Exit Sub

        If lfModoEdicao <> 1 Then
            lfModoEdicao = 2
            CRTBAR1.CR_SetBotao(crTbSalvar, crTb_DisponivelSelecionado)
            CRTBAR1.CR_SetBotao(crTbCancelar, crTb_DisponivelSelecionado)
        End If
    End Sub

    Private Sub chkIndDeposito6_Click() Handles chkIndDeposito6.Click
        If lfLoading Or lfTbVz Then Exit Sub

        If lfModoEdicao <> 1 Then
            lfModoEdicao = 2
            CRTBAR1.CR_SetBotao(crTbSalvar, crTb_DisponivelSelecionado)
            CRTBAR1.CR_SetBotao(crTbCancelar, crTb_DisponivelSelecionado)
        End If
    End Sub

    Private Sub chkIndDeposito7_Click() Handles chkIndDeposito7.Click
        If lfLoading Or lfTbVz Then Exit Sub

        If lfModoEdicao <> 1 Then
            lfModoEdicao = 2
            CRTBAR1.CR_SetBotao(crTbSalvar, crTb_DisponivelSelecionado)
            CRTBAR1.CR_SetBotao(crTbCancelar, crTb_DisponivelSelecionado)
        End If
    End Sub

    Private Sub chkIndDeposito8_Click() Handles chkIndDeposito8.Click
        If lfLoading Or lfTbVz Then Exit Sub

        If lfModoEdicao <> 1 Then
            lfModoEdicao = 2
            CRTBAR1.CR_SetBotao(crTbSalvar, crTb_DisponivelSelecionado)
            CRTBAR1.CR_SetBotao(crTbCancelar, crTb_DisponivelSelecionado)
        End If
    End Sub

    Private Sub chkIndDeposito9_Click() Handles chkIndDeposito9.Click
        If lfLoading Or lfTbVz Then Exit Sub

        If lfModoEdicao <> 1 Then
            lfModoEdicao = 2
            CRTBAR1.CR_SetBotao(crTbSalvar, crTb_DisponivelSelecionado)
            CRTBAR1.CR_SetBotao(crTbCancelar, crTb_DisponivelSelecionado)
        End If
    End Sub

    Private Sub chkIndDeposito10_Click() Handles chkIndDeposito10.Click
        If lfLoading Or lfTbVz Then Exit Sub

        If lfModoEdicao <> 1 Then
            lfModoEdicao = 2
            CRTBAR1.CR_SetBotao(crTbSalvar, crTb_DisponivelSelecionado)
            CRTBAR1.CR_SetBotao(crTbCancelar, crTb_DisponivelSelecionado)
        End If
    End Sub

    Private Sub chkIndDeposito11_Click() Handles chkIndDeposito11.Click
        If lfLoading Or lfTbVz Then Exit Sub

        If lfModoEdicao <> 1 Then
            lfModoEdicao = 2
            CRTBAR1.CR_SetBotao(crTbSalvar, crTb_DisponivelSelecionado)
            CRTBAR1.CR_SetBotao(crTbCancelar, crTb_DisponivelSelecionado)
        End If
    End Sub

    Private Sub chkIndDeposito12_Click() Handles chkIndDeposito12.Click
        If lfLoading Or lfTbVz Then Exit Sub

        If lfModoEdicao <> 1 Then
            lfModoEdicao = 2
            CRTBAR1.CR_SetBotao(crTbSalvar, crTb_DisponivelSelecionado)
            CRTBAR1.CR_SetBotao(crTbCancelar, crTb_DisponivelSelecionado)
        End If
    End Sub

    Private Sub chkIndDeposito13_Click() Handles chkIndDeposito13.Click
        If lfLoading Or lfTbVz Then Exit Sub

        If lfModoEdicao <> 1 Then
            lfModoEdicao = 2
            CRTBAR1.CR_SetBotao(crTbSalvar, crTb_DisponivelSelecionado)
            CRTBAR1.CR_SetBotao(crTbCancelar, crTb_DisponivelSelecionado)
        End If
    End Sub

    Private Sub chkIndDeposito14_Click() Handles chkIndDeposito14.Click
        If lfLoading Or lfTbVz Then Exit Sub

        If lfModoEdicao <> 1 Then
            lfModoEdicao = 2
            CRTBAR1.CR_SetBotao(crTbSalvar, crTb_DisponivelSelecionado)
            CRTBAR1.CR_SetBotao(crTbCancelar, crTb_DisponivelSelecionado)
        End If
    End Sub

    Private Sub chkIndDeposito15_Click() Handles chkIndDeposito15.Click
        If lfLoading Or lfTbVz Then Exit Sub

        If lfModoEdicao <> 1 Then
            lfModoEdicao = 2
            CRTBAR1.CR_SetBotao(crTbSalvar, crTb_DisponivelSelecionado)
            CRTBAR1.CR_SetBotao(crTbCancelar, crTb_DisponivelSelecionado)
        End If
    End Sub

    Private Sub chkIndDeposito16_Click() Handles chkIndDeposito16.Click
        If lfLoading Or lfTbVz Then Exit Sub

        If lfModoEdicao <> 1 Then
            lfModoEdicao = 2
            CRTBAR1.CR_SetBotao(crTbSalvar, crTb_DisponivelSelecionado)
            CRTBAR1.CR_SetBotao(crTbCancelar, crTb_DisponivelSelecionado)
        End If
    End Sub

#End Region

    ''' <summary>
    ''' The disabled flag is handled as an ordinary edit, so toggling it changes the mode and the
    ''' Save and Cancel buttons under the same rule as the indicator checkboxes.
    ''' </summary>
    Private Sub chkDesabilitado_Click() Handles chkDesabilitado.Click
        If lfLoading Or lfTbVz Then Exit Sub

        If lfModoEdicao <> 1 Then
            lfModoEdicao = 2
            CRTBAR1.CR_SetBotao(crTbSalvar, crTb_DisponivelSelecionado)
            CRTBAR1.CR_SetBotao(crTbCancelar, crTb_DisponivelSelecionado)
        End If


    End Sub
End Class
