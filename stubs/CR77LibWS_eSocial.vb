' Stand-in for CR77LibWS_eSocial, the maker's eSocial web-service module: the globals the event
' screens read. The XML folder is the company's eSocial parameter 4, the folders of the SST files
' to import and imported its parameters 12 and 13, the environment the branch parameter 630 of the
' responsible branch (company parameter 1); the certificate is set by the start. pGeraXML22x0S10
' write the SST events of an import run, from their rows and detail rows, as eSocial XML files
' into the XML folder, in the groups of the incoming event classes (CR_IntegraSoc_S), which read
' them back.
Imports CR_IntegraSoc_S
Imports CR77LibLogin

Public Module CR77LibWS_eSocial

    ''' <summary>The certificate that signs the XML: a serial in the user's store, or a .pfx file.</summary>
    Public vSerialCertificado As String = ""
    Public vCaminhoCertificado As String = ""

    ''' <summary>Set by a caller so that the next MontaSet reads only the event it opens.</summary>
    Public gAbrirSomenteEvento As Boolean

    ''' <summary>The folder the XML files go to, ending with a separator; "" when parameter 4 is absent.</summary>
    Public ReadOnly Property gCaminhoGeraXMLeSocial As String
        Get
            Return Pasta(4)
        End Get
    End Property

    Public ReadOnly Property gCaminhoImportaXMLSoc As String
        Get
            Return Pasta(12)
        End Get
    End Property

    Public ReadOnly Property gCaminhoImportadoXMLSoc As String
        Get
            Return Pasta(13)
        End Get
    End Property

    ''' <summary>The folder of company parameter n, ending with a separator; "" when it is absent.</summary>
    Private Function Pasta(ByVal pParametro As Integer) As String
        Dim caminho As String = CR77Lib.oModObj.CR_f77GetParamEmpESocial(HSIS.CodEmpresa, pParametro)
        If caminho <> "" AndAlso Not caminho.EndsWith("\") AndAlso Not caminho.EndsWith("/") Then caminho &= "\"
        Return caminho
    End Function

    ''' <summary>The number of XML files in the folder.</summary>
    Public Function CR_77ContaArquivosXML(ByVal pCaminho As String) As Integer
        Return IO.Directory.GetFiles(pCaminho, "*.xml").Length
    End Function

    Public Sub pGeraXML2210S10(ByVal pData As Date, ByVal pHora As String, ByVal pReenvio As Boolean)
        For Each r As ADODB.Recordset In Linhas("ESO_ACID_TRAB", pData, pHora)
            Dim e As New ns_evtCAT.eSocial
            Cabecalho(e.evtCAT, r)
            With e.evtCAT.cat
                .dtAcid = V(r, "dtAcidente") : .tpAcid = V(r, "tpAcidente") : .hrAcid = V(r, "HoraAcidente") : .hrsTrabAntesAcid = V(r, "horasTrabAntesAcidente")
                .tpCat = V(r, "tpCat") : .indCatObito = V(r, "indCatObito") : .dtObitoSpecified = Not IsDBNull(r("dtObito").Value)
                If .dtObitoSpecified Then .dtObito = r("dtObito").Value
                .indComunPolicia = V(r, "indComunicPolicia") : .codSitGeradora = V(r, "codSitGeradora") : .iniciatCAT = V(r, "iniciatCAT")
                .obsCAT = V(r, "observacaoCAT", "observacaoCAT1", "observacaoCAT2", "observacaoCAT3")
                With .localAcidente
                    .tpLocal = V(r, "tpLocal") : .dscLocal = V(r, "descLocal") : .tpLograd = V(r, "tpLograd") : .dscLograd = V(r, "descLogradouro") : .nrLograd = V(r, "nrLogradouroLocal")
                    .complemento = V(r, "complementoLocal") : .bairro = V(r, "bairroLocal") : .cep = V(r, "cepLocal") : .codMunic = V(r, "CodMunicipio") : .uf = V(r, "uf")
                    .pais = V(r, "paisLocalAcid") : .codPostal = V(r, "codPostalLocalAcid")
                    If V(r, "tpInscLocal") IsNot Nothing Then .ideLocalAcid = New ns_Entidades.TIdeEmpregador With {.tpInsc = V(r, "tpInscLocal"), .nrInsc = V(r, "nrInscLocal")}
                End With
                For Each d As ADODB.Recordset In Detalhes("ESO_ACID_TRAB_PATING", r, "codParteAtingida", "DtOcorrencia=dtOcorrencia")
                    .parteAtingida = New ns_evtCAT.TParteAtingida With {.codParteAting = V(d, "codParteAtingida"), .lateralidade = V(d, "lateralidade")}
                Next
                For Each d As ADODB.Recordset In Detalhes("ESO_ACID_TRAB_AGCAUS", r, "codAgenteCausador", "DtOcorrencia=dtOcorrencia")
                    .agenteCausador = New ns_evtCAT.TAgenteCausador With {.codAgntCausador = V(d, "codAgenteCausador")}
                Next
                If V(r, "dtAtendimento") IsNot Nothing Then
                    .atestado = New ns_evtCAT.TAtestado With {.dtAtendimento = V(r, "dtAtendimento"), .hrAtendimento = V(r, "hrAtendimento"), .indInternacao = V(r, "indInternacao"),
                        .durTrat = V(r, "durTratamento"), .indAfast = V(r, "indAfastamento"), .dscLesao = V(r, "dscLesao"), .dscCompLesao = V(r, "descLesao1"), .diagProvavel = V(r, "diagProvavel1"),
                        .codCID = V(r, "codCID"), .observacao = V(r, "Observacao1", "Observacao2", "Observacao3", "Observacao4")}
                    .atestado.emitente = New ns_evtCAT.TEmitente With {.nmEmit = V(r, "nomeMedico"), .ideOC = V(r, "ideOC"), .nrOC = V(r, "nrCRM"), .ufOC = V(r, "ufCRM")}
                End If
                If V(r, "nrCatOrigem") IsNot Nothing Then .catOrigem = New ns_evtCAT.TCatOrigem With {.nrRecCatOrig = V(r, "nrCatOrigem")}
            End With
            Grava(e, "evtCAT", r)
        Next
    End Sub

    Public Sub pGeraXML2220S10(ByVal pData As Date, ByVal pHora As String, ByVal pReenvio As Boolean)
        For Each r As ADODB.Recordset In Linhas("ESO_MONIT_SAU_TRAB", pData, pHora)
            Dim e As New ns_evtMonit.eSocial
            Cabecalho(e.evtMonit, r)
            With e.evtMonit.exMedOcup
                .tpExameOcup = V(r, "tpASO")
                .aso.dtAso = V(r, "dtASO")
                .aso.resAso = V(r, "resultadoASO")
                .aso.exame = Detalhes("ESO_MONIT_SAU_EXAMES", r, "CAST(codExame AS INTEGER)", "dtASO=dtASO", "tpASO=tpASO").Select(Function(d) New ns_evtMonit.TExame With {
                    .dtExm = V(d, "dtExame"), .procRealizado = V(d, "procRealizado"), .obsProc = V(d, "ObsProc", "ObsProc1", "ObsProc2", "ObsProc3"), .ordExame = V(d, "ordemExame"), .indResult = V(d, "indResultado")}).ToArray()
                .aso.medico = New ns_evtMonit.TMedico With {.nmMed = V(r, "nomeMedico"), .nrCRM = V(r, "nrCRM"), .ufCRM = V(r, "ufCRM")}
                .respMonit = New ns_evtMonit.TRespMonit With {.cpfResp = V(r, "cpfResponsavelMonit"), .nmResp = V(r, "nomeResponsavelMonit"), .nrCRM = V(r, "nrCRMRespMonit"), .ufCRM = V(r, "ufCRMRespMonit")}
            End With
            Grava(e, "evtMonit", r)
        Next
    End Sub

    ''' <summary>A start of leave (TpOcrAfast 1, or 2 rectified) as iniAfastamento, an end (3) as fimAfastamento alone.</summary>
    Public Sub pGeraXML2230S10(ByVal pData As Date, ByVal pHora As String, ByVal pReenvio As Boolean)
        For Each r As ADODB.Recordset In Linhas("ESO_AF_TEMPORARIO", pData, pHora)
            Dim e As New ns_evtAfastTemp.eSocial
            Cabecalho(e.evtAfastTemp, r)
            With e.evtAfastTemp.infoAfastamento
                If r("TpOcrAfast").Value = 3 Then
                    .iniAfastamento = Nothing
                    .infoRetif = Nothing
                    .fimAfastamento.dtTermAfast = r("dtRetorno").Value
                Else
                    .fimAfastamento = Nothing
                    With .iniAfastamento
                        .dtIniAfast = r("dtAfastamento").Value
                        .codMotAfast = V(r, "codMotAfastamento") : .infoMesmoMtv = V(r, "infoMesmoMtv") : .observacao = V(r, "observacaoAf1", "observacaoAf2", "observacaoAf3", "observacaoAf4")
                        If Val(r("tpAcidenteTransito").Value & "") <> 0 Then .tpAcidTransito = V(r, "tpAcidenteTransito")
                        If V(r, "PerAqsDtInicio") IsNot Nothing Then .perAquis = New ns_evtAfastTemp.TPerAquis With {.dtInicio = r("PerAqsDtInicio").Value, .dtFim = r("PerAqsDtFim").Value}
                        If V(r, "cnpjCessionario") IsNot Nothing Then .infoCessao = New ns_evtAfastTemp.TInfoCessao With {.cnpjCess = V(r, "cnpjCessionario"), .infOnus = V(r, "infoOnus")}
                        If V(r, "cnpjSindicato") IsNot Nothing Then .infoMandSind = New ns_evtAfastTemp.TInfoMandSind With {.cnpjSind = V(r, "cnpjSindicato"), .infOnusRemun = V(r, "infoOnusRemuneracao")}
                        If V(r, "MEcnpjMandElet") IsNot Nothing Then .infoMandElet = New ns_evtAfastTemp.TInfoMandElet With {.cnpjMandElet = V(r, "MEcnpjMandElet"), .indRemunCargo = V(r, "MEindRemunCargo")}
                    End With
                    If Val(r("RetifOrigRetif").Value & "") = 0 Then
                        .infoRetif = Nothing
                    Else
                        .infoRetif = New ns_evtAfastTemp.TInfoRetif With {.origRetif = r("RetifOrigRetif").Value, .tpProc = V(r, "RetifTpProc"), .nrProc = V(r, "RetifNrProc")}
                    End If
                End If
            End With
            Grava(e, "evtAfastTemp", r)
        Next
    End Sub

    ''' <summary>The environment and activity, each agent with its EPC/EPI group and EPIs, the responsibles and their remark.</summary>
    Public Sub pGeraXML2240S10(ByVal pData As Date, ByVal pHora As String, ByVal pReenvio As Boolean)
        For Each r As ADODB.Recordset In Linhas("ESO_CN_AM_TR", pData, pHora)
            Dim e As New ns_evtExpRisco.eSocial
            Cabecalho(e.evtExpRisco, r)
            With e.evtExpRisco.infoExpRisco
                .dtIniCondicao = V(r, "dtIniCondicao")
                For Each d As ADODB.Recordset In Detalhes("ESO_CN_AM_TR_ATIV", r, "nroSeql")
                    .infoAmb = New ns_evtExpRisco.TInfoAmb With {.localAmb = V(d, "localAmbiente"), .dscSetor = V(d, "dscSetor"), .tpInsc = V(d, "tpInsc"), .nrInsc = V(d, "nrInsc")}
                    .infoAtiv = New ns_evtExpRisco.TInfoAtiv With {.dscAtivDes = V(d, "dscAtivDes", "dscAtivDes1", "dscAtivDes2", "dscAtivDes3")}
                Next
                Dim agentes As New List(Of ns_evtExpRisco.TAgNoc)
                For Each d As ADODB.Recordset In Detalhes("ESO_CN_AM_TR_RISCO", r, "rowid")
                    Dim a As New ns_evtExpRisco.TAgNoc With {.codAgNoc = V(d, "codAgente"), .dscAgNoc = V(d, "dscFatRisc1", "dscFatRisc2", "dscFatRisc3", "dscFatRisc4"), .intConc = V(d, "intensidConcentracao"),
                        .limTol = V(d, "limTolerancia"), .unMed = V(d, "unMed"), .tecMedicao = V(d, "tecMedicao")}
                    If Val(d("tpAval").Value & "") <> 0 Then a.tpAval = V(d, "tpAval")
                    a.epcEpi.utilizEPC = V(d, "utilizacaoEPC") : a.epcEpi.eficEpc = V(d, "eficaciaEpc") : a.epcEpi.utilizEPI = V(d, "utilizacaoEPI")
                    a.epcEpi.epiCompl = Nothing
                    Dim epis As New List(Of ns_evtExpRisco.TEpi)
                    For Each q As ADODB.Recordset In Detalhes("ESO_CN_AM_TR_EPI", d, "CAST(CodEquipamento AS INTEGER)", "codAgente=codAgente")
                        epis.Add(New ns_evtExpRisco.TEpi With {.docAval = V(q, "caEPI"), .dscEPI = V(q, "dscEpi1", "dscEpi2", "dscEpi3", "dscEpi4")})
                        a.epcEpi.eficEpi = V(q, "eficaciaEPI")
                        a.epcEpi.epiCompl = New ns_evtExpRisco.TEpiCompl With {.medProtecao = V(q, "medProtecao"), .condFuncto = V(q, "condFuncionamento"), .usoInint = V(q, "usoIninterrupto"),
                            .przValid = V(q, "prazoValidade"), .periodicTroca = V(q, "periodicTroca"), .higienizacao = V(q, "higienizacao")}
                    Next
                    If epis.Count > 0 Then
                        a.epcEpi.epi = epis.ToArray()
                    ElseIf V(d, "utilizacaoEPC", "eficaciaEpc", "utilizacaoEPI") Is Nothing Then
                        a.epcEpi = Nothing
                    End If
                    agentes.Add(a)
                Next
                .agNoc = agentes.ToArray()
                Dim responsaveis As New List(Of ns_evtExpRisco.TRespReg)
                For Each d As ADODB.Recordset In Detalhes("ESO_CN_AM_TR_RESP", r, "rowid")
                    responsaveis.Add(New ns_evtExpRisco.TRespReg With {.cpfResp = V(d, "cpfResp"), .ideOC = V(d, "ideOC"), .dscOC = V(d, "dscOC"), .nrOC = V(d, "nrOcRegAmb"), .ufOC = V(d, "ufOcRegAmb")})
                    ' The import stores the remark on each responsible's row.
                    If V(d, "observacao1", "observacao2", "observacao3", "Observacao4") IsNot Nothing Then .obs = New ns_evtExpRisco.TObs With {.obsCompl = V(d, "observacao1", "observacao2", "observacao3", "Observacao4")}
                Next
                .respReg = responsaveis.ToArray()
            End With
            Grava(e, "evtExpRisco", r)
        Next
    End Sub

    ''' <summary>Each row of the run in the event's table (the same recordset, moved on).</summary>
    Private Function Linhas(ByVal pTabela As String, ByVal pData As Date, ByVal pHora As String) As IEnumerable(Of ADODB.Recordset)
        Return Percorre(CR77Lib.Consulta("SELECT * FROM " & pTabela & " WHERE DataGeracao = ? AND HoraGeracao = ? AND CodEmpresa = ?", pData, pHora, HSIS.CodEmpresa))
    End Function

    ''' <summary>The rows of a detail table of the event's row r, in pOrdem; pChave adds "column=column of r" conditions.</summary>
    Private Function Detalhes(ByVal pTabela As String, ByVal r As ADODB.Recordset, ByVal pOrdem As String, ByVal ParamArray pChave() As String) As IEnumerable(Of ADODB.Recordset)
        Dim lsSql As String = "SELECT rowid, * FROM " & pTabela & " WHERE DataGeracao = ? AND HoraGeracao = ? AND CodEmpresa = ? AND NroFilial = ? AND chvIdentificacao = ?"
        Dim valores As New List(Of Object) From {r("DataGeracao").Value, r("HoraGeracao").Value, r("CodEmpresa").Value, r("NroFilial").Value, r("chvIdentificacao").Value}
        For Each c As String In pChave
            lsSql &= " AND " & c.Split("="c)(0) & " = ?"
            valores.Add(r(c.Split("="c)(1)).Value)
        Next
        Return Percorre(CR77Lib.Consulta(lsSql & " ORDER BY " & pOrdem, valores.ToArray()))
    End Function

    ''' <summary>The recordset on each of its rows in turn.</summary>
    Private Iterator Function Percorre(ByVal rs As ADODB.Recordset) As IEnumerable(Of ADODB.Recordset)
        Do While Not rs.EOF
            Yield rs
            rs.MoveNext()
        Loop
    End Function

    ''' <summary>The columns' text joined (a date as yyyy-mm-dd); Nothing, which the file leaves out, when empty.</summary>
    Private Function V(ByVal r As ADODB.Recordset, ByVal ParamArray pCampos() As String) As String
        Dim s As String = String.Concat(pCampos.Select(Function(c) If(TypeOf r(c).Value Is Date, CDate(r(c).Value).ToString("yyyy-MM-dd"), r(c).Value & "")))
        Return If(s = "", Nothing, s)
    End Function

    Private Sub Cabecalho(ByVal pEvento As ns_Entidades.TEvento, ByVal r As ADODB.Recordset)
        pEvento.Id = V(r, "idEvento")
        pEvento.ideEvento = New ns_Entidades.TIdeEvento With {.indRetif = V(r, "indRetificacao"), .nrRecibo = V(r, "nrRecibo"), .tpAmb = V(r, "tpAmb"), .procEmi = V(r, "procEmi"), .verProc = V(r, "verProc")}
        pEvento.ideEmpregador = New ns_Entidades.TIdeEmpregador With {.tpInsc = V(r, "tpInscricao"), .nrInsc = V(r, "nrInscricao")}
        pEvento.ideVinculo = New ns_Entidades.TIdeVinculo With {.cpfTrab = V(r, "cpfTrab"), .matricula = V(r, "matricula")}
    End Sub

    ''' <summary>The event as S&lt;event&gt;_&lt;Id&gt;.xml in the XML folder, under its schema's namespace.</summary>
    Private Sub Grava(ByVal pESocial As Object, ByVal pEvento As String, ByVal r As ADODB.Recordset)
        Using w As Xml.XmlWriter = Xml.XmlWriter.Create(gCaminhoGeraXMLeSocial & Replace(r("Evento").Value & "", "-", "") & "_" & r("idEvento").Value & ".xml", New Xml.XmlWriterSettings With {.Indent = True})
            Call New Xml.Serialization.XmlSerializer(pESocial.GetType(), "http://www.esocial.gov.br/schema/evt/" & pEvento & "/v_S_01_02_00").Serialize(w, pESocial)
        End Using
    End Sub

    ''' <summary>The eSocial environment in use (1 production, 2 restricted).</summary>
    Public ReadOnly Property gTipoAmbAtualeSocial As Short
        Get
            Dim rs As ADODB.Recordset = CR77Lib.Consulta("SELECT FilConteudoParam FROM ESO_PARAMETRO_FILIAL WHERE FilCodEmpresa = ? AND FilNroFilial = ? AND FilNroSequencial = 630", HSIS.CodEmpresa, Val(CR77Lib.oModObj.CR_f77GetParamEmpESocial(HSIS.CodEmpresa, 1)))
            Return If(rs.EOF, 0S, CShort(Val(rs("FilConteudoParam").Value)))
        End Get
    End Property

End Module
