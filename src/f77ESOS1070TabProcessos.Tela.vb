' Maintains the S1070 process records held in oEsoS1070 and lets the user view, edit, re-send and
' delete them. The competence field drives the list of generations. Clicking a generation fills
' the grid. Clicking a grid row loads that record into the txCampo and txeCampo fields, and the
' toolbar handler writes those fields back to the object to save or delete. The shared flag
' iExclGeracao is set by a list click and cleared by edit or double-click, and it decides whether
' EXCLUI removes one record or a whole generation. Form_Load must run first because it sets the
' database connections for every data object.
Option Strict Off
Option Explicit On

Imports VB = VBLibrary
Imports VBLibrary.VB6
Imports VBLibrary.FileSystem
Imports VBLibrary.Convert
Imports VBLibrary.Strings
Imports VBLibrary.DateAndTime
Imports VBLibrary.VB6Constants
Imports VBLibrary.MSFlexGridLib
Imports VBLibrary.VBRUN
Imports VBLibrary.CRKeyCodes

Imports VB6 = VBLibrary.VB6

Partial Friend Class f77ESOS1070TabProcessos
    Inherits VBLibrary.VB6Form

    ''' <summary>
    ''' Dispatches on the toolbar key. Any runtime error jumps to L7, which shows the error and
    ''' resumes at L6 so the mouse pointer is always restored before leaving.
    ''' </summary>
    Private Sub CRTBAR1_Clicado(ByVal Button As VBLibrary.VB6Button) Handles CRTBAR1.Clicado
        On Error GoTo L7

        ' Suffix for the edit audit line, filled only when the user typed a receipt number
        ' different from the stored one.
        Dim lsMsgAporte As String = ""

        Select Case Button.Key
            Case "SAI"

                Me.Close()
                Exit Sub

            Case "EDITA"

                Call sBloqueiaCampos(False)

                ' Same edit-mode toolbar state that GridHeader_DblClick sets.
                Call CRTBAR1.CR_SetBarra("2211100")

                ' Clears the generation flag so a following EXCLUI deletes only the loaded record
                ' instead of the whole generation.
                iExclGeracao = False

            Case "CANCELA"

                Call sLimpaCampos()

                Call sBloqueiaCampos(True)

                ' Returns the toolbar to the state Form_Load starts with, after the fields are
                ' emptied and locked.
                Call CRTBAR1.CR_SetBarra("2222200")

            Case "SALVA"

                ' Leaves without any message or change when the user lacks the alter privilege.
                If Not CR77Lib.CR_f76ChecaUsrPriv(lsUsrPrivInd, CRSegMgr80.crEnumPrivilegios.CR_Alterar, 0) Then Exit Sub

                If optAlteracao(1).Value = True Then 'inclusão do tipo coletivo(por tabela)
                    ' The collective save receives only the generation date and time text. None of
                    ' the other fields are read on this path.
                    Call fSalvaColetivoEventosTabela(VB.VB6SpecialMethods.ByVal6(txCampo(0).Text), VB.VB6SpecialMethods.ByVal6(txCampo(1).Text))
                Else
                    'SALVA DADOS NA TABELA DE PROCESSOS--------------------------------
                    With oEsoS1070
                        .DataGeracao = txCampo(0).Text 'ok
                        .HoraGeracao = txCampo(1).Text 'ok
                        .CodEmpresa = txCampo(2).Text

                        ' CShort raises an error on an empty or non-numeric branch number, which
                        ' sends control to L7 before anything is saved. The same holds for the
                        ' inscription type below.
                        .NroFilial = CShort(txCampo(3).Text)
                        .IndExportacao = txCampo(6).Text
                        .Exportado = txCampo(7).Text
                        .Evento = txCampo(8).Text
                        .tpInscricao = CShort(txCampo(10).Text)
                        .nrInscricao = txCampo(11).Text
                        .dtIniValidade = txeCampo(0).FormattedText
                        .dtFimValidade = txeCampo(1).FormattedText
                        .dtIniNovaValidadeAlt = txeCampo(2).FormattedText
                        .dtFimNovaValidadeAlt = txeCampo(3).FormattedText

                        'TRATA GERAÇÃO DE EVENTO POR EXCLUSÃO
                        If .Operacao <> txCampo(5).Text Then
                            .nroRecibo = ""
                            If MsgBox(" Você confirma a geração de um evento novo para a operação indicada (" & txCampo(5).Text & ") - Data: " & Format(Today, "dd/mm/yyyy") & "  Hora: " & Format(TimeOfDay, "hh:mm:ss"), MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, "Evento Exclusão") = MsgBoxResult.Yes Then
                                ' The new event is keyed by the current date and time rather than
                                ' the loaded ones, so it becomes a separate generation.
                                .DataGeracao = Format(Today, "dd/mm/yyyy")
                                .HoraGeracao = Format(TimeOfDay, "hh:mm:ss")
                                .Operacao = txCampo(5).Text
                                'SALVA DADOS NA TABELA DE PROCESSOS--------------------------
                                If Not .BuscaChave Then
                                    ' Insert path: the event id is fetched from inscription type,
                                    ' number and event before Salva(1). It runs only when
                                    ' BuscaChave finds no existing row for the new key.
                                    .idEvento = CR77Lib.oModObj.CR_f77GetIdEvento(.tpInscricao, .nrInscricao, VB.VB6SpecialMethods.ByVal6(.Evento))
                                    Call .Salva(1)
                                End If
                                If .Retorno = 0 Then
                                    ' The process identifier is logged split after its first
                                    ' character, so "21234" is written as "2-1234".
                                    Call CR77Lib.oAudit.CR_Registra("S1070 Processos/Inclui/Data-Hora " & .DataGeracao & "-" & .HoraGeracao & " /Empresa " & .CodEmpresa & " /Filial " & .NroFilial & " /Processo " & Left(.IdentProcesso, 1) & "-" & Mid$(.IdentProcesso, 2))
                                    Call CmdBusca_Click()
                                    Call CRTBAR1.CR_ClicaBotao(CRToolBar80.crEnumTBBotoes.CR_Buscar)
                                End If
                                ' Reloads the generation list whether or not the save succeeded,
                                ' so a newly stamped generation shows up.
                                Call sCarregaLista()
                            End If 'RETORNO MSGBOX
                        Else
                            ' Same-operation path: keeps the loaded date and time as the key and
                            ' updates in place with Salva(2).
                            .DataGeracao = txCampo(0).Text
                            .HoraGeracao = txCampo(1).Text
                            .Operacao = txCampo(5).Text
                            ' Example: stored receipt "" and typed "123" gives the suffix "
                            ' *Recibo Retorno Informado: 123" in the audit line.
                            If .nroRecibo <> txCampo(16).Text Then
                                lsMsgAporte = " *Recibo Retorno Informado: " & txCampo(16).Text
                            Else
                                lsMsgAporte = ""
                            End If
                            .nroRecibo = txCampo(16).Text ' ok
                            ' The result of BuscaChave is not checked. Salva(2) runs either way.
                            Call .BuscaChave()
                            Call .Salva(2)
                            '------------------------------------------------------------------
                            If .Retorno = 0 Then
                                Call CR77Lib.oAudit.CR_Registra("S1070 Processos/Edita/Data-Hora " & .DataGeracao & "-" & .HoraGeracao & " /Empresa " & .CodEmpresa & " /Filial " & .NroFilial & " /Processo " & Left(.IdentProcesso, 1) & "-" & Mid$(.IdentProcesso, 2) & lsMsgAporte)
                                Call CmdBusca_Click()
                                Call CRTBAR1.CR_ClicaBotao(CRToolBar80.crEnumTBBotoes.CR_Buscar)
                            End If
                        End If
                    End With 'oEsoS1070

                End If 'inclusão do tipo coletivo(por tabela)

            Case "EXCLUI"
                If Not CR77Lib.CR_f76ChecaUsrPriv(lsUsrPrivInd, CRSegMgr80.crEnumPrivilegios.CR_Excluir, 0) Then Exit Sub

                ' In generation mode the list line is parsed by position: characters 1 to 10 hold
                ' the date and 14 to 21 the time. The same positions are used again below when
                ' filling the key.
                If CBool(iExclGeracao) = True Then
                    If MsgBox(" Você confirma a exclusão de toda geração " & "Data: " & Left(lstLista.Text, 10) & "  Hora: " & Mid$(lstLista.Text, 14, 8), MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, "Exclusão") <> MsgBoxResult.Yes Then Exit Select
                Else
                    ' 6 is the VB Yes result. Any other answer cancels the delete without touching
                    ' the data.
                    If CR77Lib.oErr.CR_Msg(12, 292, "Exclusão") <> 6 Then Exit Select
                End If
                ' The hourglass is reset at L6 on both the normal and the error exit.
                MousePointer = MousePointerConstants.vbHourglass

                With oEsoS1070
                    If CBool(iExclGeracao) = True Then
                        ' A whole generation is identified only by the list's date and time plus
                        ' the login company, with branch, process and key set to zero.
                        .DataGeracao = Left(lstLista.Text, 10)
                        .HoraGeracao = Mid$(lstLista.Text, 14, 8)
                        .CodEmpresa = CR77LibLogin.HSIS.CodEmpresa
                        .NroFilial = 0
                        .IdentProcesso = "0"
                        .idChvProcesso = "0"
                    Else
                        .DataGeracao = txCampo(0).Text
                        .HoraGeracao = txCampo(1).Text
                        .CodEmpresa = txCampo(2).Text
                        .NroFilial = CShort(txCampo(3).Text)
                        ' The hidden column 35 of the selected grid row supplies the process
                        ' identifier.
                        .IdentProcesso = GridHeader.get_TextMatrix(GridHeader.RowSel, 35)
                        .idChvProcesso = "0"
                    End If
                    .Exclui()

                    If .Retorno = 0 Then
                        Call CR77Lib.oAudit.CR_Registra("S1070 Processos/Exclui/Data-Hora " & .DataGeracao & "-" & .HoraGeracao & " /Empresa " & .CodEmpresa & " /Filial " & .NroFilial & " /Processo " & Left(.IdentProcesso, 1) & "-" & Mid$(.IdentProcesso, 2))
                        Call CRTBAR1.CR_ClicaBotao(CRToolBar80.crEnumTBBotoes.CR_Buscar)
                        Call sLimpaCampos()
                        Call sMontaGrid()

                    End If
                End With 'oEsoS1070
                ' After a generation delete the list is reloaded and the flag reset, so the next
                ' delete is single-record unless the list is clicked again.
                If CBool(iExclGeracao) = True Then
                    Call sCarregaLista()
                    iExclGeracao = False
                    Call sMontaGrid()
                Else
                    Call CmdBusca_Click()
                End If

        End Select

L6:     '
        MousePointer = MousePointerConstants.vbDefault

        Exit Sub
L7:     '
        ' Shows the error with its number and description, then resumes at L6 to restore the
        ' cursor.
        X = CR77Lib.oErr.CR_ExibeErros(Err.Number, Err.Description, 16, "Operação", 0)
        Resume L6

    End Sub

    Private Sub Form_Load() Handles MyBase.Load
        CR77Lib.setaHelpContextID(Me)
        Me.Icon = CR77LibView.FMDI.Icon
        Me.Top = 45
        Me.Left = 45

        'DEFINE OS PRIVILEGIOS DO USUÁRIO
        lsUsrPrivInd = P_Priv.Processo

        'MOSTRA TITULOS NA TOOLBAR
        Call CRTBAR1.CR_MostraTitulo(CR77LibLogin.HSIS.MostraTituloTBar)

        'SINALIZA AS OPÇÕES NA TOOLBAR--------------------------
        Call CRTBAR1.CR_SetBarra("2222200")

        ' Every data object gets the login's connection and database class before any grid or list
        ' call can use them.
        With oEsoS1070
            .BDConexao = CR77LibLogin.HSIS.BDConexao
            .BDClasse = CR77LibLogin.HSIS.BDClasse
        End With

        'INICIA OBJT EMPRESA-------------------------------------------------
        With CR77Lib.oEmp
            .CR_BDClasse = CR77LibLogin.HSIS.BDClasse
            .CR_BDConexao = CR77LibLogin.HSIS.BDConexao
            .CR_TempPath = CR77LibLogin.HSIS.DiretorioTemp
        End With

        'FILIAL------------------------------------------------
        With oFilial
            .BDConexao = CR77LibLogin.HSIS.BDConexao
            .BDClasse = CR77LibLogin.HSIS.BDClasse
        End With 'oFilial

        'PARAMETROS FILIAL
        oParFil.BD = CR77LibLogin.HSIS.BDConexao
        oParFil.TipoBanco = CR77LibLogin.HSIS.BDClasse

        With oProcESoc
            .BD = CR77LibLogin.HSIS.BDConexao
            .TipoBanco = CR77LibLogin.HSIS.BDClasse
        End With

        'MONTA FLEXGRID--------------------------------------------------
        GridHeader.Rows = GridHeader.Height / 230
        ' Columns 9, 13, 34 and 35 get width 0 and stay hidden. Column 35 is read as the process
        ' identifier and column 10 as the event id.
        GridHeader.Cols = 36
        GridHeader.ColWidth(0) = 1100
        GridHeader.ColWidth(1) = 1100
        GridHeader.ColWidth(2) = 1000
        GridHeader.ColWidth(3) = 1000
        GridHeader.ColWidth(4) = 2500
        GridHeader.ColWidth(5) = 900
        GridHeader.ColWidth(6) = 900
        GridHeader.ColWidth(7) = 900
        GridHeader.ColWidth(8) = 900
        GridHeader.ColWidth(9) = 0
        GridHeader.ColWidth(10) = 3500
        GridHeader.ColWidth(11) = 1000
        GridHeader.ColWidth(12) = 1200
        GridHeader.ColWidth(13) = 0
        GridHeader.ColWidth(14) = 1800
        GridHeader.ColWidth(15) = 1100
        GridHeader.ColWidth(16) = 1800
        GridHeader.ColWidth(17) = 1400
        GridHeader.ColWidth(18) = 1400
        GridHeader.ColWidth(19) = 1500
        GridHeader.ColWidth(20) = 2200
        GridHeader.ColWidth(21) = 3500
        GridHeader.ColWidth(22) = 1500
        GridHeader.ColWidth(23) = 1600
        GridHeader.ColWidth(24) = 1200
        GridHeader.ColWidth(25) = 1400
        GridHeader.ColWidth(26) = 1000
        GridHeader.ColWidth(27) = 2000
        GridHeader.ColWidth(28) = 2000
        GridHeader.ColWidth(29) = 4500
        GridHeader.ColWidth(30) = 8000
        GridHeader.ColWidth(31) = 4000
        GridHeader.ColWidth(32) = 1400
        GridHeader.ColWidth(33) = 1400
        GridHeader.ColWidth(34) = 0
        GridHeader.ColWidth(35) = 0
        GridHeader.FixedAlignment(0) = AlignmentSettings.flexAlignCenterCenter
        GridHeader.FixedAlignment(1) = AlignmentSettings.flexAlignCenterCenter
        GridHeader.FixedAlignment(2) = AlignmentSettings.flexAlignCenterCenter
        GridHeader.FixedAlignment(3) = AlignmentSettings.flexAlignCenterCenter
        GridHeader.FixedAlignment(4) = AlignmentSettings.flexAlignCenterCenter
        GridHeader.FixedAlignment(5) = AlignmentSettings.flexAlignCenterCenter
        GridHeader.FixedAlignment(6) = AlignmentSettings.flexAlignCenterCenter
        GridHeader.FixedAlignment(7) = AlignmentSettings.flexAlignCenterCenter
        GridHeader.FixedAlignment(8) = AlignmentSettings.flexAlignCenterCenter
        GridHeader.FixedAlignment(9) = AlignmentSettings.flexAlignCenterCenter
        GridHeader.FixedAlignment(10) = AlignmentSettings.flexAlignCenterCenter
        GridHeader.FixedAlignment(11) = AlignmentSettings.flexAlignCenterCenter
        GridHeader.FixedAlignment(12) = AlignmentSettings.flexAlignCenterCenter
        GridHeader.FixedAlignment(13) = AlignmentSettings.flexAlignRightCenter
        GridHeader.FixedAlignment(14) = AlignmentSettings.flexAlignCenterCenter
        GridHeader.FixedAlignment(15) = AlignmentSettings.flexAlignCenterCenter
        GridHeader.FixedAlignment(16) = AlignmentSettings.flexAlignCenterCenter
        GridHeader.FixedAlignment(17) = AlignmentSettings.flexAlignCenterCenter
        GridHeader.FixedAlignment(18) = AlignmentSettings.flexAlignCenterCenter
        GridHeader.FixedAlignment(19) = AlignmentSettings.flexAlignCenterCenter
        GridHeader.FixedAlignment(20) = AlignmentSettings.flexAlignCenterCenter
        GridHeader.FixedAlignment(21) = AlignmentSettings.flexAlignCenterCenter
        GridHeader.FixedAlignment(22) = AlignmentSettings.flexAlignCenterCenter
        GridHeader.FixedAlignment(23) = AlignmentSettings.flexAlignCenterCenter
        GridHeader.FixedAlignment(24) = AlignmentSettings.flexAlignCenterCenter
        GridHeader.FixedAlignment(25) = AlignmentSettings.flexAlignCenterCenter
        GridHeader.FixedAlignment(26) = AlignmentSettings.flexAlignCenterCenter
        GridHeader.FixedAlignment(27) = AlignmentSettings.flexAlignCenterCenter
        GridHeader.FixedAlignment(28) = AlignmentSettings.flexAlignCenterCenter
        GridHeader.FixedAlignment(29) = AlignmentSettings.flexAlignCenterCenter
        GridHeader.FixedAlignment(30) = AlignmentSettings.flexAlignCenterCenter
        GridHeader.FixedAlignment(31) = AlignmentSettings.flexAlignCenterCenter
        GridHeader.FixedAlignment(32) = AlignmentSettings.flexAlignCenterCenter
        GridHeader.FixedAlignment(33) = AlignmentSettings.flexAlignCenterCenter
        GridHeader.FixedAlignment(34) = AlignmentSettings.flexAlignCenterCenter
        GridHeader.FixedAlignment(35) = AlignmentSettings.flexAlignCenterCenter

        ' ReDim 16 gives slots 0 to 16. Only 1 to 16 are filled, and GridHeader_Click searches
        ' from 1, so slot 0 is never used. Code 0 maps to an empty description.
        ReDim vtESTipoDecisao(16)
        vtESTipoDecisao(1).CodTipo = 0
        vtESTipoDecisao(1).DenTipo = ""
        vtESTipoDecisao(2).CodTipo = 1
        vtESTipoDecisao(2).DenTipo = "01 - Liminar em Mandado de Segurança"
        vtESTipoDecisao(3).CodTipo = 2
        vtESTipoDecisao(3).DenTipo = "02 - Depósito Judicial no montante integral;"
        vtESTipoDecisao(4).CodTipo = 3
        vtESTipoDecisao(4).DenTipo = "03 - Antecipação de Tutela"
        vtESTipoDecisao(5).CodTipo = 4
        vtESTipoDecisao(5).DenTipo = "04 - Liminar em Medida Cautelar"
        vtESTipoDecisao(6).CodTipo = 5
        vtESTipoDecisao(6).DenTipo = "05 - Depósito Administrativo no Montante Integral"
        vtESTipoDecisao(7).CodTipo = 8
        vtESTipoDecisao(7).DenTipo = "08 - Sentença em Mandado de Segurança Favorável ao Contribuinte"
        vtESTipoDecisao(8).CodTipo = 9
        vtESTipoDecisao(8).DenTipo = "09 - Sentença em Ação Ordinária Favorável ao Contribuinte e Confirmada pelo TRF"
        vtESTipoDecisao(9).CodTipo = 10
        vtESTipoDecisao(9).DenTipo = "10 - Acórdão do TRF Favorável ao Contribuinte"
        vtESTipoDecisao(10).CodTipo = 11
        vtESTipoDecisao(10).DenTipo = "11 - Acórdão do STJ em Recurso Especial Favorável ao Contribuinte"
        vtESTipoDecisao(11).CodTipo = 12
        vtESTipoDecisao(11).DenTipo = "12 - Acórdão do STF em Recurso Extraordinário Favorável ao Contribuinte"
        vtESTipoDecisao(12).CodTipo = 13
        vtESTipoDecisao(12).DenTipo = "13 - Sentença 1ª instância não transitada em julgado com efeito suspensivo"
        vtESTipoDecisao(13).CodTipo = 14
        vtESTipoDecisao(13).DenTipo = "14 - Contestação Administrativa FAP"
        vtESTipoDecisao(14).CodTipo = 90
        vtESTipoDecisao(14).DenTipo = "90 - Decisão Definitiva a favor do contribuinte (Transitada em Julgado)"
        vtESTipoDecisao(15).CodTipo = 91
        vtESTipoDecisao(15).DenTipo = "91 - Solução de Consulta Interna da RFB"
        vtESTipoDecisao(16).CodTipo = 92
        vtESTipoDecisao(16).DenTipo = "92 - Sem suspensão da exigibilidade"

        ' Order matters: the grid is built first, then the fields are locked and their lengths
        ' set.
        Call sMontaGrid()

        Call sBloqueiaCampos(True)

        Call sDefineTamCampo()

        ' Builds the competence as year followed by a two-digit month, e.g. month 3 becomes "03".
        ' The Change handler reloads the list whenever this text changes.
        txeCompet.Text = CStr(Year(Today)) & Format(Month(Today), "0#")

    End Sub

    Private Sub GridHeader_Click() Handles GridHeader.Click
        On Error GoTo L1

        Dim i As Short
        Dim ldBaseMM As Short
        Dim lsTpAtividade As String = ""
        Dim lsIndDeposito As String = "" 'recebe indicado se é depósito ou não

        ' An empty first column marks a blank row, and clicking it triggers a search instead of
        ' loading a record.
        If GridHeader.get_TextMatrix(GridHeader.RowSel, 0) = "" Then
            GridHeader.Col = 0
            Call CRTBAR1.CR_ClicaBotao(CRToolBar80.crEnumTBBotoes.CR_Buscar)
            Exit Sub
        End If

        With oEsoS1070
            .DataGeracao = GridHeader.get_TextMatrix(GridHeader.RowSel, 0)
            .HoraGeracao = GridHeader.get_TextMatrix(GridHeader.RowSel, 1)
            .CodEmpresa = GridHeader.get_TextMatrix(GridHeader.RowSel, 2)
            .NroFilial = CShort(GridHeader.get_TextMatrix(GridHeader.RowSel, 3))
            .IdentProcesso = GridHeader.get_TextMatrix(GridHeader.RowSel, 35)
            .Operacao = GridHeader.get_TextMatrix(GridHeader.RowSel, 5)
            .idChvProcesso = "0"
            .TotalSet = False

            ' Fills the object from the database using the key just taken from the row. A nonzero
            ' Retorno leaves the fields showing whatever they held before.
            .MontaSet()

            If .Retorno <> 0 Then Exit Sub

            lsTpAtividade = ""
            lsIndDeposito = ""

            txCampo(0).Text = CStr(.DataGeracao) 'ok
            txCampo(1).Text = .HoraGeracao 'OK
            txCampo(2).Text = .CodEmpresa 'OK

            txCampo(3).Text = CStr(.NroFilial)
            txCampo(4).Text = CR77Lib.oModObj.CR_f77GetNomeFilial(.CodEmpresa, .NroFilial)
            txCampo(5).Text = .Operacao
            txCampo(6).Text = .IndExportacao
            txCampo(7).Text = .Exportado
            txCampo(8).Text = .Evento
            ' Any inscription type other than 1 is displayed as CPF.
            If .tpInscricao = 1 Then
                txCampo(9).Text = "1-CNPJ"
            Else
                txCampo(9).Text = "2-CPF"
            End If
            txCampo(10).Text = CStr(.tpInscricao)
            txCampo(11).Text = .nrInscricao
            ' Process types "1" to "4" map to a label. Any other value leaves the field empty.
            If .tpProcesso = "1" Then
                lsTpAtividade = "Administrativo"
            ElseIf .tpProcesso = "2" Then
                lsTpAtividade = "Judicial"
            ElseIf .tpProcesso = "3" Then
                lsTpAtividade = "N.Benefício"
            ElseIf .tpProcesso = "4" Then
                lsTpAtividade = "FAP"
            End If
            txCampo(12).Text = lsTpAtividade
            txCampo(13).Text = .nrProcesso
            ' Only 1 shows "Sim". Every other deposit indicator shows "Não".
            If .indDeposito = 1 Then
                lsIndDeposito = "Sim"
            Else
                lsIndDeposito = "Não"
            End If
            txCampo(14).Text = lsIndDeposito
            txCampo(15).Text = .ufVara
            ldBaseMM = .indAuditoria

            For i = 1 To UBound(vtESTipoDecisao)
                If .indSusp = vtESTipoDecisao(i).CodTipo Then
                    Dim lTipoDecisao As TD_ESTipoDecisao = vtESTipoDecisao(i)
                    Exit For
                End If
            Next

            ' Validity dates are copied in the same order the save path reads them back: start,
            ' end, then the new start and end.
            txeCampo(0).Text = .dtIniValidade
            txeCampo(1).Text = .dtFimValidade
            txeCampo(2).Text = .dtIniNovaValidadeAlt
            txeCampo(3).Text = .dtFimNovaValidadeAlt
            txCampo(16).Text = .nroRecibo

            Call CRTBAR1.CR_SetBarra("2122200")
        End With 'oEsoS1070
L0:     '
        MousePointer = MousePointerConstants.vbDefault
        Exit Sub
L1:     '
        X = CR77Lib.oErr.CR_ExibeErros(Err.Number, Err.Description, 16, "GridHeader_Click", 0)
        Resume L0
        Resume
    End Sub

    ''' <summary>
    ''' Double-click opens the event summary panel for the row's event id and also puts the form in
    ''' edit mode, like the EDITA button.
    ''' </summary>
    Private Sub GridHeader_DblClick() Handles GridHeader.DblClick
        'MOSTRA DADOS DOS REGISTROS DE EVENTOS
        With GridHeader
            .Col = 0
            ' Column 0 is checked first, so a blank row triggers a search instead of opening the
            ' panel.
            If Trim$(.Text) = "" Then
                Call CRTBAR1.CR_ClicaBotao(CRToolBar80.crEnumTBBotoes.CR_Buscar)
                Exit Sub
            End If
            .Col = 10 'COLUNA ID EVENTO
            f77ESOPainelComunicacaoResumo.CR_IdEvento = Trim$(.Text)
            ' Column is set back to 0 after reading the event id from column 10, so later reads of
            ' .Text again see the first column.
            .Col = 0
            f77ESOPainelComunicacaoResumo.Show()
        End With 'Gridheader

        Call sBloqueiaCampos(False)

        Call CRTBAR1.CR_SetBarra("2211100")

        iExclGeracao = False

    End Sub

    ''' <summary>
    ''' Selecting a generation clears the fields, disables export, runs the search and sets the
    ''' generation flag. The next EXCLUI then removes the whole generation. With an empty list
    ''' nothing but the clearing happens.
    ''' </summary>
    Private Sub lstLista_Click() Handles lstLista.Click
        Call sLimpaCampos()
        cmdExportacao.Enabled = False
        If lstLista.ListCount > 0 Then
            Call CmdBusca_Click()
            Call CRTBAR1.CR_SetBarra("2212200")
            iExclGeracao = True
        End If
    End Sub

    ''' <summary>
    ''' Every keystroke that changes the competence reloads the generation list.
    ''' </summary>
    Private Sub txeCompet_Change() Handles txeCompet.Change
        Call sCarregaLista()
    End Sub

    Private Sub txeCompet_GotFocus() Handles txeCompet.GotFocus
        txeCompet.SelStart = 0
        ' Selects the first seven characters so typing replaces the whole competence.
        txeCompet.SelLength = 7
    End Sub

    ''' <summary>
    ''' True locks txCampo 0 to 15 and disables the four date fields, and False does the reverse.
    ''' txCampo(16) is outside the loop and keeps its own lock state.
    ''' </summary>
    Private Sub sBloqueiaCampos(ByVal pTipo As Boolean) 'TRUE/FALSE
        Dim i As Short

        For i = 0 To 15
            txCampo(i).Locked = pTipo
        Next 'i
        For i = 0 To 3
            txeCampo(i).Enabled = Not pTipo
        Next 'i
        ' Date, time, company, branch, branch name and event stay locked in every mode because
        ' they form the record key or are derived from it.
        txCampo(0).Locked = True
        txCampo(1).Locked = True
        txCampo(2).Locked = True
        txCampo(3).Locked = True
        txCampo(4).Locked = True
        txCampo(8).Locked = True

    End Sub

    Public Sub sDefineTamCampo()

        ' Operation, export indicator and exported flag take one character, and the inscription
        ' number takes 14.
        txCampo(5).MaxLength = 1    ' Indicativo de Operação)  OK
        txCampo(6).MaxLength = 1    ' OK
        txCampo(7).MaxLength = 1    ' OK
        txCampo(11).MaxLength = 14  ' OK
        ' A MaxLength of 0 means no length limit on these text boxes.
        txCampo(12).MaxLength = 0   ' OK Op1
        txCampo(13).MaxLength = 0   ' OK Op1
        txCampo(14).MaxLength = 0   ' OK Op1
        txCampo(15).MaxLength = 0   ' OK Op1
        txCampo(16).MaxLength = 40

    End Sub

    ''' <summary>
    ''' Clears all seventeen text fields and the four date fields.
    ''' </summary>
    Private Sub sLimpaCampos()
        Dim i As Short
        For i = 0 To 16
            txCampo(i).Text = ""
        Next i

        For i = 0 To 3
            txeCampo(i).Text = ""
        Next i

        ' Resets the option to the single-record choice, so a save after clearing does not take
        ' the collective path.
        optAlteracao(0).Value = True
    End Sub
End Class
