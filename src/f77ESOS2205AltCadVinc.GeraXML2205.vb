' Exports the pending S-2205 events (changes to a worker's registration data) in
' ESO_CAD_TRABALHADOR as signed XML files, one file per event. pGeraXML2205 checks the user's
' execute privilege and reads the responsible branch and an export-filter parameter. It counts the
' batch selected in lstLista to size the progress steps, then walks the batch rows. Each row is
' mapped into a new eSocial object, and its dependents are read from ESO_CAD_TRABALHADOR_DEP. The
' address goes in as a foreign address when paisResidenciaEndExt is filled, and as a Brazilian one
' otherwise. The object goes to the HGeraXML_S generator and the written file is signed with
' HAssinaXML. A row is marked Exportado = S only when both return zero, and the final message
' lists each failing idEvento with the component and its code.
Imports VBLibrary

Partial Class f77ESOS2205AltCadVinc
    Inherits VBLibrary.VB6Form

    ''' <summary>
    ''' The batch key comes from lstLista.Text: the first 10 characters give the date, and the 8
    ''' characters from position 14 give the time. The count, the SELECT and the UPDATE all use the
    ''' same slices, so they address the same batch.
    ''' </summary>
    Private Sub pGeraXML2205()
        ' Any runtime error jumps to TrataErro and ends the whole run, including database errors
        ' and a failing MkDir. Each UPDATE runs as soon as its row succeeds, so rows already
        ' marked Exportado keep that mark when a later row fails.
        On Error GoTo TrataErro

        ' One signer serves every row. It is called only after the generator returned 0 for that
        ' row.
        Dim oAssinaXML As New HAssinaXML.ClsAssinaXML
        ' One generator serves every row. CaminhoArquivo is set before each GerarArquivo call, so
        ' it always points at the configured XML folder.
        Dim oGeraXML_S As New HGeraXML_S.ClsGeraXML
        ' A new eSocial object is created at the top of each row. Because of that, fields filled
        ' for one worker, such as dependente or contato, do not carry over to the next.
        Dim ens_S2205 As HGeraXML_S.ns_evtAltCadastral.eSocial

        ' RS holds the batch rows. RS2 is re-queried for every RS row and holds only that worker's
        ' dependents, ordered by NroDependente.
        Dim RS As ADODB.Recordset, RS2 As ADODB.Recordset

        Dim vSQL As String = ""

        ' intCont_S2205 counts processed rows for the progress bar. intErro receives the
        ' generator's return code, or the result of the error dialog when a SQL translation fails.
        ' intErroAssinatura holds the signer's return code.
        Dim intCont_S2205 As Short, intErro As Short, intErroAssinatura As Short

        ' This is the progress percentage added per row, equal to 100 divided by the record count.
        Dim dblVlrPro_S2205 As Double

        ' bMsgOK becomes True once the batch has at least one row and turns False on the first
        ' failing row. When the query returns nothing it stays False, so the "no files generated"
        ' message is shown.
        Dim bMsgOK As Boolean

        ' The address objects are created once and refilled for every row. Whichever branch runs
        ' is the one attached as endereco.Item of that row's event.
        Dim oS2205_Brasil As New HGeraXML_S.ns_evtAltCadastral.T_endereco_brasil
        Dim oS2205_Ext As New HGeraXML_S.ns_evtAltCadastral.T_endereco_exterior

        ' For each worker with dependents, Redim6(..., 0, -1) resets this to an empty array, and
        ' each dependent row then grows it by one. The array is assigned to the event only when at
        ' least one dependent row exists.
        Dim mDependente() As HGeraXML_S.ns_evtAltCadastral.EvtAltCadastralAlteracaoDadosTrabalhadorDependente

        ' This text accumulates entries of the form " idEvento - HGERA n" or " idEvento - HASSINA
        ' n". It is appended to the failure message shown at the end.
        Dim lMsgErro As String = ""
        ' This is the number of batch records reported by ESO_ContaReg, using the same date, time,
        ' company and filter value as the SELECT.
        Dim intQtdReg_S2205 As Integer
        ' This holds the content of branch parameter 630, or "0" when that parameter could not be
        ' read. The value "1" restricts the SELECT to rows not yet exported.
        Dim xExpWS As String = ""
        ' -----------------------------------------------------

1000:   If Not CR77Lib.CR_f76ChecaUsrPriv(lsUsrPrivInd, CRSegMgr80.crEnumPrivilegios.crPrvExec, 0) Then
2000:       Exit Sub
3000:   End If

5000:   iFilialResp = CShort(Val(CR77Lib.oModObj.CR_f77GetParamEmpESocial(CR77LibLogin.HSIS.CodEmpresa, 1)))

6000:   oParFil.FilCodEmpresa = CR77LibLogin.HSIS.CodEmpresa
7000:   oParFil.FilNroFilial = iFilialResp
8000:   oParFil.FilNroSequencial = 630
9000:   oParFil.MontaSet()

10000:  If oParFil.Retorno = 0 Then
11000:      xExpWS = oParFil.FilConteudoParam
12000:  Else
13000:      xExpWS = "0"
14000:  End If

16000:  intQtdReg_S2205 = CR77Lib.ESO_ContaReg(Microsoft.VisualBasic.Left(lstLista.Text, 10), Microsoft.VisualBasic.Mid(lstLista.Text, 14, 8), CR77LibLogin.HSIS.CodEmpresa,
                                               "ESO_CAD_TRABALHADOR", xExpWS)

18000:  If intQtdReg_S2205 <> Nothing Then ' IDENTIFICAÇÃO DOS MATRICULADOS COM 2205
            ' This runs only for a non-zero count, because comparing an Integer with Nothing
            ' compares it with 0. For example, 4 records give 25 per row, so the third row sets
            ' the bar to 75. With a zero count the step stays 0.
            dblVlrPro_S2205 = 100 / intQtdReg_S2205
        End If

20000:  vSQL = ""

21000:  vSQL = vSQL & " SELECT * FROM ESO_CAD_TRABALHADOR "
22000:  vSQL = vSQL & " WHERE DataGeracao = @" & Microsoft.VisualBasic.Left(lstLista.Text, 10)
23000:  vSQL = vSQL & " AND HoraGeracao = $[" & Microsoft.VisualBasic.Mid(lstLista.Text, 14, 8) & "]"
24000:  vSQL = vSQL & " AND CodEmpresa = $[" & CR77LibLogin.HSIS.CodEmpresa & "]"
25000:  vSQL = vSQL & " AND Evento = $[S-2205]"

26000:  If xExpWS = "1" Then
            ' Without this clause, every S-2205 row of the batch is regenerated, including rows
            ' already marked S.
            vSQL &= " AND (Exportado Is Null OR Exportado <> $[S]) "
        End If

28000:  If oSQL.CR_Traduz(vSQL, False) Then
29000:      RS = HSIS.BDConexao.Execute(oSQL.CR_SQLGerado, , 0)
30000:  Else
31000:      intErro = oErr.CR_ExibeErros(1019, oSQL.CR_MsgErro & vbNewLine & oSQL.CR_SQLGerado, vbCritical, "Método: MontaSet", 0)
32000:      Exit Sub
33000:  End If

34000:  If Not RS.EOF Then
36000:      bMsgOK = True

37000:      intCont_S2205 = 0

39000:      Do Until RS.EOF

58000:          ens_S2205 = New HGeraXML_S.ns_evtAltCadastral.eSocial

60000:          intCont_S2205 += CShort(1)

61000:          ens_S2205.evtAltCadastral.Id = If(IsDBNull(RS.Fields("idEvento").Value), "", RS.Fields("idEvento").Value)

62000:          ens_S2205.evtAltCadastral.ideEvento.indRetif = If(IsDBNull(RS.Fields("indRetificacao").Value), 0, RS.Fields("indRetificacao").Value)
63000:          If Not IsDBNull(RS.Fields("indRetificacao").Value) AndAlso RS.Fields("indRetificacao").Value = 2 Then
64000:              ens_S2205.evtAltCadastral.ideEvento.nrRecibo = If(IsDBNull(RS.Fields("nrRecibo").Value), "", RS.Fields("nrRecibo").Value)
65000:          Else
66000:              ens_S2205.evtAltCadastral.ideEvento.nrRecibo = VB6VariantMethods.Empty6
67000:          End If
68000:          ens_S2205.evtAltCadastral.ideEvento.tpAmb = If(IsDBNull(RS.Fields("tpAmb").Value), 0, RS.Fields("tpAmb").Value)
69000:          ens_S2205.evtAltCadastral.ideEvento.procEmi = If(IsDBNull(RS.Fields("procEmi").Value), 0, RS.Fields("procEmi").Value)
70000:          ens_S2205.evtAltCadastral.ideEvento.verProc = If(IsDBNull(RS.Fields("verProc").Value), "", RS.Fields("verProc").Value)

71000:          ens_S2205.evtAltCadastral.ideEmpregador.tpInsc = If(IsDBNull(RS.Fields("tpInscricao").Value), 0, RS.Fields("tpInscricao").Value)
72000:          ens_S2205.evtAltCadastral.ideEmpregador.nrInsc = If(IsDBNull(RS.Fields("nrInscricao").Value), "", RS.Fields("nrInscricao").Value)

73000:          ens_S2205.evtAltCadastral.ideTrabalhador.cpfTrab = If(IsDBNull(RS.Fields("cpfTrab").Value), "", RS.Fields("cpfTrab").Value)

74000:          ens_S2205.evtAltCadastral.alteracao.dtAlteracao = If(IsDBNull(RS.Fields("dtAlteracao").Value), VB6VariantMethods.Empty6, ESO_Valida_Data(RS.Fields("dtAlteracao").Value))

75000:          ens_S2205.evtAltCadastral.alteracao.dadosTrabalhador.nmTrab = If(IsDBNull(RS.Fields("nomeTrab").Value), "", RS.Fields("nomeTrab").Value)

77000:          ens_S2205.evtAltCadastral.alteracao.dadosTrabalhador.sexo = If(IsDBNull(RS.Fields("Sexo").Value), "", RS.Fields("Sexo").Value)
78000:          ens_S2205.evtAltCadastral.alteracao.dadosTrabalhador.racaCor = If(IsDBNull(RS.Fields("RacaCor").Value), 0, RS.Fields("RacaCor").Value)
91000:          If Not IsDBNull(RS.Fields("EstadoCivil").Value) AndAlso RS.Fields("EstadoCivil").Value <> 0 Then
                    ' This flag goes with estCiv below. It is True only when EstadoCivil is
                    ' present and non-zero.
                    ens_S2205.evtAltCadastral.alteracao.dadosTrabalhador.estCivSpecified = True
                Else
                    ' A null or zero EstadoCivil leaves the flag False. The value assigned next is
                    ' then Empty6.
                    ens_S2205.evtAltCadastral.alteracao.dadosTrabalhador.estCivSpecified = False
                End If
                ' Both null and 0 map to Empty6, so a 0 is never sent as a marital status.
                ens_S2205.evtAltCadastral.alteracao.dadosTrabalhador.estCiv = If(IsDBNull(RS.Fields("EstadoCivil").Value), VB6VariantMethods.Empty6, If(RS.Fields("EstadoCivil").Value = 0, VB6VariantMethods.Empty6, RS.Fields("EstadoCivil").Value))
                ' esocial -->> nível de Instrução só aceita o dígito 0 antes do número de Instrução: Ex: 01, 02 ...
                ens_S2205.evtAltCadastral.alteracao.dadosTrabalhador.grauInstr = If(IsDBNull(RS.Fields("grauInstrucao").Value), "", Microsoft.VisualBasic.Right("0" & RS.Fields("grauInstrucao").Value, 2))
                ' A null or empty social name becomes Empty6 rather than an empty string, so the
                ' optional name stays unset.
                ens_S2205.evtAltCadastral.alteracao.dadosTrabalhador.nmSoc = If(IsDBNull(RS.Fields("nomeSoc").Value), VB6VariantMethods.Empty6, If(RS.Fields("nomeSoc").Value = "", VB6VariantMethods.Empty6, RS.Fields("nomeSoc").Value))


                ' A null nationality becomes an empty string, not Empty6. Unlike nmSoc, this field
                ' is always assigned a string.
                ens_S2205.evtAltCadastral.alteracao.dadosTrabalhador.paisNac = If(IsDBNull(RS.Fields("paisNacionalidade").Value), "", RS.Fields("paisNacionalidade").Value)

                ' FIEL DA BALANÇA - ENDEREÇO BRASIL ####################################
168000:         If Not IsDBNull(RS.Fields("paisResidenciaEndExt").Value) AndAlso RS.Fields("paisResidenciaEndExt").Value <> "" Then
169000:             oS2205_Ext.paisResid = If(IsDBNull(RS.Fields("paisResidenciaEndExt").Value), "", RS.Fields("paisResidenciaEndExt").Value)
170000:             oS2205_Ext.dscLograd = If(IsDBNull(RS.Fields("descLogradouroEndExt").Value), "", RS.Fields("descLogradouroEndExt").Value)
173000:             oS2205_Ext.nrLograd = If(IsDBNull(RS.Fields("nrLogradouroEndExt").Value), "S/N", If(RS.Fields("nrLogradouroEndExt").Value = "", "S/N", RS.Fields("nrLogradouroEndExt").Value))
175000:             oS2205_Ext.complemento = If(IsDBNull(RS.Fields("complementoEndExt").Value), VB6VariantMethods.Empty6, If(RS.Fields("complementoEndExt").Value = "", VB6VariantMethods.Empty6, RS.Fields("complementoEndExt").Value))
176000:             oS2205_Ext.bairro = If(IsDBNull(RS.Fields("bairroEndExt").Value), VB6VariantMethods.Empty6, If(RS.Fields("bairroEndExt").Value = "", VB6VariantMethods.Empty6, RS.Fields("bairroEndExt").Value))
177000:             oS2205_Ext.nmCid = If(IsDBNull(RS.Fields("nomeCidadeEndExt").Value), 0, RS.Fields("nomeCidadeEndExt").Value)
178000:             oS2205_Ext.codPostal = If(IsDBNull(RS.Fields("codPostalEndExt").Value), VB6VariantMethods.Empty6, If(RS.Fields("codPostalEndExt").Value = "", VB6VariantMethods.Empty6, RS.Fields("codPostalEndExt").Value))

179000:             ens_S2205.evtAltCadastral.alteracao.dadosTrabalhador.endereco.Item = oS2205_Ext
180000:         Else
181000:             oS2205_Brasil.tpLograd = If(IsDBNull(RS.Fields("tpLogradouroEndBR").Value), "", RS.Fields("tpLogradouroEndBR").Value)
182000:             oS2205_Brasil.dscLograd = If(IsDBNull(RS.Fields("descLogradouroEndBR").Value), "", RS.Fields("descLogradouroEndBR").Value)
184000:             oS2205_Brasil.nrLograd = If(IsDBNull(RS.Fields("nrLogradouroEndBR").Value), "S/N", If(RS.Fields("nrLogradouroEndBR").Value = "", "S/N", RS.Fields("nrLogradouroEndBR").Value))
187000:             oS2205_Brasil.complemento = If(IsDBNull(RS.Fields("complementoEndBR").Value), VB6VariantMethods.Empty6, If(RS.Fields("complementoEndBR").Value = "", VB6VariantMethods.Empty6, RS.Fields("complementoEndBR").Value))
188000:             oS2205_Brasil.bairro = If(IsDBNull(RS.Fields("bairroEndBR").Value), VB6VariantMethods.Empty6, If(RS.Fields("bairroEndBR").Value = "", VB6VariantMethods.Empty6, RS.Fields("bairroEndBR").Value))
189000:             oS2205_Brasil.cep = If(IsDBNull(RS.Fields("cepEndBR").Value), "", RS.Fields("cepEndBR").Value)
190000:             oS2205_Brasil.codMunic = If(IsDBNull(RS.Fields("codMunicipioEndBR").Value), "", RS.Fields("codMunicipioEndBR").Value)
191000:             oS2205_Brasil.uf = If(IsDBNull(RS.Fields("ufEndBR").Value), "", CR77Lib.CR_f77GetUFeSocial("" & RS.Fields("ufEndBR").Value))

192000:             ens_S2205.evtAltCadastral.alteracao.dadosTrabalhador.endereco.Item = oS2205_Brasil
193000:         End If

                ' FIEL DA BALANÇA - INFORMAÇÕES TRABALHADOR ESTRANGEIRO #####################
195000:         If Not IsDBNull(RS.Fields("classTrabEstrang").Value) AndAlso RS.Fields("classTrabEstrang").Value <> 0 Then
                    ' This block is reached only when classTrabEstrang is present and non-zero.
                    ' The Specified flag is set True only for a present, non-zero tmpResid.
                    If Not IsDBNull(RS.Fields("tmpResid").Value) AndAlso RS.Fields("tmpResid").Value <> 0 Then
                        ' This pairs with the tmpResid assignment below, which copies the actual
                        ' value.
                        ens_S2205.evtAltCadastral.alteracao.dadosTrabalhador.trabImig.tmpResidSpecified = True
                    Else
                        ' Null or 0 leaves the flag False. tmpResid is still assigned, as 0 when
                        ' null.
                        ens_S2205.evtAltCadastral.alteracao.dadosTrabalhador.trabImig.tmpResidSpecified = False
                    End If
                    ' A null tmpResid becomes 0, which matches the False flag set just above.
                    ens_S2205.evtAltCadastral.alteracao.dadosTrabalhador.trabImig.tmpResid = If(IsDBNull(RS.Fields("tmpResid").Value), 0, RS.Fields("tmpResid").Value)
                    ' condIng takes the same classTrabEstrang value that selected this branch. The
                    ' enclosing test has already excluded null, so the fallback to 0 does not
                    ' apply here.
                    ens_S2205.evtAltCadastral.alteracao.dadosTrabalhador.trabImig.condIng = If(IsDBNull(RS.Fields("classTrabEstrang").Value), 0, RS.Fields("classTrabEstrang").Value)
                Else
                    ' When classTrabEstrang is null or 0, the whole immigrant group is removed
                    ' from this row's event.
                    ens_S2205.evtAltCadastral.alteracao.dadosTrabalhador.trabImig = Nothing
                End If


207000:         ens_S2205.evtAltCadastral.alteracao.dadosTrabalhador.infoDeficiencia.defFisica = If(RS.Fields("defMotoraInfoDefic").Value = "S", "S", "N")
208000:         ens_S2205.evtAltCadastral.alteracao.dadosTrabalhador.infoDeficiencia.defVisual = If(RS.Fields("defVisualInfoDefic").Value = "S", "S", "N")
209000:         ens_S2205.evtAltCadastral.alteracao.dadosTrabalhador.infoDeficiencia.defAuditiva = If(RS.Fields("defAuditivaInfoDefic").Value = "S", "S", "N")
210000:         ens_S2205.evtAltCadastral.alteracao.dadosTrabalhador.infoDeficiencia.defMental = If(RS.Fields("defMentalInfoDefic").Value = "S", "S", "N")
211000:         ens_S2205.evtAltCadastral.alteracao.dadosTrabalhador.infoDeficiencia.defIntelectual = If(RS.Fields("defIntelectualInfoDefic").Value = "S", "S", "N")
212000:         ens_S2205.evtAltCadastral.alteracao.dadosTrabalhador.infoDeficiencia.reabReadap = If(RS.Fields("reabilitacaoInfoDefic").Value = "S", "S", "N")

213000:         If Not IsDBNull(RS.Fields("infoCota").Value) AndAlso RS.Fields("infoCota").Value <> "" Then
                    ' infoCota is filled only when the column holds a non-empty value.
                    ens_S2205.evtAltCadastral.alteracao.dadosTrabalhador.infoDeficiencia.infoCotaSpecified = True
                    ' Only "S" becomes "S", and every other non-empty value becomes "N". For
                    ' example, "X" gives "N".
                    ens_S2205.evtAltCadastral.alteracao.dadosTrabalhador.infoDeficiencia.infoCota = If(RS.Fields("infoCota").Value = "S", "S", "N")
                Else
                    ' A null or empty infoCota clears both the flag and the value. The event then
                    ' carries no quota answer at all, rather than "N".
                    ens_S2205.evtAltCadastral.alteracao.dadosTrabalhador.infoDeficiencia.infoCotaSpecified = False
                    ens_S2205.evtAltCadastral.alteracao.dadosTrabalhador.infoDeficiencia.infoCota = Nothing
                End If

214000:         ens_S2205.evtAltCadastral.alteracao.dadosTrabalhador.infoDeficiencia.observacao = If(IsDBNull(RS.Fields("ObservacaoInfoDefic").Value), VB6VariantMethods.Empty6, If(RS.Fields("ObservacaoInfoDefic").Value = "", VB6VariantMethods.Empty6, RS.Fields("ObservacaoInfoDefic").Value))

                ' FIEL DA BALANÇA - DADOS DO(S) DEPENDENTE(S)

216000:         vSQL = ""

217000:         vSQL = vSQL & " SELECT * FROM ESO_CAD_TRABALHADOR_DEP "
218000:         vSQL &= " WHERE DataGeracao = @" & RS.Fields("DataGeracao").Value
219000:         vSQL &= " AND HoraGeracao = $[" & RS.Fields("HoraGeracao").Value & "]"
220000:         vSQL &= " AND CodEmpresa = $[" & RS.Fields("CodEmpresa").Value & "]"
221000:         vSQL &= " AND chvIdentificacao = $[" & RS.Fields("chvIdentificacao").Value & "]"
222000:         vSQL &= " ORDER BY NroDependente ASC "

224000:         If oSQL.CR_Traduz(vSQL, False) Then
225000:             RS2 = HSIS.BDConexao.Execute(oSQL.CR_SQLGerado, , 0)
226000:         Else
227000:             intErro = oErr.CR_ExibeErros(1019, oSQL.CR_MsgErro & vbNewLine & oSQL.CR_SQLGerado, vbCritical, "Método: MontaSet", 0)
228000:             Exit Sub
229000:         End If

231000:         If Not RS2.EOF Then
232000:             VB6ArrayMethods.Redim6(mDependente, 0, -1) ' GERADO PARA GARANTIR RECEBIMENTO DE UM ARRAY REDIM

233000:             Do While Not RS2.EOF
234000:                 VB6ArrayMethods.RedimPreserve6(mDependente, 0, VB6ArrayMethods.UBound6(mDependente, 1) + 1) '--- Redimensiona array conforme quantidade de eventos

235000:                 mDependente(VB6ArrayMethods.UBound6(mDependente, 1)).tpDep = If(IsDBNull(RS2.Fields("tpDep").Value), "", RS2.Fields("tpDep").Value)
236000:                 mDependente(VB6ArrayMethods.UBound6(mDependente, 1)).nmDep = If(IsDBNull(RS2.Fields("nomeDep").Value), "", RS2.Fields("nomeDep").Value)
237000:                 mDependente(VB6ArrayMethods.UBound6(mDependente, 1)).dtNascto = If(IsDBNull(RS2.Fields("dtNascto").Value), VB6VariantMethods.Empty6, ESO_Valida_Data(RS2.Fields("dtNascto").Value))
238000:                 mDependente(VB6ArrayMethods.UBound6(mDependente, 1)).cpfDep = If(IsDBNull(RS2.Fields("cpfDep").Value), VB6VariantMethods.Empty6, If(RS2.Fields("cpfDep").Value = "", VB6VariantMethods.Empty6, RS2.Fields("cpfDep").Value))

239000:                 mDependente(VB6ArrayMethods.UBound6(mDependente, 1)).sexoDep = If(IsDBNull(RS2.Fields("SexoDep").Value), "", RS2.Fields("SexoDep").Value)

                        ' Only a stored "S" gives "S". Any other value gives "N", so depIRRF,
                        ' depSF and incTrab are always answered for each dependent.
                        mDependente(VB6ArrayMethods.UBound6(mDependente, 1)).depIRRF = If(RS2.Fields("depIRRF").Value = "S", "S", "N")
240000:                 mDependente(VB6ArrayMethods.UBound6(mDependente, 1)).depSF = If(RS2.Fields("depSF").Value = "S", "S", "N")
242000:                 mDependente(VB6ArrayMethods.UBound6(mDependente, 1)).incTrab = If(RS2.Fields("incTrab").Value = "S", "S", "N")

243000:                 RS2.MoveNext()
244000:             Loop

245000:             ens_S2205.evtAltCadastral.alteracao.dadosTrabalhador.dependente = mDependente

246000:         End If

                ' FIEL DA BALANÇA - CONTATOS ####################################
248000:
255000:         If Not IsDBNull(RS.Fields("fonePrincipalContato").Value) AndAlso RS.Fields("fonePrincipalContato").Value <> "" OrElse Not IsDBNull(RS.Fields("foneAlternativoContato").Value) AndAlso RS.Fields("foneAlternativoContato").Value <> "" OrElse Not IsDBNull(RS.Fields("emaiPrincipalContato").Value) AndAlso RS.Fields("emaiPrincipalContato").Value <> "" OrElse Not IsDBNull(RS.Fields("emaiAlternativoContato").Value) AndAlso RS.Fields("emaiAlternativoContato").Value <> "" Then
256000:             ens_S2205.evtAltCadastral.alteracao.dadosTrabalhador.contato.fonePrinc = If(IsDBNull(RS.Fields("fonePrincipalContato").Value), VB6VariantMethods.Empty6, If(RS.Fields("fonePrincipalContato").Value = "", VB6VariantMethods.Empty6, CR77Lib.ESO_Valida_Fone("" & RS.Fields("fonePrincipalContato").Value)))
257000:             ens_S2205.evtAltCadastral.alteracao.dadosTrabalhador.contato.emailPrinc = If(IsDBNull(RS.Fields("emaiPrincipalContato").Value), VB6VariantMethods.Empty6, If(RS.Fields("emaiPrincipalContato").Value = "", VB6VariantMethods.Empty6, RS.Fields("emaiPrincipalContato").Value))
259000:         Else
261000:             ens_S2205.evtAltCadastral.alteracao.dadosTrabalhador.contato = Nothing
262000:         End If

                ' ------------------------------------------------

                ' ETAPA 2)
                ' AÇÃO: GERAÇÃO DO ARQUIVO XML
                ' AÇÃO: ASSINATURA DO ARQUIVO XML

264000:         If gCaminhoGeraXMLeSocial = "" Then
265000:             VB6Methods.MsgBox6("Informe o parâmetro de empresa nº 4", MsgBoxStyle.Information, Nothing)
266000:             Exit Sub
267000:         Else
268000:             If VB6Methods.Dir6(gCaminhoGeraXMLeSocial, FileAttribute.Directory) = "" Then
                        ' The folder is created only when Dir6 with the Directory attribute finds
                        ' nothing. The signing call builds its file name by plain concatenation
                        ' with this same folder value, followed by "S2205_", the idEvento and
                        ' ".xml".
                        MkDir(gCaminhoGeraXMLeSocial)
                    End If
269000:             oGeraXML_S.CaminhoArquivo = gCaminhoGeraXMLeSocial

                    'CHAMADA DO HGERA_S PARA GERAR O XML===================================
270000:             intErro = oGeraXML_S.GerarArquivo(HGeraXML_S.ClsGeraXML.hTipoArquivoXSD.S2205, ens_S2205)

271000:             If intErro = 0 Then
                        'CHAMADA DO HASSINA PARA ASSINAR O XML===================================
                        intErroAssinatura = oAssinaXML.AssinarArquivo(gCaminhoGeraXMLeSocial & "S2205_" & If(IsDBNull(RS.Fields("idEvento").Value), "", RS.Fields("idEvento").Value) & ".xml", vSerialCertificado, vCaminhoCertificado)
                    End If
272000:         End If

                ' ATENÇÃO AVANÇO NOS PROCESSOS DE ADIÇÃO
274000:         CR77Lib.oProgresso.CR_iTituloProcesso = "Processando... "
275000:         CR77Lib.oProgresso.CR_iTituloJanela = "Gerando Dados para Emissão do XML"
276000:         CR77Lib.oProgresso.CR_SetProgresso("Gerando envio do Evento ao Ambiente do eSocial...", intCont_S2205 * dblVlrPro_S2205)
                ' ---------------------------------------------

278000:         If intErro <> 0 Then
                    ' ERRO GERAÇÃO XML EVENTO
279000:             bMsgOK = False
280000:             lMsgErro &= " " & RS.Fields("idEvento").Value & " - HGERA " & intErro
281000:         ElseIf intErroAssinatura <> 0 Then
                    ' ERRO ASSINATURA  XML EVENTO
282000:             bMsgOK = False
283000:             lMsgErro &= " " & RS.Fields("idEvento").Value & " - HASSINA " & intErroAssinatura
                Else
                    ' ATUALIZAÇÃO DA TABELA ESO_CAD_TRABALHADOR PARA "EXPORTAÇÃO"
41000:              vSQL = ""

42000:              vSQL = vSQL & " UPDATE ESO_CAD_TRABALHADOR SET "
43000:              vSQL = vSQL & " Exportado = $[S] "
44000:              vSQL = vSQL & " WHERE DataGeracao = @" & Microsoft.VisualBasic.Left(lstLista.Text, 10)
45000:              vSQL = vSQL & " AND HoraGeracao = $[" & Microsoft.VisualBasic.Mid(lstLista.Text, 14, 8) & "]"
46000:              vSQL = vSQL & " AND CodEmpresa = $[" & CR77LibLogin.HSIS.CodEmpresa & "]"
47000:              vSQL = vSQL & " AND Evento = $[S-2205]"
48000:              vSQL &= " AND idEvento = $[" & RS.Fields("idEvento").Value & "]"

50000:              If oSQL.CR_Traduz(vSQL, False) Then
51000:                  HSIS.BDConexao.Execute(oSQL.CR_SQLGerado, , -1)
52000:              Else
53000:                  intErro = oErr.CR_ExibeErros(1019, oSQL.CR_MsgErro & vbNewLine & oSQL.CR_SQLGerado, vbCritical, "Método: MontaSet", 0)
54000:                  Exit Sub
55000:              End If
284000:         End If

286000:         RS.MoveNext()
288000:     Loop
290000: End If

        ' ATENÇÃO AVANÇO NOS PROCESSOS DE ADIÇÃO
292000: CR77Lib.oProgresso.CR_SetProgresso("Gerando envio do Evento ao Ambiente do eSocial...", 100)
293000: CR77Lib.oProgresso.CR_Termina()
294000: VB6Methods.DoEvents6()
        ' ------------------------------------

296000: If bMsgOK Then
297000:     VB6Methods.MsgBox6("Arquivos XML gerados com sucesso em " & gCaminhoGeraXMLeSocial & " ", MsgBoxStyle.Information, Nothing)
298000:     CR77Lib.oModObj.CR_f77CtrGerEventoSet("S-2205")
299000: Else
300000:     VB6Methods.MsgBox6("ATENÇÃO - Não houve geração de arquivos XML!" & lMsgErro, MsgBoxStyle.Exclamation, Nothing)
301000: End If

        ' Both recordset references are released here. RS2 is Nothing already if no row was
        ' processed, and the assignment works either way.
        RS = Nothing : RS2 = Nothing

        ' This keeps the normal path from falling into the error handler below.
        Exit Sub

' Errors raised anywhere in the method land here, after the numeric statement labels have been
' passed.
TrataErro:
        ' Erl() returns the last numeric label reached before the error. That label is why most
        ' statements carry numbers, so the message points near the failing step. A statement
        ' without a label reports the label preceding it.
        intErro = CR77Lib.oErr.CR_ExibeErros(Err.Number, Err.Description, vbCritical, "Exportação XML ambiente eSocial Lin.: " & Erl(), 0)
        ' The handler reports the error once and leaves. Rows processed before the error keep
        ' whatever Exportado value they were given.
        Exit Sub
        Resume
    End Sub
End Class
