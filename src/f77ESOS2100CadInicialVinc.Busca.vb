Imports VBLibrary
Imports VBLibrary.VB6
Imports CR77Lib
Imports CR77Lib.modCR77
Imports CR77Lib.modCR77Temp
Imports System.Math
Imports CR77LibLogin
Partial Friend Class f77ESOS2100CadInicialVinc
    Inherits VBLibrary.VB6Form

    ''' <summary>
    ''' Fills GridHeader with the records that oEsoS2100 returns for the generation picked in
    ''' lstLista, and lets the user page through them in blocks of 1500 by worker name, open a row's
    ''' dependants dialog, and mark rows for deletion. CmdBusca_Click reads the whole set once to
    ''' find where each block starts and stores those names in vtEsoTrabNome. It then rebuilds the
    ''' set and adds only the rows of the block chosen by PosVt, followed by thirty blank filler
    ''' rows. The other handlers work on the grid that CmdBusca_Click left behind. A row counts as
    ''' data only if its column 1 is filled, and column 0 holds the selection picture. idEvExcl
    ''' tells whether selection mode is on, and cmdExcluiEvento_Click switches it by widening or
    ''' hiding column 0 and turning the three selection buttons on or off.
    ''' </summary>
    Public WithEvents CRTBAR1 As CRToolBar80.CRTBAR
    ''' <summary>
    ''' CmdBusca_Click enables this frame only when the set spans more than one block of 1500
    ''' records.
    ''' </summary>
    Public WithEvents frVisualizacaoBloco As VBLibrary.VB6Frame
    ''' <summary>
    ''' CmdBusca_Click always enables or disables this button together with cmdAnterior and
    ''' frVisualizacaoBloco, so the two paging buttons never differ in state.
    ''' </summary>
    Public WithEvents cmpProximo As VBLibrary.VB6CommandButton
    Public WithEvents cmdAnterior As VBLibrary.VB6CommandButton
    ''' <summary>
    ''' Column 0 holds the selection picture, columns 1 to 4 hold the generation key and branch, and
    ''' a blank column 1 marks one of the filler rows appended after the data.
    ''' </summary>
    Public WithEvents GridHeader As VBLibrary.VB6MSFlexGrid
    ''' <summary>
    ''' Along with cmdDesmarcaTodos and cmdSelecionaTodos, this button is enabled only while
    ''' cmdExcluiEvento_Click has selection mode switched on.
    ''' </summary>
    Public WithEvents cmdGeraExclEvento As VBLibrary.VB6CommandButton
    Public WithEvents cmdDesmarcaTodos As VBLibrary.VB6CommandButton
    Public WithEvents cmdSelecionaTodos As VBLibrary.VB6CommandButton

    ''' <summary>
    ''' Loads the records of the generation picked in lstLista into GridHeader, at most 1500 per
    ''' screen. A first pass over the set counts the records and notes where each block of 1500
    ''' starts. A second pass fills the grid with the block chosen by PosVt. Nothing happens when no
    ''' generation is selected.
    ''' </summary>
    Private Sub CmdBusca_Click() Handles CmdBusca.Click
        ' This stays 0 until the counting pass sets it to 100 divided by the record count. The
        ' progress value for each added row is that row's count multiplied by this factor.
        Dim vfInd As Double
        ' This is incremented for every record at or after the block's start name, including those
        ' past the 1500 cap, so it can end above 1500. As a Short, it holds at most 32767.
        Dim ilacoEmp As Short
        ' The same counter serves the two code-table lookups for each row and, later, the loop
        ' that appends the thirty filler rows.
        Dim iCtLinha As Short
        ' The vi* strings hold the display text for coded fields. Each one is either reset at the
        ' start of a row or assigned in every branch, so no text carries over from the previous
        ' record.
        Dim viTipoCategoria As String
        Dim viTipoVinculo As String
        Dim viHipLeg As String
        Dim viRacaCor As String
        Dim viEstadoCivil As String
        Dim viGrauInstrucao As String
        Dim viClasTrabEstrang As String
        Dim viTmpResid As String
        Dim viClauAsseg As String
        Dim viTpPlanRP As String
        ' This counts every record in the first pass, and the count is turned into vfInd. As a
        ' Short, it holds at most 32767, and a larger count raises an overflow that is handled at
        ' L_Err.
        Dim i As Short

        ' Any runtime error in the method shows a message through oErr and then resumes at L_Sai,
        ' which turns redraw back on and resets the mouse pointer.
        On Error GoTo L_Err

        If lstLista.Text = "" Then
            Exit Sub
        End If

        ' Redraw stays off while rows are added one by one. Every exit path turns it back on:
        ' L_Sai, L_Err and the end of the fill branch.
        GridHeader.Redraw = False
        Call sMontaGrid()

        ' The block counters and the list of start names are reset on each search, so old block
        ' boundaries never mix with the new set.
        ilacoEmp = 0
        lCtReg = 0
        iCtVet = 0
        ' Element 0 is left unused. Start names are stored from index 1 up, which keeps them in
        ' step with iCtVet and PosVt.
        ReDim vtEsoTrabNome(0)

        ' The filter properties are all set before MontaSet. Afterwards, Retorno = 0 means a
        ' current record is available, and LeProximo advances to the next record until Retorno
        ' changes.
        With oEsoS2100

            ' lstLista.Text is read by fixed position: characters 1-10 are the date, 14-21 the
            ' hour and 25-28 the branch number. A non-numeric branch makes CShort raise an error,
            ' which goes to L_Err.
            .DataGeracao = Strings.Left(lstLista.Text, 10)
            .HoraGeracao = Mid(lstLista.Text, 14, 8)
            ' Unlike the date, hour and branch, the company code comes from the login session and
            ' not from the text of the selected list line.
            .CodEmpresa = CR77LibLogin.HSIS.CodEmpresa
            .NroFilial = CShort(Mid(lstLista.Text, 25, 4))
            ' The event id and event type come from the form's midEvento and mTipoEvento, so the
            ' same list line can return different records depending on those values.
            .idEvento = midEvento
            .TotalSet = True
            .TipoEvento = mTipoEvento
            ' The first MontaSet is used only to count records and fix the block boundaries. Rows
            ' are added only after the second MontaSet further down.
            .MontaSet()

            ' When MontaSet finds nothing, the Else branch is skipped and the grid is not
            ' refilled.
            If .Retorno <> 0 Then
            Else
                ' This branch runs only when Retorno was 0, so the counting loop runs at least
                ' once and i ends at 1 or more.
                i = 0
                iCtVet = 0
                ' This pass only counts the records and notes the block start names. It consumes
                ' the set, which is why the set is rebuilt below before filling the grid.
                While (.Retorno = 0)
                    ' lCtReg is the position of the record inside its block, running from 1 to
                    ' 1500.
                    lCtReg = lCtReg + 1

                    ' Block boundaries are taken from the first pass. lCtReg runs from 1 to 1500
                    ' and then restarts, so records 1, 1501, 3001 and so on store their
                    ' upper-cased name as the start of a block. With 3200 records, iCtVet ends at
                    ' 3.
                    If lCtReg = 1 Then
                        ' iCtVet counts the blocks found so far. At the end it is the number of
                        ' pages, which decides whether the paging controls are enabled.
                        iCtVet = iCtVet + 1
                        ' Preserve keeps the start names already stored while the array grows by
                        ' one slot for the new block.
                        ReDim Preserve vtEsoTrabNome(iCtVet)
                        vtEsoTrabNome(iCtVet) = UCase(.nomeTrab)
                    ElseIf lCtReg = 1500 Then
                        ' Resetting to 0 at the 1500th record makes the next record count as 1, so
                        ' it opens a new block. For example, record 1501 becomes lCtReg 1 and
                        ' stores the name of block 2.
                        lCtReg = 0
                    End If
                    ' i counts every record, whereas lCtReg wraps every 1500, so i gives the total
                    ' needed for the percentage.
                    i = i + 1
                    ' The loop ends when LeProximo leaves Retorno other than 0, which means the
                    ' set is used up after this pass.
                    .LeProximo()
                End While

                ' vfInd turns a record count into a percentage of the whole set. For example, 3200
                ' records give vfInd = 0.03125, so the 1500th row shown reports 46.875, which
                ' CShort rounds to 47. When the set is empty, vfInd stays 0.
                If i <> 0 Then
                    ' For example, 1000 records give vfInd = 0.1, so the tenth added row reports 1
                    ' and the last reports 100.
                    vfInd = 100 / i
                End If
                ' lCtReg is returned to 0 once the counting pass is over.
                lCtReg = 0
                ' The same filter values are set again, so the second MontaSet returns the same
                ' records in the same order as the first. The block start names depend on that
                ' order.
                With oEsoS2100
                    .DataGeracao = Strings.Left(lstLista.Text, 10)
                    .HoraGeracao = Mid(lstLista.Text, 14, 8)

                    .CodEmpresa = CR77LibLogin.HSIS.CodEmpresa
                    .NroFilial = CShort(Mid(lstLista.Text, 25, 4))
                    .TotalSet = True
                    .TipoEvento = mTipoEvento
                    .idEvento = midEvento
                    ' The rebuilt set starts again from its first record, so the fill loop reads
                    ' the same records that were counted.
                    .MontaSet()

                    CR77LibWS_eSocial.gAbrirSomenteEvento = False

                    ' If the rebuilt set returns nothing, control jumps to L_Sai.
                    If .Retorno <> 0 Then
                        ' Jumping from here skips the filler rows, the export button update and
                        ' oProgresso.CR_Termina, so the grid keeps only the header row left by
                        ' sMontaGrid and the export button keeps its previous state.
                        GoTo L_Sai
                    End If

                    GridHeader.Redraw = False

                    ' Rows = 1 keeps only the header row.
                    GridHeader.Rows = 1

                    ' PosVt is not reset at the start of a search, so a new search shows the block
                    ' that was last chosen. Only the value 0 is treated as no choice, and it is
                    ' mapped to the first block.
                    If PosVt = 0 Then
                        PosVt = 1
                    End If
                    ' A single block leaves nothing to page through, so the navigation buttons are
                    ' disabled.
                    If iCtVet = 1 Then
                        Me.frVisualizacaoBloco.Enabled = False
                        Me.cmdAnterior.Enabled = False
                        Me.cmpProximo.Enabled = False
                    Else
                        Me.frVisualizacaoBloco.Enabled = True
                        Me.cmdAnterior.Enabled = True
                        Me.cmpProximo.Enabled = True
                    End If
                    ' The fill loop reads the whole rebuilt set. Records are skipped, added, or
                    ' counted past the cap, but the loop never stops early.
                    While (.Retorno = 0)
                        ' Records whose upper-cased name sorts before the start name of the
                        ' current block are skipped. The comparison uses UCase on both sides,
                        ' matching how vtEsoTrabNome was filled.
                        If UCase(.nomeTrab) < vtEsoTrabNome(PosVt) Then
                        Else
                            ' Only a lower bound is checked, and the 1500-row cap ends the page.
                            ' The rows shown are therefore the first 1500 records, in set order,
                            ' whose upper-cased name is not below the block's start name.
                            ilacoEmp = ilacoEmp + 1
                            ' Past 1500 rows the loop keeps reading the set without adding rows,
                            ' so the last record is always reached.
                            If ilacoEmp > 1500 Then
                                ' Jumping to L_Proximo skips building the row and the progress
                                ' update but still calls LeProximo, so the loop keeps advancing.
                                GoTo L_Proximo
                            End If

                            ' These five have Select or If blocks with no fallback (the lookups,
                            ' hipLeg, EstadoCivil, grauInstrucao), so they are cleared first. An
                            ' unmatched code then shows as an empty column instead of the previous
                            ' record's text.
                            viTipoCategoria = ""
                            viTipoVinculo = ""
                            viHipLeg = ""
                            viEstadoCivil = ""
                            viGrauInstrucao = ""
                            ' A code missing from a table leaves its column empty.
                            For iCtLinha = 1 To UBound(vtESTipoCategoria)
                                If .ESTipoCategoria = vtESTipoCategoria(iCtLinha).CodTipo Then
                                    viTipoCategoria = vtESTipoCategoria(iCtLinha).DenTipo
                                    Exit For
                                End If
                            Next
                            ' The link-type table is searched over the fixed indices 1 to 10. The
                            ' array must reach index 10, or an error goes to L_Err.
                            For iCtLinha = 1 To 10
                                If .ESTipoVinculo = vtESTipoVinculo(iCtLinha).CodTipo Then
                                    viTipoVinculo = vtESTipoVinculo(iCtLinha).DenTipo
                                    Exit For
                                End If
                            Next

                            ' A hipLeg other than 1 or 2 leaves the column empty, because viHipLeg
                            ' was cleared above.
                            If .hipLeg = 1 Then
                                viHipLeg = vbNullString & "1-Necessidade Trans. Subst.Pessoal Regular"
                            ElseIf .hipLeg = 2 Then
                                viHipLeg = vbNullString & "2-Acréscimo Extraordinário de Serviço"
                            End If

                            Select Case .RacaCor
                                Case 1
                                    viRacaCor = vbNullString & "1 - Branca"
                                Case 2
                                    viRacaCor = vbNullString & "2 - Negra"
                                Case 3
                                    viRacaCor = vbNullString & "3 - Parda"
                                Case 4
                                    viRacaCor = vbNullString & "4 - Amarela"
                                Case 5
                                    viRacaCor = vbNullString & "5 - Indígena"
                                ' Any value outside 1 to 5, including 0, is shown as "6 - Não
                                ' Informado".
                                Case Else
                                    viRacaCor = vbNullString & "6 - Não Informado"
                            End Select

                            ' A marital status outside 1 to 5 leaves the column empty, unlike
                            ' RacaCor, which falls back to a text.
                            Select Case .EstadoCivil
                                Case 1
                                    viEstadoCivil = vbNullString & "1 - Solteiro"
                                Case 2
                                    viEstadoCivil = vbNullString & "2 - Casado"
                                Case 3
                                    viEstadoCivil = vbNullString & "3 - Divorciado"
                                Case 4
                                    viEstadoCivil = vbNullString & "4 - Separado"
                                Case 5
                                    viEstadoCivil = vbNullString & "5 - Viúvo"
                            End Select

                            ' An education code outside 1 to 12 leaves the column empty. Codes 1,
                            ' 2 and 4 build their longer texts in several concatenations.
                            Select Case .grauInstrucao
                                Case 1
                                    viGrauInstrucao = vbNullString & "01 - Analfabeto, inclusive o que, embora tenha "
                                    viGrauInstrucao = viGrauInstrucao & "recebido instrução, não se alfabetizou"
                                Case 2
                                    viGrauInstrucao = vbNullString & "02 - Até o 5º ano incompleto do Ensino Fundamental "
                                    viGrauInstrucao = viGrauInstrucao & "(antiga 4ªsérie) ou que se tenha "
                                    viGrauInstrucao = viGrauInstrucao & "alfabetizado sem ter frequentado escolaregular"
                                Case 3
                                    viGrauInstrucao = vbNullString & "03 - 5º ano completo do Ensino Fundamental"
                                Case 4
                                    viGrauInstrucao = vbNullString & "04 - Do 6º ao 9º ano do Ensino Fundamental "
                                    viGrauInstrucao = viGrauInstrucao & "incompleto (antiga 5ª a 8ª série)"
                                Case 5
                                    viGrauInstrucao = vbNullString & "05 - Ensino Fundamental Completo"
                                Case 6
                                    viGrauInstrucao = vbNullString & "06 - Ensino Médio incompleto"
                                Case 7
                                    viGrauInstrucao = vbNullString & "07 - Ensino Médio completo"
                                Case 8
                                    viGrauInstrucao = vbNullString & "08 - Educação Superior incompleta"
                                Case 9
                                    viGrauInstrucao = vbNullString & "09 - Educação Superior completa"
                                Case 10
                                    viGrauInstrucao = vbNullString & "10 - Pós-Graduação completa"
                                Case 11
                                    viGrauInstrucao = vbNullString & "11 - Mestrado completo"
                                Case 12
                                    viGrauInstrucao = vbNullString & "12 - Doutorado completo"
                            End Select

                            ' Each branch assigns viTmpResid, so a value other than 1 or 2 shows
                            ' an empty column.
                            If .tmpResid = 1 Then
                                viTmpResid = vbNullString & "1-Prazo Indeterminado"
                            ElseIf .tmpResid = 2 Then
                                viTmpResid = vbNullString & "2-Prazo Determinado"
                            Else
                                viTmpResid = vbNullString & ""
                            End If

                            ' Codes 1 to 7 get a text, and anything else, including 0, shows an
                            ' empty column.
                            Select Case .classTrabEstrang
                                Case 1
                                    viClasTrabEstrang = vbNullString & "1 - Refugiado"
                                Case 2
                                    viClasTrabEstrang = vbNullString & "2 - Solicitante de Refúgio"
                                Case 3
                                    viClasTrabEstrang = vbNullString & "3 - Permanência no Brasil em razão de reunião familiar"
                                Case 4
                                    viClasTrabEstrang = vbNullString & "4 - Beneficiado pelo acordo entre países do Mercosul"
                                Case 5
                                    viClasTrabEstrang = vbNullString & "5 - Dependente de agente diplomático e/ou consular "
                                    viClasTrabEstrang = viClasTrabEstrang & "de países que mantém convênio de reciprocidade "
                                    viClasTrabEstrang = viClasTrabEstrang & "para o exercício de atividade remunerada no Brasil"
                                Case 6
                                    viClasTrabEstrang = vbNullString & "6 - Beneficiado pelo Tratado de Amizade, Cooperação e Consulta "
                                    viClasTrabEstrang = viClasTrabEstrang & "entre a República Federativa do Brasil e a República Portuguesa"
                                Case 7
                                    viClasTrabEstrang = vbNullString & "7 - Deficiente físico e com mais de 51 anos"
                                Case Else
                                    viClasTrabEstrang = vbNullString & ""
                            End Select

                            ' Both branches below overwrite this value, so whatever TpContrato
                            ' holds is always shown, with or without the clause.
                            viClauAsseg = vbNullString & ""
                            ' The contract type is shown alone when clauAsseg is empty. Otherwise
                            ' it is shown as "type - clause".
                            If .clauAsseg <> "" Then
                                viClauAsseg = .TpContrato & " - " & .clauAsseg
                            Else
                                viClauAsseg = .TpContrato
                            End If
                            ' 0 is a listed value here and shows a text of its own. Only values
                            ' outside 0 to 3 leave the column empty.
                            If .tpPlanRP = 0 Then
                                viTpPlanRP = vbNullString & "0-Sem segregação da massa"
                            ElseIf .tpPlanRP = 1 Then
                                viTpPlanRP = vbNullString & "1-Fundo em capitalização"
                            ElseIf .tpPlanRP = 2 Then
                                viTpPlanRP = vbNullString & "2-Fundo em repartição"
                            ElseIf .tpPlanRP = 3 Then
                                viTpPlanRP = vbNullString & "3-Mantido pelo Tesouro"
                            Else
                                viTpPlanRP = vbNullString & ""
                            End If

                            ' The leading tab leaves column 0 empty for the selection picture. The
                            ' field order and the empty tab fields fix each column's position.
                            ' cmdDependentes reads columns 1 to 4, 8, 9 and 29 by index, so adding
                            ' or removing a field here shifts those columns.
                            GridHeader.AddItem(vbTab & .DataGeracao _
                                & vbTab & .HoraGeracao _
                                & vbTab & .CodEmpresa _
                                & vbTab & .NroFilial _
                                & vbTab & oModObj.CR_f77GetNomeFilial(.CodEmpresa, .NroFilial) _
                                & vbTab & .cpfTrab _
                                & vbTab & .nisTrab _
                                & vbTab & .CodPessoa _
                                & vbTab & .chvIdentificacao _
                                & vbTab & .matricula _
                                & vbTab & viTipoCategoria _
                                & vbTab & viTipoVinculo _
                                & vbTab & VB6Methods.Format6(.DtInicioIntervGeracao, "dd/mm/yyyy") _
                                & vbTab & VB6Methods.Format6(.DtFinalIntervGeracao, "dd/mm/yyyy") _
                                & vbTab & VB6Methods.Format6(.DtGeracao, "dd/mm/yyyy") _
                                & vbTab & .IndExportacao _
                                & vbTab & .Exportado _
                                & vbTab & If(.Evento = "S-2100", "S-2200", .Evento) _
                                & vbTab & .versao _
                                & vbTab & .idEvento _
                                & vbTab & .indRetificacao _
                                & vbTab & .nrRecibo _
                                & vbTab & .tpAmb _
                                & vbTab & .procEmi _
                                & vbTab _
                                & vbTab & .verProc _
                                & vbTab & .tpInscricao _
                                & vbTab & .nrInscricao _
                                & vbTab & .nomeTrab _
                                & vbTab & .Sexo _
                                & vbTab & viRacaCor _
                                & vbTab & viEstadoCivil _
                                & vbTab & viGrauInstrucao _
                                & vbTab & .nmSoc _
                                & vbTab & VB6Methods.Format6(.dtNascto, "dd/mm/yyyy") _
                                & vbTab _
                                & vbTab _
                                & vbTab & .paisNascto _
                                & vbTab & .paisNacionalidade _
                                & vbTab _
                                & vbTab _
                                & vbTab _
                                & vbTab _
                                & vbTab _
                                & vbTab _
                                & vbTab _
                                & vbTab _
                                & vbTab _
                                & vbTab _
                                & vbTab _
                                & vbTab _
                                & vbTab _
                                & vbTab _
                                & vbTab _
                                & vbTab _
                                & vbTab _
                                & vbTab _
                                & vbTab _
                                & vbTab _
                                & vbTab _
                                & vbTab _
                                & vbTab _
                                & vbTab _
                                & vbTab _
                                & vbTab & .tpLogradouroEndBR _
                                & vbTab & .descLogradouroEndBR _
                                & vbTab & .nrLogradouroEndBR _
                                & vbTab & .complementoEndBR _
                                & vbTab & .bairroEndBR _
                                & vbTab & .cepEndBR _
                                & vbTab & .codMunicipioEndBR _
                                & vbTab & .ufEndBR _
                                & vbTab & .paisResidenciaEndExt _
                                & vbTab & .descLogradouroEndExt _
                                & vbTab & .nrLogradouroEndExt _
                                & vbTab & .complementoEndExt _
                                & vbTab & .bairroEndExt _
                                & vbTab & .nomeCidadeEndExt _
                                & vbTab & .codPostalEndExt _
                                & vbTab & viTmpResid _
                                & vbTab & viClasTrabEstrang _
                                & vbTab _
                                & vbTab _
                                & vbTab & .defMotoraInfoDefic _
                                & vbTab & .defVisualInfoDefic _
                                & vbTab & .defAuditivaInfoDefic _
                                & vbTab & .defMentalInfoDefic _
                                & vbTab & .defIntelectualInfoDefic _
                                & vbTab & .reabilitacaoInfoDefic _
                                & vbTab & .ObservacaoInfoDefic _
                                & vbTab & .infoCota _
                                & vbTab & .fonePrincipalContato _
                                & vbTab _
                                & vbTab & .emaiPrincipalContato _
                                & vbTab _
                                & vbTab & .tpRegimeTrab _
                                & vbTab & .tpRegimePrev _
                                & vbTab _
                                & vbTab & VB6Methods.Format6(.DtAdmissao, "dd/mm/yyyy") _
                                & vbTab & .tpAdmissao _
                                & vbTab & .indAdmissao _
                                & vbTab _
                                & vbTab & .tpRegimeJor _
                                & vbTab & .natAtividade _
                                & vbTab & Strings.Right("0" & .mesdataBase, 2) _
                                & vbTab & .cnpjSindCategProf _
                                & vbTab _
                                & vbTab & VB6Methods.Format6(.dtOpcaoFGTS, "dd/mm/yyyy") _
                                & vbTab & viHipLeg _
                                & vbTab & .justContr _
                                & vbTab _
                                & vbTab _
                                & vbTab _
                                & vbTab & .tpInscrTomaServ _
                                & vbTab & .nrInscrTomaServ _
                                & vbTab & .cpfTrabSubstituidoTemp _
                                & vbTab _
                                & vbTab _
                                & vbTab _
                                & vbTab _
                                & vbTab & .tpProvEstat _
                                & vbTab _
                                & vbTab _
                                & vbTab & VB6Methods.Format6(.dtExercicioEstat, "dd/mm/yyyy") _
                                & vbTab & viTpPlanRP _
                                & vbTab & .nrProcJud _
                                & vbTab & .CBOCargo & "-" & .nmCargo _
                                & vbTab & .CBOFuncao & "-" & .nmFuncao _
                                & vbTab & .codCateg _
                                & vbTab & .acumCargo _
                                & vbTab & VB6Methods.Format6(.vlrSalFixo, "#,##0.00") _
                                & vbTab & .unidSalFixo _
                                & vbTab & .descSalVariavel & .descSalVariavel1 & .descSalVariavel2 & .descSalVariavel3 _
                                & vbTab & viClauAsseg _
                                & vbTab & VB6Methods.Format6(.dtTermino, "dd/mm/yyyy") _
                                & vbTab & .tpInscricaoLocTrab _
                                & vbTab & .nrInscricaoLocTrab _
                                & vbTab & .tpLogradLocTrabDom _
                                & vbTab & .dscLogradLocTrabDom _
                                & vbTab & .nrLogradLocTrabDom _
                                & vbTab & .complementoLocTrabDom _
                                & vbTab & .bairroLocTrabDom _
                                & vbTab & .cepLocTrabDom _
                                & vbTab & .codMunicLocTrabDom _
                                & vbTab & .ufLocTrabDom _
                                & vbTab & .qtdHorasTF _
                                & vbTab & .tpJornadaTF _
                                & vbTab & .horNoturno _
                                & vbTab & .tmpParc _
                                & vbTab & .dscJorn1 & .dscJorn2 & .dscJorn3 & .dscJorn4 _
                                & vbTab & .codTreiCap1 & .codTreiCap2 _
                                & vbTab & .cpfAntMD _
                                & vbTab & .matricAntMD _
                                & vbTab & Format(.dtAltCPFMD, "dd/mm/yyyy") _
                                & vbTab & .observacaoMD _
                                & vbTab _
                                & vbTab _
                                & vbTab _
                                & vbTab & .nrProcJudAlvJud _
                                & vbTab & If(.cnpjEmpregadorAnterior <> "", .tpInscAnt & " - ", "") & .cnpjEmpregadorAnterior _
                                & vbTab & VB6Methods.Format6(.dtInicioVinculoEmprAnterior, "dd/mm/yyyy") _
                                & vbTab & .matriculaEmpregadorAnterior _
                                & vbTab & .observacaoEmprAnterior _
                                & vbTab & .CodMotAfast _
                                & vbTab & VB6Methods.Format6(.dtIniAfast, "dd/mm/yyyy") _
                                & vbTab & VB6Methods.Format6(.dtDeslig, "dd/mm/yyyy") _
                                & vbTab & .obsContrTrab0 & .obsContrTrab1 & .obsContrTrab2 & .obsContrTrab3 _
                                & vbTab _
                                & vbTab _
                                & vbTab & .codCategOrigemTSVDS _
                                & vbTab & .tpInscOrigemTSVDS & "-" + .cnpjOrigemTSVDS _
                                & vbTab & VB6Methods.Format6(.dtAdmissaoOrigemTSVDS, "dd/mm/yyyy") _
                                & vbTab & .matricOrigemTSVDS _
                                & vbTab & .categOrigemCedente _
                                & vbTab & .cnpjCedente _
                                & vbTab & .matriculaCedente _
                                & vbTab & VB6Methods.Format6(.dtAdmissaoCedente, "dd/mm/yyyy") _
                                & vbTab & .indRemunCargo _
                                & vbTab & .natEstagioTSVES _
                                & vbTab & .nivEstagioTSVES _
                                & vbTab & .areaAtuacaoTSVES _
                                & vbTab & .nrApoliceTSVES _
                                & vbTab _
                                & vbTab & VB6Methods.Format6(.dtPrevistoTerminoTSVES, "dd/mm/yyyy") _
                                & vbTab & .cnpjInstEnsinoTSVES _
                                & vbTab & .nomeRazaoInstEnsTSVES _
                                & vbTab & .descLogradouroInstEnsTSVES _
                                & vbTab & .nrLogradouroInstEnsTSVES _
                                & vbTab & .bairroInstEnsTSVES _
                                & vbTab & .cepInstEnsTSVES _
                                & vbTab & .codMunicipioInstEnsTSVES _
                                & vbTab & .ufInstEnsTSVES _
                                & vbTab & .cnpjAgIntTSVES _
                                & vbTab _
                                & vbTab _
                                & vbTab _
                                & vbTab _
                                & vbTab _
                                & vbTab _
                                & vbTab _
                                & vbTab & .cpfCoordenadorTSVES _
                                & vbTab _
                                & vbTab & .nrReciboRetorno _
                                & vbTab & .ChaveAlteracao _
                                & vbTab & .indTetoRGPS _
                                & vbTab & .indAbonoPerm _
                                & vbTab _
                                & vbTab _
                                & vbTab _
                                & vbTab & VB6Methods.Format6(.dtIniAbono, "dd/mm/yyyy") _
                                & vbTab _
                                & vbTab & VB6Methods.Format6(.dtIngrCargo, "dd/mm/yyyy") _
                                & vbTab & VB6Methods.Format6(.dtIniCessao, "dd/mm/yyyy") _
                                & vbTab _
                                & vbTab & .objDet)

                            ' The progress titles are set again on every added row, even though
                            ' they never change inside the loop.
                            oProgresso.CR_iTituloProcesso = "Carregando... "
                            oProgresso.CR_iTituloJanela = "Lendo informações"
                            ' ilacoEmp counts rows from the current block only, while vfInd is
                            ' based on the whole set. With 3200 records, a page of 1500 rows
                            ' therefore ends near 47, and the bar is then set to 100 after the
                            ' loop.
                            oProgresso.CR_SetProgresso("Processando Registros...", CShort((CDbl(ilacoEmp) * vfInd)))

                        End If
' Records past the cap arrive here by GoTo. Records that were added or skipped by name arrive by
' falling through.
L_Proximo:
                        ' Every path through the loop body ends here, so each record is read
                        ' exactly once.
                        .LeProximo()

                    End While

                    ' With fewer than 14 rows, the grid is sized to the rows its height can show.
                    ' For example, a height of 3450 gives 15 rows.
                    If ilacoEmp < 14 Then
                        ' This assignment can add blank rows before the 30 filler rows. For
                        ' example, 5 data rows and a height of 3450 raise the row count from 6 to
                        ' 15.
                        GridHeader.Rows = GridHeader.Height / 230
                    End If

                    ' Export is enabled only when at least one row was added.
                    If ilacoEmp > 0 Then
                        ' ilacoEmp also counts records past the cap, so any record at or after the
                        ' start name turns export on.
                        Me.cmdExportacao.Enabled = True
                    Else
                        Me.cmdExportacao.Enabled = False
                    End If

                End With

                ' Thirty blank rows always follow the data. Their empty column 1 is how
                ' cmdDependentes and cmdDesmarcaTodos tell them from real rows.
                For iCtLinha = 1 To 30
                    ' The filler rows are added even when no data row was added, so the grid
                    ' always ends with 30 blank rows on this path.
                    GridHeader.AddItem("")
                Next

                ' The bar is forced to 100 and closed only on this path. An empty first set or a
                ' failed second MontaSet leaves the progress calls out entirely.
                oProgresso.CR_SetProgresso("Processando Registros......", 100)
                oProgresso.CR_Termina()

                ' This repeats the L_Sai step, so redraw is already on if later code in L_Sai
                ' changes.
                GridHeader.Redraw = True
            End If

        End With

' L_Sai is reached by falling through, by the GoTo after the second MontaSet, and by Resume from
' L_Err.
L_Sai:
        GridHeader.Redraw = True
        ' The default pointer is restored on every exit, whatever pointer was in effect while the
        ' search ran.
        Me.MousePointer = VBRUN.MousePointerConstants.vbDefault

        ' Exit Sub keeps the normal path from running into the error block below.
        Exit Sub

' Redraw is turned back on before the message is shown, so the grid repaints after an error.
L_Err:
        GridHeader.Redraw = True
        ' The error number, description and method name go to oErr.CR_ExibeErros, and its result
        ' is converted to Short and stored in X.
        X = CShort(oErr.CR_ExibeErros(Err.Number, Err.Description, 16, "CmdBusca_Click", 0))
        ' Resume L_Sai clears the error state and continues at the common exit, so the method
        ' never ends with the error still raised.
        Resume L_Sai
        Resume
    End Sub
    ''' <summary>
    ''' Opens the dependants dialog for the selected row. The dialog receives the generation key,
    ''' column 8 as CR_NroMatricula, and the worker's name from column 29.
    ''' </summary>
    Private Sub cmdDependentes_Click() Handles cmdDependentes.Click
        ' Under Resume Next, a failing CShort or CInt skips only its own assignment, and the
        ' dialog still opens.
        On Error Resume Next

        ' Setting Col to 1 makes GridHeader.Text read column 1 of the current row, which is blank
        ' only for filler rows.
        GridHeader.Col = 1
        ' An empty column 1 marks a blank filler row. In that case all marks are cleared and no
        ' dialog opens.
        If Trim(GridHeader.Text) = "" Then
            CRTBAR1.CR_ClicaBotao(CRToolBar80.crEnumTBBotoes.crTBAR80_DESMARCATODOS)
            Exit Sub
        End If

        ' The key values come from RowSel, the selected row, and are copied as grid text. Only the
        ' branch and the number below are converted.
        f77ESOS2100CadInicialVincDep.CR_DataGeracao = GridHeader.TextMatrix(GridHeader.RowSel, 1)
        f77ESOS2100CadInicialVincDep.CR_HoraGeracao = GridHeader.TextMatrix(GridHeader.RowSel, 2)
        f77ESOS2100CadInicialVincDep.CR_CodEmpresa = GridHeader.TextMatrix(GridHeader.RowSel, 3)
        ' Column 4 is filled from NroFilial in CmdBusca_Click, so for data rows CShort gets the
        ' same branch number that was used to build the set.
        f77ESOS2100CadInicialVincDep.CR_NroFilial = CShort(GridHeader.TextMatrix(GridHeader.RowSel, 4))
        f77ESOS2100CadInicialVincDep.CR_chvIdentificacao = GridHeader.TextMatrix(GridHeader.RowSel, 9)
        ' In CmdBusca_Click, column 8 is filled from CodPessoa, and column 10 holds the matricula,
        ' so the dialog's number comes from CodPessoa.
        f77ESOS2100CadInicialVincDep.CR_NroMatricula = CInt(GridHeader.TextMatrix(GridHeader.RowSel, 8))
        ' Column 29 is the nomeTrab field in CmdBusca_Click's row layout. Adding or removing a
        ' field before it would make this read a different value.
        f77ESOS2100CadInicialVincDep.CR_NomeTrabalhador = GridHeader.TextMatrix(GridHeader.RowSel, 29)
        ' Passing 1 shows the dialog modally, so this handler waits until it is closed.
        f77ESOS2100CadInicialVincDep.Show(1, Nothing)
    End Sub
    ''' <summary>
    ''' Clears the selection picture in column 0 for every data row. Row 0, the header, and blank
    ''' filler rows are left alone. The current Row and Col of the grid are moved as a side effect.
    ''' </summary>
    Private Sub cmdDesmarcaTodos_Click() Handles cmdDesmarcaTodos.Click
        ' iNLinha is the last row index, and it includes the filler rows, which are skipped by the
        ' column 1 test.
        Dim iNLinha As Short
        Dim iCtLinha As Short

        ' Rows are numbered from 0, so Rows - 1 is the last row.
        iNLinha = Me.GridHeader.Rows - 1

        ' Starting at 1 leaves the header row 0 untouched.
        For iCtLinha = 1 To iNLinha
            Me.GridHeader.Row = iCtLinha
            Me.GridHeader.Col = 1
            ' Column 1 is checked because filler rows leave it blank, so only rows added from the
            ' set have their mark cleared.
            If Me.GridHeader.Text <> "" Then
                ' The picture is written to column 0, which cmdExcluiEvento_Click shows or hides
                ' as the selection column.
                Me.GridHeader.Col = 0
                Me.GridHeader.CellPicture = VB6Methods.LoadPicture6(vbNullString)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Switches the grid in and out of deletion-selection mode. Column 0 is the selection column:
    ''' it is widened to 500 to show the marks and set to 0 to hide them. The three selection
    ''' buttons are enabled only while the mode is on, and idEvExcl records the current state.
    ''' </summary>
    Private Sub cmdExcluiEvento_Click() Handles cmdExcluiEvento.Click
        ' idEvExcl starts each click as the current state and is flipped at the end of the chosen
        ' branch, so two clicks return the form to where it began.
        If idEvExcl = True Then
            ' Setting the width to 0 only hides column 0. Any marks already set stay in the cells
            ' and show again when the mode is turned back on.
            Me.GridHeader.ColWidth(0) = 0
            Me.cmdSelecionaTodos.Enabled = False
            Me.cmdDesmarcaTodos.Enabled = False
            Me.cmdGeraExclEvento.Enabled = False
            idEvExcl = False
        Else
            ' A width of 500 makes the selection pictures in column 0 visible again, with the
            ' marks they held before.
            Me.GridHeader.ColWidth(0) = 500
            Me.cmdSelecionaTodos.Enabled = True
            Me.cmdDesmarcaTodos.Enabled = True
            Me.cmdGeraExclEvento.Enabled = True
            idEvExcl = True
        End If
    End Sub
End Class
