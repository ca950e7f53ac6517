' Turns the S-2206 rows of ESO_CAD_TRABALHADOR for one generation batch into eSocial
' contract-change XML files, one signed file per row, and then marks each row as exported. Company
' parameter 630, read through oParFil, decides whether rows already flagged are read again.
' ESO_ContaReg supplies the row count that sizes each progress step. For every row, a new eSocial
' object tree is filled from the columns and passed to ClsGeraXML.GerarArquivo; on a zero return
' it goes on to ClsAssinaXML.AssinarArquivo, and only after both succeed does the per-row UPDATE
' run through oSQL. Failures are gathered into one text shown after the loop, and
' CR_f77CtrGerEventoSet("S-2206") runs only when no row failed.
Partial Friend Class f77ESOS2205AltCadVinc
    Inherits VBLibrary.VB6Form

    ''' <summary>
    ''' Exports every S-2206 row of the batch picked in lstLista. Characters 1–10 of the list
    ''' text are matched to DataGeracao and characters 14–21 to HoraGeracao, together with the
    ''' logged-in company. Each row is flagged Exportado = 'S' only after its XML is generated and
    ''' signed, so the flag stays unset when generation or signing fails for that row, or when the
    ''' run stops at the empty-folder check. The signer is handed gCaminhoGeraXMLeSocial &amp; "S2206_"
    ''' &amp; idEvento &amp; ".xml" with no separator added, so that folder setting has to end
    ''' with one. Returns silently when the user lacks the access privilege.
    ''' </summary>
    Private Sub pGeraXML2206()

        ' Collects one entry per failing row across the whole run: a space, the idEvento, then " -
        ' HGERA" with the generator code or " - HASSINA" with the signer code. For example, a row
        ' E1 whose generator returns 3 adds " E1 - HGERA 3". The text is appended to the closing
        ' warning, so it stays empty when the batch has no rows.
        Dim sIDEvento As String = ""
        ' Stays Nothing until the SELECT runs, which is why the error handler tests it before
        ' closing. Every exit taken after the SELECT closes it first.
        Dim rsData As ADODB.Recordset
        ' One signer instance serves every row. It receives the full path of the file just
        ' written, together with the form's vSerialCertificado and vCaminhoCertificado.
        Dim ClsAss As New HAssinaXML.ClsAssinaXML
        ' Replaced by a new instance at the top of each row. Members that a row leaves unset
        ' therefore hold the defaults of that new object, not values from the previous row.
        Dim eSocial As HGeraXML_S.ns_evtAltContratual.eSocial
        ' One generator instance for the run. Its CaminhoArquivo is set to the output folder
        ' before each GerarArquivo call.
        Dim ClsGer As New HGeraXML_S.ClsGeraXML
        ' Created once, before the loop. Every row that takes the localTrabGeral branch refills
        ' and assigns this same instance, so the current eSocial object points at the shared one.
        Dim T_LocalTrab As New HGeraXML_S.ns_evtAltContratual.T_localTrabGeral
        ' Created once, before the loop, like T_LocalTrab. Every row whose category takes the
        ' localTempDom branch refills all its fields and assigns this same instance.
        Dim endereco As New HGeraXML_S.ns_evtAltContratual.T_endereco_brasil
        ' Observation entries for infoContrato. The array is reallocated with one slot when
        ' obsContrTrab0 has text, then grown by one slot per further non-empty column up to
        ' obsContrTrab20, so it holds at most 21 entries.
        Dim observacao() As HGeraXML_S.ns_evtAltContratual.EvtAltContratualAltContratualVinculoInfoContratoObservacoes
        ' Training codes for infoContrato. The array is reset to empty for each row, then refilled
        ' from codTreiCap1 and codTreiCap2.
        Dim treiCap() As HGeraXML_S.ns_evtAltContratual.T_treiCap
        ' Holds the GerarArquivo result: 0 leads to signing, and anything else is recorded as
        ' HGERA. It is also reused to take the return of CR_ExibeErros in the error paths.
        Dim iResp As Short
        ' Holds the AssinarArquivo result for the row. It is assigned only when GerarArquivo
        ' returned 0, and it is read only in that same case, so a value left from an earlier row
        ' is never consulted.
        Dim itoProgresso2 As Short
        ' Content of company parameter 630. Only the text "1" adds the not-yet-exported filter to
        ' the SELECT; a failed lookup falls back to "0", so every row of the batch is read. The
        ' same value is passed to ESO_ContaReg so that the count matches the filter.
        Dim sExportar As String = ""
        ' Row count used only to size the progress steps. It comes from ESO_ContaReg, using the
        ' same batch keys and sExportar, not from the recordset itself.
        Dim lNReg As Integer
        ' Percentage added per processed row. It stays 0 when the count is 0, in which case the
        ' bar does not move until the final 100 is set.
        Dim dLnProgresso As Double
        ' 1-based position of the current row, multiplied by dLnProgresso to drive the bar. As a
        ' Short, it can count up to 32767.
        Dim vidxRepete As Short
        ' Starts False and becomes True only once the SELECT returns at least one row. Any failed
        ' row sets it back to False for the whole run, while the rows that succeeded keep their
        ' Exportado flag.
        Dim gerado As Boolean
        ' Reused for the SELECT and for each per-row UPDATE. The $[...] and @ markers are handed
        ' to oSQL.CR_Traduz, and the text that actually executes is its CR_SQLGerado output.
        Dim sSQL As String = ""
        ' Pieces of the combined codTreiCap text after splitting on commas.
        Dim avetor_treiCap() As String
        ' Index over avetor_treiCap, from 0 to its upper bound.
        Dim xct As Integer
        ' Joined dscJorn1 to dscJorn4 text. It replaces dscJorn for rows that get a horContratual
        ' block.
        Dim vsStringTQ As String = ""
        ' Joined codTreiCap1 and codTreiCap2 text. An empty result means the row sends no treiCap.
        Dim vsStringTreiCap As String = ""

        ' From here on, any runtime error, including one inside the row loop, jumps to ERRO. Rows
        ' flagged before the error keep Exportado = 'S'. The handler neither closes the progress
        ' window nor shows the final message.
        On Error GoTo ERRO

1000:       If Not CR_f76ChecaUsrPriv(lsUsrPrivInd, CRSegMgr80.crEnumPrivilegios.crPrivAcessar, 0) Then
2000:           Exit Sub
3000:       End If

5000:       iFilialResp = Val(oModObj.CR_f77GetParamEmpESocial(CR77LibLogin.HSIS.CodEmpresa, 1))

6000:       oParFil.FilCodEmpresa = CR77LibLogin.HSIS.CodEmpresa 'Código da empresa
7000:       oParFil.FilNroFilial = iFilialResp 'Nro. da filial 
8000:       oParFil.FilNroSequencial = 630  'Nro. Sequencial do parâmetro 630-EXPORTA EVENTOS S2206 XML  
9000:       oParFil.MontaSet()
10000:      If oParFil.Retorno = Configuration.CRCfgRetorno.crCfgOK Then
11000:          sExportar = oParFil.FilConteudoParam
12000:      Else
13000:          sExportar = "0"
14000:      End If

16000:      lNReg = ESO_ContaReg(Microsoft.VisualBasic.Left(lstLista.Text, 10), Mid(lstLista.Text, 14, 8), CR77LibLogin.HSIS.CodEmpresa, "ESO_CAD_TRABALHADOR", sExportar)

18000:      If lNReg <> 0 Then
            ' Example: 4 rows give 25, so the bar reads 25, 50, 75 and 100 as vidxRepete goes from
            ' 1 to 4. With 3 rows the step is 33.33, and CShort turns 1 × 33.33 into 33 and 2 ×
            ' 33.33 into 67.
            dLnProgresso = 100 / lNReg
        End If

20000:      sSQL = ""
21000:      sSQL = sSQL & " SELECT * FROM ESO_CAD_TRABALHADOR "
22000:      sSQL = sSQL & " WHERE DataGeracao = @" & Microsoft.VisualBasic.Left(lstLista.Text, 10)
23000:      sSQL = sSQL & " AND HoraGeracao = $[" & Mid(lstLista.Text, 14, 8) & "]"
24000:      sSQL = sSQL & " AND CodEmpresa = $[" & CR77LibLogin.HSIS.CodEmpresa & "]"
25000:      sSQL = sSQL & " AND Evento = $[S-2206]"
26000:      If sExportar = "1" Then
            ' Only when parameter 630 is "1" are rows already marked 'S' skipped. The Is Null part
            ' keeps rows that were never flagged, because a plain <> comparison does not match a
            ' NULL column in SQL.
            sSQL = sSQL & " AND (Exportado Is Null OR Exportado <> $[S]) "
        End If

28000:      If oSQL.CR_Traduz(sSQL, False) Then
29000:          rsData = CR77LibLogin.HSIS.BDConexao.Execute(oSQL.CR_SQLGerado, , 0)
30000:      Else
31000:          iResp = oErr.CR_ExibeErros(1019, oSQL.CR_MsgErro & vbCrLf & oSQL.CR_SQLGerado, CRErro80.crTipoMsgOp.crErro, "Método: MontaSet", 0)
32000:          Exit Sub
33000:      End If

34000:      If Not rsData.EOF Then

36000:          gerado = True
37000:          vidxRepete = 0

39000:          While Not rsData.EOF

58000:              eSocial = New HGeraXML_S.ns_evtAltContratual.eSocial()

60000:              vidxRepete = vidxRepete + 1
61000:              eSocial.evtAltContratual.Id = CStr(If(IsDBNull(rsData.Fields("idEvento").Value), "", rsData.Fields("idEvento").Value))
62000:              eSocial.evtAltContratual.ideEvento.indRetif = CShort(If(IsDBNull(rsData.Fields("indRetificacao").Value), 0, rsData.Fields("indRetificacao").Value))
63000:              If Not IsDBNull(rsData.Fields("indRetificacao").Value) AndAlso rsData.Fields("indRetificacao").Value = 2 Then
64000:                  eSocial.evtAltContratual.ideEvento.nrRecibo = CStr(If(IsDBNull(rsData.Fields("nrRecibo").Value), "", rsData.Fields("nrRecibo").Value))
65000:              Else
66000:                  eSocial.evtAltContratual.ideEvento.nrRecibo = VBLibrary.VB6VariantMethods.Empty6
67000:              End If
68000:              eSocial.evtAltContratual.ideEvento.tpAmb = CShort(If(IsDBNull(rsData.Fields("tpAmb").Value), 0, rsData.Fields("tpAmb").Value))
69000:              eSocial.evtAltContratual.ideEvento.procEmi = CShort(If(IsDBNull(rsData.Fields("procEmi").Value), 0, rsData.Fields("procEmi").Value))
70000:              eSocial.evtAltContratual.ideEvento.verProc = CStr(If(IsDBNull(rsData.Fields("verProc").Value), "", rsData.Fields("verProc").Value))
71000:              eSocial.evtAltContratual.ideEmpregador.tpInsc = CShort(If(IsDBNull(rsData.Fields("tpInscricao").Value), 0, rsData.Fields("tpInscricao").Value))
72000:              eSocial.evtAltContratual.ideEmpregador.nrInsc = CStr(If(IsDBNull(rsData.Fields("nrInscricao").Value), "", rsData.Fields("nrInscricao").Value))
73000:              eSocial.evtAltContratual.ideVinculo.cpfTrab = CStr(If(IsDBNull(rsData.Fields("cpfTrab").Value), "", rsData.Fields("cpfTrab").Value))

75000:              eSocial.evtAltContratual.ideVinculo.matricula = CStr(If(IsDBNull(rsData.Fields("matricula").Value), "", rsData.Fields("matricula").Value))
76000:              eSocial.evtAltContratual.altContratual.dtAlteracao = CDate(If(IsDBNull(rsData.Fields("dtAlteracao").Value), VBLibrary.VB6VariantMethods.Empty6, ESO_Valida_Data(rsData.Fields("dtAlteracao").Value)))
77000:
78000:              'DtEF
79000:              If Not IsDBNull(rsData.Fields("dtEf").Value) Then
80000:                  eSocial.evtAltContratual.altContratual.dtEfSpecified = True
81000:                  eSocial.evtAltContratual.altContratual.dtEf = CDate(If(IsDBNull(rsData.Fields("dtEf").Value), VBLibrary.VB6VariantMethods.Empty6, ESO_Valida_Data(rsData.Fields("dtEf").Value)))
82000:              Else
83000:                  eSocial.evtAltContratual.altContratual.dtEf = Nothing
84000:              End If
85000:
86000:              eSocial.evtAltContratual.altContratual.dscAlt = CStr(If(IsDBNull(rsData.Fields("dscAlt").Value), VBLibrary.VB6VariantMethods.Empty6, If(rsData.Fields("dscAlt").Value = "", VBLibrary.VB6VariantMethods.Empty6, rsData.Fields("dscAlt").Value)))

88000:              eSocial.evtAltContratual.altContratual.vinculo.tpRegPrev = CShort(If(IsDBNull(rsData.Fields("tpRegimePrev").Value), 0, rsData.Fields("tpRegimePrev").Value))

92000:              If rsData.Fields("tpRegimeTrab").Value = 1 Then
                    ' Celetista regime (tpRegimeTrab 1): infoEstatutario is cleared so that only
                    ' infoCeletista stays filled. For a value other than 1 or 2, neither member is
                    ' cleared here.
                    eSocial.evtAltContratual.altContratual.vinculo.infoRegimeTrab.infoEstatutario = Nothing
                    ' A null tpRegimeJor is sent as 0. The same column also decides, further down,
                    ' whether horContratual is filled at all (values 1 to 4).
                    eSocial.evtAltContratual.altContratual.vinculo.infoRegimeTrab.infoCeletista.tpRegJor = CShort(If(IsDBNull(rsData.Fields("tpRegimeJor").Value), 0, rsData.Fields("tpRegimeJor").Value))
94000:                  eSocial.evtAltContratual.altContratual.vinculo.infoRegimeTrab.infoCeletista.natAtividade = CShort(If(IsDBNull(rsData.Fields("natAtividade").Value), 0, rsData.Fields("natAtividade").Value))
95000:                  If Not IsDBNull(rsData.Fields("mesdataBase").Value) AndAlso rsData.Fields("mesdataBase").Value <> 0 Then
96000:                      eSocial.evtAltContratual.altContratual.vinculo.infoRegimeTrab.infoCeletista.dtBaseSpecified = True
97000:                  Else
98000:                      eSocial.evtAltContratual.altContratual.vinculo.infoRegimeTrab.infoCeletista.dtBaseSpecified = False
99000:                  End If
100000:                 eSocial.evtAltContratual.altContratual.vinculo.infoRegimeTrab.infoCeletista.dtBase = CShort(If(IsDBNull(rsData.Fields("mesdataBase").Value), 0, rsData.Fields("mesdataBase").Value))
101000:                 eSocial.evtAltContratual.altContratual.vinculo.infoRegimeTrab.infoCeletista.cnpjSindCategProf = CStr(If(IsDBNull(rsData.Fields("cnpjSindCategProf").Value), "", rsData.Fields("cnpjSindCategProf").Value))

103000:                 If Not IsDBNull(rsData.Fields("justprorr1").Value) AndAlso rsData.Fields("justprorr1").Value <> "" Then
104000:                     eSocial.evtAltContratual.altContratual.vinculo.infoRegimeTrab.infoCeletista.trabTemporario.justProrr = "" & rsData.Fields("justprorr1").Value & "" & rsData.Fields("justprorr2").Value & "" & rsData.Fields("justprorr3").Value & "" & rsData.Fields("justprorr4").Value
105000:                 Else
106000:                     eSocial.evtAltContratual.altContratual.vinculo.infoRegimeTrab.infoCeletista.trabTemporario = Nothing
107000:                 End If
109000:
110000:                 If Not IsDBNull(rsData.Fields("nrInscrAprend").Value) AndAlso rsData.Fields("nrInscrAprend").Value <> "" Then
111000:                     eSocial.evtAltContratual.altContratual.vinculo.infoRegimeTrab.infoCeletista.aprend.tpInsc = CShort(If(IsDBNull(rsData.Fields("tpInscrAprend").Value), 0, rsData.Fields("tpInscrAprend").Value))
112000:                     eSocial.evtAltContratual.altContratual.vinculo.infoRegimeTrab.infoCeletista.aprend.nrInsc = CStr(If(IsDBNull(rsData.Fields("nrInscrAprend").Value), "", rsData.Fields("nrInscrAprend").Value))
113000:                 Else
114000:                     eSocial.evtAltContratual.altContratual.vinculo.infoRegimeTrab.infoCeletista.aprend = Nothing
115000:                 End If

                ElseIf rsData.Fields("tpRegimeTrab").Value = 2 Then
                    ' Statutory regime (tpRegimeTrab 2): the mirror of the branch above. It clears
                    ' infoCeletista, which removes the apprentice and temporary-worker parts along
                    ' with it.
                    eSocial.evtAltContratual.altContratual.vinculo.infoRegimeTrab.infoCeletista = Nothing
                    ' A null tpPlanRP and a stored 0 are both routed to Empty6 before CShort, so
                    ' the two cases produce the same value.
                    eSocial.evtAltContratual.altContratual.vinculo.infoRegimeTrab.infoEstatutario.tpPlanRP = CShort(If(IsDBNull(rsData.Fields("tpPlanRP").Value), VBLibrary.VB6VariantMethods.Empty6, If(rsData.Fields("tpPlanRP").Value = 0, VBLibrary.VB6VariantMethods.Empty6, rsData.Fields("tpPlanRP").Value)))
                    ' indTetoRGPS and indAbonoPerm follow the same rule, with an empty string in
                    ' place of 0: null and "" both become Empty6.
                    eSocial.evtAltContratual.altContratual.vinculo.infoRegimeTrab.infoEstatutario.indTetoRGPS = CStr(If(IsDBNull(rsData.Fields("indTetoRGPS").Value), VBLibrary.VB6VariantMethods.Empty6, If(rsData.Fields("indTetoRGPS").Value = "", VBLibrary.VB6VariantMethods.Empty6, rsData.Fields("indTetoRGPS").Value)))
                    eSocial.evtAltContratual.altContratual.vinculo.infoRegimeTrab.infoEstatutario.indAbonoPerm = CStr(If(IsDBNull(rsData.Fields("indAbonoPerm").Value), VBLibrary.VB6VariantMethods.Empty6, If(rsData.Fields("indAbonoPerm").Value = "", VBLibrary.VB6VariantMethods.Empty6, rsData.Fields("indAbonoPerm").Value)))
                End If

                ' The four cargo and função fields treat null and an empty string alike by passing
                ' Empty6 for both. A stored text is passed through CStr.
                eSocial.evtAltContratual.altContratual.vinculo.infoContrato.nmCargo = CStr(If(IsDBNull(rsData.Fields("nmCargo").Value), VBLibrary.VB6VariantMethods.Empty6, If(rsData.Fields("nmCargo").Value = "", VBLibrary.VB6VariantMethods.Empty6, rsData.Fields("nmCargo").Value)))
                eSocial.evtAltContratual.altContratual.vinculo.infoContrato.CBOCargo = CStr(If(IsDBNull(rsData.Fields("CBOCargo").Value), VBLibrary.VB6VariantMethods.Empty6, If(rsData.Fields("CBOCargo").Value = "", VBLibrary.VB6VariantMethods.Empty6, rsData.Fields("CBOCargo").Value)))
                eSocial.evtAltContratual.altContratual.vinculo.infoContrato.nmFuncao = CStr(If(IsDBNull(rsData.Fields("nmFuncao").Value), VBLibrary.VB6VariantMethods.Empty6, If(rsData.Fields("nmFuncao").Value = "", VBLibrary.VB6VariantMethods.Empty6, rsData.Fields("nmFuncao").Value)))
                eSocial.evtAltContratual.altContratual.vinculo.infoContrato.CBOFuncao = CStr(If(IsDBNull(rsData.Fields("CBOFuncao").Value), VBLibrary.VB6VariantMethods.Empty6, If(rsData.Fields("CBOFuncao").Value = "", VBLibrary.VB6VariantMethods.Empty6, rsData.Fields("CBOFuncao").Value)))

                ' acumCargoSpecified is kept in step with whether acumCargo has text. The inner
                ' null and empty checks repeat the outer condition, so inside this branch the
                ' column value itself is assigned.
                If Not IsDBNull(rsData.Fields("acumCargo").Value) AndAlso rsData.Fields("acumCargo").Value <> "" Then
                    eSocial.evtAltContratual.altContratual.vinculo.infoContrato.acumCargoSpecified = True
                    eSocial.evtAltContratual.altContratual.vinculo.infoContrato.acumCargo = CStr(If(IsDBNull(rsData.Fields("acumCargo").Value), VBLibrary.VB6VariantMethods.Empty6, If(rsData.Fields("acumCargo").Value = "", VBLibrary.VB6VariantMethods.Empty6, rsData.Fields("acumCargo").Value)))
                Else
                    ' acumCargo itself is left untouched here, so it keeps the default of the
                    ' eSocial object created for this row.
                    eSocial.evtAltContratual.altContratual.vinculo.infoContrato.acumCargoSpecified = False
                End If

                ' A null CodCateg is sent here as "0". The later branches re-read the column
                ' rather than this string, and their tests require a non-null value. So a null
                ' category takes the localTempDom branch like "104" and "106", and gets neither
                ' qtdHrsSem nor horNoturno.
                eSocial.evtAltContratual.altContratual.vinculo.infoContrato.codCateg = CStr(If(IsDBNull(rsData.Fields("CodCateg").Value), 0, rsData.Fields("CodCateg").Value))

129000:             eSocial.evtAltContratual.altContratual.vinculo.infoContrato.remuneracao.vrSalFx = CDbl(If(IsDBNull(rsData.Fields("vlrSalFixo").Value), 0, ESO_Valida_Valor(rsData.Fields("vlrSalFixo").Value, 2)))
130000:             eSocial.evtAltContratual.altContratual.vinculo.infoContrato.remuneracao.undSalFixo = CShort(If(IsDBNull(rsData.Fields("unidSalFixo").Value), 0, rsData.Fields("unidSalFixo").Value))
131000:             eSocial.evtAltContratual.altContratual.vinculo.infoContrato.remuneracao.dscSalVar = CStr(If(IsDBNull(rsData.Fields("descSalVariavel").Value), VBLibrary.VB6VariantMethods.Empty6, If(rsData.Fields("descSalVariavel").Value = "", VBLibrary.VB6VariantMethods.Empty6, rsData.Fields("descSalVariavel").Value)))

                'infoContrato/duracao
133000:             eSocial.evtAltContratual.altContratual.vinculo.infoContrato.duracao.tpContr = CShort(If(IsDBNull(rsData.Fields("TpContrato").Value), 0, rsData.Fields("TpContrato").Value))

135000:             If Not IsDBNull(rsData.Fields("TpContrato").Value) AndAlso rsData.Fields("TpContrato").Value = 2 Then
136000:                 eSocial.evtAltContratual.altContratual.vinculo.infoContrato.duracao.dtTermSpecified = True
137000:                 eSocial.evtAltContratual.altContratual.vinculo.infoContrato.duracao.dtTerm = CDate(If(IsDBNull(rsData.Fields("dtTermino").Value), VBLibrary.VB6VariantMethods.Empty6, ESO_Valida_Data(rsData.Fields("dtTermino").Value)))
138000:             Else
139000:                 eSocial.evtAltContratual.altContratual.vinculo.infoContrato.duracao.dtTermSpecified = False
140000:             End If

142000:             eSocial.evtAltContratual.altContratual.vinculo.infoContrato.duracao.objDet = CStr(If(IsDBNull(rsData.Fields("objDet").Value), VBLibrary.VB6VariantMethods.Empty6, If(rsData.Fields("objDet").Value = "", VBLibrary.VB6VariantMethods.Empty6, rsData.Fields("objDet").Value)))

                'infoContrato/localTrabalho/localTrabDom
144000:             If Not IsDBNull(rsData.Fields("codCateg").Value) AndAlso rsData.Fields("codCateg").Value <> "104" AndAlso rsData.Fields("codCateg").Value <> "106" Then
145000:                 eSocial.evtAltContratual.altContratual.vinculo.infoContrato.localTrabalho.localTempDom = Nothing
146000:                 T_LocalTrab.tpInsc = CShort(If(IsDBNull(rsData.Fields("tpInscricaoLocTrab").Value), 0, rsData.Fields("tpInscricaoLocTrab").Value))
147000:                 T_LocalTrab.nrInsc = CStr(If(IsDBNull(rsData.Fields("nrInscricaoLocTrab").Value), "", rsData.Fields("nrInscricaoLocTrab").Value))
148000:                 T_LocalTrab.descComp = VBLibrary.VB6VariantMethods.Empty6

150000:                 eSocial.evtAltContratual.altContratual.vinculo.infoContrato.localTrabalho.localTrabGeral = T_LocalTrab
151000:             Else
152000:                 eSocial.evtAltContratual.altContratual.vinculo.infoContrato.localTrabalho.localTrabGeral = Nothing
153000:                 endereco.tpLograd = CStr(If(IsDBNull(rsData.Fields("tpLogradLocTrabDom").Value), "", rsData.Fields("tpLogradLocTrabDom").Value))
154000:                 endereco.dscLograd = CStr(If(IsDBNull(rsData.Fields("dscLogradLocTrabDom").Value), "", rsData.Fields("dscLogradLocTrabDom").Value))

156000:                 endereco.nrLograd = CStr(If(Not IsDBNull(rsData.Fields("nrLogradLocTrabDom").Value), If(rsData.Fields("nrLogradLocTrabDom").Value = "", "S/N", rsData.Fields("nrLogradLocTrabDom").Value), "S/N"))

158000:                 endereco.complemento = CStr(If(IsDBNull(rsData.Fields("complementoLocTrabDom").Value), VBLibrary.VB6VariantMethods.Empty6, If(rsData.Fields("complementoLocTrabDom").Value = "", VBLibrary.VB6VariantMethods.Empty6, rsData.Fields("complementoLocTrabDom").Value)))
159000:                 endereco.bairro = CStr(If(IsDBNull(rsData.Fields("bairroLocTrabDom").Value), VBLibrary.VB6VariantMethods.Empty6, If(rsData.Fields("bairroLocTrabDom").Value = "", VBLibrary.VB6VariantMethods.Empty6, rsData.Fields("bairroLocTrabDom").Value)))
160000:                 endereco.cep = CStr(If(IsDBNull(rsData.Fields("cepLocTrabDom").Value), "", rsData.Fields("cepLocTrabDom").Value))
161000:                 endereco.codMunic = CStr(If(IsDBNull(rsData.Fields("codMunicLocTrabDom").Value), 0, rsData.Fields("codMunicLocTrabDom").Value))
162000:                 endereco.uf = CStr(If(IsDBNull(rsData.Fields("ufLocTrabDom").Value), "", CR_f77GetUFeSocial("" & rsData.Fields("ufLocTrabDom").Value)))

164000:                 eSocial.evtAltContratual.altContratual.vinculo.infoContrato.localTrabalho.localTempDom = endereco
165000:             End If

167000:             If Not IsDBNull(rsData.Fields("tpRegimeJor").Value) AndAlso (rsData.Fields("tpRegimeJor").Value = 1 Or rsData.Fields("tpRegimeJor").Value = 2 Or rsData.Fields("tpRegimeJor").Value = 3 Or rsData.Fields("tpRegimeJor").Value = 4) Then

                    'infoContrato/horContratual
169000:                 If Not IsDBNull(rsData.Fields("codCateg").Value) AndAlso rsData.Fields("codCateg").Value <> "111" Then
170000:                     eSocial.evtAltContratual.altContratual.vinculo.infoContrato.horContratual.qtdHrsSemSpecified = True
171000:                     eSocial.evtAltContratual.altContratual.vinculo.infoContrato.horContratual.qtdHrsSem = CDbl(If(IsDBNull(rsData.Fields("qtdHorasTF").Value), 0, ESO_Valida_Valor(rsData.Fields("qtdHorasTF").Value, 2)))
172000:                 Else
173000:                     eSocial.evtAltContratual.altContratual.vinculo.infoContrato.horContratual.qtdHrsSemSpecified = False
174000:                     eSocial.evtAltContratual.altContratual.vinculo.infoContrato.horContratual.qtdHrsSem = VBLibrary.VB6VariantMethods.Empty6
175000:                 End If

177000:                 eSocial.evtAltContratual.altContratual.vinculo.infoContrato.horContratual.tpJornada = CShort(If(IsDBNull(rsData.Fields("tpJornadaTF").Value), 0, rsData.Fields("tpJornadaTF").Value))
178000:                 eSocial.evtAltContratual.altContratual.vinculo.infoContrato.horContratual.dscJorn = CStr(If(IsDBNull(rsData.Fields("dscTpJornadaTF").Value), VBLibrary.VB6VariantMethods.Empty6, If(rsData.Fields("dscTpJornadaTF").Value = "", VBLibrary.VB6VariantMethods.Empty6, rsData.Fields("dscTpJornadaTF").Value)))
179000:                 eSocial.evtAltContratual.altContratual.vinculo.infoContrato.horContratual.tmpParc = CShort(If(IsDBNull(rsData.Fields("tmpParc").Value), 0, If(Not VBLibrary.VB6Methods.IsNumeric6(rsData.Fields("tmpParc").Value), 0, rsData.Fields("tmpParc").Value)))
180000:                 If Not IsDBNull(rsData.Fields("codCateg").Value) AndAlso rsData.Fields("codCateg").Value <> "111" Then
                        ' Same condition as the qtdHrsSem test above: any category other than
                        ' "111" gets horNoturno with its flag set. A null horNoturno column is
                        ' sent as an empty string.
                        eSocial.evtAltContratual.altContratual.vinculo.infoContrato.horContratual.horNoturnoSpecified = True
                        eSocial.evtAltContratual.altContratual.vinculo.infoContrato.horContratual.horNoturno = CStr(If(IsDBNull(rsData.Fields("horNoturno").Value), "", rsData.Fields("horNoturno").Value))
                    Else
                        ' For category "111" or a null codCateg, only the flag is cleared;
                        ' horNoturno keeps the default of the new object.
                        eSocial.evtAltContratual.altContratual.vinculo.infoContrato.horContratual.horNoturnoSpecified = False
                    End If

                    ' The four dscJorn columns are joined with no separator. For example,
                    ' "08h-12h" and "13h-17h" give "08h-12h13h-17h", so any spacing has to be
                    ' stored in the columns themselves.
                    vsStringTQ = "" & rsData.Fields("dscJorn1").Value & "" & rsData.Fields("dscJorn2").Value & "" & rsData.Fields("dscJorn3").Value & "" & rsData.Fields("dscJorn4").Value

                    ' This overwrites the dscJorn set from dscTpJornadaTF a few lines above. For
                    ' every row with tpRegimeJor 1 to 4, the text sent therefore comes only from
                    ' dscJorn1 to dscJorn4.
                    eSocial.evtAltContratual.altContratual.vinculo.infoContrato.horContratual.dscJorn = vsStringTQ

                End If

                'infoContrato/alvaraJudicial
238000:             If Not IsDBNull(rsData.Fields("nrProcJudAlvJud").Value) AndAlso rsData.Fields("nrProcJudAlvJud").Value <> "" Then
239000:                 eSocial.evtAltContratual.altContratual.vinculo.infoContrato.alvaraJudicial.nrProcJud = CStr(If(IsDBNull(rsData.Fields("nrProcJudAlvJud").Value), VBLibrary.VB6VariantMethods.Empty6, If(rsData.Fields("nrProcJudAlvJud").Value = "", VBLibrary.VB6VariantMethods.Empty6, rsData.Fields("nrProcJudAlvJud").Value)))
240000:             Else
241000:                 eSocial.evtAltContratual.altContratual.vinculo.infoContrato.alvaraJudicial = Nothing
242000:             End If

244000:             'infoContrato/observacoes
245000:             If Not IsDBNull(rsData.Fields("obsContrTrab0").Value) AndAlso rsData.Fields("obsContrTrab0").Value <> "" Then
247000:                 VBLibrary.VB6ArrayMethods.Redim6(observacao, 0, 0)
248000:                 observacao(VBLibrary.VB6ArrayMethods.UBound6(observacao, 1)).observacao = rsData.Fields("obsContrTrab0").Value

250000:                 If Not IsDBNull(rsData.Fields("obsContrTrab1").Value) AndAlso rsData.Fields("obsContrTrab1").Value <> "" Then
251000:                     VBLibrary.VB6ArrayMethods.RedimPreserve6(observacao, 0, VBLibrary.VB6ArrayMethods.UBound6(observacao, 1) + 1)
252000:                     observacao(VBLibrary.VB6ArrayMethods.UBound6(observacao, 1)).observacao = rsData.Fields("obsContrTrab1").Value
253000:                 End If
254000:                 If Not IsDBNull(rsData.Fields("obsContrTrab2").Value) AndAlso rsData.Fields("obsContrTrab2").Value <> "" Then
255000:                     VBLibrary.VB6ArrayMethods.RedimPreserve6(observacao, 0, VBLibrary.VB6ArrayMethods.UBound6(observacao, 1) + 1)
256000:                     observacao(VBLibrary.VB6ArrayMethods.UBound6(observacao, 1)).observacao = rsData.Fields("obsContrTrab2").Value
257000:                 End If
258000:                 If Not IsDBNull(rsData.Fields("obsContrTrab3").Value) AndAlso rsData.Fields("obsContrTrab3").Value <> "" Then
259000:                     VBLibrary.VB6ArrayMethods.RedimPreserve6(observacao, 0, VBLibrary.VB6ArrayMethods.UBound6(observacao, 1) + 1)
260000:                     observacao(VBLibrary.VB6ArrayMethods.UBound6(observacao, 1)).observacao = rsData.Fields("obsContrTrab3").Value
261000:                 End If
262000:                 If Not IsDBNull(rsData.Fields("obsContrTrab4").Value) AndAlso rsData.Fields("obsContrTrab4").Value <> "" Then
263000:                     VBLibrary.VB6ArrayMethods.RedimPreserve6(observacao, 0, VBLibrary.VB6ArrayMethods.UBound6(observacao, 1) + 1)
264000:                     observacao(VBLibrary.VB6ArrayMethods.UBound6(observacao, 1)).observacao = rsData.Fields("obsContrTrab4").Value
265000:                 End If
266000:                 If Not IsDBNull(rsData.Fields("obsContrTrab5").Value) AndAlso rsData.Fields("obsContrTrab5").Value <> "" Then
267000:                     VBLibrary.VB6ArrayMethods.RedimPreserve6(observacao, 0, VBLibrary.VB6ArrayMethods.UBound6(observacao, 1) + 1)
268000:                     observacao(VBLibrary.VB6ArrayMethods.UBound6(observacao, 1)).observacao = rsData.Fields("obsContrTrab5").Value
269000:                 End If
270000:                 If Not IsDBNull(rsData.Fields("obsContrTrab6").Value) AndAlso rsData.Fields("obsContrTrab6").Value <> "" Then
271000:                     VBLibrary.VB6ArrayMethods.RedimPreserve6(observacao, 0, VBLibrary.VB6ArrayMethods.UBound6(observacao, 1) + 1)
272000:                     observacao(VBLibrary.VB6ArrayMethods.UBound6(observacao, 1)).observacao = rsData.Fields("obsContrTrab6").Value
273000:                 End If
274000:                 If Not IsDBNull(rsData.Fields("obsContrTrab7").Value) AndAlso rsData.Fields("obsContrTrab7").Value <> "" Then
275000:                     VBLibrary.VB6ArrayMethods.RedimPreserve6(observacao, 0, VBLibrary.VB6ArrayMethods.UBound6(observacao, 1) + 1)
276000:                     observacao(VBLibrary.VB6ArrayMethods.UBound6(observacao, 1)).observacao = rsData.Fields("obsContrTrab7").Value
277000:                 End If
278000:                 If Not IsDBNull(rsData.Fields("obsContrTrab8").Value) AndAlso rsData.Fields("obsContrTrab8").Value <> "" Then
279000:                     VBLibrary.VB6ArrayMethods.RedimPreserve6(observacao, 0, VBLibrary.VB6ArrayMethods.UBound6(observacao, 1) + 1)
280000:                     observacao(VBLibrary.VB6ArrayMethods.UBound6(observacao, 1)).observacao = rsData.Fields("obsContrTrab8").Value
281000:                 End If
282000:                 If Not IsDBNull(rsData.Fields("obsContrTrab9").Value) AndAlso rsData.Fields("obsContrTrab9").Value <> "" Then
283000:                     VBLibrary.VB6ArrayMethods.RedimPreserve6(observacao, 0, VBLibrary.VB6ArrayMethods.UBound6(observacao, 1) + 1)
284000:                     observacao(VBLibrary.VB6ArrayMethods.UBound6(observacao, 1)).observacao = rsData.Fields("obsContrTrab9").Value
285000:                 End If
286000:                 If Not IsDBNull(rsData.Fields("obsContrTrab10").Value) AndAlso rsData.Fields("obsContrTrab10").Value <> "" Then
287000:                     VBLibrary.VB6ArrayMethods.RedimPreserve6(observacao, 0, VBLibrary.VB6ArrayMethods.UBound6(observacao, 1) + 1)
288000:                     observacao(VBLibrary.VB6ArrayMethods.UBound6(observacao, 1)).observacao = rsData.Fields("obsContrTrab10").Value
289000:                 End If
290000:                 If Not IsDBNull(rsData.Fields("obsContrTrab11").Value) AndAlso rsData.Fields("obsContrTrab11").Value <> "" Then
291000:                     VBLibrary.VB6ArrayMethods.RedimPreserve6(observacao, 0, VBLibrary.VB6ArrayMethods.UBound6(observacao, 1) + 1)
292000:                     observacao(VBLibrary.VB6ArrayMethods.UBound6(observacao, 1)).observacao = rsData.Fields("obsContrTrab11").Value
293000:                 End If
294000:                 If Not IsDBNull(rsData.Fields("obsContrTrab12").Value) AndAlso rsData.Fields("obsContrTrab12").Value <> "" Then
295000:                     VBLibrary.VB6ArrayMethods.RedimPreserve6(observacao, 0, VBLibrary.VB6ArrayMethods.UBound6(observacao, 1) + 1)
296000:                     observacao(VBLibrary.VB6ArrayMethods.UBound6(observacao, 1)).observacao = rsData.Fields("obsContrTrab12").Value
297000:                 End If
298000:                 If Not IsDBNull(rsData.Fields("obsContrTrab13").Value) AndAlso rsData.Fields("obsContrTrab13").Value <> "" Then
299000:                     VBLibrary.VB6ArrayMethods.RedimPreserve6(observacao, 0, VBLibrary.VB6ArrayMethods.UBound6(observacao, 1) + 1)
300000:                     observacao(VBLibrary.VB6ArrayMethods.UBound6(observacao, 1)).observacao = rsData.Fields("obsContrTrab13").Value
301000:                 End If
302000:                 If Not IsDBNull(rsData.Fields("obsContrTrab14").Value) AndAlso rsData.Fields("obsContrTrab14").Value <> "" Then
303000:                     VBLibrary.VB6ArrayMethods.RedimPreserve6(observacao, 0, VBLibrary.VB6ArrayMethods.UBound6(observacao, 1) + 1)
304000:                     observacao(VBLibrary.VB6ArrayMethods.UBound6(observacao, 1)).observacao = rsData.Fields("obsContrTrab14").Value
305000:                 End If
306000:                 If Not IsDBNull(rsData.Fields("obsContrTrab15").Value) AndAlso rsData.Fields("obsContrTrab15").Value <> "" Then
307000:                     VBLibrary.VB6ArrayMethods.RedimPreserve6(observacao, 0, VBLibrary.VB6ArrayMethods.UBound6(observacao, 1) + 1)
308000:                     observacao(VBLibrary.VB6ArrayMethods.UBound6(observacao, 1)).observacao = rsData.Fields("obsContrTrab15").Value
309000:                 End If
310000:                 If Not IsDBNull(rsData.Fields("obsContrTrab16").Value) AndAlso rsData.Fields("obsContrTrab16").Value <> "" Then
311000:                     VBLibrary.VB6ArrayMethods.RedimPreserve6(observacao, 0, VBLibrary.VB6ArrayMethods.UBound6(observacao, 1) + 1)
312000:                     observacao(VBLibrary.VB6ArrayMethods.UBound6(observacao, 1)).observacao = rsData.Fields("obsContrTrab16").Value
313000:                 End If
314000:                 If Not IsDBNull(rsData.Fields("obsContrTrab17").Value) AndAlso rsData.Fields("obsContrTrab17").Value <> "" Then
315000:                     VBLibrary.VB6ArrayMethods.RedimPreserve6(observacao, 0, VBLibrary.VB6ArrayMethods.UBound6(observacao, 1) + 1)
316000:                     observacao(VBLibrary.VB6ArrayMethods.UBound6(observacao, 1)).observacao = rsData.Fields("obsContrTrab17").Value
317000:                 End If
318000:                 If Not IsDBNull(rsData.Fields("obsContrTrab18").Value) AndAlso rsData.Fields("obsContrTrab18").Value <> "" Then
319000:                     VBLibrary.VB6ArrayMethods.RedimPreserve6(observacao, 0, VBLibrary.VB6ArrayMethods.UBound6(observacao, 1) + 1)
320000:                     observacao(VBLibrary.VB6ArrayMethods.UBound6(observacao, 1)).observacao = rsData.Fields("obsContrTrab18").Value
321000:                 End If
322000:                 If Not IsDBNull(rsData.Fields("obsContrTrab19").Value) AndAlso rsData.Fields("obsContrTrab19").Value <> "" Then
323000:                     VBLibrary.VB6ArrayMethods.RedimPreserve6(observacao, 0, VBLibrary.VB6ArrayMethods.UBound6(observacao, 1) + 1)
324000:                     observacao(VBLibrary.VB6ArrayMethods.UBound6(observacao, 1)).observacao = rsData.Fields("obsContrTrab19").Value
325000:                 End If
326000:                 If Not IsDBNull(rsData.Fields("obsContrTrab20").Value) AndAlso rsData.Fields("obsContrTrab20").Value <> "" Then
327000:                     VBLibrary.VB6ArrayMethods.RedimPreserve6(observacao, 0, VBLibrary.VB6ArrayMethods.UBound6(observacao, 1) + 1)
328000:                     observacao(VBLibrary.VB6ArrayMethods.UBound6(observacao, 1)).observacao = rsData.Fields("obsContrTrab20").Value
329000:                 End If

331000:                 If Trim(rsData.Fields("obsContrTrab0").Value) <> "" Then
332000:                     eSocial.evtAltContratual.altContratual.vinculo.infoContrato.observacoes = observacao
333000:                 End If

335000:             End If

                ' An empty array with upper bound -1, so the first UBound6 + 1 below allocates
                ' slot 0. It also drops the previous row's codes, since treiCap is declared
                ' outside the loop.
                VBLibrary.VB6ArrayMethods.Redim6(treiCap, 0, -1)

                ' The two columns are joined without a comma, so a list split across them needs
                ' the comma stored at the join. "A,B," & "C" gives three codes, while "A,B" & "C"
                ' gives "A" and "BC".
                vsStringTreiCap = "" & rsData.Fields("codTreiCap1").Value & "" & rsData.Fields("codTreiCap2").Value

                ' Empty combined text clears treiCap, so no training entries are sent for the row.
                If vsStringTreiCap <> "" Then
                    ' Trim removes only the outer spaces. A space after a comma stays at the start
                    ' of the next code: "A, B" gives "A" and " B".
                    avetor_treiCap = VBLibrary.VB6Methods.Split6(Trim(vsStringTreiCap), ",")
                    ' One slot is added per split piece. Empty pieces from doubled or trailing
                    ' commas also get an entry, e.g. "A,,B" yields three codes, the middle one
                    ' empty.
                    For xct = 0 To VBLibrary.VB6ArrayMethods.UBound6(avetor_treiCap, 1)
                        VBLibrary.VB6ArrayMethods.RedimPreserve6(treiCap, 0, VBLibrary.VB6ArrayMethods.UBound6(treiCap, 1) + 1)
                        treiCap(VBLibrary.VB6ArrayMethods.UBound6(treiCap, 1)).codTreiCap = avetor_treiCap(xct)
                    Next
                    ' Any non-empty text yields at least one piece, so the array assigned here is
                    ' never empty.
                    eSocial.evtAltContratual.altContratual.vinculo.infoContrato.treiCap = treiCap
                Else
                    eSocial.evtAltContratual.altContratual.vinculo.infoContrato.treiCap = Nothing
                End If

343000:             If gCaminhoGeraXMLeSocial = "" Then
344000:                 VBLibrary.VB6Methods.MsgBox6("Informe o parâmetro de empresa nº 4", MsgBoxStyle.Information)
                    ' The folder check sits inside the loop, after the first row's object has been
                    ' built. An empty setting therefore stops the run on the first row, before any
                    ' file or flag is written and without closing the progress window.
                    rsData.Close()
345000:                 Exit Sub
346000:             Else
347000:                 If VBLibrary.VB6Methods.Dir6(gCaminhoGeraXMLeSocial, FileAttribute.Directory) = "" Then MkDir(gCaminhoGeraXMLeSocial)
348000:                 ClsGer.CaminhoArquivo = gCaminhoGeraXMLeSocial
349000:                 iResp = ClsGer.GerarArquivo(HGeraXML_S.ClsGeraXML.hTipoArquivoXSD.S2206, eSocial)
350000:                 If iResp = 0 Then itoProgresso2 = ClsAss.AssinarArquivo(gCaminhoGeraXMLeSocial & "S2206_" & If(IsDBNull(rsData.Fields("idEvento").Value), "", rsData.Fields("idEvento").Value) & ".xml", vSerialCertificado, vCaminhoCertificado) 'Gerou XML, deve assinar
351000:             End If

353000:             oProgresso.CR_iTituloProcesso = "Processando... "
354000:             oProgresso.CR_iTituloJanela = "Gerando Dados para Emissão do XML"
355000:             oProgresso.CR_SetProgresso("Gerando envio do Evento ao Ambiente do eSocial...", CShort(vidxRepete * dLnProgresso))

357000:             If iResp <> 0 Then
358000:                 gerado = False
359000:                 sIDEvento = sIDEvento & " " & rsData.Fields("idEvento").Value & " - HGERA " & iResp
360000:             ElseIf itoProgresso2 <> 0 Then
361000:                 gerado = False
362000:                 sIDEvento = sIDEvento & " " & rsData.Fields("idEvento").Value & " - HASSINA " & itoProgresso2
                Else
41000:                  sSQL = ""
42000:                  sSQL = sSQL & " UPDATE ESO_CAD_TRABALHADOR SET "
43000:                  sSQL = sSQL & " Exportado = $[S] "
44000:                  sSQL = sSQL & " WHERE DataGeracao = @" & Microsoft.VisualBasic.Left(lstLista.Text, 10)
45000:                  sSQL = sSQL & " AND HoraGeracao = $[" & Mid(lstLista.Text, 14, 8) & "]"
46000:                  sSQL = sSQL & " AND CodEmpresa = $[" & CR77LibLogin.HSIS.CodEmpresa & "]"
47000:                  sSQL = sSQL & " AND Evento = $[S-2206]"
48000:                  sSQL = sSQL & " AND idEvento = $[" & rsData.Fields("idEvento").Value & "]"
50000:                  If oSQL.CR_Traduz(sSQL, False) Then
51000:                      CR77LibLogin.HSIS.BDConexao.Execute(oSQL.CR_SQLGerado)
52000:                  Else
53000:                      iResp = oErr.CR_ExibeErros(1019, oSQL.CR_MsgErro & vbCrLf & oSQL.CR_SQLGerado, CRErro80.crTipoMsgOp.crErro, "Método: MontaSet", 0)
                        ' Reached when the per-row UPDATE cannot be translated. The recordset is
                        ' closed and the run ends without the final message, while rows flagged
                        ' earlier in the loop keep their 'S'.
                        rsData.Close()
54000:                      Exit Sub
55000:                  End If
363000:             End If

365000:             rsData.MoveNext()

367000:         End While

369000:     End If

371000:     oProgresso.CR_SetProgresso("Gerando envio do Evento ao Ambiente do eSocial...", 100)
372000:     oProgresso.CR_Termina()
373000:     VBLibrary.VB6Methods.DoEvents6()

375000:     If gerado Then
376000:         VBLibrary.VB6Methods.MsgBox6("Arquivos XML gerados com sucesso em " & gCaminhoGeraXMLeSocial & " ", MsgBoxStyle.Information)
377000:         oModObj.CR_f77CtrGerEventoSet("S-2206")
378000:     Else
379000:         VBLibrary.VB6Methods.MsgBox6("ATENÇÃO - Não houve geração de arquivos XML!" & sIDEvento, MsgBoxStyle.Exclamation)
380000:     End If

        ' Reached after the loop and the final message. An empty batch also ends here, after
        ' showing the warning with an empty sIDEvento.
        rsData.Close()
382000:     rsData = Nothing
383000:
385000:     Exit Sub

' Handler for the On Error above. Erl() reports the nearest preceding numeric label, so an error
' in an unlabelled line, such as the tpRegJor assignment, is reported as 92000.
ERRO:
        iResp = oErr.CR_ExibeErros(Err.Number, Err.Description, CRErro80.crTipoMsgOp.crErro, "Exportação XML ambiente eSocial Lin.: " & Erl(), 0)
        ' rsData is still Nothing when the error comes before the SELECT runs, for instance inside
        ' ESO_ContaReg. That is why it is tested before its State is read.
        If Not rsData Is Nothing AndAlso rsData.State <> ADODB.ObjectStateEnum.adStateClosed Then rsData.Close()
        ' Leaving here skips CR_f77CtrGerEventoSet and the success or warning message, even if
        ' some rows were already flagged.
        Exit Sub
        Resume

    End Sub

End Class
