' Maintains a company's preliminary worker registrations: a grid lists the records for the month
' typed in txeCompet, clicking a row loads one record into the edit frame through
' sMostraRegPrelim, and the toolbar handler copies the frame back into oRegPrelim to insert, alter
' or delete it, or prints the month's admissions. Two shared flags steer the flow. lfLoading is
' raised while code fills controls, so the Change handlers do not switch the toolbar into its edit
' state. lfModoEdicao (0 idle, 1 inserting, 2 altering) decides how SALVA saves and how CANCELA
' restores. Form_Load must run first, since it gives every business object the database connection
' and fills the combos whose order the load code relies on.
Imports CR_IntegraSoc_S.L_LIB
Imports CR_IntegraSoc_S.L_GeraXML
Imports CR_IntegraSoc_S
Imports System.Security.Cryptography.X509Certificates
Imports System.Net.Security
Imports System.ComponentModel
Imports CR_IntegraSoc_S.LIB_LerXML
Imports VBLibrary
Imports Microsoft.VisualBasic.DateAndTime

Partial Class f77ESORegPrelimS2190
    Inherits VB6Form

    ''' <summary>
    ''' Sets up in a fixed order: connections for the business objects, the two combos, the grid
    ''' layout and the matrícula mode. Only then is the form shown, and the report object and month
    ''' are set after that; any failure jumps to Carga_Err, which reports it.
    ''' </summary>
    Private Sub Form_Load() Handles MyBase.Load
        Call setaHelpContextID(Me)

        On Error GoTo Carga_Err

        Me.Left = 45
        Me.Top = 45
        CRTBAR1.CR_MostraTitulo(HSIS.MostraTituloTBar)
        CRTBAR1.CR_SetBarra("1222201")
        ' Privilege key kept for the later CR_f76ChecaUsrPriv checks in SALVA and EXCLUI.
        lsUsrPrivInd = P_Priv.RegPrelim

        oEsoS2100.BDConexao = HSIS.BDConexao
        oEsoS2100.BDClasse = HSIS.BDClasse

        'Inicializa propriedades do Objeto Empresa
        oEmp.CR_BDClasse = HSIS.BDClasse
        oEmp.CR_BDConexao = HSIS.BDConexao
        oEmp.CR_TempPath = HSIS.DiretorioTemp

        oFilial.BDConexao = HSIS.BDConexao
        oFilial.BDClasse = HSIS.BDClasse

        'Parâmetros Filial
        oParFil.BD = HSIS.BDConexao
        oParFil.TipoBanco = HSIS.BDClasse

        'Parâmetros Gerais
        oParGlo.BD = HSIS.BDConexao
        oParGlo.TipoBanco = HSIS.BDClasse

        ' lfLoading stays True until the end of the load, so the control changes made here are not
        ' taken as user edits.
        lfLoading = True
        lfModoEdicao = 0

        lblESCodCateg.Text = ""
        lblCargo.Text = ""

        ' sMostraRegPrelim and SALVA later read each entry's text here as the branch number.
        oModObj.CR_sCarregaFiliais(cbFilial, 0)

        ' Entries are added in code order 1 to 7, so list index equals code minus 1;
        ' sMostraRegPrelim relies on that when mapping unidSalFixo back, while SALVA reads the
        ' code from ItemData.
        cbUnidPagto.Clear()
        cbUnidPagto.AddItem("1-Por Hora", -1)
        cbUnidPagto.ItemData(cbUnidPagto.NewIndex) = 1
        cbUnidPagto.AddItem("2-Por Dia", -1)
        cbUnidPagto.ItemData(cbUnidPagto.NewIndex) = 2
        cbUnidPagto.AddItem("3-Por Semana", -1)
        cbUnidPagto.ItemData(cbUnidPagto.NewIndex) = 3
        cbUnidPagto.AddItem("4-Por Quinzena", -1)
        cbUnidPagto.ItemData(cbUnidPagto.NewIndex) = 4
        cbUnidPagto.AddItem("5-Por Mês", -1)
        cbUnidPagto.ItemData(cbUnidPagto.NewIndex) = 5
        cbUnidPagto.AddItem("6-Por Tarefa", -1)
        cbUnidPagto.ItemData(cbUnidPagto.NewIndex) = 6
        cbUnidPagto.AddItem("7-Não aplicável, salário exclusivamente variável", -1)
        cbUnidPagto.ItemData(cbUnidPagto.NewIndex) = 7
        cbUnidPagto.ListIndex = -1


        ' Same pattern: contract type code 2 sits at index 1, and types 2 and 3 are the ones that
        ' enable txDtTermino.
        cbTpContrato.Clear()
        cbTpContrato.AddItem("1-Prazo Indeterminado", -1)
        cbTpContrato.ItemData(cbTpContrato.NewIndex) = 1
        cbTpContrato.AddItem("2-Prazo Determinado, definido em dias", -1)
        cbTpContrato.ItemData(cbTpContrato.NewIndex) = 2
        cbTpContrato.AddItem("3-Prazo Determinado, vinculado à ocorrência de um fato", -1)
        cbTpContrato.ItemData(cbTpContrato.NewIndex) = 3
        cbTpContrato.ListIndex = -1

        'Inicializa componentes *Grid
        With grRegPrelim
            ' Nineteen columns, indices 0 to 18, matching the headers set below; column 0 holds
            ' the record code and column 9 the selection mark toggled in grRegPrelim_Click.
            .Cols = 19
            ' Row count is the grid height divided by 230 twips per row, so the rows fill the
            ' visible area; a height of 2300 gives 10 rows, row 0 being the header row.
            .Rows = .Height / 230

            .Row = 0
            .FixedAlignment(0) = MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter
            .FixedAlignment(1) = MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter
            .FixedAlignment(2) = MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter
            .FixedAlignment(3) = MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter
            .FixedAlignment(4) = MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter
            .FixedAlignment(5) = MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter
            .FixedAlignment(6) = MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter
            .FixedAlignment(7) = MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter
            .FixedAlignment(8) = MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter
            .FixedAlignment(9) = MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter
            .FixedAlignment(10) = MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter
            .FixedAlignment(11) = MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter
            .FixedAlignment(12) = MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter
            .FixedAlignment(13) = MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter
            .FixedAlignment(14) = MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter
            .FixedAlignment(15) = MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter
            .FixedAlignment(16) = MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter
            .FixedAlignment(17) = MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter
            .FixedAlignment(18) = MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter

            .ColWidth(0) = 820
            .ColWidth(1) = 820
            .ColWidth(2) = 3600
            .ColWidth(3) = 1300
            .ColWidth(4) = 1300
            .ColWidth(5) = 1300
            .ColWidth(6) = 1000
            .ColWidth(7) = 820
            .ColWidth(8) = 1100
            .ColWidth(9) = 500
            .ColWidth(10) = 2500
            .ColWidth(11) = 3000
            .ColWidth(12) = 3000
            .ColWidth(13) = 1200
            .ColWidth(14) = 3500
            .ColWidth(15) = 1300
            .ColWidth(16) = 3000
            .ColWidth(17) = 4000
            .ColWidth(18) = 1300

            'Inicializa Colunas
            .Col = 0 : .Text = "Código"
            .Col = 1 : .Text = "Filial"
            .Col = 2 : .Text = "Nome"
            .Col = 3 : .Text = "CPF"
            .Col = 4 : .Text = "Dt.Nasicmento"
            .Col = 5 : .Text = "Dt.Admissão"
            .Col = 6 : .Text = "Evt.Gerado"
            .Col = 7 : .Text = "Admitido"
            .Col = 8 : .Text = "Desabilitado"
            ' Column 9 carries no text; grRegPrelim_Click uses its cell picture as a selection
            ' mark.
            .Col = 9 : .Text = "?"
            .Col = 10 : .Text = "Matrícula eSocial"
            .Col = 11 : .Text = "Categoria Trabalhador"
            .Col = 12 : .Text = "Natureza Atividade"
            .Col = 13 : .Text = "CBO"
            .Col = 14 : .Text = "Cargo"
            .Col = 15 : .Text = "Salário"
            .Col = 16 : .Text = "Unidade de Pagamento"
            .Col = 17 : .Text = "Tipo de Contrato de Trabalho"
            .Col = 18 : .Text = "Dt.Término"

        End With

        ' When I_TpMatrESocial is 1 the matrícula is generated rather than typed: the box is
        ' locked at 10 characters and only cmdGeraNvMatr fills it; otherwise the user types up to
        ' 30.
        If I_TpMatrESocial = 1 Then
            txMatrESocial.MaxLength = 10
            txMatrESocial.Enabled = False
            cmdGeraNvMatr.Visible = True
        Else
            txMatrESocial.MaxLength = 30
            txMatrESocial.Enabled = True
            cmdGeraNvMatr.Visible = False
        End If

        ' The form is shown before the record object and report are prepared, so the window
        ' appears while the rest of the load runs.
        Me.Show(0, Nothing)

        'Inicializa o Objeto
        With oRegPrelim
            .BDConexao = HSIS.BDConexao
            .BDClasse = HSIS.BDClasse
        End With

        'Incializa Componente *Report
        Report1 = New CRRelMgr80.CRGerenciadorRelatorios
        Call CR_s77SetRPreviewDim(Report1, "RegPrelim")

        ' Builds the current month as yyyyMM, padding the month with "0#" so month 3 becomes "03";
        ' assigning it raises txeCompet_Change, which reloads the grid once the value has six
        ' characters.
        txeCompet.Text = CStr(Year(Today)) & VB6Methods.Format6(Month(Today), "0#", 0, 0)

        lfLoading = False
        Exit Sub

        ' === rotina de tratamento de erros
Carga_Err:
        Call oErr.CR_ExibeErros(Err.Number, Err.Description, vbCritical, "Carga Tela", 0)
        Me.MousePointer = VBRUN.MousePointerConstants.vbDefault
    End Sub

    ''' <summary>
    ''' If the toolbar's cancel button is enabled and the user confirms message 36, the pending edit
    ''' is cancelled through the toolbar and Cancel = 1 keeps the form open; any other answer lets
    ''' the close go ahead.
    ''' </summary>
    Private Sub Form_QueryUnload(ByRef Cancel As Short, ByRef UnloadMode As Short) Handles Me.QueryUnload
        If CRTBAR1.CR_BotaoAtivo(CRToolBar80.crEnumTBBotoes.TBCancela) Then
            If oErr.CR_Msg(1, 36, "Aviso") = MsgBoxResult.Yes Then
                CRTBAR1.CR_ClicaBotao(CRToolBar80.crEnumTBBotoes.TBCancela)
                Cancel = 1
                Exit Sub
            End If
        End If

    End Sub

    ''' <summary>
    ''' Prints the admissions of the month in txeCompet: the month is validated and turned into its
    ''' first and last day, and those bounds plus the company form the report's selection formula.
    ''' </summary>
    Private Sub sImprime()

        ' == Variável utilizadas na rotina
        Dim liOk As Short
        Dim liAno As Short
        Dim liMes As Short
        Dim liUltDiaMes As Short
        Dim lsCompetAberta As String

        On Error GoTo Imp_Err

        ' Takes the first four characters as the year and the last two as the month, giving yyyyMM
        ' whether or not the box value has a separator between them.
        lsCompetAberta = Strings.Left(CRLib80.CRBiblioteca.GetTextBoxValue(txeCompet), 4) & Strings.Right(CRLib80.CRBiblioteca.GetTextBoxValue(txeCompet), 2)

        ' == Valida Data de Apuração
        If oLib.CR_fValidaCompetencia(lsCompetAberta) <> 0 Then
            ' A nonzero result means the month is invalid; nothing is printed and focus returns to
            ' the month box.
            liOk = oErr.CR_Msg(535, 16, "Crítica")
            txeCompet.SetFocus()
        Else
            liAno = Strings.Left(CRLib80.CRBiblioteca.GetTextBoxValue(txeCompet), 4)
            liMes = Strings.Right(CRLib80.CRBiblioteca.GetTextBoxValue(txeCompet), 2)

            'Tratamento de Datas
            DtInicio = VB6Methods.Format6("01" & "/" & VB6Methods.Format6(liMes, "0#", 0, 0) & "/" & liAno, "dd/mm/yyyy", 0, 0)
            ' Both bounds are dd/mm/yyyy strings: for month 2 of a leap year the last day is 29,
            ' so DtFinal is "29/02/" followed by the year.
            liUltDiaMes = oLib.CR_fUltimoDiaMes(liMes, liAno)
            DtFinal = VB6Methods.Format6(liUltDiaMes & "/" & VB6Methods.Format6(liMes, "0#", 0, 0) & "/" & liAno, "dd/mm/yyyy", 0, 0)

            'Procedimentos e consistências do relatório
            Me.MousePointer = VBRUN.MousePointerConstants.vbHourglass

            Call Report1.LogOnServer(CR_oRegConexao.FonteDados, CR_oRegConexao.UserID, CR_oRegConexao.UserPWD)
            Dim lsSel As String = "{ESO_REG_PRELIMINAR.CodEmpresa} = '" & HSIS.CodEmpresa & "'"   'Monta a seleção
            ' The admission date is tested inclusively against Date(y,m,d) literals built from
            ' both bounds, so admissions from day 1 through the last day of the month match.
            lsSel = lsSel & " And CDate(CStr({ESO_REG_PRELIMINAR.DtAdmissao})) In Date(" & Year(DtInicio) & "," & Month(DtInicio) & "," & Day(DtInicio) & ")" & " To Date(" & Year(DtFinal) & "," & Month(DtFinal) & "," & Day(DtFinal) & ")"

            Report1.SelectionFormula = lsSel                                    'Passa a seleção para o relatório
            Report1.ReportFileName = CR_f76MontaNomeExterno("ESORegPrelimAdm30", False, 0)   'Indica o relatório de impressão
            ' Action(1) returns False on failure, and CodErro and MsgErro then carry the report's
            ' own error.
            If Not Report1.Action(1) Then
                liOk = oErr.CR_ExibeErros(Report1.CodErro, Report1.MsgErro, vbCritical, "Impressão", 0)
            End If
        End If

        Me.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Exit Sub

        ' == Rotina de tratamento de erro
Imp_Err:
        liOk = oErr.CR_TrataErros(Err.Number, ErrorToString, False, "Emissão Convoc. p/Exames")
        ' A result of 5 from CR_TrataErros resumes at the statement after the failing one; any
        ' other result ends the routine with the pointer restored.
        If liOk = 5 Then Resume Next
        Me.MousePointer = VBRUN.MousePointerConstants.vbDefault

    End Sub

    ''' <summary>
    ''' Errors are ignored so releasing oRegPrelim does not interrupt the unload.
    ''' </summary>
    Private Sub Form_Unload(ByRef Cancel As Short) Handles Me.Unload
        On Error Resume Next

        Me.MousePointer = VBRUN.MousePointerConstants.vbHourglass
        oRegPrelim = Nothing
        Me.MousePointer = VBRUN.MousePointerConstants.vbDefault

    End Sub

    ''' <summary>
    ''' Loads the record whose code is in txCodigo into every edit control. Retorno 0 means it was
    ''' found; any other value leaves the controls as they were. lfLoading is held True throughout
    ''' so the Change handlers do not treat the fill as a user edit.
    ''' </summary>
    Private Sub sMostraRegPrelim()

        ' == Declaração de vars
        Dim liOk As Short
        Dim liCtr As Short

        On Error GoTo Busca_Err

        Me.MousePointer = VBRUN.MousePointerConstants.vbHourglass

        lfLoading = True

        grRegPrelim.Col = 0

        With oRegPrelim

            .Codigo = txCodigo.Text
            .TotalSet = False
            .MontaSet(False)

            If .Retorno = 0 Then
                txCodigo.Text = CStr(oRegPrelim.Codigo)
                txNome.Text = oRegPrelim.NomeExtenso

                ' Finds the branch by comparing each entry's text, read as a number, with
                ' NroFilial; if none matches, the current selection stays.
                For liCtr = 0 To cbFilial.ListCount - 1
                    If CShort(cbFilial.List(liCtr)) = oRegPrelim.NroFilial Then
                        cbFilial.ListIndex = liCtr
                        Exit For
                    End If
                Next
                txCPF.Text = oRegPrelim.NroCPF

                txDtNascimento.Text = CStr(oRegPrelim.DtNascimento)
                txDtAdmissao.Text = oRegPrelim.DtAdmissao

                chkDesabilitado.Value = CInt(oRegPrelim.Desabilitado)
                chkEvtGerado.Value = CInt(oRegPrelim.Gerado)
                chkAdmitido.Value = CInt(oRegPrelim.Admitido)

                txMatrESocial.Text = oRegPrelim.matriculaESocial
                txCatTrab.Text = oRegPrelim.codCateg
                lblESCodCateg.Text = oModObj.CR_fGetDescrCarac("CATTRAES", oRegPrelim.codCateg)

                ' natAtividade 1 or 2 selects the matching option button; any other value,
                ' including the 0 SALVA writes when neither was chosen, clears both.
                Select Case oRegPrelim.natAtividade
                    Case 1 : opESNatAtividade(0).Value = True
                    Case 2 : opESNatAtividade(1).Value = True
                    Case Else
                        opESNatAtividade(0).Value = False
                        opESNatAtividade(1).Value = False
                End Select

                txDtTermino.Text = oRegPrelim.dtTermino

                ' Codes 1 to 3 map to index code minus 1, the order Form_Load added them in; an
                ' unknown code clears the selection.
                Select Case oRegPrelim.tpContrato
                    Case 1 : cbTpContrato.ListIndex = 0
                    Case 2 : cbTpContrato.ListIndex = 1
                    Case 3 : cbTpContrato.ListIndex = 2
                    Case Else : cbTpContrato.ListIndex = -1
                End Select
                ' The end date is editable only for contract types 2 and 3.
                CType(txDtTermino, System.Windows.Forms.Control).Enabled = (oRegPrelim.tpContrato = 2 Or oRegPrelim.tpContrato = 3)


                txCodCargo.Text = oRegPrelim.codCargo
                lblCargo.Text = oModObj.CR_f76GetNomeCargo(P_EmpCargo, oRegPrelim.codCargo)
                txCBO.Text = oRegPrelim.CBOCargo

                ' Shows the salary with thousands grouping and exactly two decimals.
                txSalario.Text = VB6Methods.Format6(oRegPrelim.VlrSalFixo, "###,###,###,##0.00", 0, 0)


                ' Same code-minus-one mapping as the contract type, for the seven pay units.
                Select Case oRegPrelim.unidSalFixo
                    Case 1 : cbUnidPagto.ListIndex = 0
                    Case 2 : cbUnidPagto.ListIndex = 1
                    Case 3 : cbUnidPagto.ListIndex = 2
                    Case 4 : cbUnidPagto.ListIndex = 3
                    Case 5 : cbUnidPagto.ListIndex = 4
                    Case 6 : cbUnidPagto.ListIndex = 5
                    Case 7 : cbUnidPagto.ListIndex = 6
                    Case Else : cbUnidPagto.ListIndex = -1
                End Select

                ' A successful load enables the frame and locks txCodigo; grRegPrelim_Click
                ' disables the frame again afterwards, while EDITA keeps it enabled.
                frEdicao.Enabled = True

                txCodigo.Enabled = False

            End If
        End With

Busca_Fim:
        lfLoading = False
        Me.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Exit Sub

        ' == Rotina de tratamento de erro
Busca_Err:
        liOk = oErr.CR_ExibeErros(Err.Number, Err.Description, vbCritical, "Busca os Dados", 0)
        ' Resuming at Busca_Fim ensures lfLoading is reset and the pointer restored even after an
        ' error.
        Resume Busca_Fim

    End Sub

    ''' <summary>
    ''' Selecting a row loads its record read-only and toggles the mark in column 9; an empty code
    ''' cell means a blank row, and then only the toolbar is reset.
    ''' </summary>
    Private Sub grRegPrelim_Click() Handles grRegPrelim.Click
        With grRegPrelim
            .Col = 0

            If .Text = "" Then
                CRTBAR1.CR_SetBarra("1222201")
                Exit Sub
            End If
            txCodigo.Text = .Text

            .Col = 0
            ' Extends the selection across all columns so the whole row is highlighted.
            .ColSel = .Cols - 1

            grRegPrelim.Col = 9

            ' Clicking a marked row clears its mark. On an unmarked row the mark is set, then
            ' removed again if the Evt.Gerado, Admitido or Desabilitado column reads "Sim"; each
            ' check runs on its own, so one row can raise several messages.
            If grRegPrelim.CellPicture Is picOk.Picture Then
                grRegPrelim.CellPicture = VB6Methods.LoadPicture6(Nothing, Nothing, Nothing, Nothing, Nothing)
            Else
                grRegPrelim.CellPicture = picOk.Picture
                .Col = 6
                If .Text = "Sim" Then
                    Call VB6Methods.MsgBox6("Registro já enviado ao eSocial! Caso queira enviar novamente ou retificar desmarque o envio e envie novamente", vbCritical, "Crítica")
                    .Col = 9
                    grRegPrelim.CellPicture = VB6Methods.LoadPicture6(Nothing, Nothing, Nothing, Nothing, Nothing)
                End If
                .Col = 7
                If .Text = "Sim" Then
                    Call VB6Methods.MsgBox6("Registro já admitido no eSocial!", vbCritical, "Crítica")
                    .Col = 9
                    grRegPrelim.CellPicture = VB6Methods.LoadPicture6(Nothing, Nothing, Nothing, Nothing, Nothing)
                End If
                .Col = 8
                If .Text = "Sim" Then
                    Call VB6Methods.MsgBox6("Registro desabilitado!", vbCritical, "Crítica")
                    .Col = 9
                    grRegPrelim.CellPicture = VB6Methods.LoadPicture6(Nothing, Nothing, Nothing, Nothing, Nothing)
                End If

            End If

            ' sMostraRegPrelim enables the edit frame, so it is disabled right after to keep the
            ' record read-only until EDITA.
            sMostraRegPrelim()

            frEdicao.Enabled = False

            CRTBAR1.CR_SetBarra("1112101")

        End With

    End Sub

    ''' <summary>
    ''' Double-click selects the row and presses the alter button through the toolbar, so the same
    ''' handler path as a user's click runs.
    ''' </summary>
    Private Sub grRegPrelim_DblClick() Handles grRegPrelim.DblClick
        With grRegPrelim
            .Col = 0

            If .Text = "" Then
                CRTBAR1.CR_SetBarra("1222201")
                Exit Sub
            End If
            txCodigo.Text = .Text

            .ColSel = .Cols - 1

            CRTBAR1.CR_ClicaBotao(CRToolBar80.crEnumTBBotoes.TBAltera)
        End With
    End Sub

    ''' <summary>
    ''' The toolbar: INCLUI opens the edit frame on a cleared record with the next code, EDITA on
    ''' the record shown; SALVA copies the edit fields into oRegPrelim and includes or alters it;
    ''' CANCELA drops the edits; EXCLUI deletes after confirmation; IMPRIME prints the month.
    ''' </summary>
    Private Sub CRTBAR1_Clicado(ByVal Button As VBLibrary.VB6Button) Handles CRTBAR1.Clicado

        On Error GoTo TBar_Err

        Select Case Button.Key

            Case "SAI"
                Me.Close()

            Case "INCLUI"
                sLimpaTela()
                ' sLimpaTela leaves txCodigo alone, so the new record's code from ProximoRegistro
                ' is set after clearing.
                txCodigo.Text = CStr(oRegPrelim.ProximoRegistro())
                ' Mode 1 must be set after sLimpaTela, which resets lfModoEdicao to 0.
                lfModoEdicao = 1
                frEdicao.Enabled = True
                CRTBAR1.CR_SetBarra("2221101")

            Case "EDITA"
                sMostraRegPrelim()
                lfModoEdicao = 2
                frEdicao.Enabled = True
                CRTBAR1.CR_SetBarra("2221101")

            Case "SALVA"
                ' Insert privilege is needed in mode 1 and alter privilege otherwise; a refusal
                ' exits with the form still in edit mode.
                If Not CR_f76ChecaUsrPriv(lsUsrPrivInd, If(lfModoEdicao = 1, CRSegMgr80.crEnumPrivilegios.PRIV_INSERE, CRSegMgr80.crEnumPrivilegios.CR_Alterar), 0) Then Exit Sub
                With oRegPrelim
                    .Codigo = Val(txCodigo.Text)
                    .CodEmpresa = HSIS.CodEmpresa
                    ' Branch number is the selected entry's text as a number, or 0 with no
                    ' selection.
                    .NroFilial = If(cbFilial.ListIndex < 0, 0, Val(cbFilial.List(cbFilial.ListIndex)))
                    .NomeExtenso = txNome.Text
                    .NroCPF = CRLib80.CRBiblioteca.GetTextBoxValue(txCPF)
                    .DtNascimento = txDtNascimento.FormattedText
                    .DtAdmissao = txDtAdmissao.FormattedText
                    .Desabilitado = chkDesabilitado.Value
                    .Gerado = chkEvtGerado.Value
                    .Admitido = chkAdmitido.Value
                    .matriculaESocial = txMatrESocial.Text
                    .codCateg = txCatTrab.Text
                    ' 1 or 2 from the option buttons, 0 when neither is chosen.
                    .natAtividade = If(opESNatAtividade(0).Value, 1, If(opESNatAtividade(1).Value, 2, 0))
                    .codCargo = txCodCargo.Text
                    .CBOCargo = txCBO.Text
                    ' A salary that is not numeric is saved as 0.
                    .VlrSalFixo = If(VB6Methods.IsNumeric6(txSalario.Text), CDbl(txSalario.Text), 0)
                    ' Codes come from ItemData, so the stored value is the 1-based code rather
                    ' than the list index; no selection stores 0.
                    .unidSalFixo = If(cbUnidPagto.ListIndex < 0, 0, cbUnidPagto.ItemData(cbUnidPagto.ListIndex))
                    .tpContrato = If(cbTpContrato.ListIndex < 0, 0, cbTpContrato.ItemData(cbTpContrato.ListIndex))
                    .dtTermino = txDtTermino.FormattedText
                    .BuscaChave()
                    ' Salva gets 1 to insert in mode 1 and 2 to alter otherwise. A nonzero Retorno
                    ' exits with the mode and frame unchanged, so the user can correct the fields
                    ' and save again.
                    .Salva(If(lfModoEdicao = 1, 1, 2))
                    If .Retorno <> 0 Then Exit Sub
                End With
                lfModoEdicao = 0
                frEdicao.Enabled = False
                ' Reloading the list makes the saved record appear in the grid.
                Call sBuscaRegPrelim()
                CRTBAR1.CR_SetBarra("1112101")

            Case "CANCELA"
                ' Cancelling an insert discards the blank record and its code; cancelling an
                ' alteration reloads the stored record, undoing what was typed.
                If lfModoEdicao = 1 Then
                    sLimpaTela()
                    txCodigo.Text = ""
                    CRTBAR1.CR_SetBarra("1222201")
                Else
                    sMostraRegPrelim()
                    CRTBAR1.CR_SetBarra("1112101")
                End If
                lfModoEdicao = 0
                frEdicao.Enabled = False

            Case "EXCLUI"
                If Not CR_f76ChecaUsrPriv(lsUsrPrivInd, CRSegMgr80.crEnumPrivilegios.PRIV_REMOVE, 0) Then Exit Sub
                ' The default button is No, so pressing Enter on the prompt does not delete.
                If VB6Methods.MsgBox6("Confirma a exclusão?", vbQuestion + vbYesNo + vbDefaultButton2, "Exclusão") <> vbYes Then Exit Sub
                oRegPrelim.Codigo = Val(txCodigo.Text)
                oRegPrelim.Exclui()
                ' After the delete the form returns to its idle state with no code and a refreshed
                ' list.
                sLimpaTela()
                txCodigo.Text = ""
                Call sBuscaRegPrelim()
                CRTBAR1.CR_SetBarra("1222201")

            Case "IMPRIME"
                Call sImprime()

        End Select
        Exit Sub

TBar_Err:
        ' Any error in a toolbar action is reported here, and the edit state is left as it stood
        ' when the error occurred.
        Call oErr.CR_ExibeErros(Err.Number, Err.Description, vbCritical, "Barra de Ferramentas", 0)
    End Sub

    ''' <summary>
    ''' Each user edit switches the toolbar to the same state INCLUI and EDITA use; lfLoading skips
    ''' this while code fills the controls, and the other Change handlers below follow the same
    ''' rule.
    ''' </summary>
    Private Sub chkDesabilitado_Click() Handles chkDesabilitado.Click
        If lfLoading Then Exit Sub
        CRTBAR1.CR_SetBarra("2221101")
    End Sub

    ''' <summary>
    ''' Only Enter triggers the CPF check-digit validation; a failure shows message 275 and keeps
    ''' focus in the box.
    ''' </summary>
    Private Sub txCPF_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short) Handles txCPF.KeyDown
        Dim fsCPF As String = CRLib80.CRBiblioteca.GetTextBoxValue(txCPF)

        If KeyCode <> 13 Then Exit Sub

        If Not oLib.CR_fCalcDgCPF(fsCPF) Then
            Call oErr.CR_Msg(275, 64, "Crítica")
            txCPF.SetFocus()
        End If
    End Sub

    ''' <summary>
    ''' Reloads the grid as soon as the month box holds six characters, a full yyyyMM value;
    ''' pressing Enter in the box reloads it on demand.
    ''' </summary>
    Private Sub txeCompet_Change() Handles txeCompet.Change
        If VB6Methods.Len6(CRLib80.CRBiblioteca.GetTextBoxValue(txeCompet)) = 6 Then
            Call sBuscaRegPrelim()
        End If
    End Sub

    Private Sub txeCompet_GotFocus() Handles txeCompet.GotFocus
    End Sub

    Private Sub txeCompet_KeyPress(ByRef KeyAscii As Short) Handles txeCompet.KeyPress
        If KeyAscii = 13 Then
            Call sBuscaRegPrelim()
        End If
    End Sub

    Private Sub txNome_Change() Handles txNome.Change
        If lfLoading Then Exit Sub
        CRTBAR1.CR_SetBarra("2221101")
    End Sub

    Private Sub txCPF_Change() Handles txCPF.Change
        If lfLoading Then Exit Sub
        CRTBAR1.CR_SetBarra("2221101")
    End Sub

    Private Sub txDtNascimento_Change() Handles txDtNascimento.Change
        If lfLoading Then Exit Sub
        CRTBAR1.CR_SetBarra("2221101")
    End Sub

    Private Sub txDtAdmissao_Change() Handles txDtAdmissao.Change
        If lfLoading Then Exit Sub
        CRTBAR1.CR_SetBarra("2221101")
    End Sub

    ''' <summary>
    ''' Clears every edit control except txCodigo, which callers set themselves, and returns to the
    ''' first tab. It also resets lfModoEdicao to 0, so a caller needing another mode sets it
    ''' afterwards. Errors are ignored so one failing control does not stop the rest from clearing.
    ''' </summary>
    Private Sub sLimpaTela()
        On Error Resume Next

        Me.MousePointer = VBRUN.MousePointerConstants.vbHourglass

        lfLoading = True

        lfModoEdicao = 0

        txNome.Text = ""
        txCPF.Text = ""
        txDtAdmissao.Text = ""
        txDtNascimento.Text = ""
        cbFilial.ListIndex = -1

        chkDesabilitado.Value = 0
        chkEvtGerado.Value = 0
        chkAdmitido.Value = 0

        txMatrESocial.Text = ""
        txCatTrab.Text = ""
        lblESCodCateg.Text = ""
        opESNatAtividade(0).Value = False
        opESNatAtividade(1).Value = False
        txDtTermino.Text = ""
        cbTpContrato.ListIndex = -1

        txCodCargo.Text = ""
        lblCargo.Text = ""
        txCBO.Text = ""

        txSalario.Text = ""

        cbUnidPagto.ListIndex = -1

        SSTab1.Tab = 0

        lfLoading = False

        Me.MousePointer = VBRUN.MousePointerConstants.vbDefault

    End Sub

    ''' <summary>
    ''' Autosizing is switched on when the form is shown, after Form_Load has laid out the controls.
    ''' </summary>
    Private Sub Me_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Me.AutoSize = True
        Me.AutoSizeMode = AutoSizeMode.GrowAndShrink
    End Sub

    Private Sub txSalario_Change() Handles txSalario.Change
        If lfLoading Then Exit Sub
        CRTBAR1.CR_SetBarra("2221101")
    End Sub

    ''' <summary>
    ''' Reformats whatever was typed with the grouped two-decimal pattern when the box loses focus.
    ''' </summary>
    Private Sub txSalario_LostFocus() Handles txSalario.LostFocus
        txSalario.Text = VB6Methods.Format6(txSalario.Text, "###,###,###,##0.00", 0, 0)
    End Sub

    ''' <summary>
    ''' A typed period becomes a comma, so the decimal part is entered with a comma; under a
    ''' comma-decimal locale, typing 1234,5 and Enter shows 1.234,50. Enter formats only a numeric
    ''' value and leaves other text untouched.
    ''' </summary>
    Private Sub txSalario_KeyPress(ByRef KeyAscii As Short) Handles txSalario.KeyPress
        If KeyAscii = Asc(".") Then
            KeyAscii = Asc(",")
        End If

        If KeyAscii = 13 Then
            If VB6Methods.IsNumeric6(txSalario.Text) Then
                txSalario.Text = VB6Methods.Format6(txSalario.Text, "###,###,###,##0.00", 0, 0)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Status False means the picklist closed without a choice. Indice tells which button opened
    ''' it, 0 for worker category and 1 for job, and Retorno1/Retorno2 carry code and description;
    ''' for a job the CBO code is looked up from the chosen code.
    ''' </summary>
    Private Sub PL1_Change(ByVal Indice As Short, ByVal Status As Boolean) Handles PL1.Change
        If Not Status Then
            Me.MousePointer = VBRUN.MousePointerConstants.vbDefault
            Exit Sub
        End If

        Select Case Indice
            Case 0 : txCatTrab.Text = CStr(PL1.Retorno1) : lblESCodCateg.Text = CStr(PL1.Retorno2)  'Categoria Trabalhador

            Case 1 : txCodCargo.Text = CStr(PL1.Retorno1) : lblCargo.Text = CStr(PL1.Retorno2) : txCBO.Text = oModObj.CR_f76GetCodCBO(HSIS.CodEmpresa, txCodCargo.Text, 0)

        End Select
        Me.MousePointer = VBRUN.MousePointerConstants.vbDefault
    End Sub

    ''' <summary>
    ''' Picklist errors are reported, and the hourglass set by the opening button is cleared.
    ''' </summary>
    Private Sub PL1_TrapError(ByVal Tipo As Short, ByVal CodErro As Integer, ByVal Descricao As String, ByVal OndeOcorreu As String) Handles PL1.TrapError
        Call oErr.CR_TrataErros(CodErro, Descricao, vbCritical, "Picklist")
        Me.MousePointer = VBRUN.MousePointerConstants.vbDefault
    End Sub

    ''' <summary>
    ''' Static picklist keyed by "CATTRAES", the same key sMostraRegPrelim passes to
    ''' CR_fGetDescrCarac to describe the category; the choice arrives in PL1_Change with Indice 0.
    ''' </summary>
    Private Sub cmdPlist_000_Click() Handles cmdPlist_000.Click
        Me.MousePointer = VBRUN.MousePointerConstants.vbHourglass

        PL1.DBClasse = HSIS.BDClasse
        PL1.DBConexao = HSIS.BDConexao

        PL1.Indice = 0                       'indica o objeto
        PL1.Tipo = CRPLst80.crEnumTipoPickList.CrPickStatico             'indica o tipo de picklist
        PL1.Titulo = "Categoria do Trabalhador"          'Define o Titulo
        PL1.Sql = "CATTRAES"
        PL1.Ativa()                         'chama o método de ativação do objeto

    End Sub

    ''' <summary>
    ''' Dynamic picklist over CES_CARGO rows of company P_EmpCargo with Habilitado=0, returning
    ''' CodCargo and Denominacao; the choice arrives in PL1_Change with Indice 1.
    ''' </summary>
    Private Sub cmdPlist_001_Click() Handles cmdPlist_001.Click

        ' == Variáveis locais
        Dim fsSql As String = ""

        Me.MousePointer = VBRUN.MousePointerConstants.vbHourglass

        PL1.DBClasse = HSIS.BDClasse       'indica o banco de dados - Oracle, Access, Informix, etc.
        PL1.DBConexao = HSIS.BDConexao      'passa a variável de conexão com o BD, variável public retornada pela conexão com o SQL

        PL1.Tipo = CRPLst80.crEnumTipoPickList.CrPickDinamico           'indica o tipo de picklist
        PL1.Indice = 1                      'indica o objeto
        PL1.Titulo = "Cargos"               'indica o título do picklist
        PL1.Campo1 = "CodCargo"             'campo e tabela de retorno
        PL1.Campo2 = "Denominacao"          'campo e tabela de retorno
        fsSql = "CES_CARGO WHERE CodEmpresa='" & P_EmpCargo & "' AND Habilitado=0"
        PL1.Sql = fsSql                     'SQL utilizado na picklist, sem o "SELECT"

        ' Numeric job codes are sorted by value rather than as text, so "10" follows "9". BDClasse
        ' picks the conversion: Val for 0, TO_NUMBER for 1 and any unlisted class, Cast as int for
        ' 2 to 4.
        If oModObj.CR_f76CodCargoNumerico() Then
            If HSIS.BDClasse = 0 Then
                PL1.SqlOrdCod = "ORDER BY Val(Codcargo) ASC"                ' SQL de ordenação dos campos que serão exibidos como PickList
            ElseIf HSIS.BDClasse = 1 Then
                PL1.SqlOrdCod = "ORDER BY TO_NUMBER(Codcargo) ASC"
            ElseIf HSIS.BDClasse = 2 Or HSIS.BDClasse = 3 Or HSIS.BDClasse = 4 Then
                PL1.SqlOrdCod = "ORDER BY Cast(Codcargo as int) ASC"
            Else
                PL1.SqlOrdCod = "ORDER BY TO_NUMBER(Codcargo) ASC"
            End If

        Else
            PL1.SqlOrdCod = "ORDER BY Codcargo ASC"
        End If
        PL1.SqlOrdAlfa = "ORDER BY Denominacao ASC"                 'SQL de ordenação alfanumérica
        PL1.Ativa()                         'chama o método de ativação do objeto

    End Sub

    ''' <summary>
    ''' Generates a new eSocial matrícula for the company only when the worker is not marked
    ''' admitted and after a confirmation whose default is No. The value is only placed in the box;
    ''' it is stored when SALVA runs.
    ''' </summary>
    Private Sub cmdGeraNvMatr_Click() Handles cmdGeraNvMatr.Click
        'Caso o Registro já tenha sido enviado, não permite alterar a matricula eSocial
        If chkAdmitido.Value = VBRUN.CheckBoxConstants.vbChecked Then
            Call VB6Methods.MsgBox6("Colaborador já admitido no Registro de Pessoal. A matrícula não pode ser alterada!", vbInformation + vbOKOnly, "Crítica")
            Exit Sub
        End If

        If VB6Methods.MsgBox6("Você confirma a alteração da matrícula eSocial? Alterações indevidas podem trazer problemas na validação de eventos do eSocial.", vbQuestion + vbYesNo + vbDefaultButton2, "Exclusão") = vbNo Then
            Exit Sub
        End If

        txMatrESocial.Text = CStr(oModObj.CR_fGetProxMatrESocial(HSIS.CodEmpresa))

    End Sub

End Class
