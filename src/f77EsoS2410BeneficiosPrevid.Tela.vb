' Sets up and drives a screen for reviewing benefit-related eSocial event records and marking them
' for exclusion. On load it gives four event objects (oEsoS2410BnPrv, oEsoS2416BnPrv,
' oEsoS2418BnPrv, oEsoS2420BnPrv) and the helper objects the shared connection and database class.
' It then fills two lookup tables, starts the employee selector and loads the tab data, the grid
' and the field limits. A click on a GridHeader row loads that record through the object chosen by
' mTipoAlteracao and copies its status into txCampo. A double-click opens the summary panel, and a
' click on the list clears the fields and runs the search.
Imports VB = Microsoft.VisualBasic
Imports ADODB

Partial Class f77EsoS2410BeneficiosPrevid
    Inherits VBLibrary.VB6Form


#Region "Eventos do Formulário"

    ''' <summary>
    ''' Every data object gets its connection and class before sCarregaDados and sMontaGrid run
    ''' below. mTipoAlteracao starts at 1, so a grid click uses oEsoS2410BnPrv until another value
    ''' is set.
    ''' </summary>
    Private Sub Form_Load() Handles MyBase.Load

        Call setaHelpContextID(Me)

        Me.Icon = FMDI.Icon
        Me.Top = 0
        Me.Left = 0

        lsUsrPrivInd = L_LIB.P_Priv.CadBenPrev

        mTipoAlteracao = 1

        Const TIT_QDO As String = "Seleção Individual"

        CRTBAR1.CR_MostraTitulo(HSIS.MostraTituloTBar)
        ' Each character of this seven-character pattern sets one toolbar button. Other handlers
        ' switch it to "2122200" after a record loads, to "2211100" after a double-click and to
        ' "2212200" after a list click.
        CRTBAR1.CR_SetBarra("2222200")

        With oEsoS2410BnPrv
            .BDConexao = HSIS.BDConexao
            .BDClasse = HSIS.BDClasse
        End With

        With oEsoS2416BnPrv
            .BDConexao = HSIS.BDConexao
            .BDClasse = HSIS.BDClasse
        End With

        With oEsoS2418BnPrv
            .BDConexao = HSIS.BDConexao
            .BDClasse = HSIS.BDClasse
        End With

        With oEsoS2420BnPrv
            .BDConexao = HSIS.BDConexao
            .BDClasse = HSIS.BDClasse
        End With


        With oEmp
            .CR_BDClasse = HSIS.BDClasse
            .CR_BDConexao = HSIS.BDConexao
            .CR_TempPath = HSIS.DiretorioTemp
        End With

        With oFilial
            .BDConexao = HSIS.BDConexao
            .BDClasse = HSIS.BDClasse
        End With

        oParGlo.BD = HSIS.BDConexao
        oParGlo.TipoBanco = HSIS.BDClasse

        oParFil.BD = HSIS.BDConexao
        oParFil.TipoBanco = HSIS.BDClasse

        With oExclEventos
            .BDConexao = HSIS.BDConexao
            .BDClasse = HSIS.BDClasse
        End With

        ' ReDim(11) gives indices 0 to 11. Only 1 to 11 are filled, with entry 1 as a blank choice
        ' of code 0, so each code here equals its index minus one.
        ReDim vtESTipoCategoria(11)
        vtESTipoCategoria(1).CodTipo = 0 : vtESTipoCategoria(1).DenTipo = ""
        vtESTipoCategoria(2).CodTipo = 1 : vtESTipoCategoria(2).DenTipo = "1-Empregado"
        vtESTipoCategoria(3).CodTipo = 2 : vtESTipoCategoria(3).DenTipo = "2-Avulso Portuário"
        vtESTipoCategoria(4).CodTipo = 3 : vtESTipoCategoria(4).DenTipo = "3-Avulso Não Portuário"
        vtESTipoCategoria(5).CodTipo = 4 : vtESTipoCategoria(5).DenTipo = "4-Servidor Público"
        vtESTipoCategoria(6).CodTipo = 5 : vtESTipoCategoria(6).DenTipo = "5-Cessão-Dirigente Sindical"
        vtESTipoCategoria(7).CodTipo = 6 : vtESTipoCategoria(7).DenTipo = "6-Cessão-Trabalhador Cedido"
        vtESTipoCategoria(8).CodTipo = 7 : vtESTipoCategoria(8).DenTipo = "7-Contribuinte Individual"
        vtESTipoCategoria(9).CodTipo = 8 : vtESTipoCategoria(9).DenTipo = "8-Estagiário/Bolsista"
        vtESTipoCategoria(10).CodTipo = 9 : vtESTipoCategoria(10).DenTipo = "9-Médico Residente"
        vtESTipoCategoria(11).CodTipo = 10 : vtESTipoCategoria(11).DenTipo = "10-Outros"

        ' ReDim(10) gives indices 0 to 10, but only 1 to 5 are filled and the rest keep default
        ' values. Because the codes jump from 3 to 9, the index cannot be used to derive the code.
        ReDim vtESTipoVinculo(10)
        vtESTipoVinculo(1).CodTipo = 0 : vtESTipoVinculo(1).DenTipo = ""
        vtESTipoVinculo(2).CodTipo = 1 : vtESTipoVinculo(2).DenTipo = "1-Vínculo Normal de Empregado"
        vtESTipoVinculo(3).CodTipo = 2 : vtESTipoVinculo(3).DenTipo = "2-Sem Vínculo COM Inf. Início e Fim de Atividade"
        vtESTipoVinculo(4).CodTipo = 3 : vtESTipoVinculo(4).DenTipo = "3-Sem Vínculo SEM Inf. Início e Fim de Atividade"
        vtESTipoVinculo(5).CodTipo = 9 : vtESTipoVinculo(5).DenTipo = "9-Outros"

        ' The selector's filters and title are set before CR_fStartMATRIC starts it, so the start
        ' call sees these values.
        With MATRIC
            .Cadastro = CRSelMat80.crEnumTipoCadastro.cadTodos
            .Pessoa = CRSelMat80.crEnumTipoPessoa.pesTodos
            .Situacao = CRSelMat80.crEnumUltimaSituacao.sitTodos
            .PermiteSelecao = True
            .TituloQuadro = TIT_QDO
        End With

        Call CR_fStartMATRIC(CRMATR1)

        ' All four tabs are made visible just before the checks, so the three If blocks below
        ' always run and tabs 0, 1 and 2 are loaded. Tab 3 has no matching sCarregaDados call.
        SSTab2.Tab = 0
        SSTab2.TabVisible(0) = True
        SSTab2.TabVisible(1) = True
        SSTab2.TabVisible(2) = True
        SSTab2.TabVisible(3) = True


        If SSTab2.TabVisible(0) Then
            Call sCarregaDados(0)
        End If

        If SSTab2.TabVisible(1) Then
            Call sCarregaDados(1)
        End If

        If SSTab2.TabVisible(2) Then
            Call sCarregaDados(2)
        End If

        Call sMontaGrid()

        ' Fields start locked and are unlocked only by the double-click handler.
        Call sBloqueiaCampos(True)

        Call sDefineTamCampo()

        ' Competence is the year followed by the month padded to two digits. For example, month 3
        ' formats as "03", giving a six-digit year-month text.
        txeCompet.Text = VB.Year(VB.Today) & VBLibrary.VB6Methods.Format6(VB.Month(VB.Today), "0#", 0, 0)
        txeCompetFiltro.Text = VB.Year(VB.Today) & VBLibrary.VB6Methods.Format6(VB.Month(VB.Today), "0#", 0, 0)

    End Sub


    Private Sub Form_Unload(ByRef Cancel As Short) Handles Me.Unload

        ' Errors are ignored so that closing the form is never blocked.
        On Error Resume Next

        midEvento = ""

    End Sub

#End Region

#Region "Eventos do Grid"

    Private Sub GridHeader_Click() Handles GridHeader.Click

        Dim lsRecibo As String
        lsRecibo = ""

        ' Any error below, including a CInt or CShort conversion of a non-numeric cell, jumps to
        ' L1.
        On Error GoTo L1

        With GridHeader
            .Col = 1
            ' An empty column 1 means no data row was clicked. Toolbar button 7 is triggered
            ' instead and nothing is loaded.
            If VB.Trim(.Text) = "" Then
                CRTBAR1.CR_ClicaBotao(7)
                Exit Sub
            End If
        End With

        ' Rows can be marked only in exclusion mode, with idEvExcl set and the button enabled. A
        ' row qualifies only if column 15 holds "S" and column 19 (the receipt) is not empty.
        ' Otherwise the mark in column 0 is cleared.
        If idEvExcl And cmdExcluiEvento.Enabled Then
            With GridHeader
                .Col = 1
                If .Text = "" Then Exit Sub
                .Col = 19
                lsRecibo = .Text

                .Col = 15

                If .Text <> "S" Or lsRecibo = "" Then
                    Call VBLibrary.VB6Methods.MsgBox6("Somente registros com Recibo de Retorno do ambiente do eSocial podem ser selecionados!", MsgBoxStyle.Critical, "Crítica")
                    .Col = 0
                    .CellPicture = VBLibrary.VB6Methods.LoadPicture6(Nothing, Nothing, Nothing, Nothing, Nothing)
                Else
                    .Col = 0

                    ' Is compares picture identity, so each click toggles the picOk mark on and
                    ' off.
                    If .CellPicture Is picOk.Picture Then
                        .CellPicture = VBLibrary.VB6Methods.LoadPicture6(Nothing, Nothing, Nothing, Nothing, Nothing)
                    Else
                        .CellPicture = picOk.Picture
                    End If
                End If
            End With
        End If

        ' The button is enabled whether or not a row was marked.
        cmdExcluiEvento.Enabled = True

        ' Each branch fills the same key fields from columns 1 to 5 and 10. Branch 1 reads tpBenef
        ' and nrBenef from columns 32 and 30, while the others read columns 29 and 27.
        If mTipoAlteracao = 1 Then
            With oEsoS2410BnPrv
                .DataGeracao = GridHeader.TextMatrix(GridHeader.RowSel, 1)
                .HoraGeracao = GridHeader.TextMatrix(GridHeader.RowSel, 2)
                .CodEmpresa = GridHeader.TextMatrix(GridHeader.RowSel, 3)
                ' Competencia keeps the first four and last two characters of column 4, dropping
                ' any separator between them. The result is a six-digit year-month number.
                .Competencia = CInt(VB.Left(GridHeader.TextMatrix(GridHeader.RowSel, 4), 4) & VB.Right(GridHeader.TextMatrix(GridHeader.RowSel, 4), 2))
                .NroFilial = CShort(GridHeader.TextMatrix(GridHeader.RowSel, 5))
                .chvIdentificacao = GridHeader.TextMatrix(GridHeader.RowSel, 10)
                .tpBenef = GridHeader.TextMatrix(GridHeader.RowSel, 32)
                .nrBenef = GridHeader.TextMatrix(GridHeader.RowSel, 30)

                ' If MontaSet reports a non-zero Retorno, the handler exits and leaves txCampo and
                ' the toolbar unchanged.
                .TotalSet = False
                Call .MontaSet()
                If .Retorno <> 0 Then Exit Sub

                ' Only txCampo 0, 1, 8 and 9 are filled. These are the same four fields that
                ' sBloqueiaCampos locks and sLimpaCampos clears.
                txCampo(0).Text = .IndExportacao
                txCampo(1).Text = .Exportado
                txCampo(8).Text = CStr(.indRetificacao)
                txCampo(9).Text = .nrRecibo
                CRTBAR1.CR_SetBarra("2122200")
            End With
        ElseIf mTipoAlteracao = 2 Then
            With oEsoS2416BnPrv
                .DataGeracao = GridHeader.TextMatrix(GridHeader.RowSel, 1)
                .HoraGeracao = GridHeader.TextMatrix(GridHeader.RowSel, 2)
                .CodEmpresa = GridHeader.TextMatrix(GridHeader.RowSel, 3)
                .Competencia = CInt(VB.Left(GridHeader.TextMatrix(GridHeader.RowSel, 4), 4) & VB.Right(GridHeader.TextMatrix(GridHeader.RowSel, 4), 2))
                .NroFilial = CShort(GridHeader.TextMatrix(GridHeader.RowSel, 5))
                .chvIdentificacao = GridHeader.TextMatrix(GridHeader.RowSel, 10)
                .tpBenef = GridHeader.TextMatrix(GridHeader.RowSel, 29)
                .nrBenef = GridHeader.TextMatrix(GridHeader.RowSel, 27)

                .TotalSet = False
                Call .MontaSet()
                If .Retorno <> 0 Then Exit Sub

                txCampo(0).Text = .IndExportacao
                txCampo(1).Text = .Exportado
                txCampo(8).Text = CStr(.indRetificacao)
                txCampo(9).Text = .nrRecibo
                CRTBAR1.CR_SetBarra("2122200")
            End With
        ElseIf mTipoAlteracao = 3 Then
            With oEsoS2420BnPrv
                .DataGeracao = GridHeader.TextMatrix(GridHeader.RowSel, 1)
                .HoraGeracao = GridHeader.TextMatrix(GridHeader.RowSel, 2)
                .CodEmpresa = GridHeader.TextMatrix(GridHeader.RowSel, 3)
                .Competencia = CInt(VB.Left(GridHeader.TextMatrix(GridHeader.RowSel, 4), 4) & VB.Right(GridHeader.TextMatrix(GridHeader.RowSel, 4), 2))
                .NroFilial = CShort(GridHeader.TextMatrix(GridHeader.RowSel, 5))
                .chvIdentificacao = GridHeader.TextMatrix(GridHeader.RowSel, 10)
                .tpBenef = GridHeader.TextMatrix(GridHeader.RowSel, 29)
                .nrBenef = GridHeader.TextMatrix(GridHeader.RowSel, 27)

                .TotalSet = False
                Call .MontaSet()
                If .Retorno <> 0 Then Exit Sub

                txCampo(0).Text = .IndExportacao
                txCampo(1).Text = .Exportado
                txCampo(8).Text = CStr(.indRetificacao)
                txCampo(9).Text = .nrRecibo
                CRTBAR1.CR_SetBarra("2122200")
            End With
        Else
            ' This branch handles any mTipoAlteracao other than 1, 2 or 3.
            With oEsoS2418BnPrv
                .DataGeracao = GridHeader.TextMatrix(GridHeader.RowSel, 1)
                .HoraGeracao = GridHeader.TextMatrix(GridHeader.RowSel, 2)
                .CodEmpresa = GridHeader.TextMatrix(GridHeader.RowSel, 3)
                .Competencia = CInt(VB.Left(GridHeader.TextMatrix(GridHeader.RowSel, 4), 4) & VB.Right(GridHeader.TextMatrix(GridHeader.RowSel, 4), 2))
                .NroFilial = CShort(GridHeader.TextMatrix(GridHeader.RowSel, 5))
                .chvIdentificacao = GridHeader.TextMatrix(GridHeader.RowSel, 10)
                .tpBenef = GridHeader.TextMatrix(GridHeader.RowSel, 29)
                .nrBenef = GridHeader.TextMatrix(GridHeader.RowSel, 27)

                .TotalSet = False
                Call .MontaSet()
                If .Retorno <> 0 Then Exit Sub

                txCampo(0).Text = .IndExportacao
                txCampo(1).Text = .Exportado
                txCampo(8).Text = CStr(.indRetificacao)
                txCampo(9).Text = .nrRecibo
                CRTBAR1.CR_SetBarra("2122200")
            End With
        End If

L0:
        ' Both normal completion and the error path end here, so the mouse pointer is reset either
        ' way.
        MousePointer = 0

        Exit Sub

L1:
        ' The error goes to oErr for display, and control then resumes at L0.
        X = oErr.CR_ExibeErros(Err.Number, Err.Description, 16, "GridHeader_Click", 0)
        Resume L0

        Resume

    End Sub

    ''' <summary>
    ''' A double-click opens the summary panel, passing the event id from column 17. Show with 0
    ''' opens it without blocking this form. The fields are then unlocked for editing.
    ''' </summary>
    Private Sub GridHeader_DblClick() Handles GridHeader.DblClick

        With GridHeader
            .Col = 1
            If VB.Trim(.Text) = "" Then
                CRTBAR1.CR_ClicaBotao(7)
                Exit Sub
            End If
            .Col = 17
            f77ESOPainelComunicacaoResumo.CR_IdEvento = VB.Trim(.Text)
            .Col = 0
            Call f77ESOPainelComunicacaoResumo.Show(0, Nothing)
        End With

        Call sBloqueiaCampos(False)
        CRTBAR1.CR_SetBarra("2211100")

        ' Clears the flag that lstLista_Click sets after a search.
        iExclGeracao = False

    End Sub

#End Region

#Region "Eventos da lista de Empregados"

    Private Sub lstLista_Click() Handles lstLista.Click

        ' Fields are cleared and export is disabled before the search, so values from an earlier
        ' record are never kept.
        Call sLimpaCampos()

        cmdExportacao.Enabled = False

        ' An empty list triggers no search and leaves the toolbar as it was.
        If lstLista.ListCount > 0 Then
            Call CmdBusca_Click()
            CRTBAR1.CR_SetBarra("2212200")
            iExclGeracao = True
        End If

    End Sub

#End Region


    ''' <summary>
    ''' Passing True locks the four status fields and passing False unlocks them. Errors are
    ''' ignored, so a missing control index does not stop the caller.
    ''' </summary>
    Private Sub sBloqueiaCampos(ByVal pTipo As Boolean)
        On Error Resume Next
        txCampo(0).Locked = pTipo
        txCampo(1).Locked = pTipo
        txCampo(8).Locked = pTipo
        txCampo(9).Locked = pTipo
    End Sub

    Public Sub sDefineTamCampo()
        ' Fields 0, 1 and 8 take one-character indicators, and field 9 holds the receipt number of
        ' up to 40 characters.
        txCampo(0).MaxLength = 1
        txCampo(1).MaxLength = 1
        txCampo(8).MaxLength = 1
        txCampo(9).MaxLength = 40
    End Sub

    ''' <summary>
    ''' Clears the same four fields that the grid click fills.
    ''' </summary>
    Private Sub sLimpaCampos()
        txCampo(0).Text = ""
        txCampo(1).Text = ""
        txCampo(8).Text = ""
        txCampo(9).Text = ""
    End Sub

End Class
