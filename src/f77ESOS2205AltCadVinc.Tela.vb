' Handles the screen events for listing and maintaining generated eSocial change records (S-2205,
' S-2206 or S-2306, chosen through mTipoAlteracao) held in oEsoS2100, and for turning checked grid
' rows into S-3000 exclusion records saved through oExclEventos. Form_Load binds every data object
' to the HSIS connection and fills the lookup arrays before the grid is built. Clicking a grid row
' loads that record into oEsoS2100 and the txCampo boxes, and the toolbar's save and delete then
' rebuild the key from the same selected row. Grid column 0 holds the selection picture, which the
' selection handlers and the exclusion generator compare with picOk.Picture.
Imports VBLibrary
Imports VBLibrary.VB6Methods

Partial Friend Class f77ESOS2205AltCadVinc
    Inherits VBLibrary.VB6Form

#Region "RotinasEventos"

    ''' <summary>
    ''' Creates one S-3000 exclusion record for each grid row whose column 0 shows picOk.Picture. It
    ''' marks the source record with Exportado "E" and gives every exclusion made by this click the
    ''' same generation date and time.
    ''' </summary>
    Private Sub cmdGeraExclEvento_Click() Handles cmdGeraExclEvento.Click
        ' Counts the checked rows, so the closing message can tell an empty selection apart from a
        ' save that failed.
        Dim lQte As Short
        Dim i As Short
        Dim ldTime As Double
        Dim ldDtHrGeracao As Date
        Dim lsHoraGer As String = ""

        ' Spins until the timer has moved more than one second past its start, or has dropped
        ' below it, as a seconds-since-midnight counter does when it wraps. The date and time read
        ' next therefore differ from any stamp taken less than a second before.
        ldTime = Timer6()
        Do
        Loop Until Timer6() > ldTime + 1 OrElse Timer6() < ldTime
        ' The date is formatted as text and then converted back into a Date, so the stamp holds
        ' only the day. The time of day is kept separately in lsHoraGer.
        ldDtHrGeracao = Format6(Today, "dd/mm/yyyy", 0, 0)
        lsHoraGer = Format6(TimeOfDay, "hh:mm:ss", 0, 0)

        ' Set when at least one exclusion record saves with Retorno 0. It drives the success
        ' message.
        Dim mOK As Boolean

        ' A value of 1 is the cadastral change. Every other value takes the contractual branch,
        ' which works the same way except that it also shows a message for each generated event
        ' id.
        Select Case mTipoAlteracao

            Case 1 'Cadastral
                ' Row 0 is the header, so the scan starts at 1.
                For i = 1 To (GridHeader.Rows - 1) Step 1
                    GridHeader.Row = i
                    GridHeader.Col = 0
                    If GridHeader.CellPicture Is picOk.Picture Then
                        lQte += 1

                        ' The source record is reloaded from the grid's key columns (1 date, 2
                        ' time, 3 company, 4 branch, 9 identification key). Nothing is touched if
                        ' MontaSet reports a nonzero Retorno.
                        With oEsoS2100
                            .DataGeracao = GridHeader.TextMatrix(GridHeader.RowSel, 1)     'Data Hora Geração
                            .HoraGeracao = GridHeader.TextMatrix(GridHeader.RowSel, 2)     'Data Hora Geração
                            .CodEmpresa = GridHeader.TextMatrix(GridHeader.RowSel, 3)     'Empresa
                            .NroFilial = GridHeader.TextMatrix(GridHeader.RowSel, 4)      'Filial
                            .chvIdentificacao = GridHeader.TextMatrix(GridHeader.RowSel, 9)
                            .TotalSet = False
                            .MontaSet()
                            If .Retorno = 0 Then

                                ' Salva is called with 2 on the source record after BuscaChave,
                                ' and with 1 on the new exclusion record further down.
                                .BuscaChave()
                                .Exportado = "E"
                                .Salva(2)
                                ' The exclusion copies the worker and registration identity,
                                ' together with the source record's nrReciboRetorno as the receipt
                                ' of the event being excluded. It carries the new generation stamp
                                ' instead of the source record's own stamp.
                                With oExclEventos
                                    .DataGeracao = ldDtHrGeracao
                                    .HoraGeracao = lsHoraGer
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
                                    .nisTrab = oEsoS2100.nisTrab
                                    .indApuracao = 0
                                    .perApuracao = ""
                                    .BuscaChave()
                                    ' The event id comes from the registration type and number
                                    ' with the literal "S-3000". BuscaChave runs first on the same
                                    ' object.
                                    .idEvento = oModObj.CR_f77GetIdEvento(.tpInscricao, .nrInscricao, "S-3000")
                                    .nrReciboRetorno = ""
                                    .Salva(1)
                                    If .Retorno = 0 Then mOK = True
                                End With
                            End If
                        End With

                    End If
                Next i

                If mOK Then
                    MsgBox6("Foi gerado o evento de exclusão, o procedimento de envio deve ser executado na tela do evento S-3000!", MsgBoxStyle.Information, Nothing)
                End If

            ' Also covers any mTipoAlteracao other than 1, which Form_KeyDown maps to S-2206 or
            ' S-2306.
            Case Else 'Contratual 2206/2306
                For i = 1 To (GridHeader.Rows - 1) Step 1
                    GridHeader.Row = i
                    GridHeader.Col = 0
                    If GridHeader.CellPicture Is picOk.Picture Then
                        lQte += 1

                        With oEsoS2100
                            .DataGeracao = GridHeader.TextMatrix(GridHeader.RowSel, 1)     'Data Hora Geração
                            .HoraGeracao = GridHeader.TextMatrix(GridHeader.RowSel, 2)     'Data Hora Geração
                            .CodEmpresa = GridHeader.TextMatrix(GridHeader.RowSel, 3)     'Empresa
                            .NroFilial = GridHeader.TextMatrix(GridHeader.RowSel, 4)      'Filial
                            .chvIdentificacao = GridHeader.TextMatrix(GridHeader.RowSel, 9)
                            .TotalSet = False
                            .MontaSet()
                            If .Retorno = 0 Then

                                .BuscaChave()
                                .Exportado = "E"
                                .Salva(2)
                                With oExclEventos
                                    .DataGeracao = ldDtHrGeracao
                                    .HoraGeracao = lsHoraGer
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
                                    .nisTrab = oEsoS2100.nisTrab
                                    .indApuracao = 0
                                    .perApuracao = ""
                                    .BuscaChave()
                                    .idEvento = oModObj.CR_f77GetIdEvento(oEsoS2100.tpInscricao, oEsoS2100.nrInscricao, "S-3000")
                                    ' Shown before Salva, so the id is reported even when that
                                    ' save then fails.
                                    MsgBox6("Foi gerado o evento de exclusão " & .idEvento & ", o procedimento de envio deve ser executado na tela do evento S-3000!", MsgBoxStyle.Information, Nothing)
                                    .nrReciboRetorno = ""
                                    .Salva(1)
                                    If .Retorno = 0 Then mOK = True
                                End With
                            End If
                        End With

                    End If
                Next i

                If mOK Then
                    MsgBox6("Foi gerado o evento de exclusão, o procedimento de envio deve ser executado na tela do evento S-3000!", MsgBoxStyle.Information, Nothing)
                End If

        End Select

        ' Runs after the Select, so this message appears only when no row was checked in either
        ' branch.
        If lQte = 0 Then
            MsgBox6("Não há nenhum evento selecionado para a exclusão!", MsgBoxStyle.Critical, "Crítica")
            Return
        End If

    End Sub

#End Region

    ''' <summary>
    ''' Checks every filled row that has "S" in column 17 and a return receipt in column 192. The
    ''' warning about the other rows appears at most once per click, because mOK here works as a
    ''' shown-once flag.
    ''' </summary>
    Private Sub cmdSelecionaTodos_Click() Handles cmdSelecionaTodos.Click
        Dim i As Short
        Dim mOK As Boolean

        For i = 1 To GridHeader.Rows - 1
            GridHeader.Row = i
            ' Rows with an empty date column are blank grid lines and are skipped without a
            ' warning.
            If Trim(GridHeader.TextMatrix(GridHeader.Row, 1)) <> "" Then
                If GridHeader.TextMatrix(GridHeader.Row, 17) <> "S" _
                   Or GridHeader.TextMatrix(GridHeader.Row, 192) = "" Then
                    If Not mOK Then
                        MsgBox6("Somente registros com Recibo de Retorno do ambiente do eSocial podem ser selecionados!", MsgBoxStyle.Critical, "Crítica")
                        mOK = True
                    End If
                Else
                    GridHeader.Col = 0
                    GridHeader.CellPicture = picOk.Picture
                End If
            End If
        Next i

    End Sub

    ''' <summary>
    ''' Index picks which lstDados list is cleared. The True or False passed to sMarcaDesmarcaTodos
    ''' sets whether the list is marked or unmarked.
    ''' </summary>
    Private Sub cmdTodDes_Click(ByRef Index As Short)
        sMarcaDesmarcaTodos(lstDados(Index), False)
    End Sub

    Private Sub cmdTodSel_Click(ByRef Index As Short)
        sMarcaDesmarcaTodos(lstDados(Index), True)
    End Sub

    ''' <summary>
    ''' Passes errors from the matriculation selector to the shared error display. 16 matches the
    ''' MsgBox critical-icon style.
    ''' </summary>
    Private Sub CRMATR1_Erro(ByVal CodErro As Integer, ByVal Descricao As String, ByVal Onde As String, ByVal Tipo As Short) Handles CRMATR1.Erro
        Dim X As Short
        X = oErr.CR_ExibeErros(CodErro, Descricao, 16, "Seleção de Matrícula", Tipo)
    End Sub

    ''' <summary>
    ''' After a successful person selection, adds that person to lstDados(3), but only when the
    ''' person type appears in lstDados(2) and the person is not already listed.
    ''' </summary>
    Private Sub CRMATR1_Resposta(ByVal Status As Boolean) Handles CRMATR1.Resposta
        Dim i As Short

        ' Errors are ignored from here on, so a malformed list entry makes a comparison fail
        ' quietly instead of stopping the handler.
        On Error Resume Next

        DoEvents6()

        If Status Then
            With CRMATR1

                Dim mFound As Boolean
                mFound = False

                For i = 0 To lstDados(2).ListCount - 1
                    ' lstDados(2) entries start with the type code followed by "-". The text
                    ' before the first hyphen, trimmed, is compared with the selected person's
                    ' type code.
                    If .CR_oTpPessoaCodigo = Trim(Strings.Left(lstDados(2).List(i), InStr(lstDados(2).List(i), "-") - 1)) Then
                        mFound = True
                        Exit For
                    End If
                Next

                If Not mFound Then
                    MsgBox6("Colaborador com tipo de pessoa não habilitado para este evento do eSocial!", MsgBoxStyle.Critical, "Crítica")
                    Exit Sub
                End If

                ' Duplicate check: each lstDados(3) entry ends with a 10-character person-code
                ' field, which Val reads back from the last 10 characters.
                For i = 0 To lstDados(3).ListCount - 1
                    If .CR_oCodPessoa = Val(Strings.Right(lstDados(3).List(i), 10)) Then
                        Exit Sub
                    End If
                Next

                ' The entry shows the matriculation, name and branch. Space(200) then pushes the
                ' person code out of view while keeping it as the last 10 characters for the
                ' duplicate check above.
                lstDados(3).AddItem((.CR_oMatricula & "  -  " & .CR_oNomePessoa & "  (Filial: " & .CR_oNroFilial & ")" & Space(200) & oLib.CR_fAjustaDireita(.CR_oCodPessoa, 10, "")), -1)

            End With
        End If

    End Sub

    ''' <summary>
    ''' Dispatches toolbar buttons by key. Any error jumps to L7, which shows it and then resumes at
    ''' L6 so the mouse pointer is always reset. SAI leaves before reaching L6.
    ''' </summary>
    Private Sub CRTBAR1_Clicado(ByVal Button As VB6Button) Handles CRTBAR1.Clicado
        On Error GoTo L7
        Dim mNroRecibo As String = ""

        Select Case Button.Key

            Case "SAI"
                Close()
                Exit Sub

            Case "EDITA"
                sBloqueiaCampos(False)
                CRTBAR1.CR_SetBarra("2211100")
                ' Editing always acts on a single row, never on a whole generation.
                iExclGeracao = False
                SSTab1.Tab = 1

            Case "CANCELA"
                sLimpaCampos()
                sBloqueiaCampos(True)
                SSTab1.Tab = 0
                CRTBAR1.CR_SetBarra("2222200")

            ' Saves the manual edits from txCampo 0 to 4 onto the record keyed by the selected
            ' grid row, after checking the save privilege.
            Case "SALVA"
                If Not CR_f76ChecaUsrPriv(lsUsrPrivInd, CRSegMgr80.crEnumPrivilegios.crSalva, 0) Then
                    Exit Sub
                End If

                '* campos de controle
                With oEsoS2100

                    .DataGeracao = GridHeader.TextMatrix(GridHeader.RowSel, 1)     'Data Hora Geração
                    .HoraGeracao = GridHeader.TextMatrix(GridHeader.RowSel, 2)     'Data Hora Geração
                    .CodEmpresa = GridHeader.TextMatrix(GridHeader.RowSel, 3)     'Empresa
                    .NroFilial = GridHeader.TextMatrix(GridHeader.RowSel, 4)      'Filial
                    .chvIdentificacao = GridHeader.TextMatrix(GridHeader.RowSel, 9)
                    .IndExportacao = txCampo(0).Text    'Indica exclusão geração
                    .Exportado = txCampo(1).Text      'Indica se foi gerado o arquivo

                    .indRetificacao = txCampo(3).Text
                    .nrRecibo = txCampo(2).Text
                    ' Compared with the value loaded by the last grid click. The audit text gains
                    ' a note only when the return receipt was changed by hand.
                    If .nrReciboRetorno <> txCampo(4).Text Then
                        mNroRecibo = " *Recibo Retorno Informado: " & txCampo(4).Text
                    Else
                        mNroRecibo = ""
                    End If
                    .nrReciboRetorno = txCampo(4).Text

                    ' Exportado is set again after BuscaChaveInteira, so Salva writes the typed
                    ' value whatever that lookup leaves in the property.
                    .BuscaChaveInteira()

                    .Exportado = txCampo(1).Text      'Indica se foi gerado o arquivo
                    .Salva(2)

                    SSTab1.Tab = 0
                    If .Retorno = 0 Then
                        oAudit.CR_Registra("S2205 Alterações Cadastrais/Contratuais/Edita/Data-Hora " & .DataGeracao & "-" & .HoraGeracao & " /Empresa " & .CodEmpresa & " /Filial " & .NroFilial & " /CPF: " & .cpfTrab & mNroRecibo)
                        ' Reloads the grid and then triggers Cancela, which clears the fields,
                        ' locks them and returns to tab 0.
                        CmdBusca_Click()
                        CRTBAR1.CR_ClicaBotao(CRToolBar80.crEnumTBBotoes.crCancela)
                    End If
                End With

            ' Deletes either one record (the selected grid row) or a whole generation (the date
            ' and time chosen in lstLista), depending on iExclGeracao.
            Case "EXCLUI"
                If Not CR_f76ChecaUsrPriv(lsUsrPrivInd, CRSegMgr80.crEnumPrivilegios.crExclui, 0) Then
                    Exit Sub
                End If

                Dim mOK As Boolean

                If iExclGeracao Then
                    ' lstLista text starts with ten date characters and three separator
                    ' characters, followed by an eight-character time. So Left(…,10) gives the
                    ' date and Mid(…,14,8) gives the time.
                    If MsgBox6(" Você confirma a exclusão de toda geração Data: " & Strings.Left(lstLista.Text, 10) & "  Hora: " & Mid(lstLista.Text, 14, 8), MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Exclusão") _
                        = MsgBoxResult.Yes Then
                        mOK = True
                    End If
                Else
                    If oErr.CR_Msg(12, 292, "Exclusão") = MsgBoxResult.Yes Then
                        mOK = True
                    End If
                End If

                If mOK Then

                    MousePointer = VBRUN.MousePointerConstants.vbHourglass
                    '* campos de controle

                    With oEsoS2100
                        ' A whole-generation delete passes the logged-in company with branch 0 and
                        ' an empty identification key. A single delete takes all key fields from
                        ' the selected row.
                        If iExclGeracao Then
                            .DataGeracao = Strings.Left(lstLista.Text, 10)
                            .HoraGeracao = Mid(lstLista.Text, 14, 8)
                            .CodEmpresa = HSIS.CodEmpresa
                            .NroFilial = 0
                            .chvIdentificacao = ""
                        Else
                            .DataGeracao = GridHeader.TextMatrix(GridHeader.RowSel, 1)     'Data Hora Geração
                            .HoraGeracao = GridHeader.TextMatrix(GridHeader.RowSel, 2)     'Data Hora Geração
                            .CodEmpresa = GridHeader.TextMatrix(GridHeader.RowSel, 3)     'Empresa
                            .NroFilial = GridHeader.TextMatrix(GridHeader.RowSel, 4)      'Filial
                            .chvIdentificacao = GridHeader.TextMatrix(GridHeader.RowSel, 9)
                        End If
                        .Exclui()
                        If .Retorno = 0 Then
                            ' The audit entry is written only when Exclui returns 0.
                            oAudit.CR_Registra("S2205 Exclusões Cadastrais/Contratuais/Exclui/Data-Hora " & .DataGeracao & "-" & .HoraGeracao & " /Empresa " & .CodEmpresa & " /Filial " & .NroFilial & " /CPF: " & .cpfTrab)
                            CRTBAR1.CR_ClicaBotao(CRToolBar80.crEnumTBBotoes.crCancela)
                            sLimpaCampos()
                            sMontaGrid()
                        End If

                    End With

                    ' After a generation delete, the generation list is reloaded for the current
                    ' change type (1 cadastral, 2 contractual with a bond, anything else
                    ' contractual without one). The flag is then cleared, so the next delete is
                    ' single again.
                    If iExclGeracao Then
                        If mTipoAlteracao = 1 Then
                            sCarregaListaAltCad()
                        ElseIf mTipoAlteracao = 2 Then
                            sCarregaListaAltContrComVinc()
                        Else
                            sCarregaListaAltContrSemVinc()
                        End If

                        iExclGeracao = False
                        sMontaGrid()
                    Else

                        CmdBusca_Click()

                    End If

                End If

        End Select

L6:
        MousePointer = VBRUN.MousePointerConstants.vbDefault
        Exit Sub
' Shows the error and resumes at L6, so the hourglass set during deletion is always restored.
L7:
        X = oErr.CR_ExibeErros(Err.Number, Err.Description, 16, "Operação", 0)
        Resume L6
    End Sub

    ''' <summary>
    ''' F4 (key code 115) exports the grid to a spreadsheet, named by the event chosen in the
    ''' opAlter options.
    ''' </summary>
    Private Sub Form_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short) Handles Me.KeyDown

        Dim mEvento As String = ""

        If KeyCode = 115 Then 'F4 => Enviar para Excel

            If opAlter(0).Value = True Then
                mEvento = "S2205"
            ElseIf opAlter(1).Value = True Then
                mEvento = "S2206"
            ElseIf opAlter(2).Value = True Then
                mEvento = "S2306"
            End If

            With GridHeader
                .Col = 2
                .Row = 1
                ' Row 1 with an empty column 2 means the grid has no data. In that case the screen
                ' is reset instead of exported.
                If Trim(.Text) = "" Then
                    CRTBAR1.CR_ClicaBotao(CRToolBar80.crEnumTBBotoes.crCancela)
                Else
                    If KeyCode = 115 Then
                        GridToXcell(GridHeader, mEvento)
                    End If
                End If
            End With
        End If

    End Sub

    Private Sub Form_Load() Handles MyBase.Load

        setaHelpContextID(Me)
        Me.Icon = FMDI.Icon
        Me.Top = 0
        Me.Left = 0

        ' The privilege used by save and delete, and the cadastral change type, are the defaults
        ' until the user picks another option.
        lsUsrPrivInd = P_Priv.AltCad
        mTipoAlteracao = 1

        CRTBAR1.CR_MostraTitulo(HSIS.MostraTituloTBar)
        CRTBAR1.CR_SetBarra("2222200")

        ' Every data object must get the connection and database class before any load or save,
        ' since the later steps in this routine already query through them.
        oEsoS2100.BDConexao = HSIS.BDConexao
        oEsoS2100.BDClasse = HSIS.BDClasse

        oEsoS2100Dep.BDConexao = HSIS.BDConexao
        oEsoS2100Dep.BDClasse = HSIS.BDClasse

        With oEmp
            .CR_BDClasse = HSIS.BDClasse
            .CR_BDConexao = HSIS.BDConexao
            .CR_TempPath = HSIS.DiretorioTemp
        End With

        With oFilial
            .BDConexao = HSIS.BDConexao
            .BDClasse = HSIS.BDClasse
        End With

        oGRPS.BD = HSIS.BDConexao
        oGRPS.TipoBanco = HSIS.BDClasse

        With oHorar
            .BDConexao = HSIS.BDConexao
            .BDClasse = HSIS.BDClasse
        End With

        With oHorarDia
            .BDConexao = HSIS.BDConexao
            .BDClasse = HSIS.BDClasse
        End With

        With oDep
            .BD = HSIS.BDConexao
            .TipoBanco = HSIS.BDClasse
        End With

        With oAgInt
            .BDConexao = HSIS.BDConexao
            .BDClasse = HSIS.BDClasse
        End With

        With oInstEns
            .BDConexao = HSIS.BDConexao
            .BDClasse = HSIS.BDClasse
        End With

        With oExclEventos
            .BDConexao = HSIS.BDConexao
            .BDClasse = HSIS.BDClasse
        End With

        oParGlo.BD = HSIS.BDConexao
        oParGlo.TipoBanco = HSIS.BDClasse
        oParFil.BD = HSIS.BDConexao
        oParFil.TipoBanco = HSIS.BDClasse

        ' Index 0 is left unused. Entries 1 to 11 hold category codes 0 to 10, so each code is one
        ' less than its index, and code 0 has an empty description for "none chosen".
        ReDim vtESTipoCategoria(11)

        vtESTipoCategoria(1).CodTipo = 0
        vtESTipoCategoria(1).DenTipo = ""

        vtESTipoCategoria(2).CodTipo = 1
        vtESTipoCategoria(2).DenTipo = "1-Empregado"

        vtESTipoCategoria(3).CodTipo = 2
        vtESTipoCategoria(3).DenTipo = "2-Avulso Portuário"

        vtESTipoCategoria(4).CodTipo = 3
        vtESTipoCategoria(4).DenTipo = "3-Avulso Não Portuário"

        vtESTipoCategoria(5).CodTipo = 4
        vtESTipoCategoria(5).DenTipo = "4-Servidor Público"

        vtESTipoCategoria(6).CodTipo = 5
        vtESTipoCategoria(6).DenTipo = "5-Cessão-Dirigente Sindical"

        vtESTipoCategoria(7).CodTipo = 6
        vtESTipoCategoria(7).DenTipo = "6-Cessão-Trabalhador Cedido"

        vtESTipoCategoria(8).CodTipo = 7
        vtESTipoCategoria(8).DenTipo = "7-Contribuinte Individual"

        vtESTipoCategoria(9).CodTipo = 8
        vtESTipoCategoria(9).DenTipo = "8-Estagiário"

        vtESTipoCategoria(10).CodTipo = 9
        vtESTipoCategoria(10).DenTipo = "9-Médico Residente"

        vtESTipoCategoria(11).CodTipo = 10
        vtESTipoCategoria(11).DenTipo = "10-Outros"


        ' Only indexes 1 to 5 are filled, with codes 0, 1, 2, 3 and 9. Indexes 6 to 10 keep their
        ' default values.
        ReDim vtESTipoVinculo(10)

        vtESTipoVinculo(1).CodTipo = 0
        vtESTipoVinculo(1).DenTipo = ""

        vtESTipoVinculo(2).CodTipo = 1
        vtESTipoVinculo(2).DenTipo = "1-Vínculo Normal de Empregado"

        vtESTipoVinculo(3).CodTipo = 2
        vtESTipoVinculo(3).DenTipo = "2-Sem Vínculo COM Inf. Início e Fim de Atividade"

        vtESTipoVinculo(4).CodTipo = 3
        vtESTipoVinculo(4).DenTipo = "3-Sem Vínculo SEM Inf. Início e Fim de Atividade"

        vtESTipoVinculo(5).CodTipo = 9
        vtESTipoVinculo(5).DenTipo = "9-Outros"

        ' Sets the matriculation selector to accept every registration type, person type and last
        ' status, with selection enabled, before CR_fStartMATRIC starts it.
        With MATRIC
            .Cadastro = CRSelMat80.crEnumTipoCadastro.crCadTodos
            .Pessoa = CRSelMat80.crEnumTipoPessoa.crTipoPessoaTodos
            .Situacao = CRSelMat80.crEnumUltimaSituacao.crUltSitTodos
            .PermiteSelecao = True
            .TituloQuadro = "Seleção Individual"
        End With

        Dim mOK As Boolean
        mOK = CR_fStartMATRIC(CRMATR1)

        SSTab2.Tab = 0
        SSTab1.Tab = 0
        SSTab2.TabVisible(0) = True
        SSTab2.TabVisible(1) = True
        SSTab2.TabVisible(2) = True
        SSTab2.TabVisible(3) = True

        ' Loads the lists for tabs 0 to 2 before the grid is built and the fields are locked.
        If (SSTab2.TabVisible(0)) Then
            sCarregaDados(0)
        End If

        If (SSTab2.TabVisible(1)) Then
            sCarregaDados(1)
        End If

        If (SSTab2.TabVisible(2)) Then
            sCarregaDados(2)
        End If

        sMontaGrid()

        sBloqueiaCampos(True)

        sDefineTamCampo()

        ' The competence defaults to the current year followed by a two-digit month, so month 3
        ' becomes "03".
        txeCompet.Text = CStr(Year(Today)) & Format6(Month(Today), "0#", 0, 0)

    End Sub

    Private Sub Form_Unload(ByRef Cancel As Short) Handles Me.Unload
        On Error Resume Next
        ' Clears the event id shared with other screens, so a later opening does not reuse it.
        midEvento = ""

    End Sub

    ''' <summary>
    ''' Loads the clicked row into oEsoS2100 and the txCampo boxes. In exclusion mode it also
    ''' toggles that row's check picture.
    ''' </summary>
    Private Sub GridHeader_Click() Handles GridHeader.Click
        On Error GoTo L1

        With GridHeader

            ' An empty date column means a blank row. The screen is reset instead of loading a
            ' record.
            If .TextMatrix(.RowSel, 1) = "" Then
                CRTBAR1.CR_ClicaBotao(CRToolBar80.crEnumTBBotoes.crCancela)
                Exit Sub
            End If

            ' Toggling happens only in exclusion mode with the exclusion button enabled. Only rows
            ' with "S" in column 17 and a receipt in column 192 can be checked, and any other row
            ' has its picture cleared.
            If idEvExcl And cmdExcluiEvento.Enabled = True Then
                .Col = 1
                If .Text = "" Then
                    Exit Sub
                Else
                    If .TextMatrix(.RowSel, 17) <> "S" _
                       Or .TextMatrix(.RowSel, 192) = "" Then
                        MsgBox6("Somente registros com Recibo de Retorno do ambiente do eSocial podem ser selecionados!", MsgBoxStyle.Critical, "Crítica")
                        .Col = 0
                        .CellPicture = LoadPicture6(vbNullString, Nothing, Nothing, Nothing, Nothing)
                    Else
                        .Col = 0
                        If Not .CellPicture Is picOk.Picture Then
                            .CellPicture = picOk.Picture
                        Else
                            .CellPicture = LoadPicture6(vbNullString, Nothing, Nothing, Nothing, Nothing)
                        End If
                    End If
                End If
            End If
            cmdExcluiEvento.Enabled = True
        End With

        With oEsoS2100
            .DataGeracao = GridHeader.TextMatrix(GridHeader.RowSel, 1)     'Data Hora Geração
            .HoraGeracao = GridHeader.TextMatrix(GridHeader.RowSel, 2)     'Data Hora Geração
            .CodEmpresa = GridHeader.TextMatrix(GridHeader.RowSel, 3)     'Empresa
            .NroFilial = GridHeader.TextMatrix(GridHeader.RowSel, 4)      'Filial
            .chvIdentificacao = GridHeader.TextMatrix(GridHeader.RowSel, 9)
            .TotalSet = False
            .MontaSet()
            ' If the record cannot be loaded, the text boxes keep their previous values.
            If .Retorno <> 0 Then
                Exit Sub
            End If
            txCampo(0).Text = .IndExportacao
            txCampo(1).Text = .Exportado
            txCampo(2).Text = .nrRecibo
            txCampo(3).Text = .indRetificacao
            txCampo(4).Text = .nrReciboRetorno
            CRTBAR1.CR_SetBarra("2122200")
        End With

        ' Dependentes
        If mTipoAlteracao = 1 Then
            cmdDependentes.Enabled = True
        ElseIf mTipoAlteracao = 2 Then
            cmdDependentes.Enabled = False
        ElseIf mTipoAlteracao = 3 Then
            cmdDependentes.Enabled = True
        Else
            cmdDependentes.Enabled = False
        End If
        cmdExcluiEvento.Enabled = True

L0:
        MousePointer = VBRUN.MousePointerConstants.vbDefault
        Exit Sub
' Shows the error and resumes at L0, which restores the default pointer.
L1:
        X = oErr.CR_ExibeErros(Err.Number, Err.Description, 16, "GridHeader_Click", 0)
        Resume L0
        Resume
    End Sub

    ''' <summary>
    ''' Opens the communication summary panel for the event id held in column 20 of the clicked row,
    ''' then unlocks the fields for editing in the same way as the EDITA button.
    ''' </summary>
    Private Sub GridHeader_DblClick() Handles GridHeader.DblClick

        With GridHeader
            .Col = 1
            If Trim(.Text) = "" Then
                CRTBAR1.CR_ClicaBotao(CRToolBar80.crEnumTBBotoes.crCancela)
                Exit Sub
            Else
                .Col = 20

                My.Forms.f77ESOPainelComunicacaoResumo.CR_IdEvento = Trim(.Text)
                .Col = 0

                ' Shown modeless (style 0), so this screen stays usable while the panel is open.
                My.Forms.f77ESOPainelComunicacaoResumo.Show(0, Nothing)
                sBloqueiaCampos(False)
                CRTBAR1.CR_SetBarra("2211100")
                iExclGeracao = False
            End If

        End With

    End Sub

End Class
