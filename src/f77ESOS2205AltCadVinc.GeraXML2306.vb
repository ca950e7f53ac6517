' Builds, writes and signs the eSocial S-2306 XML files for one generation batch of
' ESO_CAD_TRABALHADOR rows, picked by the date and time in the selected text of lstLista. After a
' privilege check, it reads branch parameter 630 to decide whether rows already marked exported
' are skipped, counts the batch to size the progress steps, and opens the batch recordset. Each
' row is mapped onto a fresh evtTSVAltContr object, whose optional groups are kept or set to
' Nothing by category code, and is then passed to ClsGeraXML and ClsAssinaXML. A row that passes
' both steps gets an UPDATE setting Exportado, failures are collected into one closing message,
' and the label Fim closes the recordset.
Imports VBLibrary

Partial Class f77ESOS2205AltCadVinc
    Inherits VB6Form

#Region "eSocial Gerar XML Evento S2306"
    ''' <summary>
    ''' For each S-2306 row in the batch picked in lstLista, this builds the event, writes its XML
    ''' file, signs it and then marks the row Exportado = 'S'. A row whose generation or signing
    ''' fails stays unmarked, so it is selected again when parameter 630 is "1".
    ''' </summary>
    Private Sub pGeraXML2306()

        ' Every statement carries a numeric label, so Erl in Trata_Erro can report where the
        ' failure happened; unlabelled lines report the nearest label above them.
        On Error GoTo Trata_Erro

        ' Gathers one " idEvento - HGERA n" or " idEvento - HASSINA n" entry per failed row and is
        ' shown only in the warning. bGerouXML starts False and is set True only when the
        ' recordset has rows, and any failure turns it back to False. The success message and
        ' CR_f77CtrGerEventoSet therefore run only when at least one row was read and all rows
        ' succeeded. An empty batch shows the warning with no entries.
        Dim sMSGRetorno As String = ""
        ' Holds the SELECT and is then reused for each row's UPDATE. It is written in the notation
        ' that oSQL.CR_Traduz converts, and only CR_SQLGerado is sent to the connection, after a
        ' successful translation.
        Dim gSQL As String = ""
        ' Holds parameter 630 of the eSocial branch, or "0" when the lookup returns a nonzero
        ' Retorno. Only the exact value "1" adds the unexported-only filter to the SELECT.
        Dim gFilialReabertura As String = ""

1000:   If Not CR_f76ChecaUsrPriv(lsUsrPrivInd, CRSegMgr80.crEnumPrivilegios.crPrivAcessoL, 0) Then

2000:       Exit Sub

3000:   End If
        '
        'Verifica qual a filial do eSocial, para carregar o certificado correto
5000:   iFilialResp = Val(oModObj.CR_f77GetParamEmpESocial(HSIS.CodEmpresa, 1))
6000:   oParFil.FilCodEmpresa = HSIS.CodEmpresa
7000:   oParFil.FilNroFilial = iFilialResp
8000:   oParFil.FilNroSequencial = 630
9000:   oParFil.MontaSet()
10000:  If oParFil.Retorno = 0 Then
11000:      gFilialReabertura = oParFil.FilConteudoParam
12000:  Else
13000:      gFilialReabertura = "0"
14000:  End If

        ' The first 10 characters of lstLista.Text are used as the batch date, and the 8
        ' characters from position 14 as its time. The SELECT and every UPDATE slice the text the
        ' same way, so the list entries must keep that layout.
        Dim nTotReg As Integer
16000:  nTotReg = ESO_ContaReg(Left(lstLista.Text, 10), Mid(lstLista.Text, 14, 8), HSIS.CodEmpresa, "ESO_CAD_TRABALHADOR", gFilialReabertura)
        '
        Dim dProgres As Double

18000:  If nTotReg <> 0 Then
            ' Each row advances the bar by this share. For example, 4 rows give 25, so the bar
            ' shows 25, 50, 75 and 100. With zero rows it stays 0 and the loop does not run. The
            ' bar is set to 100 after the loop in both cases.
            dProgres = 100 / nTotReg
        End If

20000:  gSQL = ""
21000:  gSQL = gSQL & " SELECT * FROM ESO_CAD_TRABALHADOR "
22000:  gSQL = gSQL & " WHERE DataGeracao = @" & Left(lstLista.Text, 10)
23000:  gSQL = gSQL & " AND HoraGeracao = $[" & Mid(lstLista.Text, 14, 8) & "]"
24000:  gSQL = gSQL & " AND CodEmpresa = $[" & HSIS.CodEmpresa & "]"
25000:  gSQL = gSQL & " AND Evento = $[S-2306]"
26000:  If gFilialReabertura = "1" Then
            ' The parentheses keep the Null test inside the AND chain. Without this filter, every
            ' S-2306 row of the batch is generated again, including rows already marked S.
            gSQL = gSQL & " AND (Exportado Is Null OR Exportado <> $[S]) "
        End If
        ' It is assigned only when the translation succeeds. It can still be Nothing when Fim runs
        ' after an error, which is why Fim tests it before closing.
        Dim r As ADODB.Recordset
        ' Receives the return value of CR_ExibeErros; nothing in this method reads it.
        Dim erro As Integer
        '
        'Se conseguir traduzir, executa o select 
28000:  If oSQL.CR_Traduz(gSQL, False) Then
29000:      r = HSIS.BDConexao.Execute(oSQL.CR_SQLGerado)
30000:  Else
31000:      erro = oErr.CR_ExibeErros(CRErro80.crErrSQLTraduz, _
                                        oSQL.CR_MsgErro & vbCrLf & _
                                        oSQL.CR_SQLGerado, _
                                        CRErro80.crErrAviso, _
                                        "Método: " & "MontaSet", _
                                        crOpUsuario)
32000:      Exit Sub
33000:  End If
        '
        'Define o valor do desenvolvedor 
        Const gEvento As String = "S-2306"
        '
        Dim bGerouXML As Boolean
        '
35000:  If Not r.EOF Then

37000:      bGerouXML = True

38000:      Dim nContLinha As Short = 0

40000:      Do While Not r.EOF

59000:          Dim oEvtTSVAltContr As New HGeraXML_S.ns_evtTSVAltContr.eSocial

61000:          nContLinha = nContLinha + 1
                ' The event object is declared with New inside the loop, so each row starts from a
                ' new instance and nothing carries over from the previous row. Null columns become
                ' "" or 0 for values always written, and Empty6 for optional ones. nrRecibo is
                ' filled only when indRetificacao is 2.
                With oEvtTSVAltContr
62000:              .evtTSVAltContr.Id = If(IsDBNull(r.Fields("idEvento").Value), "", r.Fields("idEvento").Value)

63000:              .evtTSVAltContr.ideEvento.indRetif = If(IsDBNull(r.Fields("indRetificacao").Value), 0, r.Fields("indRetificacao").Value)
64000:              If Not IsDBNull(r.Fields("indRetificacao").Value) AndAlso r.Fields("indRetificacao").Value = 2 Then
65000:                  .evtTSVAltContr.ideEvento.nrRecibo = If(IsDBNull(r.Fields("nrRecibo").Value), "", r.Fields("nrRecibo").Value)
66000:              Else
67000:                  .evtTSVAltContr.ideEvento.nrRecibo = VB6VariantMethods.Empty6
68000:              End If
69000:              .evtTSVAltContr.ideEvento.tpAmb = If(IsDBNull(r.Fields("tpAmb").Value), 0, r.Fields("tpAmb").Value)
70000:              .evtTSVAltContr.ideEvento.procEmi = If(IsDBNull(r.Fields("procEmi").Value), 0, r.Fields("procEmi").Value)
71000:              .evtTSVAltContr.ideEvento.verProc = If(IsDBNull(r.Fields("verProc").Value), "", r.Fields("verProc").Value)

72000:              .evtTSVAltContr.ideEmpregador.tpInsc = If(IsDBNull(r.Fields("tpInscricao").Value), 0, r.Fields("tpInscricao").Value)
73000:              .evtTSVAltContr.ideEmpregador.nrInsc = If(IsDBNull(r.Fields("nrInscricao").Value), "", r.Fields("nrInscricao").Value)

74000:              .evtTSVAltContr.ideTrabSemVinculo.cpfTrab = If(IsDBNull(r.Fields("cpfTrab").Value), "", r.Fields("cpfTrab").Value)
                    ' The category column is read both as "CodCateg" and as "codCateg". All the
                    ' branches below test its text value.
                    .evtTSVAltContr.ideTrabSemVinculo.matricula = If(IsDBNull(r.Fields("matricula").Value), "", r.Fields("matricula").Value)
75000:              .evtTSVAltContr.ideTrabSemVinculo.codCateg = If(IsDBNull(r.Fields("CodCateg").Value), "", r.Fields("CodCateg").Value)

77000:              .evtTSVAltContr.infoTSVAlteracao.dtAlteracao = If(IsDBNull(r.Fields("dtAlteracao").Value), VB6VariantMethods.Empty6, ESO_Valida_Data(r.Fields("dtAlteracao").Value))

79000:              '
80000:              'infoTSVAlteracao / natAtividade, obrigado para: 201, 202, 401, 731, 734, 738
81000:              If Not IsDBNull(r.Fields("codCateg").Value) AndAlso (r.Fields("codCateg").Value = "201" OrElse r.Fields("codCateg").Value = "202" OrElse r.Fields("codCateg").Value = "401" OrElse _
                        r.Fields("codCateg").Value = "731" OrElse r.Fields("codCateg").Value = "734" OrElse r.Fields("codCateg").Value = "738") Then
82000:                  .evtTSVAltContr.infoTSVAlteracao.natAtividadeSpecified = True
83000:                  .evtTSVAltContr.infoTSVAlteracao.natAtividade = If(IsDBNull(r.Fields("natAtividade").Value), VB6VariantMethods.Empty6, If(r.Fields("natAtividade").Value = 0, VB6VariantMethods.Empty6, r.Fields("natAtividade").Value))
84000:              Else
85000:                  .evtTSVAltContr.infoTSVAlteracao.natAtividadeSpecified = False
86000:                  .evtTSVAltContr.infoTSVAlteracao.natAtividade = VB6VariantMethods.Empty6
87000:              End If
88000:              'infoTSVAlteracao / infoComplementares / CargoFuncao
92000:              If Not IsDBNull(r.Fields("codCateg").Value) AndAlso r.Fields("codCateg").Value <> "410" Then
                        ' This point is reached only for a non-null category other than 410. The
                        ' cargo group is kept only when nmCargo holds text. For example, category
                        ' 721 with nmCargo "" gets cargoFuncao = Nothing.
                        If IsDBNull(r.Fields("nmCargo").Value) = False Then
                            ' An empty nmCargo is treated like a null one, so both drop the whole
                            ' cargoFuncao group.
                            If r.Fields("nmCargo").Value <> "" Then
                                ' The inner null and blank tests repeat the checks above, so in
                                ' this branch nmCargo is always the column text.
                                .evtTSVAltContr.infoTSVAlteracao.infoComplementares.cargoFuncao.nmCargo = If(IsDBNull(r.Fields("nmCargo").Value), VB6VariantMethods.Empty6, If(r.Fields("nmCargo").Value = "", VB6VariantMethods.Empty6, r.Fields("nmCargo").Value))
                                ' A blank CBOCargo becomes Empty6 on its own and does not drop the
                                ' group that nmCargo keeps.
                                .evtTSVAltContr.infoTSVAlteracao.infoComplementares.cargoFuncao.CBOCargo = If(IsDBNull(r.Fields("CBOCargo").Value), VB6VariantMethods.Empty6, If(r.Fields("CBOCargo").Value = "", VB6VariantMethods.Empty6, r.Fields("CBOCargo").Value))
                                ' nmFuncao is optional inside the group, so a kept cargo can carry
                                ' Empty6 here.
                                .evtTSVAltContr.infoTSVAlteracao.infoComplementares.cargoFuncao.nmFuncao = If(IsDBNull(r.Fields("nmFuncao").Value), VB6VariantMethods.Empty6, If(r.Fields("nmFuncao").Value = "", VB6VariantMethods.Empty6, r.Fields("nmFuncao").Value))
                                ' Like CBOCargo, a blank CBOFuncao becomes Empty6 without
                                ' affecting the other members.
                                .evtTSVAltContr.infoTSVAlteracao.infoComplementares.cargoFuncao.CBOFuncao = If(IsDBNull(r.Fields("CBOFuncao").Value), VB6VariantMethods.Empty6, If(r.Fields("CBOFuncao").Value = "", VB6VariantMethods.Empty6, r.Fields("CBOFuncao").Value))
                            Else
                                ' Reached when nmCargo is an empty string.
                                .evtTSVAltContr.infoTSVAlteracao.infoComplementares.cargoFuncao = Nothing
                            End If
                        Else
                            ' Reached when nmCargo is null.
                            .evtTSVAltContr.infoTSVAlteracao.infoComplementares.cargoFuncao = Nothing
98000:                  End If
99000:              Else
100000:                 .evtTSVAltContr.infoTSVAlteracao.infoComplementares.cargoFuncao = Nothing
101000:             End If
                    'infoTSVAlteracao / infoComplementares / remuneracao
103000:             If Not IsDBNull(r.Fields("codCateg").Value) Then
                        ' Only these five categories carry remuneracao. A null vlrSalFixo gives 0,
                        ' and any other value goes through ESO_Valida_Valor with 2. For 771 the
                        ' values set here are later discarded, because the Select Case below
                        ' clears all of infoComplementares for that code.
                        If r.Fields("codCateg").Value = "721" OrElse r.Fields("codCateg").Value = "722" OrElse r.Fields("codCateg").Value = "723" OrElse r.Fields("codCateg").Value = "771" OrElse r.Fields("codCateg").Value = "305" Then
104000:                     .evtTSVAltContr.infoTSVAlteracao.infoComplementares.remuneracao.vrSalFx = If(IsDBNull(r.Fields("vlrSalFixo").Value), 0, ESO_Valida_Valor(r.Fields("vlrSalFixo").Value, 2))
105000:                     .evtTSVAltContr.infoTSVAlteracao.infoComplementares.remuneracao.undSalFixo = If(IsDBNull(r.Fields("unidSalFixo").Value), 0, r.Fields("unidSalFixo").Value)
106000:                     .evtTSVAltContr.infoTSVAlteracao.infoComplementares.remuneracao.dscSalVar = If(IsDBNull(r.Fields("descSalVariavel").Value), VB6VariantMethods.Empty6, If(r.Fields("descSalVariavel").Value = "", VB6VariantMethods.Empty6, r.Fields("descSalVariavel").Value))
107000:                 Else
108000:                     .evtTSVAltContr.infoTSVAlteracao.infoComplementares.remuneracao = Nothing
109000:                 End If
                    Else
                        ' A null category gets no remuneracao group.
                        .evtTSVAltContr.infoTSVAlteracao.infoComplementares.remuneracao = Nothing
                    End If
                    'infoTSVAlteracao / infoComplementares / infoDirigenteSindical
111000:             If Not IsDBNull(r.Fields("codCateg").Value) AndAlso r.Fields("codCateg").Value = "401" Then
                        ' Only category 401 keeps this group. A null tpRegimePrev is sent as 0.
                        ' Category 401 also sets natAtividadeSpecified above.
                        .evtTSVAltContr.infoTSVAlteracao.infoComplementares.infoDirigenteSindical.tpRegPrev = If(IsDBNull(r.Fields("tpRegimePrev").Value), 0, r.Fields("tpRegimePrev").Value)
                    Else
                        ' For every category other than 401, including a null one, the group is
                        ' set to Nothing.
                        .evtTSVAltContr.infoTSVAlteracao.infoComplementares.infoDirigenteSindical = Nothing
                    End If
                    'infoTSVAlteracao / infoComplementares / infoTrabCedido
                    If Not IsDBNull(r.Fields("codCateg").Value) AndAlso r.Fields("codCateg").Value = "410" Then
                        ' Category 410 reads the same tpRegimePrev column as 401 and 304. Category
                        ' 410 is also the one code kept out of cargoFuncao above.
                        .evtTSVAltContr.infoTSVAlteracao.infoComplementares.infoTrabCedido.tpRegPrev = If(IsDBNull(r.Fields("tpRegimePrev").Value), 0, r.Fields("tpRegimePrev").Value)
                    Else
                        ' Only 410 keeps infoTrabCedido; every other category clears it.
                        .evtTSVAltContr.infoTSVAlteracao.infoComplementares.infoTrabCedido = Nothing
                    End If
                    'infoTSVAlteracao / infoComplementares / infoMandElet
                    If Not IsDBNull(r.Fields("codCateg").Value) AndAlso r.Fields("codCateg").Value = "304" Then
                        ' For category 304, indRemunCargo is written only when it holds text, and
                        ' its Specified flag is raised together with it.
                        If IsDBNull(r.Fields("indRemunCargo").Value) = False AndAlso r.Fields("indRemunCargo").Value <> "" Then
                            ' The Specified flag marks indRemunCargo as present; it is set only in
                            ' this branch.
                            .evtTSVAltContr.infoTSVAlteracao.infoComplementares.infoMandElet.indRemunCargoSpecified = True
                            ' The guards here repeat the test above, so in this branch the column
                            ' text is always used.
                            .evtTSVAltContr.infoTSVAlteracao.infoComplementares.infoMandElet.indRemunCargo = If(IsDBNull(r.Fields("indRemunCargo").Value), VB6VariantMethods.Empty6, If(r.Fields("indRemunCargo").Value = "", VB6VariantMethods.Empty6, r.Fields("indRemunCargo").Value))
                        Else
                            ' With the flag False, indRemunCargo keeps whatever value the new
                            ' instance starts with and is not assigned here.
                            .evtTSVAltContr.infoTSVAlteracao.infoComplementares.infoMandElet.indRemunCargoSpecified = False
                        End If
                        ' tpRegPrev is set for every 304 row, whatever indRemunCargo holds; a null
                        ' tpRegimePrev gives 0.
                        .evtTSVAltContr.infoTSVAlteracao.infoComplementares.infoMandElet.tpRegPrev = If(IsDBNull(r.Fields("tpRegimePrev").Value), 0, r.Fields("tpRegimePrev").Value)
                    Else
                        ' Every category other than 304 clears infoMandElet.
                        .evtTSVAltContr.infoTSVAlteracao.infoComplementares.infoMandElet = Nothing
                    End If
                    'infoTSVAlteracao / infoComplementares / infoEstagiario
                    If Not IsDBNull(r.Fields("codCateg").Value) AndAlso r.Fields("codCateg").Value = "901" Then
112000:                 .evtTSVAltContr.infoTSVAlteracao.infoComplementares.infoEstagiario.natEstagio = If(IsDBNull(r.Fields("natEstagioTSVES").Value), "", r.Fields("natEstagioTSVES").Value)
113000:                 .evtTSVAltContr.infoTSVAlteracao.infoComplementares.infoEstagiario.nivEstagio = If(IsDBNull(r.Fields("nivEstagioTSVES").Value), 0, Val(r.Fields("nivEstagioTSVES").Value))
114000:                 .evtTSVAltContr.infoTSVAlteracao.infoComplementares.infoEstagiario.areaAtuacao = If(IsDBNull(r.Fields("areaAtuacaoTSVES").Value), VB6VariantMethods.Empty6, If(r.Fields("areaAtuacaoTSVES").Value = "", VB6VariantMethods.Empty6, r.Fields("areaAtuacaoTSVES").Value))
115000:                 .evtTSVAltContr.infoTSVAlteracao.infoComplementares.infoEstagiario.nrApol = If(IsDBNull(r.Fields("nrApoliceTSVES").Value), VB6VariantMethods.Empty6, If(r.Fields("nrApoliceTSVES").Value = "", VB6VariantMethods.Empty6, r.Fields("nrApoliceTSVES").Value))
                        ' The end date goes through ESO_Valida_Data only when it is not null. A
                        ' null date gives Empty6 rather than a default date.
                        .evtTSVAltContr.infoTSVAlteracao.infoComplementares.infoEstagiario.dtPrevTerm = If(IsDBNull(r.Fields("dtPrevistoTerminoTSVES").Value), VB6VariantMethods.Empty6, ESO_Valida_Data(r.Fields("dtPrevistoTerminoTSVES").Value))
                        'infoEstagiario / instEnsino
126000:                 .evtTSVAltContr.infoTSVAlteracao.infoComplementares.infoEstagiario.instEnsino.cnpjInstEnsino = If(IsDBNull(r.Fields("cnpjInstEnsinoTSVES").Value), VB6VariantMethods.Empty6, If(r.Fields("cnpjInstEnsinoTSVES").Value = "", VB6VariantMethods.Empty6, r.Fields("cnpjInstEnsinoTSVES").Value))
127000:                 .evtTSVAltContr.infoTSVAlteracao.infoComplementares.infoEstagiario.instEnsino.nmRazao = If(IsDBNull(r.Fields("nomeRazaoInstEnsTSVES").Value), "", r.Fields("nomeRazaoInstEnsTSVES").Value)
128000:                 .evtTSVAltContr.infoTSVAlteracao.infoComplementares.infoEstagiario.instEnsino.dscLograd = If(IsDBNull(r.Fields("descLogradouroInstEnsTSVES").Value), VB6VariantMethods.Empty6, If(r.Fields("descLogradouroInstEnsTSVES").Value = "", VB6VariantMethods.Empty6, r.Fields("descLogradouroInstEnsTSVES").Value))
129000:                 .evtTSVAltContr.infoTSVAlteracao.infoComplementares.infoEstagiario.instEnsino.nrLograd = If(IsDBNull(r.Fields("nrLogradouroInstEnsTSVES").Value), VB6VariantMethods.Empty6, If(r.Fields("nrLogradouroInstEnsTSVES").Value = "", VB6VariantMethods.Empty6, r.Fields("nrLogradouroInstEnsTSVES").Value))
130000:                 .evtTSVAltContr.infoTSVAlteracao.infoComplementares.infoEstagiario.instEnsino.bairro = If(IsDBNull(r.Fields("bairroInstEnsTSVES").Value), VB6VariantMethods.Empty6, If(r.Fields("bairroInstEnsTSVES").Value = "", VB6VariantMethods.Empty6, r.Fields("bairroInstEnsTSVES").Value))
131000:                 .evtTSVAltContr.infoTSVAlteracao.infoComplementares.infoEstagiario.instEnsino.cep = If(IsDBNull(r.Fields("cepInstEnsTSVES").Value), VB6VariantMethods.Empty6, If(r.Fields("cepInstEnsTSVES").Value = "", VB6VariantMethods.Empty6, r.Fields("cepInstEnsTSVES").Value))
132000:                 .evtTSVAltContr.infoTSVAlteracao.infoComplementares.infoEstagiario.instEnsino.codMunic = If(IsDBNull(r.Fields("codMunicipioInstEnsTSVES").Value), VB6VariantMethods.Empty6, If(r.Fields("codMunicipioInstEnsTSVES").Value = "", VB6VariantMethods.Empty6, r.Fields("codMunicipioInstEnsTSVES").Value))
133000:                 .evtTSVAltContr.infoTSVAlteracao.infoComplementares.infoEstagiario.instEnsino.uf = If(IsDBNull(r.Fields("ufInstEnsTSVES").Value), VB6VariantMethods.Empty6, If(r.Fields("ufInstEnsTSVES").Value = "", VB6VariantMethods.Empty6, CR_f77GetUFeSocial("" & r.Fields("ufInstEnsTSVES").Value)))
                        'infoEstagiario / ageIntegracao
135000:                 If Not IsDBNull(r.Fields("cnpjAgIntTSVES").Value) Then
                            ' The agency group is kept only for a non-empty CNPJ. The null test
                            ' inside the assignment never applies here, because the outer If has
                            ' already ruled out null.
                            If r.Fields("cnpjAgIntTSVES").Value <> "" Then
136000:                         .evtTSVAltContr.infoTSVAlteracao.infoComplementares.infoEstagiario.ageIntegracao.cnpjAgntInteg = If(IsDBNull(r.Fields("cnpjAgIntTSVES").Value), "", r.Fields("cnpjAgIntTSVES").Value)
137000:                     Else
148000:                         .evtTSVAltContr.infoTSVAlteracao.infoComplementares.infoEstagiario.ageIntegracao = Nothing
149000:                     End If
                        Else
                            ' A null agency CNPJ drops ageIntegracao.
                            .evtTSVAltContr.infoTSVAlteracao.infoComplementares.infoEstagiario.ageIntegracao = Nothing
                        End If
                        'infoEstagiario / supervisorEstagio
151000:                 If Not IsDBNull(r.Fields("cpfCoordenadorTSVES").Value) Then
                            ' The supervisor CPF comes from the cpfCoordenadorTSVES column. The
                            ' group is kept only when that column holds text.
                            If r.Fields("cpfCoordenadorTSVES").Value <> "" Then
152000:                         .evtTSVAltContr.infoTSVAlteracao.infoComplementares.infoEstagiario.supervisorEstagio.cpfSupervisor = If(IsDBNull(r.Fields("cpfCoordenadorTSVES").Value), "", r.Fields("cpfCoordenadorTSVES").Value)
153000:                     Else
155000:                         .evtTSVAltContr.infoTSVAlteracao.infoComplementares.infoEstagiario.supervisorEstagio = Nothing
156000:                     End If
                        Else
                            ' A null coordinator CPF drops supervisorEstagio.
                            .evtTSVAltContr.infoTSVAlteracao.infoComplementares.infoEstagiario.supervisorEstagio = Nothing
                        End If
158000:             Else
159000:                 .evtTSVAltContr.infoTSVAlteracao.infoComplementares.infoEstagiario = Nothing
160000:             End If
                    '
162000:             'infoEstagiario
163000:             If Not IsDBNull(r.Fields("codCateg").Value) Then
164000:                 Select Case r.Fields("codCateg").Value
                            ' This runs after all the groups above have been filled, so for these
                            ' codes it overrides them and sends no infoComplementares at all. For
                            ' example, 734 keeps natAtividade, which lives directly in
                            ' infoTSVAlteracao, but loses everything set under infoComplementares.
                            ' A null category skips this Select.
                            Case "701", "711", "712", "734", "738", "741", "751", "761", "771", "781"
166000:                         .evtTSVAltContr.infoTSVAlteracao.infoComplementares = Nothing
167000:                 End Select
168000:             End If

                End With
                '
                'ASSINA E GERA O XML
171000:         If gCaminhoGeraXMLeSocial = "" Then
172000:             VB6Methods.MsgBox6("Informe o parâmetro de empresa nº 4", vbInformation, Nothing)
173000:             GoTo Fim
                End If
                '
                'Se diretório não existir, cria
175000:         If VB6Methods.Dir6(gCaminhoGeraXMLeSocial, vbDirectory) = "" Then
                    ' The folder check runs for each row; rows generated before an exit here are
                    ' already marked exported.
                    MkDir((gCaminhoGeraXMLeSocial)) ' Cria a pasta no caminho especificado
                End If

                ' The generator and the signer are created anew for each row, and the output
                ' folder is assigned to the generator before each call.
                Dim Ger As New HGeraXML_S.ClsGeraXML
                ' Signing reads the file back from disk, so it must run after GerarArquivo has
                ' returned 0.
                Dim Ass As New HAssinaXML.ClsAssinaXML

                ' 0 means the file was generated. Any other value appears in sMSGRetorno as HGERA
                ' followed by the code.
                Dim nRetGera As Short
                ' nRetAss is assigned only when nRetGera is 0, and the checks below read it only
                ' in that case, so a value left from an earlier row is never examined.
                Dim nRetAss As Short

176000:         Ger.CaminhoArquivo = gCaminhoGeraXMLeSocial
177000:         nRetGera = Ger.GerarArquivo(40, oEvtTSVAltContr)

                'Se gerou, assina
178000:         If nRetGera = 0 Then
                    ' The path is rebuilt as the folder, then "S2306_", then idEvento, then
                    ' ".xml". It must match the file name produced for the event Id. No separator
                    ' is added, so parameter 4 has to end with one. The certificate serial and
                    ' path are the ones loaded for the branch found at the start.
                    nRetAss = Ass.AssinarArquivo(gCaminhoGeraXMLeSocial & "S2306_" & If(IsDBNull(r.Fields("idEvento").Value), "", r.Fields("idEvento").Value) & ".xml", vSerialCertificado, vCaminhoCertificado)
                End If

                '
                'Atualiza o progresso 
181000:         oProgresso.CR_iTituloProcesso = "Processando... "
182000:         oProgresso.CR_iTituloJanela = "Gerando Dados para Emissão do XML"
183000:         oProgresso.CR_SetProgresso("Gerando envio do Evento ao Ambiente do eSocial...", nContLinha * dProgres)
                '
                'Verifica se teve incosistência de geracao ou assinatura de arquivo
185000:         If nRetGera <> 0 Then

186000:             bGerouXML = False
187000:             sMSGRetorno = sMSGRetorno & " " & r.Fields("idEvento").Value & " -" & " HGERA " & nRetGera

188000:         ElseIf nRetAss <> 0 Then

189000:             bGerouXML = False
190000:             sMSGRetorno = sMSGRetorno & " " & r.Fields("idEvento").Value & " -" & " HASSINA " & nRetAss

                Else
42000:              gSQL = ""
43000:              gSQL = gSQL & " UPDATE ESO_CAD_TRABALHADOR SET "
44000:              gSQL = gSQL & " Exportado = $[S] "
45000:              gSQL = gSQL & " WHERE DataGeracao = @" & Left(lstLista.Text, 10)
46000:              gSQL = gSQL & " AND HoraGeracao = $[" & Mid(lstLista.Text, 14, 8) & "]"
47000:              gSQL = gSQL & " AND CodEmpresa = $[" & HSIS.CodEmpresa & "]"
48000:              gSQL = gSQL & " AND Evento = $[S-2306]"
49000:              gSQL = gSQL & " AND idEvento = $[" & r.Fields("idEvento").Value & "]"
51000:              If oSQL.CR_Traduz(gSQL, False) Then
52000:                  HSIS.BDConexao.Execute(oSQL.CR_SQLGerado, , adCmdText Or adExecuteNoRecords)
53000:              Else
54000:                  erro = oErr.CR_ExibeErros(CRErro80.crErrSQLTraduz, _
                                                    oSQL.CR_MsgErro & vbCrLf & _
                                                    oSQL.CR_SQLGerado, _
                                                    CRErro80.crErrAviso, _
                                                    "Método: " & "MontaSet", _
                                                    crOpUsuario)
55000:                  GoTo Fim
56000:              End If
191000:         End If
                '
                'Proximo registro                
193000:         r.MoveNext()

195000:     Loop

197000: End If
        '
        'Atualiza progresso
199000: oProgresso.CR_SetProgresso("Gerando envio do Evento ao Ambiente do eSocial...", 100)
200000: oProgresso.CR_Termina()
201000: VB6Methods.DoEvents6()

203000: If bGerouXML Then

204000:     VB6Methods.MsgBox6("Arquivos XML gerados com sucesso em " & gCaminhoGeraXMLeSocial & " ", vbInformation, Nothing)

205000:     oModObj.CR_f77CtrGerEventoSet(gEvento)

206000: Else

207000:     VB6Methods.MsgBox6("ATENÇÃO - Não houve geração de arquivos XML!" & sMSGRetorno, vbExclamation, Nothing)

208000: End If


' Normal end and error path meet here; the Exit Sub calls before the recordset is opened skip it.
Fim:
        ' Fim is reached by the normal end, by Resume Fim, and by the GoTo jumps taken when
        ' parameter 4 is blank or an UPDATE fails to translate. The jumps from inside the loop
        ' skip the progress close and the final message.
        If Not r Is Nothing Then
            ' The recordset is closed only if it is still open, so a failure while opening it does
            ' not raise a second error here.
            If r.State = ADODB.ObjectStateEnum.adStateOpen Then r.Close()
        End If
        ' The reference is released whether or not the recordset was opened.
        r = Nothing
        ' Without this line, execution would continue into Trata_Erro.
        Exit Sub

' Any runtime error ends the whole batch. Rows not yet read are left unmarked, while rows already
' exported keep their mark.
Trata_Erro:
        ' Erl gives the last numeric label reached. For example, a failure while reading matricula
        ' reports 74000, because that line has no label of its own.
        erro = oErr.CR_ExibeErros(Err.Number, Err.Description, CRErro80.crErrAviso, "Exportação XML ambiente eSocial Lin.: " & Erl, crOpUsuario)
        ' Closes the progress window here because the CR_Termina call after the loop is never
        ' reached on this path.
        oProgresso.CR_Termina()
        ' Goes to Fim, so no summary message is shown on this path.
        Resume Fim

    End Sub
#End Region
End Class
