' Generates eSocial S-2190 preliminary-admission events for the rows ticked in grRegPrelim, and
' offers a one-click way to tick the eligible rows. The send handler first collects the ticked
' codes. It then loads company, branch and global parameters into form-level fields and walks the
' company's branches returned by oFilial, querying ESO_REG_PRELIMINAR for those codes in each
' branch. For each record inside the DtInicio–DtFinal window it fills and saves an oEsoS2100 event
' and flags the preliminary record as generated; a summary is written through oResumo, shown, and
' followed by a call to pGeraXML2190. Column 9 of the grid holds the selection mark that both
' handlers read or write.
Imports VBLibrary.VB6ArrayMethods
Imports VBLibrary.VB6FileMethods
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6SpecialMethods

Partial Class f77ESORegPrelimS2190
    Inherits VBLibrary.VB6Form


    ''' <summary>
    ''' Stops at the first failed check: privilege, empty selection, missing output folder, missing
    ''' parameters, a start date before the eSocial start, or the test-environment link limit. The
    ''' first three return directly because nothing has been set up yet. Later checks and any error
    ''' jump to L4, so the progress window, button and cursor are restored.
    ''' </summary>
    Private Sub cmdEnviaEvento_Click() Handles cmdEnviaEvento.Click
        Dim lsSQL As String
        Dim naoachou As Boolean
        Dim vMsg As Object
        Dim rsCad As ADODB.Recordset

        Dim iSalva As Short
        Dim iCont As Short
        Dim iNroArquivo As Short

        Dim iFolhasAux() As Integer

        Dim SelRegs As Short
        Dim iFimMes As Short
        Dim iMes As Short
        Dim iAno As Short

        Dim lTotal As Integer
        Dim vDt As Object
        Dim lsMsg As String
        Dim l As Integer
        Dim z As Integer
        Dim x As Integer
        Dim iNroVinculos As Integer
        Dim iAmbienteGlo As Integer

        Dim nrRecibo As String = ""

        Dim ProgrInicio As Double

        Dim iCont1 As Short

        Dim iPercentual As Double


        ' Any runtime error goes to L5, which reports it and resumes at L4 for the same cleanup.
        On Error GoTo L5

        If CR77Lib.CR_f76ChecaUsrPriv(Me.lsUsrPrivInd, CRSegMgr80.crEnumPrivilegios.CR_PRIV_EXECUTAR, 0) = False Then
            Exit Sub
        End If

        ' Row 0 is the header, so data rows run from 1 to Rows - 1.
        SelRegs = grRegPrelim.Rows - 1
        iCont = 0
        For iCont1 = 1 To SelRegs
            grRegPrelim.Row = iCont1
            grRegPrelim.Col = 9           'selecionada
            ' Selection is tested by reference identity against picOk.Picture, so a cell holding
            ' any other picture, including an empty one, counts as unselected.
            If grRegPrelim.CellPicture Is picOk.Picture Then
                iCont += 1
            End If
        Next

        If iCont = 0 Then
            vMsg = MsgBox6("Não há registros selecionados para envio ao eSocial!", vbCritical, "Crítica")
            Exit Sub
        End If

        ' The output folder is checked before any row is generated or marked.
        If gCaminhoGeraXMLeSocial = "" Then
            MsgBox6("Informe o parâmetro de empresa nº 4", vbInformation)
            Exit Sub
        End If

        ' Index 0 stays unused and codes go into 1..n, so UBound equals the number of selected
        ' rows; the IN-list loop and the early-exit check inside the branch loop both rely on
        ' that.
        ReDim Preserve iFolhasAux(0)

        iSalva = 0
        For iCont1 = 1 To SelRegs
            grRegPrelim.Row = iCont1
            grRegPrelim.Col = 9           'selecionada
            If grRegPrelim.CellPicture Is picOk.Picture Then
                iSalva = iSalva + 1
                grRegPrelim.Col = 0
                ReDim Preserve iFolhasAux(iSalva)
                ' The code is the last ten characters of column 0 read numerically, e.g. text
                ' ending in 0000001234 gives 1234.
                iFolhasAux(iSalva) = Val(Strings.Right(grRegPrelim.Text, 10))
            End If
        Next

        x = 0

        ' When this check returns True the run ends before any summary, event or flag is written.
        If CR77Lib.oModObj.CR_f77CtrGerEventoPrevio("S-2190") Then
            GoTo L4
        End If

        If iNroArquivo Then
            FileClose6(iNroArquivo)
        End If

        oResumo = Nothing
        ' A fresh summary is created for every run; its header is written here and the totals at
        ' SairB.
        oResumo = New CRResMgr80.CRGerenciadorResumos

        With oResumo
            .CR_DirTemp = HSIS.DiretorioTemp
            .CR_NomeArquivo = "Log_S2190_"
            .CR_Formato = 0
            .CR_NroEstacao = HSIS.NroEstacao
            .CR_Titulo = "Resumo de Geração do Evento S-2190"

            .CR_GravaTexto(HSIS.CodEmpresa & " - " & HSIS.NomeEmpresa)
            .CR_GravaTexto("Data Corrente: " & Today)
            .CR_GravaTexto("Hora Corrente: " & TimeOfDay)
            .CR_GravaTexto("Arquivo: " & HSIS.DiretorioTemp & "Log_S2190_" & Strings.Right("0000" & HSIS.NroEstacao, 4) & ".txt")

            .CR_GravaTexto("----------------------------------------------------------------------------------------------------------------------------------------------------")

            .CR_GravaTexto(" ")

        End With

        Me.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbHourglass
        ProgrInicio = Timer6()

        ' Busy-waits about one second. The second test ends the wait if the timer reads lower than
        ' the start value, so a counter that wraps cannot stall the loop.
        Do

            If Timer6() > ProgrInicio + 1 OrElse Timer6() < ProgrInicio Then
                Exit Do
            End If

        Loop

        ' One date and time key is taken once here, stamped on every event of this run, and
        ' repeated in the summary.
        DataChave = Format6(Today, "dd/mm/yyyy", 0, 0)
        HoraChave = Format6(TimeOfDay, "hh:mm:ss", 0, 0)

        vDt = DtFinal
        If IsDate(vDt) Then
            iAno = Year(vDt)
            iMes = Month(vDt)
            iFimMes = CR77Lib.oLib.CR_fUltimoDiaMes(iMes, iAno)
            vDt = Format6(Format6(iFimMes, "0#", 0, 0) & "/" & Format6(iMes, "0#", 0, 0) & "/" & iAno, "dd/mm/yyyy", 0, 0)
        End If

        With CR77Lib.oProgresso
            .CR_iAtivaGlobal = False
            .CR_iPermiteInterromper = False
            .CR_iTituloJanela = "Admissão de Trabalhador - Registro Preliminar (S-2190)"
            .CR_iTituloProcesso = "Processando..."

            If .CR_SetProgresso("", 0) Then
            End If

        End With

        With CR77Lib.oEmp
            .CR_CodEmpresa = HSIS.CodEmpresa
            .CR_TotalSet = False
            .CR_BuscaEmpresas()

            ' A set CR_Retorno means the company lookup failed. Otherwise the company type read
            ' next decides whether the employer number is a CGC or a CPF.
            If .CR_Retorno Then
                GoTo L4
            End If

            sTipoEmpresa = .CR_TipoEmpresa

        End With

        ' Val turns an absent or non-numeric parameter into 0, which is treated as unset.
        iFilialResp = Val(CR77Lib.oModObj.CR_f77GetParamEmpESocial(HSIS.CodEmpresa, 1))
        If iFilialResp = 0 Then
            vMsg = MsgBox6("Defina a filial matriz/empregador em Parâmetros de Empresa eSocial (parâmetro nro. 1)!", vbCritical, "Crítica")
            GoTo L4
        End If

        ' Disabled here so a second click cannot start another run while DoEvents6 inside the loop
        ' lets the form process events; L4 enables it again.
        cmdEnviaEvento.Enabled = False

        With oFilial
            .CodEmpresa = HSIS.CodEmpresa
            .NroFilial = iFilialResp
            .Habilitado = 9
            .TotalSet = False
            .MontaSet()

            If .Retorno = 0 Then
                ' Type 1 takes the full CGC of the responsible branch and any other type its CPF.
                ' If the branch is not found, sNrInEmpresa keeps its previous value.
                If Val(sTipoEmpresa) = 1 Then
                    sNrInEmpresa = .CGCCompleto
                Else
                    sNrInEmpresa = .CPFNumero
                End If
            End If

        End With

        With oParGlo
            .GloNroSequencial = 1
            .TotalSet = False
            .MontaSet()
            If .Retorno = 0 Then
                iAmbienteGlo = Val(.GloConteudoParam)
            End If
        End With

        With oParFil
            .FilCodEmpresa = HSIS.CodEmpresa
            .FilNroFilial = iFilialResp
            .FilNroSequencial = 20
            .MontaSet()
            If .Retorno = 0 Then
                sNatJuridica = .FilConteudoParam
            End If
        End With

        With oParFil
            .FilCodEmpresa = HSIS.CodEmpresa
            .FilNroFilial = iFilialResp
            .FilNroSequencial = 630     'Identificacao AMBIENTE
            .MontaSet()
            ' Parameter 630 is mandatory: its value becomes tpAmb on every event, and the value 2
            ' triggers the 1000-link limit below.
            If .Retorno = 0 Then
                iIdentifAmbiente = .FilConteudoParam
            Else
                MsgBox6("Informe o parametro de Filial nº 630", vbInformation, Nothing)
                GoTo L4
            End If
        End With

        'Parametro de Filial 1 - Data Inicial do eSocial
        With oParFil
            .FilCodEmpresa = HSIS.CodEmpresa
            .FilNroFilial = iFilialResp
            .FilNroSequencial = 1  'dt inicial eSocial
            .MontaSet()
            If .Retorno = 0 Then
                vDt = .FilConteudoParam
                ' The parameter is read as a year in its first four characters and a month in its
                ' last two, then turned into the first day of that month, e.g. 2021-07 gives
                ' 01/07/2021. A missing parameter leaves vDt empty.
                iAno = Strings.Left(vDt, 4)
                iMes = Strings.Right(vDt, 2)
                iFimMes = "01"
                vDt = Format6(Format6(iFimMes, "0#", 0, 0) & "/" & Format6(iMes, "0#", 0, 0) & "/" & iAno, "dd/mm/yyyy", 0, 0)
            Else
                vDt = ""
            End If
        End With

        If IsDate6(DtInicio) Then
            ' Both sides are formatted as yyyy/mm/dd, so plain string comparison follows date
            ' order.
            If Format6(DtInicio, "yyyy/mm/dd", 0, 0) < Format6(vDt, "yyyy/mm/dd", 0, 0) Then
                vMsg = MsgBox6("ATENÇÃO - O Evento S-2190 não pode ser gerado com data inferior a " & vDt & "!", vbCritical, "Crítica")
                GoTo L4
            End If
        End If

        ' Environment 2 caps the base at 1000 links. The stored count is checked here and again
        ' inside the loop, where it is increased once per fetched record.
        If Val(iIdentifAmbiente) = 2 Then
            naoachou = CR77Lib.oModObj.CR_f77GetNroVinculos(HSIS.CodEmpresa, Val(iIdentifAmbiente), iNroVinculos)
            If iNroVinculos >= 1000 Then
                lsMsg = "Já constam na base de testes do ambiente restrito 1000 vínculos, não sendo possível admitir mais "
                lsMsg = lsMsg & " nenhum, a menos que vínculos sejam desligados."
                MsgBox6(lsMsg, vbInformation + vbOKOnly, "Admissão")
                GoTo L4
            End If
        End If


        With oFilial

            ' This first pass only counts branches to size the progress steps.
            .CodEmpresa = HSIS.CodEmpresa
            .Habilitado = 9
            .TotalSet = True
            .MontaSet()
            lTotal = 0
            Do While .Retorno = 0
                lTotal = lTotal + 1
                .LeProximo()
            Loop

            ' Each branch advances the bar by 100 / lTotal, e.g. 4 branches give 25 each. With no
            ' branches, iPercentual stays 0.
            If lTotal Then
                iPercentual = 100 / lTotal
                l = 0
            End If

            z = 0

            .CodEmpresa = HSIS.CodEmpresa    'Tem que estar na mesma filial por causa do cálculo do hash do trabalhador.
            .Habilitado = 9
            .TotalSet = True
            ' The set is built again because the counting pass read it to the end.
            .MontaSet()

            Do While .Retorno = 0

                lsSQL = "SELECT * FROM ESO_REG_PRELIMINAR"
                lsSQL = lsSQL & " WHERE "
                ' Single quotes in the company code are doubled; the IN list is built from numeric
                ' codes.
                lsSQL = lsSQL & " CodEmpresa = '" & Replace(.CodEmpresa, "'", "''") & "'"
                lsSQL = lsSQL & " AND NroFilial = " & .NroFilial

                ' The selection was already checked to be non-empty, so the IN list always holds
                ' at least one code and the closing parenthesis below always has its opening
                ' match.
                For iCont = 1 To UBound6(iFolhasAux, 1)
                    If iCont = 1 Then
                        lsSQL = lsSQL & " AND Codigo In (" & iFolhasAux(iCont)
                    Else
                        lsSQL = lsSQL & "," & iFolhasAux(iCont)
                    End If
                Next

                lsSQL = lsSQL & ")"     'fecha Codigos

                lsSQL = lsSQL & " ORDER BY Codigo ASC"

                rsCad = HSIS.BDConexao.Execute(lsSQL, , 0)

                ' A branch holding none of the selected codes goes straight to the progress
                ' update.
                If rsCad.EOF Then
                    GoTo Primeira
                End If

                Do While Not rsCad.EOF

                    If Val(iIdentifAmbiente) = 2 Then
                        iNroVinculos = iNroVinculos + 1
                        ' Going past 1000 abandons the remaining records and branches, but SairB
                        ' still writes the summary and calls pGeraXML2190.
                        If iNroVinculos > 1000 Then
                            lsMsg = "Já constam na base de testes do ambiente restrito 1000 vínculos, não sendo possível carregar mais "
                            lsMsg = lsMsg & " nenhum, a menos que vínculos sejam desligados."
                            MsgBox6(lsMsg, vbInformation + vbOKOnly, "Inclusão de Vínculos")
                            GoTo SairB
                        End If
                    End If

                    ' z counts every fetched record across all branches, including those the date
                    ' window rejects just below.
                    z = z + 1

                    DoEvents6()

                    vDt = rsCad.Fields!DtAdmissao.Value

                    If Format6(vDt, "yyyy/mm/dd", 0, 0) < Format6(DtInicio, "yyyy/mm/dd", 0, 0) _
                    Or Format6(vDt, "yyyy/mm/dd", 0, 0) > Format6(DtFinal, "yyyy/mm/dd", 0, 0) Then    'verica se a data de competencia estah dentro do periodo Dtinicio e DtFinal
                        GoTo darIF
                    End If

                    With oEsoS2100

                        pLimpaPropriedades()

                        .DataGeracao = DataChave
                        .HoraGeracao = HoraChave
                        .CodEmpresa = oFilial.CodEmpresa
                        .NroFilial = oFilial.NroFilial
                        .cpfTrab = rsCad.Fields!NroCPF.Value
                        .CodPessoa = rsCad.Fields!Codigo.Value

                        .chvIdentificacao = rsCad.Fields!Codigo.Value & "_1"
                        .matricula = 0

                        .ESTipoCategoria = 0
                        .ESTipoVinculo = 0

                        .DtInicioIntervGeracao = DtInicio
                        .DtFinalIntervGeracao = DtFinal
                        .DtGeracao = DtFinal
                        .IndExportacao = "S"
                        .Exportado = ""
                        .Evento = "S-2190"

                        .versao = ""

                        .cadIni = "N"

                        ' A receipt found for this record makes the event a rectification (2) that
                        ' carries that receipt. Otherwise it is an original (1) with no receipt.
                        If .BuscaRetificacaoRegPreliminar(nrRecibo, "") Then
                            .indRetificacao = 2
                            .nrRecibo = nrRecibo
                        Else
                            .indRetificacao = 1
                            .nrRecibo = ""
                        End If

                        .tpAmb = iIdentifAmbiente

                        .procEmi = 1
                        .verProc = "Mitadex_" & HSIS.VERSAO


                        .tpInscricao = Val(sTipoEmpresa)
                        .nrInscricao = CR77Lib.ESO_NrInsc_NatJur(ByVal6(.tpInscricao), Val(sNatJuridica), sNrInEmpresa)
                        .nomeTrab = CR77Lib.ESO_Valida_Texto(ByVal6(rsCad.Fields!NomeExtenso.Value), 70)
                        .dtNascto = rsCad.Fields!DtNascimento.Value

                        .DtAdmissao = rsCad.Fields!DtAdmissao.Value

                        .cadIni = "N"

                        .matricula = rsCad.Fields!matriculaESocial.Value
                        .codCateg = rsCad.Fields!codcateg.Value
                        .natAtividade = rsCad.Fields!natAtividade.Value
                        .CBOCargo = rsCad.Fields!CBOCargo.Value
                        .vlrSalFixo = rsCad.Fields!VlrSalFixo.Value
                        .unidSalFixo = rsCad.Fields!unidSalFixo.Value
                        .TpContrato = rsCad.Fields!tpContrato.Value

                        ' A value that is not a date leaves dtTermino empty.
                        If IsDate6("" & rsCad.Fields!DtTermino.Value) Then
                            .dtTermino = rsCad.Fields!DtTermino.Value
                        Else
                            .dtTermino = ""
                        End If

                        .ExcluiVinc()
                        .BuscaChave()

                        ' The event id is derived from the company type, the inscription number
                        ' computed above and the event code.
                        .idEvento = CR77Lib.oModObj.CR_f77GetIdEvento(Val(sTipoEmpresa), .nrInscricao, ByVal6(.Evento))

                        ' x counts saved events. It feeds the summary total and decides whether
                        ' the generation key line is written.
                        x = x + 1
                        .nrReciboRetorno = ""
                        .Salva(1)       'OP_INCLUSÃO

                    End With

                    ' The preliminary record is flagged Gerado = 1 only when it is found again by
                    ' code; if it is not found, the event stays saved and no flag is written.
                    With oRegPrelim


                        .Codigo = rsCad.Fields!Codigo.Value
                        .TotalSet = False
                        .MontaSet(False)

                        If .Retorno = 0 Then
                            .Gerado = 1
                            .BuscaChave()
                            .Salva(2)     'Op_Alteração
                        End If

                    End With

darIF:
                    rsCad.MoveNext()

                Loop

Primeira:
                ' l counts branches visited, so l * iPercentual reaches 100 at the last branch.
                l = l + 1
                CR77Lib.oProgresso.CR_iTituloProcesso = "Processando ...Filial: " & .NroFilial
                CR77Lib.oProgresso.CR_SetProgresso("Admissões Preliminares (S-2190)...", l * iPercentual)

                ' Once z equals the number of selected codes, every selected record has been
                ' fetched. The remaining branches are then skipped and the bar jumps to 100.
                ' Records rejected by the date window still count toward z.
                If z <> 0 And z = UBound6(iFolhasAux, 1) Then
                    CR77Lib.oProgresso.CR_SetProgresso("Admissões Preliminares (S-2190)...", 100)
                    Exit Do
                End If

                .LeProximo()

                DoEvents6()

            Loop

        End With

SairB:

        ' The generation key line appears only when at least one event was saved; the total and
        ' end time are always written.
        If x Then
            oResumo.CR_GravaTexto("Geração " & DataChave & " - " & HoraChave)
            oResumo.CR_GravaTexto(" ")
        End If

        oResumo.CR_GravaTexto("Total de Registros Processados...........: " & x)
        oResumo.CR_GravaTexto(" ")
        oResumo.CR_GravaTexto("FIM DA GERAÇÃO DO ARQUIVO " & Today & " - " & TimeOfDay)

        oResumo.CR_ExibeResumo(True)

        If iNroArquivo Then
            FileClose6(iNroArquivo)
        End If

        oResumo = Nothing

        ' Called after the summary is shown, on the normal path and after the link-limit exit
        ' alike.
        pGeraXML2190()

L4:

        ' Shared cleanup for every exit after the early checks and for errors, so the progress
        ' window, button state and cursor are never left changed.
        CR77Lib.oProgresso.CR_Termina()

        cmdEnviaEvento.Enabled = True

        Me.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault

        Exit Sub

L5:

        ' The message carries the error number, its description and the Erl location.
        Call CR77Lib.oErr.CR_ExibeErros(Err.Number, Err.Description, 16, "S-2190 Admissões Preliminares Lin.: " & Erl, 0)

        Resume L4
        Resume

    End Sub

    ''' <summary>
    ''' Ticks every row whose column 0 is not empty, then clears the tick again when any of columns
    ''' 6, 7 or 8 reads Sim, so those rows end up unselected.
    ''' </summary>
    Private Sub CmdSelTodasFolhas_Click() Handles CmdSelTodasFolhas.Click

        Dim iCont As Short

        For iCont = 1 To grRegPrelim.Rows - 1
            grRegPrelim.Row = iCont
            grRegPrelim.Col = 0         'CodPessoal
            If grRegPrelim.Text <> "" Then
                grRegPrelim.Col = 9           'Selec
                grRegPrelim.CellPicture = picOk.Picture

                grRegPrelim.Col = 6
                If grRegPrelim.Text = "Sim" Then
                    grRegPrelim.Col = 9
                    ' LoadPicture6 with no file gives an empty picture, which the Is picOk.Picture
                    ' test in the send handler treats as unselected.
                    grRegPrelim.CellPicture = LoadPicture6(Nothing, Nothing, Nothing, Nothing, Nothing)
                End If

                grRegPrelim.Col = 7
                If grRegPrelim.Text = "Sim" Then
                    grRegPrelim.Col = 9
                    grRegPrelim.CellPicture = LoadPicture6(Nothing, Nothing, Nothing, Nothing, Nothing)
                End If

                grRegPrelim.Col = 8
                If grRegPrelim.Text = "Sim" Then
                    grRegPrelim.Col = 9
                    grRegPrelim.CellPicture = LoadPicture6(Nothing, Nothing, Nothing, Nothing, Nothing)
                End If


            End If
        Next

    End Sub

End Class
