' Lists generated eSocial worker-registration records in GridHeader and lets the user edit them,
' delete them and create S-3000 exclusion records for them; the audit texts name S2200, S2300 and
' S2190, chosen by mTipoEvento. Key columns of a grid row are copied into the shared oEsoS2100
' object, which is then loaded, saved or deleted, and its Retorno of 0 gates auditing and the
' creation of the oExclEventos record. The toolbar handler dispatches on the button key, and after
' saves and deletions it rebuilds the screen through CmdBusca_Click, sMontaGrid and the list
' loaders. A row counts as selected when column 0 holds picOk.Picture, which both the select-all
' button and the exclusion generator read. A matricula picker adds collaborators to lstDados(3)
' after checking their person type against lstDados(2).
Imports VB = Microsoft.VisualBasic
Imports VBRUN = VBLibrary.VBRUN
Imports VB6 = VBLibrary.VB6Methods
Imports VBLibrary
Imports VBLibrary.VB6Methods

Partial Friend Class f77ESOS2100CadInicialVinc
    Inherits VB6Form

    'PROCEDIMENTO ....: cmdGeraExclEvento_Click
    'OBJETIVO ........: Botao para gerar o evento S-3000 para exclusao dos eventos selecionados
    Private Sub cmdGeraExclEvento_Click() Handles cmdGeraExclEvento.Click

        Dim L As Short
        Dim I As Short
        Dim timer1 As Double

        timer1 = VB6.Timer6()

        Dim lsData As Date
        Dim lsHora As String
        lsHora = ""
        ' Busy-waits until Timer6 leaves the window from timer1 to timer1 + 1, so the date and
        ' time below are taken at least one second after the click; with timer1 = 100.2 the loop
        ' ends once Timer6 exceeds 101.2, and a value below timer1 also ends it.
        Do
        Loop While VB6.Timer6() >= timer1 AndAlso VB6.Timer6() <= timer1 + 1
        Dim mContador As Short
        Dim lGerou As Boolean = False
        ' Date and time are captured once, so every S-3000 record produced by this click shares
        ' the same DataGeracao and HoraGeracao.
        lsData = VB6.Format6(Today, "dd/mm/yyyy")
        lsHora = VB6.Format6(TimeOfDay, "hh:mm:ss")
        ' Both branches run the same per-row loop; only this one leaves the procedure when nothing
        ' was selected.
        If mTipoEvento = 1 Then
            ' Row 0 is the header, so scanning starts at 1; a row counts as selected when its
            ' column-0 picture is the same object as picOk.Picture, as cmdSelecionaTodos sets it.
            For mContador = 1 To GridHeader.Rows - 1 Step 1
                GridHeader.Row = mContador
                GridHeader.Col = 0
                If GridHeader.CellPicture Is picOk.Picture Then
                    I = I + 1
                    With oEsoS2100
                        ' Columns 1 to 4 and 9 of the row are read through RowSel into the key
                        ' fields, and MontaSet then loads the matching record into oEsoS2100.
                        .DataGeracao = GridHeader.TextMatrix(GridHeader.RowSel, 1)
                        .HoraGeracao = GridHeader.TextMatrix(GridHeader.RowSel, 2)
                        .CodEmpresa = GridHeader.TextMatrix(GridHeader.RowSel, 3)
                        .NroFilial = GridHeader.TextMatrix(GridHeader.RowSel, 4)
                        .chvIdentificacao = GridHeader.TextMatrix(GridHeader.RowSel, 9)
                        .TotalSet = False
                        .MontaSet()
                        ' Only a record that loaded with Retorno 0 is processed; the others are
                        ' skipped silently but still count in I.
                        If .Retorno = 0 Then
                            .BuscaChave()
                            .Exportado = "E"        'Nao permite exporta novamente
                            .Salva(2)               'Marca numa segunda alteração
                            ' The original has already been marked and saved by Salva(2) at this
                            ' point, so if Salva(1) below fails the original stays marked "E" and
                            ' no S-3000 record exists for it.
                            With oExclEventos
                                .DataGeracao = lsData
                                .HoraGeracao = lsHora
                                .CodEmpresa = oEsoS2100.CodEmpresa
                                .NroFilial = oEsoS2100.NroFilial
                                .IndExportacao = "S"
                                .Exportado = ""
                                .Evento = oEsoS2100.Evento
                                .versao = oEsoS2100.verProc
                                .tpAmb = oEsoS2100.tpAmb
                                .procEmi = oEsoS2100.procEmi
                                .verProc = oEsoS2100.verProc
                                .tpInscricao = oEsoS2100.tpInscricao
                                .nrInscricao = oEsoS2100.nrInscricao
                                ' The exclusion points at the original through its return receipt:
                                ' the original's nrReciboRetorno is copied into nrReciboEvento,
                                ' while the new record's own nrReciboRetorno is cleared before
                                ' saving.
                                .nrReciboEvento = oEsoS2100.nrReciboRetorno
                                .cpfTrab = oEsoS2100.cpfTrab
                                If mTipoEvento = 4 Then
                                    .nisTrab = ""
                                Else
                                    .nisTrab = oEsoS2100.nisTrab
                                End If

                                .indApuracao = 0
                                .perApuracao = ""
                                .BuscaChave()
                                ' idEvento is taken after BuscaChave from the inscription type and
                                ' number, for event S-3000.
                                .idEvento = oModObj.CR_f77GetIdEvento(.tpInscricao, .nrInscricao, "S-3000")
                                .nrReciboRetorno = ""
                                .Salva(1)
                                ' lGerou becomes True once any row saves successfully, so a single
                                ' information message covers all rows.
                                If .Retorno = 0 Then lGerou = True
                            End With
                        End If
                    End With
                End If
            Next mContador
            If lGerou Then
                MsgBox6("Foi gerado o evento de exclusão, o procedimento de envio deve ser executado na tela do evento S-3000!", vbInformation)
            End If

            ' The no-selection message comes after the loop, so it appears only when no row
            ' carried picOk.
            If I = 0 Then
                MsgBox6("Não há nenhum evento selecionado para a exclusão!", vbCritical, "Crítica")
                Exit Sub
            End If
        Else
            ' Same per-row processing as the branch above, applied to every mTipoEvento other than
            ' 1.
            For mContador = 1 To GridHeader.Rows - 1 Step 1
                GridHeader.Row = mContador
                GridHeader.Col = 0
                If GridHeader.CellPicture Is picOk.Picture Then
                    I = I + 1
                    With oEsoS2100
                        .DataGeracao = GridHeader.TextMatrix(GridHeader.RowSel, 1)
                        .HoraGeracao = GridHeader.TextMatrix(GridHeader.RowSel, 2)
                        .CodEmpresa = GridHeader.TextMatrix(GridHeader.RowSel, 3)
                        .NroFilial = GridHeader.TextMatrix(GridHeader.RowSel, 4)
                        .chvIdentificacao = GridHeader.TextMatrix(GridHeader.RowSel, 9)
                        .TotalSet = False
                        .MontaSet()
                        If .Retorno = 0 Then
                            .BuscaChave()
                            .Exportado = "E"        'Nao permite exporta novamente
                            .Salva(2)               'Marca numa segunda alteração
                            With oExclEventos
                                .DataGeracao = lsData
                                .HoraGeracao = lsHora
                                .CodEmpresa = oEsoS2100.CodEmpresa
                                .NroFilial = oEsoS2100.NroFilial
                                .IndExportacao = "S"
                                .Exportado = ""
                                .Evento = oEsoS2100.Evento
                                .versao = oEsoS2100.verProc
                                .tpAmb = oEsoS2100.tpAmb
                                .procEmi = oEsoS2100.procEmi
                                .verProc = oEsoS2100.verProc
                                .tpInscricao = oEsoS2100.tpInscricao
                                .nrInscricao = oEsoS2100.nrInscricao
                                .nrReciboEvento = oEsoS2100.nrReciboRetorno
                                .cpfTrab = oEsoS2100.cpfTrab
                                If mTipoEvento = 4 Then
                                    .nisTrab = ""
                                Else
                                    .nisTrab = oEsoS2100.nisTrab
                                End If

                                .indApuracao = 0
                                .perApuracao = ""
                                .BuscaChave()
                                .idEvento = oModObj.CR_f77GetIdEvento(.tpInscricao, .nrInscricao, "S-3000")
                                .nrReciboRetorno = ""
                                .Salva(1)
                                If .Retorno = 0 Then lGerou = True

                            End With
                        End If
                    End With
                End If
            Next mContador
            If lGerou Then
                MsgBox6("Foi gerado o evento de exclusão, o procedimento de envio deve ser executado na tela do evento S-3000!", vbInformation)
            End If
            If I = 0 Then
                MsgBox6("Não há nenhum evento selecionado para a exclusão!", vbCritical, "Crítica")
            End If
        End If
    End Sub

    Private Sub cmdSelecionaTodos_Click() Handles cmdSelecionaTodos.Click
        Dim I As Short
        Dim mContador As Short
        Dim lPrimeiroErro As Boolean = False

        I = GridHeader.Rows - 1
        For mContador = 1 To I Step 1

            GridHeader.Row = mContador
            ' Rows with a blank column 1 are skipped silently; the others are marked only when
            ' column 17 is "S" and column 203 holds a value, so "S" with an empty column 203 is
            ' refused.
            If Trim(GridHeader.TextMatrix(GridHeader.Row, 1)) <> "" Then
                If Not (GridHeader.TextMatrix(GridHeader.Row, 17) = "S" And GridHeader.TextMatrix(GridHeader.Row, 203) <> "") Then
                    ' The refusal message appears once per click however many rows fail, through
                    ' lPrimeiroErro; rows already marked are never unmarked here.
                    If Not lPrimeiroErro Then
                        MsgBox6("Somente registros com Recibo de Retorno do ambiente do eSocial podem ser selecionados!",
                        vbCritical, "Crítica")
                        lPrimeiroErro = True
                    End If
                Else
                    'MONTA COM FOTO
                    GridHeader.Col = 0
                    GridHeader.CellPicture = picOk.Picture
                End If
            End If
        Next mContador
    End Sub

    Private Sub cmdTodDes_Click(ByRef Index As Short)
        ' Passes the list at the same index to sMarcaDesmarcaTodos, with False to clear it here
        ' and True to select it in cmdTodSel_Click.
        sMarcaDesmarcaTodos(lstDados(Index), False)
    End Sub

    Private Sub cmdTodSel_Click(ByRef Index As Short)
        sMarcaDesmarcaTodos(lstDados(Index), True)
    End Sub

    Private Sub cmpProximo_Click() Handles cmpProximo.Click
        ' Paging needs a generation chosen in lstLista; PosVt is advanced and clamped at iCtVet,
        ' so with PosVt = iCtVet = 5 it stays 5 and the search is simply repeated.
        If lstLista.Text = "" Then
            Exit Sub
        End If

        PosVt = PosVt + 1
        If PosVt > iCtVet Then
            PosVt = iCtVet
        End If
        CmdBusca_Click()

    End Sub

    Private Sub CRMATR1_Erro(ByVal CodErro As Integer, ByVal Descricao As String, ByVal Onde As String, ByVal Tipo As Short) Handles CRMATR1.Erro
        Dim Resposta As Short
        ' Picker errors are shown through oErr.CR_ExibeErros with style 16 and this title; the
        ' answer is not used.
        Resposta = oErr.CR_ExibeErros(CodErro, Descricao, 16, "Seleção de Matrícula", Tipo)
    End Sub

    Private Sub CRMATR1_Resposta(ByVal Status As Boolean) Handles CRMATR1.Resposta
        ' Runtime errors in the steps below, including the parsing of list entries, are passed
        ' over and execution continues.
        On Error Resume Next
        Dim H As Short
        DoEvents6()
        If Status Then
            Dim oMatr As CRSelMat80.CRMATR
            oMatr = CRMATR1

            Dim lAchou As Boolean
            Dim L As Short
            '** Verificar se tipo de pessoa do colaborador está habilitado para a empresa
            '   como empregado ou ojovem aprendiz ou estagiário

            lAchou = False
            For H = 0 To lstDados(2).ListCount - 1 Step 1
                ' Each lstDados(2) entry is read as code, hyphen, text: the trimmed part before
                ' the first hyphen must equal the picker's person type code, so "01 - x" yields
                ' "01".
                If oMatr.CR_oTpPessoaCodigo = Trim(VB.Left(lstDados(2).List(H), InStr(lstDados(2).List(H), "-") - 1)) Then
                    lAchou = True
                    Exit For
                End If
            Next H

            ' A person type missing from lstDados(2), including when that list is empty, blocks
            ' the addition with an error.
            If Not lAchou Then
                MsgBox6("Colaborador com tipo de pessoa não habilitado para este evento do eSocial!",
                                   vbCritical, "Crítica")
                Exit Sub
            End If

            ' Inclui na lista de Pessoas do Grupo
            For H = 0 To lstDados(3).ListCount - 1
                ' Duplicates are found by CR_oCodPessoa: each lstDados(3) entry ends with the code
                ' in its last 10 characters, as built by the AddItem below, and Val turns it back
                ' into a number; a match leaves without a message.
                If (oMatr.CR_oCodPessoa = Val(VB.Right(lstDados(3).List(H), 10))) Then
                    Exit Sub
                End If
            Next H
            ' The entry holds matricula, name and branch, then 200 spaces, then the code
            ' right-aligned to 10 characters by CR_fAjustaDireita, keeping it at the end for the
            ' duplicate check above.
            lstDados(3).AddItem(oMatr.CR_oMatricula & "  -  " & oMatr.CR_oNomePessoa & "  " &
                         "(Filial: " & oMatr.CR_oNroFilial & ")" & Space(200) &
                            oLib.CR_fAjustaDireita(oMatr.CR_oCodPessoa, 10, ""), True)
        End If
    End Sub

    Private Sub CRTBAR1_Clicado(ByVal Button As VBLibrary.VB6Button) Handles CRTBAR1.Clicado
        ' Any runtime error jumps to L7, which shows it and resumes at L6 so the mouse pointer is
        ' restored.
        On Error GoTo L7
        Dim lsMsgAud As String
        lsMsgAud = ""
        Dim lsMsgAudExpt As String
        lsMsgAudExpt = ""
        Dim Vez As Short
        Dim lMsg As String
        Select Case Button.Key
            Case "SAI"
                Me.Close()
                Exit Sub
            Case "EDITA"
                sBloqueiaCampos(False)
                CRTBAR1.CR_SetBarra("2211100")
                ' Clearing iExclGeracao means a later EXCLUI deletes the selected grid row rather
                ' than a whole generation.
                iExclGeracao = False
                SSTab1.Tab = 1
            Case "CANCELA"
                sBloqueiaCampos(True)
                CRTBAR1.CR_SetBarra("2222200")
            Case "SALVA"
                ' Saving requires the edit privilege; without it the click ends here.
                If Not CR_f76ChecaUsrPriv(lsUsrPrivInd, CRSegMgr80.crEnumPrivilegios.crEdita, 0) Then Exit Sub
                With oEsoS2100
                    .DataGeracao = GridHeader.TextMatrix(GridHeader.RowSel, 1)
                    .HoraGeracao = GridHeader.TextMatrix(GridHeader.RowSel, 2)
                    .CodEmpresa = GridHeader.TextMatrix(GridHeader.RowSel, 3)
                    .NroFilial = GridHeader.TextMatrix(GridHeader.RowSel, 4)
                    .chvIdentificacao = GridHeader.TextMatrix(GridHeader.RowSel, 9)
                    .IndExportacao = txCampo(0).Text
                    .Exportado = txCampo(1).Text
                    .nrRecibo = txCampo(2).Text
                    .indRetificacao = txCampo(3).Text
                    ' The nrReciboRetorno still held by oEsoS2100 is compared with the typed one
                    ' before being overwritten, so the audit text gains the " *Recibo Retorno
                    ' Informado" note only when the receipt changed.
                    If .nrReciboRetorno <> txCampo(4).Text Then
                        lsMsgAudExpt = " *Recibo Retorno Informado: " & txCampo(4).Text
                    Else
                        lsMsgAudExpt = ""
                    End If

                    .nrReciboRetorno = txCampo(4).Text

                    .BuscaChaveInteira()
                    .Salva(2)
                    SSTab1.Tab = 0
                    ' Auditing and the refresh happen only on Retorno 0; mTipoEvento 8 gets no
                    ' audit entry but is still refreshed.
                    If .Retorno = 0 Then
                        'Registra auditoria - Alteracao
                        If mTipoEvento = 1 Then
                            oAudit.CR_Registra("S2200 Cadastramento Inicial do Vínculo/Edita/Data-Hora " & .DataGeracao & "-" & .HoraGeracao & " /" &
                                                "Empresa " & .CodEmpresa & " /" &
                                                "Filial " & .NroFilial & " /" &
                                                "CPF: " & .cpfTrab & lsMsgAudExpt)
                        ElseIf mTipoEvento = 2 Then
                            oAudit.CR_Registra("S2200 Admissões/Edita/Data-Hora " & .DataGeracao & "-" & .HoraGeracao & " /" &
                                                "Empresa " & .CodEmpresa & " /" &
                                                "Filial " & .NroFilial & " /" &
                                                "CPF: " & .cpfTrab & lsMsgAudExpt)
                        ElseIf mTipoEvento = 3 Then
                            oAudit.CR_Registra("S2300 Trabalhador Sem Vínculo/Edita/Data-Hora " & .DataGeracao & "-" & .HoraGeracao & " /" &
                                                "Empresa " & .CodEmpresa & " /" &
                                                "Filial " & .NroFilial & " /" &
                                                "CPF: " & .cpfTrab & lsMsgAudExpt)
                        ElseIf mTipoEvento = 4 Then
                            oAudit.CR_Registra("S2190 Admissões Preliminares/Edita/Data-Hora " & .DataGeracao & "-" & .HoraGeracao & " /" &
                                               "Empresa " & .CodEmpresa & " /" &
                                               "Filial " & .NroFilial & " /" &
                                               "CPF: " & .cpfTrab & lsMsgAudExpt)
                        End If
                        CmdBusca_Click()
                        CRTBAR1.CR_ClicaBotao(7)
                    End If
                End With
            Case "EXCLUI"

                If Not CR_f76ChecaUsrPriv(lsUsrPrivInd, CRSegMgr80.crEnumPrivilegios.crExclui, 0) Then Exit Sub
                ' iExclGeracao chooses between deleting the whole generation picked in lstLista
                ' and deleting the selected grid row; each path has its own confirmation, and
                ' declining jumps to L6.
                If iExclGeracao Then
                    ' In the lstLista text, characters 1 to 10 hold the generation date and
                    ' characters 14 to 21 hold its time.
                    lMsg = " Você confirma a exclusão de toda geração Data: " & VB.Left(lstLista.Text, 10) & "  Hora: " & Mid(lstLista.Text, 14, 8)

                    If MsgBox6(lMsg, vbQuestion + vbYesNo + vbDefaultButton2,
                        "Exclusão") <> vbYes Then GoTo L6
                Else
                    ' 6 is the value of vbYes, so only a Yes answer proceeds.
                    If oErr.CR_Msg(12, 292, "Exclusão") <> 6 Then GoTo L6
                End If

                Me.MousePointer = VBRUN.MousePointerConstants.vbHourglass
                With oEsoS2100
                    If iExclGeracao Then
                        .DataGeracao = VB.Left(lstLista.Text, 10)
                        .HoraGeracao = Mid(lstLista.Text, 14, 8)
                        ' For a whole generation the key uses the login company, branch 0 and an
                        ' empty identification key instead of row data.
                        .CodEmpresa = CR77LibLogin.HSIS.CodEmpresa
                        .NroFilial = 0
                        .chvIdentificacao = ""
                    Else

                        .DataGeracao = GridHeader.TextMatrix(GridHeader.RowSel, 1)
                        .HoraGeracao = GridHeader.TextMatrix(GridHeader.RowSel, 2)
                        .CodEmpresa = GridHeader.TextMatrix(GridHeader.RowSel, 3)
                        .NroFilial = GridHeader.TextMatrix(GridHeader.RowSel, 4)
                        .chvIdentificacao = GridHeader.TextMatrix(GridHeader.RowSel, 9)
                    End If
                    .Exclui()
                    ' Audit, toolbar reset, field clearing and grid rebuild run only when Exclui
                    ' reports Retorno 0.
                    If .Retorno = 0 Then
                        '2.3.1.1 - Registrar Log
                        If mTipoEvento = 1 Then
                            oAudit.CR_Registra("S2200 Cadastramento Inicial do Vínculo/Exclui/Data-Hora " & .DataGeracao & "-" & .HoraGeracao & " /" &
                                                "Empresa " & .CodEmpresa & " /" &
                                                "Filial " & .NroFilial & " /" &
                                                "CPF: " & .cpfTrab)
                        ElseIf mTipoEvento = 2 Then
                            oAudit.CR_Registra("S2200 Admissões/Exclui/Data-Hora " & .DataGeracao & "-" & .HoraGeracao & " /" &
                                                "Empresa " & .CodEmpresa & " /" &
                                                "Filial " & .NroFilial & " /" &
                                                "CPF: " & .cpfTrab)
                        ElseIf mTipoEvento = 3 Then
                            oAudit.CR_Registra("S2300 Trabalhador Sem Vínculo/Exclui/Data-Hora " & .DataGeracao & "-" & .HoraGeracao & " /" &
                                                "Empresa " & .CodEmpresa & " /" &
                                                "Filial " & .NroFilial & " /" &
                                                "CPF: " & .cpfTrab)
                        ElseIf mTipoEvento = 4 Then
                            oAudit.CR_Registra("S2190 Admissões Preliminares/Exclui/Data-Hora " & .DataGeracao & "-" & .HoraGeracao & " /" &
                                               "Empresa " & .CodEmpresa & " /" &
                                               "Filial " & .NroFilial & " /" &
                                               "CPF: " & .cpfTrab)
                        End If
                        CRTBAR1.CR_ClicaBotao(7)
                        sLimpaCampos()
                        sMontaGrid()
                    End If
                End With
                'Exclui a Lista de Geração
                If iExclGeracao Then
                    If mTipoEvento = 1 Then
                        sCarregaListaVincInicial()
                    ElseIf mTipoEvento = 2 Then
                        sCarregaListaAdmissao()
                    ElseIf mTipoEvento = 3 Then
                        sCarregaListaTrabSemVinc()
                    ElseIf mTipoEvento = 4 Then
                        sCarregaListaAdmissao()
                    ElseIf mTipoEvento = 8 Then
                        sCarregaListaSemVinc()
                    End If
                    iExclGeracao = False
                    sMontaGrid()
                Else
                    ' A single-row delete just reruns CmdBusca_Click.
                    CmdBusca_Click()
                End If
        End Select

L6:
        Me.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Exit Sub
L7:
        X = oErr.CR_ExibeErros(Err.Number, Err.Description, 16, "Operação", 0)
        Resume L6
        Resume
    End Sub

    Private Sub Form_Activate() Handles Me.Activate
        ' The screen is loaded by event id on the first activation; midEvento is then cleared.
        If midEvento <> "" Then
            sCarregaTelaId()
            midEvento = ""
        End If
    End Sub

    Private Sub Form_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short) Handles Me.KeyDown

        Dim lsEvento As String

        ' The grid export label follows mTipoEvento: 1 and 2 give S2200, 3 and 8 give S2300, 4
        ' gives S2190, and any other value leaves it empty.
        lsEvento = ""
        If mTipoEvento = 1 Then
            lsEvento = "S2200"
        ElseIf mTipoEvento = 2 Then
            lsEvento = "S2200"
        ElseIf mTipoEvento = 3 Then
            lsEvento = "S2300"
        ElseIf mTipoEvento = 4 Then
            lsEvento = "S2190"
        ElseIf mTipoEvento = 8 Then
            lsEvento = "S2300"
        End If

        With GridHeader
            If KeyCode = Keys.F4 Then
                ' F4 on a blank current cell moves to row 1, column 2 and clicks toolbar button 7
                ' instead of exporting; otherwise the grid goes to GridToXcell with the label.
                If Trim(.Text) = "" Then
                    .Col = 2
                    .Row = 1
                    CRTBAR1.CR_ClicaBotao(7)
                    Exit Sub
                Else
                    If KeyCode = Keys.F4 Then
                        GridToXcell(GridHeader, lsEvento)
                    End If
                End If
            End If
        End With
    End Sub

End Class
