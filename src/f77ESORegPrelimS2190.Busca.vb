' Resets the oEsoS2100 worker-record object, loads one month's preliminary registration records
' into the grRegPrelim grid, and handles filter and clear-column clicks. sBuscaRegPrelim reads a
' year and month from txeCompet and validates them. It turns them into the form-level DtInicio and
' DtFinal dates, passes those and the company code to oRegPrelim, and walks its result set with
' MontaSet and then LeProximo while Retorno stays 0, writing one grid row per record. The three
' filter click handlers share the lfLoading guard, so changes made while the form is loading leave
' the toolbar alone. CmdDesTodasFolhas works on the rows that sBuscaRegPrelim filled, clearing the
' picture in column 9.
Partial Class f77ESORegPrelimS2190
    Inherits VBLibrary.VB6Form

    ''' <summary>
    ''' Puts every listed property of oEsoS2100 back to an empty value, so data from an earlier
    ''' worker cannot leak into the next record: text properties get "" and numeric ones get 0,
    ''' matching each property's type.
    ''' </summary>
    Private Sub pLimpaPropriedades()

        oEsoS2100.cpfTrab = ""
        oEsoS2100.nisTrab = ""
        oEsoS2100.CodPessoa = 0
        oEsoS2100.chvIdentificacao = ""
        oEsoS2100.matricula = ""
        oEsoS2100.ESTipoCategoria = 0
        oEsoS2100.ESTipoVinculo = 0


        ' Generation period, export flags, event name and version are cleared with the
        ' identification fields, so a reused object starts with no generation or export state.
        oEsoS2100.DtInicioIntervGeracao = ""
        oEsoS2100.DtFinalIntervGeracao = ""
        oEsoS2100.DtGeracao = ""
        oEsoS2100.IndExportacao = ""
        oEsoS2100.Exportado = ""
        oEsoS2100.Evento = ""
        oEsoS2100.versao = ""

        oEsoS2100.idEvento = ""
        oEsoS2100.indRetificacao = 0
        oEsoS2100.nrRecibo = ""

        oEsoS2100.tpAmb = 0
        oEsoS2100.procEmi = 0
        oEsoS2100.verProc = ""

        oEsoS2100.tpInscricao = 0
        oEsoS2100.nrInscricao = ""

        '//DADOS PESSOAIS
        oEsoS2100.nomeTrab = ""
        oEsoS2100.dtAlteracao = ""
        oEsoS2100.Sexo = ""
        oEsoS2100.RacaCor = 0
        oEsoS2100.EstadoCivil = 0
        oEsoS2100.grauInstrucao = 0
        oEsoS2100.dtNascto = ""
        oEsoS2100.codMunicipioNascto = ""
        oEsoS2100.ufNascto = ""
        oEsoS2100.paisNascto = ""
        oEsoS2100.paisNacionalidade = ""
        oEsoS2100.NomeMae = ""
        oEsoS2100.nomePai = ""

        oEsoS2100.nrCtps = ""
        oEsoS2100.serieCtps = ""
        oEsoS2100.ufCtps = ""

        oEsoS2100.nrRIC = ""
        oEsoS2100.orgaoEmissorRIC = ""
        oEsoS2100.dtExpedicaoRIC = ""


        oEsoS2100.nrRG = ""
        oEsoS2100.orgaoEmissorRG = ""
        oEsoS2100.dtExpedicaoRG = ""

        oEsoS2100.nrRNE = ""
        oEsoS2100.orgaoEmissorRNE = ""
        oEsoS2100.dtExpedicaoRNE = ""

        oEsoS2100.nrOC = ""
        oEsoS2100.orgaoEmissorOC = ""
        oEsoS2100.dtExpedicaoOC = ""
        oEsoS2100.dtValidadeOC = ""

        oEsoS2100.nrCNH = ""
        oEsoS2100.dtExpedicaoCNH = ""
        oEsoS2100.ufCNH = ""
        oEsoS2100.dtValidadeCNH = ""
        oEsoS2100.dtPriHab = ""
        oEsoS2100.categoriaCNH = ""

        '//ENDERECO BRASIL
        oEsoS2100.tpLogradouroEndBR = ""
        oEsoS2100.descLogradouroEndBR = ""
        oEsoS2100.nrLogradouroEndBR = ""
        oEsoS2100.complementoEndBR = ""
        oEsoS2100.bairroEndBR = ""
        oEsoS2100.cepEndBR = ""
        oEsoS2100.codMunicipioEndBR = ""
        oEsoS2100.ufEndBR = ""

        '//endereco exterior
        oEsoS2100.paisResidenciaEndExt = ""
        ' The trailing notes on these lines record each field's length and data type next to the
        ' reset.
        oEsoS2100.descLogradouroEndExt = ""  '" '  50    string   N
        oEsoS2100.nrLogradouroEndExt = ""    '"'   5    string   N
        oEsoS2100.complementoEndExt = ""     '"'  50    string   N
        oEsoS2100.bairroEndExt = ""          '" '  50    string   N
        oEsoS2100.nomeCidadeEndExt = ""      '" '  50    string   N
        oEsoS2100.codPostalEndExt = ""       '" '  20    string   N

        oEsoS2100.dtChegadaEstrang = ""
        oEsoS2100.classTrabEstrang = 0
        oEsoS2100.casadoBrEstrang = ""
        oEsoS2100.filhosBrEstrang = ""


        oEsoS2100.defMotoraInfoDefic = ""
        oEsoS2100.defVisualInfoDefic = ""
        oEsoS2100.defAuditivaInfoDefic = ""
        oEsoS2100.defMentalInfoDefic = ""
        oEsoS2100.defIntelectualInfoDefic = ""
        oEsoS2100.reabilitacaoInfoDefic = ""
        oEsoS2100.ObservacaoInfoDefic = ""

        oEsoS2100.trabAposentado = ""

        oEsoS2100.fonePrincipalContato = ""
        oEsoS2100.foneAlternativoContato = ""
        oEsoS2100.emaiPrincipalContato = ""
        oEsoS2100.emaiAlternativoContato = ""

        ' Regime, admission and contract fields follow; the numeric codes return to 0 and dates,
        ' stored as text here, return to "".
        oEsoS2100.tpRegimeTrab = 0
        oEsoS2100.tpRegimePrev = 0
        oEsoS2100.nrRecINfPrelim = ""

        oEsoS2100.DtAdmissao = ""  '  25   string      S 

        oEsoS2100.tpAdmissao = 0
        oEsoS2100.indAdmissao = 0
        oEsoS2100.indPrimeiroEmprego = ""  '  25   string      S 

        oEsoS2100.tpRegimeJor = 0
        oEsoS2100.natAtividade = 0
        oEsoS2100.mesdataBase = 0
        oEsoS2100.cnpjSindCategProf = ""  '      14      string      n 
        oEsoS2100.optanteFGTS = 0
        oEsoS2100.dtOpcaoFGTS = ""  '   8      string      S 
        oEsoS2100.hipLeg = 0
        oEsoS2100.tpInscrAlocTemp = 0
        oEsoS2100.nrInscrAlocTemp = ""  '     15      string      n 
        oEsoS2100.cpfTrabSubstituidoTemp = ""  '     11      string      n 
        oEsoS2100.matricTrabSubstituidoTemp = ""  '     30
        oEsoS2100.indProvimEstat = 0
        oEsoS2100.tpProvEstat = 0
        oEsoS2100.dtNomeacaoEstat = ""  '   8      string      S 
        oEsoS2100.dtPosseEstat = ""  '   8      string      S 
        oEsoS2100.dtExercicioEstat = ""  '   8      string      S  
        oEsoS2100.CodCargo = ""
        oEsoS2100.CodFuncao = ""
        oEsoS2100.codCateg = ""
        oEsoS2100.vlrSalFixo = 0
        oEsoS2100.unidSalFixo = 0
        oEsoS2100.descSalVariavel = ""
        oEsoS2100.TpContrato = 0
        oEsoS2100.dtTermino = ""

        oEsoS2100.tpInscricaoLocTrab = 0
        oEsoS2100.nrInscricaoLocTrab = ""  '   15      string         S 
        '//ENDERECO BRASIL
        oEsoS2100.tpLogradLocTrabDom = ""
        oEsoS2100.dscLogradLocTrabDom = ""  '  100    string   N
        oEsoS2100.nrLogradLocTrabDom = ""
        oEsoS2100.complementoLocTrabDom = ""
        oEsoS2100.bairroLocTrabDom = ""
        oEsoS2100.cepLocTrabDom = ""
        oEsoS2100.codMunicLocTrabDom = ""
        oEsoS2100.ufLocTrabDom = ""

        oEsoS2100.cpfSubstituidoDom = ""  '   11      string         N 
        oEsoS2100.matricAntDom = ""  '   30   string   N
        oEsoS2100.dtTransfDom = ""  '   8      string         S 
        oEsoS2100.qtdHorasTF = 0
        oEsoS2100.tpJornadaTF = 0
        oEsoS2100.dscTpJornadaTF = ""  '   999   string   N
        oEsoS2100.codJornadaSegTFix = ""  '     15   string    N
        oEsoS2100.codJornadaTerTFix = ""  '     15   string    N
        oEsoS2100.codJornadaQuaTFix = ""  '     15   string    N
        oEsoS2100.codJornadaQuiTFix = ""  '     15   string    N
        oEsoS2100.codJornadaSexTFix = ""  '     15   string    N
        oEsoS2100.codJornadaSabTFix = ""  '     15   string    N
        oEsoS2100.codJornadaDomTFix = ""  '     15   string    N
        oEsoS2100.codJornadaDiaVarTFix = ""  '   15   string    N
        oEsoS2100.cnpjSindTrabalhador = ""  '   14   string    N
        oEsoS2100.nrProcJudAlvJud = ""  '   20   string   S 


        oEsoS2100.cnpjEmpregadorAnterior = ""  '   14   string         S 
        oEsoS2100.dtInicioVinculoEmprAnterior = ""  '    8   string         N 
        oEsoS2100.matriculaEmpregadorAnterior = ""  '  30    string         N 
        oEsoS2100.observacaoEmprAnterior = ""  '  255   string         N 


        oEsoS2100.codCategOrigemTSVDS = ""  '     3   string     S 
        oEsoS2100.cnpjOrigemTSVDS = ""  '     14   string         S 
        oEsoS2100.dtAdmissaoOrigemTSVDS = ""  '     8   string     S 
        oEsoS2100.matricOrigemTSVDS = ""  '     30   string     S 

        oEsoS2100.categOrigemCedente = ""  '     3   string     S 
        oEsoS2100.cnpjCedente = ""  '     14   string         S 
        oEsoS2100.matriculaCedente = ""  '     30   string     S 
        oEsoS2100.dtAdmissaoCedente = ""  '     8   string     S 
        ' This is one of the few numeric fields among text ones in this block, so it is reset to 0
        ' rather than "".
        oEsoS2100.infoOnusCedente = 0  '     1 int (1,2)  S      


        oEsoS2100.natEstagioTSVES = ""  '     1   string     S 
        oEsoS2100.nivEstagioTSVES = ""  '     1   string     S 
        oEsoS2100.areaAtuacaoTSVES = ""  '    10   string     S 
        oEsoS2100.nrApoliceTSVES = ""  '    30   string     S 
        ' The scholarship value is numeric (decimal 18,2 per its note), so it resets to 0 like the
        ' other numeric properties.
        oEsoS2100.vlrBolsaTSVES = 0  '    14.2 decimal(18,2) S  
        oEsoS2100.dtPrevistoTerminoTSVES = ""  '     8   string    S  

        oEsoS2100.cnpjInstEnsinoTSVES = ""  '     14   string     S    
        oEsoS2100.nomeRazaoInstEnsTSVES = ""  '     120   string     S  
        oEsoS2100.descLogradouroInstEnsTSVES = ""  '     100   string     S 
        oEsoS2100.nrLogradouroInstEnsTSVES = ""  '     5   string     S   
        oEsoS2100.bairroInstEnsTSVES = ""  '     60   string     N  
        oEsoS2100.cepInstEnsTSVES = ""  '     8   string     S  
        oEsoS2100.codMunicipioInstEnsTSVES = ""  '     7   string     S  
        oEsoS2100.ufInstEnsTSVES = ""  '      2   string     S  

        oEsoS2100.cnpjAgIntTSVES = ""  '     14   string     S   
        oEsoS2100.nomeRazaoAgIntTSVES = ""  '     120   string     S 
        oEsoS2100.descLogradouroAgIntTSVES = ""  '   100   string     S     
        oEsoS2100.nrLogradouroAgIntTSVES = ""  '     5   string     S   
        oEsoS2100.bairroAgIntTSVES = ""  '     60   string     N    
        oEsoS2100.cepAgIntTSVES = ""  '     8   string     S    
        oEsoS2100.codMunicipioAgIntTSVES = ""  '     7   string     S    
        oEsoS2100.ufAgIntTSVES = ""  '    2   string     S      

        oEsoS2100.cpfCoordenadorTSVES = ""  '     11   string     S   
        oEsoS2100.nomeCoordenadorTSVES = ""   '   70   string     S   




        ' Return receipt, leave and dismissal dates, and the later-added fields are cleared last;
        ' some of them, such as hipLeg and codCateg, were already set earlier, and the final value
        ' is the same.
        oEsoS2100.nrReciboRetorno = ""  '     255   string 
        oEsoS2100.dtIniAfast = ""    'date
        oEsoS2100.dtDeslig = ""    'date
        oEsoS2100.nmSoc = ""    'string   100 string   N
        oEsoS2100.infoCota = ""    'string   1      S
        oEsoS2100.hipLeg = 0    'int   1   2        S
        oEsoS2100.justContr = ""    'string   255   string   N

        oEsoS2100.tpInscrTomaServ = 0    'int   1   2   N         
        oEsoS2100.nrInscrTomaServ = ""    'string   15   string   N

        oEsoS2100.tpPlanRP = 0    'int   1   2   N        
        oEsoS2100.nrProcJud = ""    'string   30   string   N 
        oEsoS2100.codCateg = ""    'string   3   string   N 
        oEsoS2100.codCarreira = ""    'string   30   string   N
        oEsoS2100.dtIngrCarr = ""    'string   10   string   N

    End Sub

    ''' <summary>
    ''' Fills grRegPrelim with the preliminary records of the month typed in txeCompet. It sets
    ''' DtInicio and DtFinal as a side effect and always restores the mouse pointer on exit.
    ''' </summary>
    Private Sub sBuscaRegPrelim()
        ' Any runtime error jumps to lLabelError, which reports it and resumes at lExit, so the
        ' hourglass pointer is never left on.
        On Error GoTo lLabelError
        Dim siCont As Short
        Dim vCompet As String
        ' Joins the first 4 and last 2 characters of the box text whatever sits between them, e.g.
        ' "2019/07" gives "201907", the form the validator receives.
        vCompet = Strings.Left(CRLib80.CRBiblioteca.GetTextBoxValue(txeCompet), 4) & Strings.Right(CRLib80.CRBiblioteca.GetTextBoxValue(txeCompet), 2)
        Dim siAno As Short
        Dim siMes As Short
        Dim siUltimoDiaMes As Short

        ' On an invalid competence the user sees message 535, focus returns to the box, and the
        ' method leaves before the grid or oRegPrelim is touched.
        If CR77Lib.oLib.CR_fValidaCompetencia(vCompet) <> CRLib80.crEnumValCompetencia.crEnumValCompetenciaValida Then
            CR77Lib.oErr.CR_Msg(535, 16, "Crítica")
            txeCompet.SetFocus()
            GoTo lExit
        End If

        ' The string pieces convert implicitly to Short, so "07" becomes 7; validation above has
        ' already run on the same text.
        siAno = Strings.Left(CRLib80.CRBiblioteca.GetTextBoxValue(txeCompet), 4)
        siMes = Strings.Right(CRLib80.CRBiblioteca.GetTextBoxValue(txeCompet), 2)

        ' "0#" pads the month to two digits, so month 7 of 2019 gives DtInicio "01/07/2019".
        DtInicio = VBLibrary.VB6Methods.Format6("01/" & VBLibrary.VB6Methods.Format6(siMes, "0#", 0, 0) & "/" & siAno, "dd/mm/yyyy", 0, 0)
        ' The last day comes from CR_fUltimoDiaMes; if it returns 31 for July 2019, DtFinal
        ' becomes "31/07/2019", so the range covers the whole month.
        siUltimoDiaMes = CR77Lib.oLib.CR_fUltimoDiaMes(siMes, siAno)
        DtFinal = VBLibrary.VB6Methods.Format6(siUltimoDiaMes & "/" & VBLibrary.VB6Methods.Format6(siMes, "0#", 0, 0) & "/" & siAno, "dd/mm/yyyy", 0, 0)

        Me.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbHourglass
        With grRegPrelim
        ' Setting Rows to 1 first drops every old data row and keeps only row 0. The grid then
        ' regrows to about one row per 230 units of height, e.g. a height of 4600 gives 20 rows.
        .Rows = 1
        .Rows = .Height / 230
        End With

        With oRegPrelim
            ' The query filters use the logged-in company and the month range just computed.
            ' MontaSet(True) must run after these properties are set, because it opens the set
            ' that Retorno and LeProximo then read.
            .CodEmpresa = CR77LibLogin.HSIS.CodEmpresa
            .TotalSet = True
            .DtInicio = DtInicio
            .DtFinal = DtFinal
            .MontaSet(True)
        End With
        ' Writing starts at row 1 so row 0, the one row kept by the reset, is never overwritten.
        siCont = 1
        ' Retorno = 0 means a current record is available; LeProximo changes it, and any other
        ' value ends the loop, including when the set is empty at once.
        While oRegPrelim.Retorno = 0
            With grRegPrelim
                .Row = siCont
                .Col = 0
                .set_ColAlignment(0, VBLibrary.MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter)
                .Text = oRegPrelim.Codigo
                .Col = 1
                .set_ColAlignment(1, VBLibrary.MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter)
                .Text = oRegPrelim.NroFilial
                .Col = 2
                .set_ColAlignment(2, VBLibrary.MSFlexGridLib.AlignmentSettings.flexAlignLeftCenter)
                .Text = oRegPrelim.NomeExtenso
                .Col = 3
                .set_ColAlignment(3, VBLibrary.MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter)
                ' The mask inserts literal dots and a dash, so 12345678901 is shown as
                ' "123.456.789-01".
                .Text = VBLibrary.VB6Methods.Format6(oRegPrelim.NroCPF, "000\.000\.000\-00", 0, 0)
                .Col = 4
                .set_ColAlignment(4, VBLibrary.MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter)
                .Text = oRegPrelim.DtNascimento
                .Col = 5
                .set_ColAlignment(5, VBLibrary.MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter)
                .Text = oRegPrelim.DtAdmissao
                .Col = 6
                .set_ColAlignment(6, VBLibrary.MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter)
                ' Flag columns show "Não" only for 0; any other value, not just 1, shows "Sim".
                .Text = IIf(oRegPrelim.Gerado = 0, "Não", "Sim")

                .Col = 7
                .set_ColAlignment(7, VBLibrary.MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter)
                .Text = IIf(oRegPrelim.Admitido = 0, "Não", "Sim")
                .Col = 8
                .set_ColAlignment(8, VBLibrary.MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter)
                .Text = IIf(oRegPrelim.Desabilitado = 0, "Não", "Sim")
                ' Column 9 is skipped here; it holds the per-row picture that CmdDesTodasFolhas
                ' clears.
                .Col = 10
                .set_ColAlignment(10, VBLibrary.MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter)
                .Text = oRegPrelim.matriculaESocial

                .Col = 11
                .set_ColAlignment(11, VBLibrary.MSFlexGridLib.AlignmentSettings.flexAlignLeftCenter)
                ' An empty category code leaves the cell blank instead of showing a lone "-" with
                ' a lookup on an empty key.
                If oRegPrelim.codCateg <> "" Then
                    ' The description comes from the "CATTRAES" table, giving text such as code,
                    ' dash, description.
                    .Text = oRegPrelim.codCateg & "-" & CR77Lib.oModObj.CR_fGetDescrCarac("CATTRAES", oRegPrelim.codCateg)
                Else
                    .Text = ""
                End If

                .Col = 12
                .set_ColAlignment(12, VBLibrary.MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter)
                ' Only 1 and 2 have labels; any other activity code, including 0, leaves the cell
                ' blank.
                If oRegPrelim.natAtividade = 1 Then
                    .Text = "Trabalhador Urbano"
                ElseIf oRegPrelim.natAtividade = 2 Then
                    .Text = "Trabalhador Rural"
                Else
                    .Text = ""
                End If
                .Col = 13
                .set_ColAlignment(13, VBLibrary.MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter)
                .Text = oRegPrelim.CBOCargo
                .Col = 14
                .set_ColAlignment(14, VBLibrary.MSFlexGridLib.AlignmentSettings.flexAlignLeftCenter)
                If oRegPrelim.codCargo <> "" Then
                    ' The cargo name is looked up with CR77Lib.P_EmpCargo, and the code is kept in
                    ' front of the name.
                    .Text = oRegPrelim.codCargo & "-" & CR77Lib.oModObj.CR_f76GetNomeCargo(CR77Lib.P_EmpCargo, oRegPrelim.codCargo)
                Else
                    .Text = ""
                End If

                .Col = 15
                .set_ColAlignment(15, VBLibrary.MSFlexGridLib.AlignmentSettings.flexAlignRightCenter)
                ' The value passes through CR_fFormataValor, then gets thousands grouping and two
                ' decimals, e.g. 1234.5 becomes "1,234.50" where the culture groups with commas.
                .Text = VBLibrary.VB6Methods.Format6(CR77Lib.oLib.CR_fFormataValor(oRegPrelim.VlrSalFixo), "#,##0.00", 0, 0)

                .Col = 16
                .set_ColAlignment(16, VBLibrary.MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter)
                ' Units 1 to 7 get code-prefixed labels; any other value leaves the cell blank.
                If oRegPrelim.unidSalFixo = 1 Then
                    .Text = "1-Por Hora"
                ElseIf oRegPrelim.unidSalFixo = 2 Then
                    .Text = "2-Por Dia"
                ElseIf oRegPrelim.unidSalFixo = 3 Then
                    .Text = "3-Por Semana"
                ElseIf oRegPrelim.unidSalFixo = 4 Then
                    .Text = "4-Por Quinzena"
                ElseIf oRegPrelim.unidSalFixo = 5 Then
                    .Text = "5-Por Mês"
                ElseIf oRegPrelim.unidSalFixo = 6 Then
                    .Text = "6-Por Tarefa"
                ElseIf oRegPrelim.unidSalFixo = 7 Then
                    .Text = "7-Não Aplicável"
                Else
                    .Text = ""
                End If

                .Col = 17
                .set_ColAlignment(17, VBLibrary.MSFlexGridLib.AlignmentSettings.flexAlignLeftCenter)
                ' Contract types 1 to 3 get labels and anything else shows nothing, the same as
                ' the other coded columns.
                If oRegPrelim.tpContrato = 1 Then
                    .Text = "1-Prazo Indeterminado"
                ElseIf oRegPrelim.tpContrato = 2 Then
                    .Text = "2-Prazo Determinado, em dias"
                ElseIf oRegPrelim.tpContrato = 3 Then
                    .Text = "3-Prazo Determinado, vinc.fato"
                Else
                    .Text = ""
                End If

                .Col = 18
                .set_ColAlignment(18, VBLibrary.MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter)
                .Text = VBLibrary.VB6Methods.Format6(oRegPrelim.dtTermino, "dd/mm/yyyy", 0, 0)

                ' The grid grows one row at a time only once the preset rows run out. With Rows =
                ' 20, writing row 19 makes siCont 20, which is greater than 19, so Rows becomes
                ' 21. Spare rows at the end therefore stay blank, with an empty column 0.
                siCont += 1
                If siCont > .Rows - 1 Then
                    .Rows = siCont + 1
                End If
            End With
            ' DoEvents lets the form repaint and handle clicks while a long set loads, so other
            ' handlers can run between records.
            oRegPrelim.LeProximo()
            VBLibrary.VB6Methods.DoEvents6()
        End While
' Shared exit for success, failed validation and errors, so the pointer is reset on every path.
lExit:
        Me.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        Exit Sub
lLabelError:
        Dim iRet As Short
        ' Shows the error number and description under the title "Exibição da Tela", then resumes
        ' at lExit so the pointer is restored.
        iRet = CR77Lib.oErr.CR_ExibeErros(Err.Number, Err.Description, 16, "Exibição da Tela", 0)

        Resume lExit
    End Sub


    ''' <summary>
    ''' While lfLoading is set, filter changes made during form setup leave the toolbar alone;
    ''' afterwards each of the three filters sets the toolbar with the same "2221101" string.
    ''' </summary>
    Private Sub cbFilial_Click() Handles cbFilial.Click
        If Not lfLoading Then
            CRTBAR1.CR_SetBarra("2221101")
        End If
    End Sub


    Private Sub chkAdmitido_Click() Handles chkAdmitido.Click
        If Not lfLoading Then
            CRTBAR1.CR_SetBarra("2221101")
        End If
    End Sub

    Private Sub chkEvtGerado_Click() Handles chkEvtGerado.Click
        If Not lfLoading Then
            CRTBAR1.CR_SetBarra("2221101")
        End If
    End Sub
    ''' <summary>
    ''' Goes over every data row but acts only where column 0 has text, so the blank rows left by
    ''' sBuscaRegPrelim are skipped. For each filled row it loads an empty picture into column 9,
    ''' removing any image shown there, and leaves the other columns unchanged.
    ''' </summary>
    Private Sub CmdDesTodasFolhas_Click() Handles CmdDesTodasFolhas.Click
        Dim SiCont As Short


        With grRegPrelim
            For SiCont = 1 To .Rows - 1
                .Row = SiCont
                .Col = 0
                If .Text <> "" Then
                    .Col = 9
                    .CellPicture = VBLibrary.VB6Methods.LoadPicture6(Nothing, Nothing, Nothing, Nothing, Nothing)
                End If

            Next SiCont
        End With
    End Sub
End Class
