' Builds one signed eSocial S-2300 (evtTSVInicio) XML file for each ESO_CAD_TRABALHADOR row that
' matches the generation date and time picked in lstLista and the current company. For each row,
' pGeraXML2300 fills a new eSocial object from the recordset and from a second query for that
' row's dependents. It turns optional groups on or off by category code and by which columns are
' filled. It then hands the object to ClsGeraXML to write the file and to ClsAssinaXML to sign it.
' Rows whose file was both written and signed are flagged Exportado = 'S'. Progress, the output
' folder and the certificate come from form- or module-level state (oProgresso,
' gCaminhoGeraXMLeSocial, vSerialCertificado, vCaminhoCertificado).
Imports ADODB
Imports HAssinaXML
Imports HGeraXML_S
Imports HGeraXML_S.ns_evtTSVInicio
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6VariantMethods
Imports VBLibrary.VB6ArrayMethods

Partial Friend Class f77ESOS2100CadInicialVinc
    Inherits VBLibrary.VB6Form


#Region "eSocial - Geração Arquivos XML - Evento S-2300"

    ''' <summary>
    ''' Runs in the order: privilege check, export-mode lookup, count, select, folder check, then
    ''' one build/write/sign/flag pass per row, then the summary message and cleanup. Any runtime
    ''' error jumps to Erro, which reports it and closes the progress window; rows already flagged
    ''' stay flagged.
    ''' </summary>
    Private Sub pGeraXML2300()
        Dim vSQL As String = ""
        Dim oRs As ADODB.Recordset
        Dim oRsDep As ADODB.Recordset
        ' Writes the serialized event into CaminhoArquivo; GerarArquivo returns 0 on success and a
        ' nonzero code otherwise.
        Dim oGeraXML As New HGeraXML_S.ClsGeraXML
        ' Signs a file already on disk with the certificate given by serial and path; a return of
        ' 0 means success.
        Dim oAssinaXML As New ClsAssinaXML
        Dim vARP As eSocial ' Arquivo RPA ( modificar para o evento da vez )
        Dim aTrabDep() As EvtTSVInicioTrabalhadorDependente
        ' Counts the rows processed so far; it is multiplied by vMarQtdReg to drive the progress
        ' bar.
        Dim vContValid As Short
        ' Percent of the bar that one row is worth, e.g. 8 rows give 100 / 8 = 12.5 per row.
        Dim vMarQtdReg As Double
        ' Stays False unless at least one row is read, and is set back to False by any write or
        ' sign failure, so it selects the final message.
        Dim vMarGrvOK As Boolean
        Dim vErro As Short
        ' Collects one " id - HGERA code" or " id - HASSINA code" entry per failed row for the
        ' final warning.
        Dim vMsgErro As String = ""
        Dim vErroXML As Short
        Dim vErroAss As Short
        ' Created once, outside the loop, and reused for every row; each branch below reassigns
        ' all of its fields before attaching it.
        Dim vEnderBR As T_endereco_brasil = New T_endereco_brasil
        Dim vEnderEXT As T_endereco_exterior = New T_endereco_exterior
        Dim vParamExportXML As String = ""
        Dim vContParam As Integer

        ' Erl in the handler reports the most recent numeric label passed, so 10825 means the
        ' failure happened after the address block.
        On Error GoTo Erro

        ' Without alter privilege on this screen the routine leaves silently, before anything is
        ' read or written.
        If Not CR_f76ChecaUsrPriv(lsUsrPrivInd, crPrivAlterar, 0) Then Exit Sub

        ' Val turns the parameter text into the branch number; text that is not numeric gives 0.
        iFilialResp = Val(oModObj.CR_f77GetParamEmpESocial(HSIS.CodEmpresa, 1))

        oParFil.FilCodEmpresa = HSIS.CodEmpresa
        oParFil.FilNroFilial = iFilialResp
        oParFil.FilNroSequencial = 630 ' N° Sequencial para parametrização de ambiente de envio de XML
        ' MontaSet loads the parameter named by company, branch and sequence; Retorno 0 means it
        ' was found and FilConteudoParam holds its value.
        oParFil.MontaSet()

        If oParFil.Retorno = 0 Then
            vParamExportXML = oParFil.FilConteudoParam
        Else
            ' When the parameter cannot be read, mode "0" is used, so rows already exported are
            ' generated again.
            vParamExportXML = "0"
        End If

        '*****************************************************************************
        'Contar número de registros
        vContParam = ESO_ContaReg(Microsoft.VisualBasic.Left(lstLista.Text, 10), Mid(lstLista.Text, 14, 8), HSIS.CodEmpresa, "ESO_CAD_TRABALHADOR", vParamExportXML)
        ' The guard avoids dividing by zero: with no matching rows vMarQtdReg stays 0, and the bar
        ' jumps straight to 100 at the end.
        If vContParam <> 0 Then vMarQtdReg = 100 / vContParam

        '*****************************************************************************
        ' Verificar quantidade de registros no BD que atendam aos dados selecionados
        vSQL = ""
        vSQL = vSQL & " SELECT * FROM ESO_CAD_TRABALHADOR "
        ' The @ date marker and $[...] literal markers are not plain SQL; CR_Traduz rewrites them
        ' below before execution.
        vSQL = vSQL & " WHERE DataGeracao = @" & Microsoft.VisualBasic.Left(lstLista.Text, 10)
        vSQL = vSQL & " AND HoraGeracao = $[" & Mid(lstLista.Text, 14, 8) & "]"
        vSQL = vSQL & " AND CodEmpresa = $[" & HSIS.CodEmpresa & "]"
        vSQL = vSQL & " AND Evento = $[S-2300]"
        ' Mode "1" skips rows already flagged Exportado = 'S'. A null flag counts as not exported,
        ' because a plain <> comparison with NULL would drop those rows.
        If vParamExportXML = "1" Then
            vSQL = vSQL & " AND (Exportado Is Null OR Exportado <> $[S]) "
        End If

        'SQL Sentences (Conforme LE)
        If oSQL.CR_Traduz(vSQL, False) Then
            oRs = HSIS.BDConexao.Execute(oSQL.CR_SQLGerado, , 0)
        Else
            vErro = oErr.CR_ExibeErros(1019, oSQL.CR_MsgErro & vbNewLine & oSQL.CR_SQLGerado, 16, "Método: MontaSet", 0)
            Exit Sub
        End If

        ' The output folder is checked before any row is marked exported.
        If gCaminhoGeraXMLeSocial = "" Then
            MsgBox6("Informe o parâmetro de empresa nº 4", vbInformation, Nothing)
            Exit Sub
        End If

        ' With an empty result no file is produced, vMarGrvOK stays False, and the user gets the
        ' "no XML generated" warning.
        If Not oRs.EOF Then
            vMarGrvOK = True
            vContValid = 0

            Do While Not oRs.EOF

                '********************************************************
                'Preencher cabeçalho do Arquivo XML - Todas opções
                vARP = New eSocial()
                vContValid = vContValid + 1

                ' idEvento also names the signed file (S2300_<id>.xml) and selects the row in the
                ' exported-flag UPDATE, so it must be unique within the selection.
                vARP.evtTSVInicio.Id = If(IsDBNull(oRs("idEvento").Value), "", oRs("idEvento").Value)
                vARP.evtTSVInicio.ideEvento.indRetif = If(IsDBNull(oRs("indRetificacao").Value), 0, oRs("indRetificacao").Value)
                ' The receipt number is sent only when indRetificacao is 2; for any other value,
                ' including null, nrRecibo is left empty.
                If Not IsDBNull(oRs("indRetificacao").Value) AndAlso oRs("indRetificacao").Value = 2 Then
                    vARP.evtTSVInicio.ideEvento.nrRecibo = If(IsDBNull(oRs("nrRecibo").Value), "", oRs("nrRecibo").Value)
                Else
                    vARP.evtTSVInicio.ideEvento.nrRecibo = Empty6
                End If
                vARP.evtTSVInicio.ideEvento.tpAmb = If(IsDBNull(oRs("tpAmb").Value), 0, oRs("tpAmb").Value)
                vARP.evtTSVInicio.ideEvento.procEmi = If(IsDBNull(oRs("procEmi").Value), 0, oRs("procEmi").Value)
                vARP.evtTSVInicio.ideEvento.verProc = If(IsDBNull(oRs("verProc").Value), "", oRs("verProc").Value)
                vARP.evtTSVInicio.ideEmpregador.tpInsc = If(IsDBNull(oRs("tpInscricao").Value), 0, oRs("tpInscricao").Value)
                vARP.evtTSVInicio.ideEmpregador.nrInsc = If(IsDBNull(oRs("nrInscricao").Value), "", oRs("nrInscricao").Value)
                vARP.evtTSVInicio.trabalhador.cpfTrab = If(IsDBNull(oRs("cpfTrab").Value), "", oRs("cpfTrab").Value)
                vARP.evtTSVInicio.trabalhador.nmTrab = If(IsDBNull(oRs("nomeTrab").Value), "", oRs("nomeTrab").Value)
                vARP.evtTSVInicio.trabalhador.sexo = If(IsDBNull(oRs("Sexo").Value), "", oRs("Sexo").Value)
                vARP.evtTSVInicio.trabalhador.racaCor = If(IsDBNull(oRs("RacaCor").Value), 0, oRs("RacaCor").Value)

                'O estado civil não é de preenchimento obrigatório.
                If Not IsDBNull(oRs("EstadoCivil").Value) AndAlso oRs("EstadoCivil").Value <> 0 Then
                    vARP.evtTSVInicio.trabalhador.estCivSpecified = True
                Else
                    vARP.evtTSVInicio.trabalhador.estCivSpecified = False
                End If
                vARP.evtTSVInicio.trabalhador.estCiv = If(IsDBNull(oRs("EstadoCivil").Value), Empty6, If(oRs("EstadoCivil").Value = 0, Empty6, oRs("EstadoCivil").Value))
                ' Left-pads to two digits: 7 becomes "07", while 12 becomes "012" and then "12".
                vARP.evtTSVInicio.trabalhador.grauInstr = If(IsDBNull(oRs("grauInstrucao").Value), "", Microsoft.VisualBasic.Right("0" & oRs("grauInstrucao").Value, 2))
                vARP.evtTSVInicio.trabalhador.nmSoc = If(IsDBNull(oRs("nomeSoc").Value), Empty6, If(oRs("nomeSoc").Value = "", Empty6, oRs("nomeSoc").Value))
                ' ESO_Valida_Data formats each date column before it goes into the XML; a null
                ' date is left empty.
                vARP.evtTSVInicio.trabalhador.nascimento.dtNascto = If(IsDBNull(oRs("dtNascto").Value), Empty6, ESO_Valida_Data(oRs("dtNascto").Value))
                vARP.evtTSVInicio.trabalhador.nascimento.paisNascto = If(IsDBNull(oRs("paisNascto").Value), "", oRs("paisNascto").Value)
                vARP.evtTSVInicio.trabalhador.nascimento.paisNac = If(IsDBNull(oRs("paisNacionalidade").Value), "", oRs("paisNacionalidade").Value)

                'Endereço no Exterior
                If Not IsDBNull(oRs("paisResidenciaEndExt").Value) AndAlso oRs("paisResidenciaEndExt").Value <> "" Then
                    vEnderEXT.paisResid = If(IsDBNull(oRs("paisResidenciaEndExt").Value), "", oRs("paisResidenciaEndExt").Value)
                    vEnderEXT.dscLograd = If(IsDBNull(oRs("descLogradouroEndExt").Value), "", oRs("descLogradouroEndExt").Value)
                    ' A null or blank street number is sent as "S/N", so the element is never
                    ' empty.
                    vEnderEXT.nrLograd = If(IsDBNull(oRs("nrLogradouroEndExt").Value), "S/N", If(oRs("nrLogradouroEndExt").Value = "", "S/N", oRs("nrLogradouroEndExt").Value))
                    vEnderEXT.complemento = If(IsDBNull(oRs("complementoEndExt").Value), Empty6, If(oRs("complementoEndExt").Value = "", Empty6, oRs("complementoEndExt").Value))
                    vEnderEXT.bairro = If(IsDBNull(oRs("bairroEndExt").Value), Empty6, If(oRs("bairroEndExt").Value = "", Empty6, oRs("bairroEndExt").Value))
                    vEnderEXT.nmCid = If(IsDBNull(oRs("nomeCidadeEndExt").Value), 0, oRs("nomeCidadeEndExt").Value)
                    vEnderEXT.codPostal = If(IsDBNull(oRs("codPostalEndExt").Value), Empty6, If(oRs("codPostalEndExt").Value = "", Empty6, oRs("codPostalEndExt").Value))
                    vARP.evtTSVInicio.trabalhador.endereco.Item = vEnderEXT
                Else
                    'Endereço no Brasil
                    vEnderBR.tpLograd = If(IsDBNull(oRs("tpLogradouroEndBR").Value), "", oRs("tpLogradouroEndBR").Value)
                    vEnderBR.dscLograd = If(IsDBNull(oRs("descLogradouroEndBR").Value), "", oRs("descLogradouroEndBR").Value)
                    vEnderBR.nrLograd = If(IsDBNull(oRs("nrLogradouroEndBR").Value), "S/N", If(oRs("nrLogradouroEndBR").Value = "", "S/N", oRs("nrLogradouroEndBR").Value))
                    vEnderBR.complemento = If(IsDBNull(oRs("complementoEndBR").Value), Empty6, If(oRs("complementoEndBR").Value = "", Empty6, oRs("complementoEndBR").Value))
                    vEnderBR.bairro = If(IsDBNull(oRs("bairroEndBR").Value), Empty6, If(oRs("bairroEndBR").Value = "", Empty6, oRs("bairroEndBR").Value))
                    vEnderBR.cep = If(IsDBNull(oRs("cepEndBR").Value), "", oRs("cepEndBR").Value)
                    vEnderBR.codMunic = If(IsDBNull(oRs("codMunicipioEndBR").Value), "", oRs("codMunicipioEndBR").Value)
                    ' "" & forces the value to text before CR_f77GetUFeSocial maps the stored
                    ' state to the value written in the XML.
                    vEnderBR.uf = If(IsDBNull(oRs("ufEndBR").Value), "", CR_f77GetUFeSocial("" & oRs("ufEndBR").Value))
                    vARP.evtTSVInicio.trabalhador.endereco.Item = vEnderBR
                End If

10825:
                ' The immigrant group is written only when classTrabEstrang is nonzero, and
                ' tmpResid is flagged as present only when it is nonzero too.
                If Not IsDBNull(oRs("classTrabEstrang").Value) AndAlso oRs("classTrabEstrang").Value <> 0 Then
                    If Not IsDBNull(oRs("tmpResid").Value) AndAlso oRs("tmpResid").Value <> 0 Then
                        vARP.evtTSVInicio.trabalhador.trabImig.tmpResidSpecified = True
                    Else
                        vARP.evtTSVInicio.trabalhador.trabImig.tmpResidSpecified = False
                    End If
                    vARP.evtTSVInicio.trabalhador.trabImig.tmpResid = If(IsDBNull(oRs("tmpResid").Value), 0, oRs("tmpResid").Value)
                    vARP.evtTSVInicio.trabalhador.trabImig.condIng = If(IsDBNull(oRs("classTrabEstrang").Value), 0, oRs("classTrabEstrang").Value)
                Else
                    ' Setting the group to Nothing makes the serializer omit the whole element.
                    vARP.evtTSVInicio.trabalhador.trabImig = Nothing
                End If

                ' Each deficiency flag is sent as "S" only when the column holds exactly "S"; any
                ' other value becomes "N".
                vARP.evtTSVInicio.trabalhador.infoDeficiencia.defFisica = If(oRs("defMotoraInfoDefic").Value = "S", "S", "N")
                vARP.evtTSVInicio.trabalhador.infoDeficiencia.defVisual = If(oRs("defVisualInfoDefic").Value = "S", "S", "N")
                vARP.evtTSVInicio.trabalhador.infoDeficiencia.defAuditiva = If(oRs("defAuditivaInfoDefic").Value = "S", "S", "N")
                vARP.evtTSVInicio.trabalhador.infoDeficiencia.defMental = If(oRs("defMentalInfoDefic").Value = "S", "S", "N")
                vARP.evtTSVInicio.trabalhador.infoDeficiencia.defIntelectual = If(oRs("defIntelectualInfoDefic").Value = "S", "S", "N")
                vARP.evtTSVInicio.trabalhador.infoDeficiencia.reabReadap = If(oRs("reabilitacaoInfoDefic").Value = "S", "S", "N")
                vARP.evtTSVInicio.trabalhador.infoDeficiencia.observacao = If(IsDBNull(oRs("ObservacaoInfoDefic").Value), Empty6, If(oRs("ObservacaoInfoDefic").Value = "", Empty6, oRs("ObservacaoInfoDefic").Value))

                '*****************************************************************************
                '*****************************************************************************
                'Preencher Dados do dependente
                vSQL = ""
                ' Dependents are matched on the same generation date, time, company and
                ' chvIdentificacao as the current worker row. They are read in NroDependente
                ' order, so the array keeps that numbering.
                vSQL = vSQL & " SELECT * FROM ESO_CAD_TRABALHADOR_DEP "
                vSQL = vSQL & " WHERE DataGeracao = @" & oRs("DataGeracao").Value
                vSQL = vSQL & " AND HoraGeracao = $[" & oRs("HoraGeracao").Value & "]"
                vSQL = vSQL & " AND CodEmpresa = $[" & oRs("CodEmpresa").Value & "]"
                vSQL = vSQL & " AND chvIdentificacao = $[" & oRs("chvIdentificacao").Value & "]"
                vSQL = vSQL & " ORDER BY NroDependente ASC "

                'SQL Sentences (Conforme LE)
                If oSQL.CR_Traduz(vSQL, False) Then
                    ' oRsDep is replaced on every worker row; only the last one is closed at the
                    ' end.
                    oRsDep = HSIS.BDConexao.Execute(oSQL.CR_SQLGerado, , 0)
                Else
                    vErro = oErr.CR_ExibeErros(1019, oSQL.CR_MsgErro & vbNewLine & oSQL.CR_SQLGerado, 16, "Método: MontaSet", 0)
                    Exit Sub
                End If

                If Not oRsDep.EOF Then
                    ' Starts from an empty array, with upper bound -1. Each pass grows it by one
                    ' and fills the new last slot: the first dependent goes to index 0 and the
                    ' second to index 1.
                    Redim6(aTrabDep, 0, -1)
                    Do While Not oRsDep.EOF
                        RedimPreserve6(aTrabDep, 0, UBound6(aTrabDep, 1) + 1)
                        aTrabDep(UBound6(aTrabDep, 1)).tpDep = If(IsDBNull(oRsDep("tpDep").Value), "", oRsDep("tpDep").Value)
                        aTrabDep(UBound6(aTrabDep, 1)).nmDep = If(IsDBNull(oRsDep("nomeDep").Value), "", oRsDep("nomeDep").Value)
                        aTrabDep(UBound6(aTrabDep, 1)).dtNascto = If(IsDBNull(oRsDep("dtNascto").Value), Empty6, ESO_Valida_Data(oRsDep("dtNascto").Value))
                        aTrabDep(UBound6(aTrabDep, 1)).cpfDep = If(IsDBNull(oRsDep("cpfDep").Value), Empty6, If(oRsDep("cpfDep").Value = "", Empty6, oRsDep("cpfDep").Value))
                        aTrabDep(UBound6(aTrabDep, 1)).depIRRF = If(oRsDep("depIRRF").Value = "S", "S", "N")
                        aTrabDep(UBound6(aTrabDep, 1)).depSF = If(oRsDep("depSF").Value = "S", "S", "N")
                        aTrabDep(UBound6(aTrabDep, 1)).incTrab = If(oRsDep("incTrab").Value = "S", "S", "N")
                        oRsDep.MoveNext()
                    Loop
                    ' Attached only when at least one dependent exists; otherwise dependente keeps
                    ' the default of the new eSocial object.
                    vARP.evtTSVInicio.trabalhador.dependente = aTrabDep
                End If

                'Opcional: o contato vai quando algum dos campos está preenchido
                If Not IsDBNull(oRs("fonePrincipalContato").Value) AndAlso oRs("fonePrincipalContato").Value <> "" _
                    OrElse Not IsDBNull(oRs("foneAlternativoContato").Value) AndAlso oRs("foneAlternativoContato").Value <> "" _
                    OrElse Not IsDBNull(oRs("emaiPrincipalContato").Value) AndAlso oRs("emaiPrincipalContato").Value <> "" _
                    OrElse Not IsDBNull(oRs("emaiAlternativoContato").Value) AndAlso oRs("emaiAlternativoContato").Value <> "" Then
                    ' Only the main phone and main e-mail are written.
                    vARP.evtTSVInicio.trabalhador.contato.fonePrinc = If(IsDBNull(oRs("fonePrincipalContato").Value), Empty6, If(oRs("fonePrincipalContato").Value = "", Empty6, ESO_Valida_Fone("" & oRs("fonePrincipalContato").Value)))
                    vARP.evtTSVInicio.trabalhador.contato.emailPrinc = If(IsDBNull(oRs("emaiPrincipalContato").Value), Empty6, If(oRs("emaiPrincipalContato").Value = "", Empty6, oRs("emaiPrincipalContato").Value))
                Else
                    vARP.evtTSVInicio.trabalhador.contato = Nothing
                End If

                vARP.evtTSVInicio.infoTSVInicio.matricula = If(IsDBNull(oRs("matricula").Value), "", oRs("matricula").Value)
                vARP.evtTSVInicio.infoTSVInicio.cadIni = If(IsDBNull(oRs("cadIni").Value), "", oRs("cadIni").Value)
                vARP.evtTSVInicio.infoTSVInicio.codCateg = If(IsDBNull(oRs("codCateg").Value), 0, oRs("codCateg").Value)
                ' The start date comes from the DtAdmissao column.
                vARP.evtTSVInicio.infoTSVInicio.dtInicio = If(IsDBNull(oRs("DtAdmissao").Value), Empty6, ESO_Valida_Data(oRs("DtAdmissao").Value))

                ' natAtividade is flagged as present only for categories 201, 202, 401, 731, 734
                ' and 738, and a stored 0 is sent empty.
                If Not IsDBNull(oRs("codCateg").Value) AndAlso (oRs("codCateg").Value = "201" OrElse oRs("codCateg").Value = "202" _
                    OrElse oRs("codCateg").Value = "401" OrElse oRs("codCateg").Value = "731" OrElse oRs("codCateg").Value = "734" OrElse oRs("codCateg").Value = "738") Then
                    vARP.evtTSVInicio.infoTSVInicio.natAtividadeSpecified = True
                    vARP.evtTSVInicio.infoTSVInicio.natAtividade = If(IsDBNull(oRs("natAtividade").Value), Empty6, If(oRs("natAtividade").Value = 0, Empty6, oRs("natAtividade").Value))
                Else
                    vARP.evtTSVInicio.infoTSVInicio.natAtividadeSpecified = False
                    vARP.evtTSVInicio.infoTSVInicio.natAtividade = Empty6
                End If

                'infoComplementares
                If Not IsDBNull(oRs("codCateg").Value) AndAlso oRs("codCateg").Value <> "410" Then
                    If Not IsDBNull(oRs("nmCargo").Value) AndAlso oRs("nmCargo").Value <> "" Then
                        vARP.evtTSVInicio.infoTSVInicio.infoComplementares.cargoFuncao.nmCargo = If(IsDBNull(oRs("nmCargo").Value), Empty6, If(oRs("nmCargo").Value = "", Empty6, oRs("nmCargo").Value))
                        vARP.evtTSVInicio.infoTSVInicio.infoComplementares.cargoFuncao.CBOCargo = If(IsDBNull(oRs("CBOCargo").Value), Empty6, If(oRs("CBOCargo").Value = "", Empty6, oRs("CBOCargo").Value))
                        vARP.evtTSVInicio.infoTSVInicio.infoComplementares.cargoFuncao.nmFuncao = If(IsDBNull(oRs("nmFuncao").Value), Empty6, If(oRs("nmFuncao").Value = "", Empty6, oRs("nmFuncao").Value))
                        vARP.evtTSVInicio.infoTSVInicio.infoComplementares.cargoFuncao.CBOFuncao = If(IsDBNull(oRs("CBOFuncao").Value), Empty6, If(oRs("CBOFuncao").Value = "", Empty6, oRs("CBOFuncao").Value))
                    Else
                        vARP.evtTSVInicio.infoTSVInicio.infoComplementares.cargoFuncao = Nothing
                    End If
                Else
                    vARP.evtTSVInicio.infoTSVInicio.infoComplementares.cargoFuncao = Nothing
                End If

                ' The remuneration group is built only for categories 721, 722, 723, 771 and 305;
                ' ESO_Valida_Valor formats the fixed salary.
                If Not IsDBNull(oRs("codCateg").Value) AndAlso (oRs("codCateg").Value = "721" _
                    OrElse oRs("codCateg").Value = "722" OrElse oRs("codCateg").Value = "723" OrElse oRs("codCateg").Value = "771" OrElse oRs("codCateg").Value = "305") Then
                    vARP.evtTSVInicio.infoTSVInicio.infoComplementares.remuneracao.vrSalFx = If(IsDBNull(oRs("vlrSalFixo").Value), 0, ESO_Valida_Valor("" & oRs("vlrSalFixo").Value, 2))
                    vARP.evtTSVInicio.infoTSVInicio.infoComplementares.remuneracao.undSalFixo = If(IsDBNull(oRs("unidSalFixo").Value), 0, oRs("unidSalFixo").Value)
                    vARP.evtTSVInicio.infoTSVInicio.infoComplementares.remuneracao.dscSalVar = If(IsDBNull(oRs("descSalVariavel").Value), Empty6, If(oRs("descSalVariavel").Value = "", Empty6, oRs("descSalVariavel").Value))
                Else
                    vARP.evtTSVInicio.infoTSVInicio.infoComplementares.remuneracao = Nothing
                End If

                ' Every category not starting with "90" keeps FGTS when an option date exists,
                ' e.g. "721" keeps it but "901" drops it.
                If Not IsDBNull(oRs("codCateg").Value) AndAlso (Microsoft.VisualBasic.Left(oRs("codCateg").Value, 2)) <> "90" Then
                    If Not IsDBNull(oRs("dtOpcaoFGTS").Value) Then
                        vARP.evtTSVInicio.infoTSVInicio.infoComplementares.FGTS.dtOpcFGTS = If(IsDBNull(oRs("dtOpcaoFGTS").Value), Empty6, ESO_Valida_Data(oRs("dtOpcaoFGTS").Value))
                    Else
                        vARP.evtTSVInicio.infoTSVInicio.infoComplementares.FGTS = Nothing
                    End If
                Else
                    vARP.evtTSVInicio.infoTSVInicio.infoComplementares.FGTS = Nothing
                End If

                ' Category 401 fills infoDirigenteSindical from the ...TSVDS columns and the two
                ' regime columns.
                If Not IsDBNull(oRs("codCateg").Value) AndAlso oRs("codCateg").Value = "401" Then
                    vARP.evtTSVInicio.infoTSVInicio.infoComplementares.infoDirigenteSindical.categOrig = If(IsDBNull(oRs("codCategOrigemTSVDS").Value), 0, oRs("codCategOrigemTSVDS").Value)
                    vARP.evtTSVInicio.infoTSVInicio.infoComplementares.infoDirigenteSindical.tpInsc = If(IsDBNull(oRs("tpInscOrigemTSVDS").Value), Empty6, If(oRs("tpInscOrigemTSVDS").Value = "", Empty6, oRs("tpInscOrigemTSVDS").Value))
                    vARP.evtTSVInicio.infoTSVInicio.infoComplementares.infoDirigenteSindical.nrInsc = If(IsDBNull(oRs("cnpjOrigemTSVDS").Value), Empty6, If(oRs("cnpjOrigemTSVDS").Value = "", Empty6, oRs("cnpjOrigemTSVDS").Value))
                    vARP.evtTSVInicio.infoTSVInicio.infoComplementares.infoDirigenteSindical.dtAdmOrig = If(IsDBNull(oRs("dtAdmissaoOrigemTSVDS").Value), Empty6, ESO_Valida_Data(oRs("dtAdmissaoOrigemTSVDS").Value))
                    vARP.evtTSVInicio.infoTSVInicio.infoComplementares.infoDirigenteSindical.matricOrig = If(IsDBNull(oRs("matricOrigemTSVDS").Value), Empty6, If(oRs("matricOrigemTSVDS").Value = "", Empty6, oRs("matricOrigemTSVDS").Value))
                    vARP.evtTSVInicio.infoTSVInicio.infoComplementares.infoDirigenteSindical.tpRegTrab = If(IsDBNull(oRs("tpRegimeTrab").Value), 0, oRs("tpRegimeTrab").Value)
                    vARP.evtTSVInicio.infoTSVInicio.infoComplementares.infoDirigenteSindical.tpRegPrev = If(IsDBNull(oRs("tpRegimePrev").Value), 0, oRs("tpRegimePrev").Value)
                Else
                    vARP.evtTSVInicio.infoTSVInicio.infoComplementares.infoDirigenteSindical = Nothing
                End If

                ' Category 410 fills infoTrabCedido. tpRegimeTrab and tpRegimePrev feed whichever
                ' of the 401, 410 or 304 groups applies, since the codes are mutually exclusive.
                If Not IsDBNull(oRs("codCateg").Value) AndAlso oRs("codCateg").Value = "410" Then
                    vARP.evtTSVInicio.infoTSVInicio.infoComplementares.infoTrabCedido.categOrig = If(IsDBNull(oRs("categOrigemCedente").Value), 0, oRs("categOrigemCedente").Value)
                    vARP.evtTSVInicio.infoTSVInicio.infoComplementares.infoTrabCedido.cnpjCednt = If(IsDBNull(oRs("cnpjCedente").Value), "", oRs("cnpjCedente").Value)
                    vARP.evtTSVInicio.infoTSVInicio.infoComplementares.infoTrabCedido.matricCed = If(IsDBNull(oRs("matriculaCedente").Value), "", oRs("matriculaCedente").Value)
                    vARP.evtTSVInicio.infoTSVInicio.infoComplementares.infoTrabCedido.dtAdmCed = If(IsDBNull(oRs("dtAdmissaoCedente").Value), Empty6, ESO_Valida_Data(oRs("dtAdmissaoCedente").Value))
                    vARP.evtTSVInicio.infoTSVInicio.infoComplementares.infoTrabCedido.tpRegTrab = If(IsDBNull(oRs("tpRegimeTrab").Value), 0, oRs("tpRegimeTrab").Value)
                    vARP.evtTSVInicio.infoTSVInicio.infoComplementares.infoTrabCedido.tpRegPrev = If(IsDBNull(oRs("tpRegimePrev").Value), 0, oRs("tpRegimePrev").Value)
                Else
                    vARP.evtTSVInicio.infoTSVInicio.infoComplementares.infoTrabCedido = Nothing
                End If

                ' For category 304, indRemunCargo is flagged as present only when it is non-empty;
                ' the two regime fields are always set inside this group.
                If Not IsDBNull(oRs("codCateg").Value) AndAlso oRs("codCateg").Value = "304" Then
                    If Not IsDBNull(oRs("indRemunCargo").Value) AndAlso oRs("indRemunCargo").Value <> "" Then
                        vARP.evtTSVInicio.infoTSVInicio.infoComplementares.infoMandElet.indRemunCargoSpecified = True
                        vARP.evtTSVInicio.infoTSVInicio.infoComplementares.infoMandElet.indRemunCargo = If(IsDBNull(oRs("indRemunCargo").Value), Empty6, If(oRs("indRemunCargo").Value = "", Empty6, oRs("indRemunCargo").Value))
                    Else
                        vARP.evtTSVInicio.infoTSVInicio.infoComplementares.infoMandElet.indRemunCargoSpecified = False
                    End If
                    vARP.evtTSVInicio.infoTSVInicio.infoComplementares.infoMandElet.tpRegTrab = If(IsDBNull(oRs("tpRegimeTrab").Value), 0, oRs("tpRegimeTrab").Value)
                    vARP.evtTSVInicio.infoTSVInicio.infoComplementares.infoMandElet.tpRegPrev = If(IsDBNull(oRs("tpRegimePrev").Value), 0, oRs("tpRegimePrev").Value)
                Else
                    vARP.evtTSVInicio.infoTSVInicio.infoComplementares.infoMandElet = Nothing
                End If

                'Estud
                If Not IsDBNull(oRs("codCateg").Value) AndAlso oRs("codCateg").Value = "901" Then
                    vARP.evtTSVInicio.infoTSVInicio.infoComplementares.infoEstagiario.natEstagio = If(IsDBNull(oRs("natEstagioTSVES").Value), "", oRs("natEstagioTSVES").Value)
                    ' Val turns the stored level into a number, and text that is not numeric gives
                    ' 0.
                    vARP.evtTSVInicio.infoTSVInicio.infoComplementares.infoEstagiario.nivEstagio = Val(oRs("nivEstagioTSVES").Value)
                    vARP.evtTSVInicio.infoTSVInicio.infoComplementares.infoEstagiario.areaAtuacao = If(IsDBNull(oRs("areaAtuacaoTSVES").Value), Empty6, If(oRs("areaAtuacaoTSVES").Value = "", Empty6, oRs("areaAtuacaoTSVES").Value))
                    vARP.evtTSVInicio.infoTSVInicio.infoComplementares.infoEstagiario.nrApol = If(IsDBNull(oRs("nrApoliceTSVES").Value), Empty6, If(oRs("nrApoliceTSVES").Value = "", Empty6, oRs("nrApoliceTSVES").Value))
                    vARP.evtTSVInicio.infoTSVInicio.infoComplementares.infoEstagiario.dtPrevTerm = If(IsDBNull(oRs("dtPrevistoTerminoTSVES").Value), Empty6, ESO_Valida_Data(oRs("dtPrevistoTerminoTSVES").Value))
                    vARP.evtTSVInicio.infoTSVInicio.infoComplementares.infoEstagiario.instEnsino.cnpjInstEnsino = If(IsDBNull(oRs("cnpjInstEnsinoTSVES").Value), Empty6, If(oRs("cnpjInstEnsinoTSVES").Value = "", Empty6, oRs("cnpjInstEnsinoTSVES").Value))
                    vARP.evtTSVInicio.infoTSVInicio.infoComplementares.infoEstagiario.instEnsino.nmRazao = If(IsDBNull(oRs("nomeRazaoInstEnsTSVES").Value), "", oRs("nomeRazaoInstEnsTSVES").Value)
                    vARP.evtTSVInicio.infoTSVInicio.infoComplementares.infoEstagiario.instEnsino.dscLograd = If(IsDBNull(oRs("descLogradouroInstEnsTSVES").Value), Empty6, If(oRs("descLogradouroInstEnsTSVES").Value = "", Empty6, oRs("descLogradouroInstEnsTSVES").Value))
                    vARP.evtTSVInicio.infoTSVInicio.infoComplementares.infoEstagiario.instEnsino.nrLograd = If(IsDBNull(oRs("nrLogradouroInstEnsTSVES").Value), Empty6, If(oRs("nrLogradouroInstEnsTSVES").Value = "", Empty6, oRs("nrLogradouroInstEnsTSVES").Value))
                    vARP.evtTSVInicio.infoTSVInicio.infoComplementares.infoEstagiario.instEnsino.bairro = If(IsDBNull(oRs("bairroInstEnsTSVES").Value), Empty6, If(oRs("bairroInstEnsTSVES").Value = "", Empty6, oRs("bairroInstEnsTSVES").Value))
                    vARP.evtTSVInicio.infoTSVInicio.infoComplementares.infoEstagiario.instEnsino.cep = If(IsDBNull(oRs("cepInstEnsTSVES").Value), Empty6, If(oRs("cepInstEnsTSVES").Value = "", Empty6, oRs("cepInstEnsTSVES").Value))
                    vARP.evtTSVInicio.infoTSVInicio.infoComplementares.infoEstagiario.instEnsino.codMunic = If(IsDBNull(oRs("codMunicipioInstEnsTSVES").Value), Empty6, If(oRs("codMunicipioInstEnsTSVES").Value = "", Empty6, oRs("codMunicipioInstEnsTSVES").Value))
                    vARP.evtTSVInicio.infoTSVInicio.infoComplementares.infoEstagiario.instEnsino.uf = If(IsDBNull(oRs("ufInstEnsTSVES").Value), Empty6, If(oRs("ufInstEnsTSVES").Value = "", Empty6, CR_f77GetUFeSocial("" & oRs("ufInstEnsTSVES").Value)))
                    If Not IsDBNull(oRs("cnpjAgIntTSVES").Value) AndAlso oRs("cnpjAgIntTSVES").Value <> "" Then
                        vARP.evtTSVInicio.infoTSVInicio.infoComplementares.infoEstagiario.ageIntegracao.cnpjAgntInteg = If(IsDBNull(oRs("cnpjAgIntTSVES").Value), "", oRs("cnpjAgIntTSVES").Value)
                    Else
                        vARP.evtTSVInicio.infoTSVInicio.infoComplementares.infoEstagiario.ageIntegracao = Nothing
                    End If
                    If Not IsDBNull(oRs("cpfCoordenadorTSVES").Value) AndAlso oRs("cpfCoordenadorTSVES").Value <> "" Then
                        vARP.evtTSVInicio.infoTSVInicio.infoComplementares.infoEstagiario.supervisorEstagio.cpfSupervisor = If(IsDBNull(oRs("cpfCoordenadorTSVES").Value), "", oRs("cpfCoordenadorTSVES").Value)
                    Else
                        vARP.evtTSVInicio.infoTSVInicio.infoComplementares.infoEstagiario.supervisorEstagio = Nothing
                    End If
                Else
                    vARP.evtTSVInicio.infoTSVInicio.infoComplementares.infoEstagiario = Nothing
                End If


                ' The CPF-change group is written only when a previous CPF is stored.
                If Not IsDBNull(oRs("cpfAntMD").Value) AndAlso oRs("cpfAntMD").Value <> "" Then
                    vARP.evtTSVInicio.infoTSVInicio.mudancaCPF.cpfAnt = If(IsDBNull(oRs("cpfAntMD").Value), "", oRs("cpfAntMD").Value)
                    vARP.evtTSVInicio.infoTSVInicio.mudancaCPF.dtAltCPF = If(IsDBNull(oRs("dtAltCPFMD").Value), Empty6, ESO_Valida_Data(oRs("dtAltCPFMD").Value))
                    vARP.evtTSVInicio.infoTSVInicio.mudancaCPF.observacao = If(IsDBNull(oRs("observacaoMD").Value), "", oRs("observacaoMD").Value)
                Else
                    vARP.evtTSVInicio.infoTSVInicio.mudancaCPF = Nothing
                End If


                'Opcional
                '***************************************************************
                If Not IsDBNull(oRs("codCateg").Value) Then
                    Select Case oRs("codCateg").Value
                        Case "734", "738", "741", "751", "761", "771", "781"
                            'Não podem ter preenchidas as tags e seus filhos do infoComplementares.
                            vARP.evtTSVInicio.infoTSVInicio.infoComplementares = Nothing
                    End Select
                End If

                '*****************************************************************************
                'Verificar qual tipo de afastamento
                'Opcional
                If Not IsDBNull(oRs("dtIniAfast").Value) AndAlso IsDate(oRs("dtIniAfast").Value) Then
                    vARP.evtTSVInicio.infoTSVInicio.afastamento.dtIniAfast = If(IsDBNull(oRs("dtIniAfast").Value), Empty6, ESO_Valida_Data(oRs("dtIniAfast").Value))
                    vARP.evtTSVInicio.infoTSVInicio.afastamento.codMotAfast = If(IsDBNull(oRs("CodMotAfast").Value), "", oRs("CodMotAfast").Value)
                Else
                    vARP.evtTSVInicio.infoTSVInicio.afastamento = Nothing
                End If

                'Se houver desligamento
                If Not IsDBNull(oRs("dtDeslig").Value) AndAlso IsDate(oRs("dtDeslig").Value) Then
                    vARP.evtTSVInicio.infoTSVInicio.termino.dtTerm = If(IsDBNull(oRs("dtDeslig").Value), Empty6, ESO_Valida_Data(oRs("dtDeslig").Value))
                Else
                    vARP.evtTSVInicio.infoTSVInicio.termino = Nothing
                End If

                '*****************************************************************************
                'Não salvar no mesmo diretorio *****
                If Dir6(gCaminhoGeraXMLeSocial, vbDirectory) = "" Then
                    MkDir(gCaminhoGeraXMLeSocial)
                End If

                oGeraXML.CaminhoArquivo = gCaminhoGeraXMLeSocial
                ' The file name is not given here. The signing call rebuilds it as folder &
                ' "S2300_" & idEvento & ".xml", so gCaminhoGeraXMLeSocial must end with a path
                ' separator for both to point at the same file.
                vErroXML = oGeraXML.GerarArquivo(ClsGeraXML.hTipoArquivoXSD.hS2300, vARP)

                'Assinar Arquivo XML
                If vErroXML = 0 Then
                    ' Signing is attempted only when the XML was written.
                    vErroAss = oAssinaXML.AssinarArquivo(gCaminhoGeraXMLeSocial & "S2300_" & If(IsDBNull(oRs("idEvento").Value), "", oRs("idEvento").Value) & ".xml", vSerialCertificado, vCaminhoCertificado)
                End If

                oProgresso.CR_iTituloProcesso = "Processando... "
                oProgresso.CR_iTituloJanela = "Gerando Dados para Emissão do XML"
                ' Worked example: with 8 rows, after the 3rd row CShort(3 * 12.5) = CShort(37.5)
                ' rounds to the even value 38.
                oProgresso.CR_SetProgresso("Gerando envio do Evento ao Ambiente do eSocial...", CShort(vContValid * vMarQtdReg))

                '*******************************************************************
                ' Contador para arquivos não importados
                If vErroXML <> 0 Then
                    vMarGrvOK = False
                    vMsgErro = vMsgErro & " " & oRs("idEvento").Value & " - HGERA " & vErroXML
                ElseIf vErroAss <> 0 Then
                    vMarGrvOK = False
                    vMsgErro = vMsgErro & " " & oRs("idEvento").Value & " - HASSINA " & vErroAss
                Else
                    '********************************************************
                    'Atualizar o registro para exportado
                    vSQL = ""
                    ' The row is flagged as exported only once its XML is built and signed. If
                    ' generation or signing fails, the row stays unflagged, so a later run selects it
                    ' again.
                    vSQL = vSQL & " UPDATE ESO_CAD_TRABALHADOR SET "
                    vSQL = vSQL & " Exportado = $[S] "
                    ' Targets exactly the row just processed: the same selection keys as the main
                    ' query plus its idEvento.
                    vSQL = vSQL & " WHERE DataGeracao = @" & Microsoft.VisualBasic.Left(lstLista.Text, 10)
                    vSQL = vSQL & " AND HoraGeracao = $[" & Mid(lstLista.Text, 14, 8) & "]"
                    vSQL = vSQL & " AND CodEmpresa = $[" & HSIS.CodEmpresa & "]"
                    vSQL = vSQL & " AND Evento = $[S-2300]"
                    vSQL = vSQL & " AND idEvento = $[" & oRs("idEvento").Value & "]"

                    ' When this translation fails, the routine ends at once, and the rows after
                    ' this one are neither generated nor flagged.
                    If oSQL.CR_Traduz(vSQL, False) Then
                        HSIS.BDConexao.Execute(oSQL.CR_SQLGerado)
                    Else
                        vErro = oErr.CR_ExibeErros(1019, oSQL.CR_MsgErro & vbNewLine & oSQL.CR_SQLGerado, 16, "Método: MontaSet", 0)
                        Exit Sub
                    End If
                End If

                ' Advancing only here ensures that every branch above works on the same worker
                ' row.
                oRs.MoveNext()
            Loop
        End If

        ' Forces the bar to 100, which also covers the zero-count case where each row added 0.
        oProgresso.CR_SetProgresso("Gerando envio do Evento ao Ambiente do eSocial...", 100)
        oProgresso.CR_Termina()
        ' Lets the form repaint before the modal message box appears.
        DoEvents6()

        If vMarGrvOK Then
            MsgBox6("Arquivos XML gerados com sucesso em " & gCaminhoGeraXMLeSocial & " ", vbInformation, Nothing)
            ' The S-2300 generation control is recorded only when at least one row was read and
            ' every row was both written and signed.
            oModObj.CR_f77CtrGerEventoSet("S-2300")
        Else
            MsgBox6("ATENÇÃO - Não houve geração de arquivos XML!" & vMsgErro, vbExclamation, Nothing)
        End If

        ' The Nothing checks cover runs where no dependent query was ever executed, leaving oRsDep
        ' unset.
        If Not oRs Is Nothing Then
            oRs.Close()
        End If
        oRs = Nothing

        'fecha o ponteiro de registro
        If Not oRsDep Is Nothing Then
            oRsDep.Close()
        End If
        oRsDep = Nothing

11790:
11795:
11800:
11805:
11810:
        Exit Sub

Erro:
        ' Shows the error number, description and the last numeric label reached, then closes the
        ' progress window; the routine ends without the summary message.
        vErro = oErr.CR_ExibeErros(Err.Number, Err.Description, 16, "Exportação XML ambiente eSocial Lin.: " & Erl, 0)
        oProgresso.CR_Termina()
        Exit Sub
        Resume

    End Sub
#End Region

End Class
