' Handles the toolbar commands and the F4 key for a form that edits and deletes benefit events
' S-2410, S-2416, S-2420 and S-2418. mTipoAlteracao picks the matching record object. Each save or
' delete first loads that object's key from the selected GridHeader row, or, for a
' whole-generation delete, from lstLista and txeCompet. It then calls the object's Salva or Exclui
' and checks Retorno. On success it writes an audit line, presses the print toolbar button and
' refreshes the list and grid. The iExclGeracao flag, shared with the rest of the form, decides
' whether a delete covers one row or a whole generation.
Imports CR_IntegraSoc_S.Esocial
Partial Friend Class f77EsoS2410BeneficiosPrevid
    Inherits VBLibrary.VB6Form

    ''' <summary>
    ''' Dispatches on the clicked button's Key. Any runtime error jumps to Erro, is shown by
    ''' oErr.CR_ExibeErros and then resumes at sai, so the mouse pointer is always reset. The
    ''' privilege checks exit directly, before the pointer is changed.
    ''' </summary>
    Private Sub CRTBAR1_Clicado(ByVal Button As Object) Handles CRTBAR1.Clicado
        On Error GoTo Erro
        ' A Key that matches no Case does nothing and falls through to sai.
        Select Case Button.Key
            Case "SAI"
                ' Exits before sai, so the mouse pointer is not touched when the form unloads.
                VBLibrary.VB6Methods.Unload6(Me)
                Exit Sub
            Case "EDITA"
                ' Editing unlocks the fields, sets the toolbar state and switches to the second
                ' tab. Clearing iExclGeracao here makes a later EXCLUI act on the selected row,
                ' not on a whole generation.
                sBloqueiaCampos(False)
                CRTBAR1.CR_SetBarra("2211100")
                iExclGeracao = False
                SSTab1.Tab = 1
            Case "CANCELA"
                ' Cancel clears and relocks the fields and returns to the first tab, discarding
                ' any unsaved edits.
                sLimpaCampos()
                sBloqueiaCampos(True)
                SSTab1.Tab = 0
                CRTBAR1.CR_SetBarra("2222200")
            Case "SALVA"
                ' Without the alteration privilege the save stops here and nothing is written.
                If Not CR_f76ChecaUsrPriv(lsUsrPrivInd, CRSegMgr80.crEnumPrivilegios.crPrivAlteracao, 0) Then
                    Exit Sub
                End If
                ' mTipoAlteracao selects the event object: 1 is S-2410, 2 is S-2416, 3 is S-2420,
                ' and any other value falls to S-2418 in the final Else. The four branches differ
                ' only in the object, the grid columns for tpBenef and nrBenef, and the audit
                ' text.
                If mTipoAlteracao = 1 Then
                    With oEsoS2410BnPrv
                        ' The key comes from the grid row selected by RowSel, so a row must be
                        ' selected before saving; the column positions must match how the grid is
                        ' built.
                        .DataGeracao = GridHeader.TextMatrix(GridHeader.RowSel, 1)
                        .HoraGeracao = GridHeader.TextMatrix(GridHeader.RowSel, 2)
                        .CodEmpresa = GridHeader.TextMatrix(GridHeader.RowSel, 3)
                        ' Keeps the first four and the last two characters of column 4, dropping
                        ' whatever sits between them. For example, a seven-character value
                        ' "YYYY/MM" becomes the six-character "YYYYMM".
                        .Competencia = Strings.Left(GridHeader.TextMatrix(GridHeader.RowSel, 4), 4) & Strings.Right(GridHeader.TextMatrix(GridHeader.RowSel, 4), 2)
                        .NroFilial = GridHeader.TextMatrix(GridHeader.RowSel, 5)
                        .chvIdentificacao = GridHeader.TextMatrix(GridHeader.RowSel, 10)
                        ' For S-2410 the benefit type and number sit in columns 32 and 30. The
                        ' other three events read them from columns 29 and 27.
                        .tpBenef = GridHeader.TextMatrix(GridHeader.RowSel, 32)
                        .nrBenef = GridHeader.TextMatrix(GridHeader.RowSel, 30)
                        ' txCampo indexes 0, 1, 8 and 9 supply the export indicator, exported
                        ' flag, rectification indicator and receipt number.
                        .IndExportacao = txCampo(0).Text
                        .Exportado = txCampo(1).Text
                        .indRetificacao = txCampo(8).Text
                        .nrRecibo = txCampo(9).Text
                        ' BuscaChave runs after the key fields are set, because it works from
                        ' them.
                        .BuscaChave()
                        ' Exportado is assigned again after BuscaChave, so the saved value is the
                        ' one in txCampo(1), whatever BuscaChave left in the property.
                        .Exportado = txCampo(1).Text
                        .Salva(2)
                        ' Retorno 0 means success. Only then is the audit line written, the search
                        ' rerun through CmdBusca_Click and the print button pressed; on any other
                        ' value the form is left as it is.
                        If .Retorno = 0 Then
                            oAudit.CR_Registra("S-2410 Cad. Benefícios Previdenciários/Início/Data-Hora " & .DataGeracao & "-" & .HoraGeracao & " /Empresa " & .CodEmpresa & " /Filial " & .NroFilial & " /CPF: " & .cpfTrab)
                            CmdBusca_Click()
                            CRTBAR1.CR_ClicaBotao(CRToolBar80.crEnumTBBotoes.crBotImprimir)
                        End If

                    End With
                ElseIf mTipoAlteracao = 2 Then
                    With oEsoS2416BnPrv
                        ' Same save sequence as the S-2410 branch, but tpBenef and nrBenef come
                        ' from columns 29 and 27.
                        .DataGeracao = GridHeader.TextMatrix(GridHeader.RowSel, 1)
                        .HoraGeracao = GridHeader.TextMatrix(GridHeader.RowSel, 2)
                        .CodEmpresa = GridHeader.TextMatrix(GridHeader.RowSel, 3)
                        .Competencia = Strings.Left(GridHeader.TextMatrix(GridHeader.RowSel, 4), 4) & Strings.Right(GridHeader.TextMatrix(GridHeader.RowSel, 4), 2)
                        .NroFilial = GridHeader.TextMatrix(GridHeader.RowSel, 5)
                        .chvIdentificacao = GridHeader.TextMatrix(GridHeader.RowSel, 10)
                        .tpBenef = GridHeader.TextMatrix(GridHeader.RowSel, 29)
                        .nrBenef = GridHeader.TextMatrix(GridHeader.RowSel, 27)
                        .IndExportacao = txCampo(0).Text
                        .Exportado = txCampo(1).Text
                        .indRetificacao = txCampo(8).Text
                        .nrRecibo = txCampo(9).Text
                        .BuscaChave()
                        .Exportado = txCampo(1).Text
                        .Salva(2)
                        If .Retorno = 0 Then
                            oAudit.CR_Registra("S-2416 Cad. Benefícios Previdenciários/Alteração/Data-Hora " & .DataGeracao & "-" & .HoraGeracao & " /Empresa " & .CodEmpresa & " /Filial " & .NroFilial & " /CPF: " & .cpfTrab)
                            CmdBusca_Click()
                            CRTBAR1.CR_ClicaBotao(CRToolBar80.crEnumTBBotoes.crBotImprimir)
                        End If

                    End With
                ElseIf mTipoAlteracao = 3 Then
                    With oEsoS2420BnPrv
                        ' Same save sequence as the S-2416 branch, using the S-2420 object and
                        ' audit text.
                        .DataGeracao = GridHeader.TextMatrix(GridHeader.RowSel, 1)
                        .HoraGeracao = GridHeader.TextMatrix(GridHeader.RowSel, 2)
                        .CodEmpresa = GridHeader.TextMatrix(GridHeader.RowSel, 3)
                        .Competencia = Strings.Left(GridHeader.TextMatrix(GridHeader.RowSel, 4), 4) & Strings.Right(GridHeader.TextMatrix(GridHeader.RowSel, 4), 2)
                        .NroFilial = GridHeader.TextMatrix(GridHeader.RowSel, 5)
                        .chvIdentificacao = GridHeader.TextMatrix(GridHeader.RowSel, 10)
                        .tpBenef = GridHeader.TextMatrix(GridHeader.RowSel, 29)
                        .nrBenef = GridHeader.TextMatrix(GridHeader.RowSel, 27)
                        .IndExportacao = txCampo(0).Text
                        .Exportado = txCampo(1).Text
                        .indRetificacao = txCampo(8).Text
                        .nrRecibo = txCampo(9).Text
                        .BuscaChave()
                        .Exportado = txCampo(1).Text
                        .Salva(2)
                        If .Retorno = 0 Then
                            oAudit.CR_Registra("S-2420 Cad. Benefícios Previdenciários/Término/Data-Hora " & .DataGeracao & "-" & .HoraGeracao & " /Empresa " & .CodEmpresa & " /Filial " & .NroFilial & " /CPF: " & .cpfTrab)
                            CmdBusca_Click()
                            CRTBAR1.CR_ClicaBotao(CRToolBar80.crEnumTBBotoes.crBotImprimir)
                        End If

                    End With
                Else
                    With oEsoS2418BnPrv
                        ' Reached for any mTipoAlteracao other than 1, 2 or 3, so an unexpected
                        ' value saves through the S-2418 object.
                        .DataGeracao = GridHeader.TextMatrix(GridHeader.RowSel, 1)
                        .HoraGeracao = GridHeader.TextMatrix(GridHeader.RowSel, 2)
                        .CodEmpresa = GridHeader.TextMatrix(GridHeader.RowSel, 3)
                        .Competencia = Strings.Left(GridHeader.TextMatrix(GridHeader.RowSel, 4), 4) & Strings.Right(GridHeader.TextMatrix(GridHeader.RowSel, 4), 2)
                        .NroFilial = GridHeader.TextMatrix(GridHeader.RowSel, 5)
                        .chvIdentificacao = GridHeader.TextMatrix(GridHeader.RowSel, 10)
                        .tpBenef = GridHeader.TextMatrix(GridHeader.RowSel, 29)
                        .nrBenef = GridHeader.TextMatrix(GridHeader.RowSel, 27)
                        .IndExportacao = txCampo(0).Text
                        .Exportado = txCampo(1).Text
                        .indRetificacao = txCampo(8).Text
                        .nrRecibo = txCampo(9).Text
                        .BuscaChave()
                        .Exportado = txCampo(1).Text
                        .Salva(2)
                        If .Retorno = 0 Then
                            oAudit.CR_Registra("S-2418 Cad. Benefícios Previdenciários/Reativação/Data-Hora " & .DataGeracao & "-" & .HoraGeracao & " /Empresa " & .CodEmpresa & " /Filial " & .NroFilial & " /CPF: " & .cpfTrab)
                            CmdBusca_Click()
                            CRTBAR1.CR_ClicaBotao(CRToolBar80.crEnumTBBotoes.crBotImprimir)
                        End If

                    End With
                End If
            Case "EXCLUI"
                ' Without the delete privilege the command stops here.
                If Not CR_f76ChecaUsrPriv(lsUsrPrivInd, CRSegMgr80.crEnumPrivilegios.crPrivExclusao, 0) Then
                    Exit Sub
                End If
                ' Asks for confirmation. A whole-generation delete shows its own message with No
                ' as the default button. A single-row delete uses a stock message from oErr. Any
                ' answer other than Yes goes to sai without deleting.
                If iExclGeracao Then
                    ' Characters 1–10 of the list entry are shown as the date and characters 14–21
                    ' as the time; characters 11–13 are skipped.
                    If VBLibrary.VB6Methods.MsgBox6(" Você confirma a exclusão de toda geração Data: " & Strings.Left(lstLista.Text, 10) & "  Hora: " & Mid(lstLista.Text, 14, 8), vbYesNo + vbDefaultButton2 + vbQuestion, "Exclusão") <> vbYes Then
                        GoTo sai
                    End If
                ElseIf oErr.CR_Msg(12, 292, "Exclusão") <> vbYes Then
                    GoTo sai
                End If
                ' The wait cursor stays on until sai resets it, including after errors.
                Me.MousePointer = 11
                If mTipoAlteracao = 1 Then
                    With oEsoS2410BnPrv
                        If iExclGeracao Then
                            ' A batch delete keys only on date, time, the session company and the competence.
                            ' NroFilial 0 and an empty chvIdentificacao are sent instead of a
                            ' single row's branch and key.
                            .DataGeracao = Strings.Left(lstLista.Text, 10)
                            .HoraGeracao = Mid(lstLista.Text, 14, 8)
                            .CodEmpresa = HSIS.CodEmpresa
                            ' CInt throws if txeCompet does not hold a number; the error handler
                            ' then shows it and no delete is attempted.
                            .Competencia = CInt(CRLib80.CRBiblioteca.GetTextBoxValue(txeCompet))
                            .NroFilial = 0
                            .chvIdentificacao = ""
                        Else
                            .DataGeracao = GridHeader.TextMatrix(GridHeader.RowSel, 1)
                            .HoraGeracao = GridHeader.TextMatrix(GridHeader.RowSel, 2)
                            .CodEmpresa = GridHeader.TextMatrix(GridHeader.RowSel, 3)
                            .Competencia = Strings.Left(GridHeader.TextMatrix(GridHeader.RowSel, 4), 4) & Strings.Right(GridHeader.TextMatrix(GridHeader.RowSel, 4), 2)
                            .NroFilial = GridHeader.TextMatrix(GridHeader.RowSel, 5)
                            .chvIdentificacao = GridHeader.TextMatrix(GridHeader.RowSel, 10)
                            .tpBenef = GridHeader.TextMatrix(GridHeader.RowSel, 32)
                            .nrBenef = GridHeader.TextMatrix(GridHeader.RowSel, 30)
                        End If
                        ' Exclui deletes using whichever key was loaded above.
                        .Exclui()
                        ' On success the audit line is written, print is pressed, the fields are
                        ' cleared and the grid is rebuilt.
                        If .Retorno = 0 Then
                            oAudit.CR_Registra("S-2410 Cad. Benefícios Previdenciários/Exclui/Data-Hora " & .DataGeracao & "-" & .HoraGeracao & " /Empresa " & .CodEmpresa & " /Filial " & .NroFilial & " /CPF: " & .cpfTrab)
                            CRTBAR1.CR_ClicaBotao(CRToolBar80.crEnumTBBotoes.crBotImprimir)
                            sLimpaCampos()
                            sMontaGrid()
                        End If
                    End With
                ElseIf mTipoAlteracao = 2 Then
                    With oEsoS2416BnPrv
                        ' Same batch key as in the S-2410 branch: list date and time, session
                        ' company, competence from txeCompet, branch 0 and an empty key.
                        If iExclGeracao Then
                            .DataGeracao = Strings.Left(lstLista.Text, 10)
                            .HoraGeracao = Mid(lstLista.Text, 14, 8)
                            .CodEmpresa = HSIS.CodEmpresa
                            .Competencia = CInt(CRLib80.CRBiblioteca.GetTextBoxValue(txeCompet))
                            .NroFilial = 0
                            .chvIdentificacao = ""
                        Else
                            .DataGeracao = GridHeader.TextMatrix(GridHeader.RowSel, 1)
                            .HoraGeracao = GridHeader.TextMatrix(GridHeader.RowSel, 2)
                            .CodEmpresa = GridHeader.TextMatrix(GridHeader.RowSel, 3)
                            .Competencia = Strings.Left(GridHeader.TextMatrix(GridHeader.RowSel, 4), 4) & Strings.Right(GridHeader.TextMatrix(GridHeader.RowSel, 4), 2)
                            .NroFilial = GridHeader.TextMatrix(GridHeader.RowSel, 5)
                            .chvIdentificacao = GridHeader.TextMatrix(GridHeader.RowSel, 10)
                            ' Single-row deletes for S-2416 read tpBenef and nrBenef from columns
                            ' 29 and 27, as the save does.
                            .tpBenef = GridHeader.TextMatrix(GridHeader.RowSel, 29)
                            .nrBenef = GridHeader.TextMatrix(GridHeader.RowSel, 27)
                        End If

                        .Exclui()
                        If .Retorno = 0 Then
                            oAudit.CR_Registra("S-2416 Cad. Benefícios Previdenciários/Exclui/Data-Hora " & .DataGeracao & "-" & .HoraGeracao & " /Empresa " & .CodEmpresa & " /Filial " & .NroFilial & " /CPF: " & .cpfTrab)
                            CRTBAR1.CR_ClicaBotao(CRToolBar80.crEnumTBBotoes.crBotImprimir)
                            sLimpaCampos()
                            sMontaGrid()
                        End If
                    End With
                ElseIf mTipoAlteracao = 3 Then
                    With oEsoS2420BnPrv
                        ' Batch key built the same way as in the other branches.
                        If iExclGeracao Then
                            .DataGeracao = Strings.Left(lstLista.Text, 10)
                            .HoraGeracao = Mid(lstLista.Text, 14, 8)
                            .CodEmpresa = HSIS.CodEmpresa
                            .Competencia = CInt(CRLib80.CRBiblioteca.GetTextBoxValue(txeCompet))
                            .NroFilial = 0
                            .chvIdentificacao = ""
                        Else
                            .DataGeracao = GridHeader.TextMatrix(GridHeader.RowSel, 1)
                            .HoraGeracao = GridHeader.TextMatrix(GridHeader.RowSel, 2)
                            .CodEmpresa = GridHeader.TextMatrix(GridHeader.RowSel, 3)
                            .Competencia = Strings.Left(GridHeader.TextMatrix(GridHeader.RowSel, 4), 4) & Strings.Right(GridHeader.TextMatrix(GridHeader.RowSel, 4), 2)
                            .NroFilial = GridHeader.TextMatrix(GridHeader.RowSel, 5)
                            .chvIdentificacao = GridHeader.TextMatrix(GridHeader.RowSel, 10)
                            .tpBenef = GridHeader.TextMatrix(GridHeader.RowSel, 29)
                            .nrBenef = GridHeader.TextMatrix(GridHeader.RowSel, 27)
                        End If
                        .Exclui()
                        If .Retorno = 0 Then
                            oAudit.CR_Registra("S-2420 Cad. Benefícios Previdenciários/Exclui/Data-Hora " & .DataGeracao & "-" & .HoraGeracao & " /Empresa " & .CodEmpresa & " /Filial " & .NroFilial & " /CPF: " & .cpfTrab)
                            CRTBAR1.CR_ClicaBotao(CRToolBar80.crEnumTBBotoes.crBotImprimir)
                            sLimpaCampos()
                            sMontaGrid()
                        End If
                    End With
                Else
                    With oEsoS2418BnPrv
                        ' Fallback branch for any other mTipoAlteracao, deleting through the
                        ' S-2418 object.
                        If iExclGeracao Then
                            .DataGeracao = Strings.Left(lstLista.Text, 10)
                            .HoraGeracao = Mid(lstLista.Text, 14, 8)
                            .CodEmpresa = HSIS.CodEmpresa
                            .Competencia = CInt(CRLib80.CRBiblioteca.GetTextBoxValue(txeCompet))
                            .NroFilial = 0
                            .chvIdentificacao = ""
                        Else
                            .DataGeracao = GridHeader.TextMatrix(GridHeader.RowSel, 1)
                            .HoraGeracao = GridHeader.TextMatrix(GridHeader.RowSel, 2)
                            .CodEmpresa = GridHeader.TextMatrix(GridHeader.RowSel, 3)
                            .Competencia = Strings.Left(GridHeader.TextMatrix(GridHeader.RowSel, 4), 4) & Strings.Right(GridHeader.TextMatrix(GridHeader.RowSel, 4), 2)
                            .NroFilial = GridHeader.TextMatrix(GridHeader.RowSel, 5)
                            .chvIdentificacao = GridHeader.TextMatrix(GridHeader.RowSel, 10)
                            .tpBenef = GridHeader.TextMatrix(GridHeader.RowSel, 29)
                            .nrBenef = GridHeader.TextMatrix(GridHeader.RowSel, 27)
                        End If
                        .Exclui()
                        If .Retorno = 0 Then
                            oAudit.CR_Registra("S-2418 Cad. Benefícios Previdenciários/Exclui/Data-Hora " & .DataGeracao & "-" & .HoraGeracao & " /Empresa " & .CodEmpresa & " /Filial " & .NroFilial & " /CPF: " & .cpfTrab)
                            CRTBAR1.CR_ClicaBotao(CRToolBar80.crEnumTBBotoes.crBotImprimir)
                            sLimpaCampos()
                            sMontaGrid()
                        End If
                    End With
                End If
                ' After a batch delete the list of generations is reloaded and the flag is
                ' cleared, so the next delete is single-row again, and the grid is rebuilt. After
                ' a single-row delete the search is rerun instead. Both paths run even when Exclui
                ' returned a nonzero Retorno.
                If iExclGeracao Then
                    sCarregaLista()
                    iExclGeracao = False
                    sMontaGrid()
                Else
                    CmdBusca_Click()
                End If
        End Select
' Common exit for every path except SAI and the privilege checks: it restores the default cursor.
sai:
        Me.MousePointer = 0
        Exit Sub
Erro:
        ' Shows the error number and description. Resume sai then clears the error and restores
        ' the cursor.
        X = oErr.CR_ExibeErros(Err.Number, Err.Description, 16, "Operação", 0)
        Resume sai
    End Sub

    ''' <summary>
    ''' Only F4 does anything here. The selected opAlter button gives the event code passed to
    ''' GridToXcell; if no button is selected the code stays empty.
    ''' </summary>
    Private Sub Form_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short) Handles Me.KeyDown
        Dim lsCampo As String = ""
        If KeyCode = vbKeyF4 Then
            If opAlter(0).Value Then
                lsCampo = "S2410"
            ElseIf opAlter(1).Value Then
                lsCampo = "S2416"
            ElseIf opAlter(2).Value Then
                lsCampo = "S2420"
            ElseIf opAlter(3).Value Then
                lsCampo = "S2418"
            End If
            With GridHeader
                ' Moving to row 1, column 2 changes the grid's current cell and reads the first
                ' data row's time column. If it is blank, the grid is treated as empty: the print
                ' button is pressed instead and GridToXcell is not called.
                .Col = 2
                .Row = 1
                If Trim(.Text) = "" Then
                    CRTBAR1.CR_ClicaBotao(CRToolBar80.crEnumTBBotoes.crBotImprimir)
                    Exit Sub
                End If
            End With
            If KeyCode = vbKeyF4 Then
                ' Passes the whole GridHeader together with the event code chosen above.
                GridToXcell(GridHeader, lsCampo)
            End If
        End If
    End Sub
End Class
