' Reads the S-2200 admission rows of one generation batch, chosen in lstLista, from
' ESO_CAD_TRABALHADOR and turns each row into an eSocial evtAdmissao object, adding the worker's
' dependents from ESO_CAD_TRABALHADOR_DEP. Each object is written to an XML file by ClsGeraXML in
' the configured eSocial folder and then signed by ClsAssinaXML with the configured certificate.
' Only a row that passes both steps is marked Exportado = 'S'. Control moves through labels
' instead of a loop statement: Repete2 builds one event, Proximo2 advances, Continua2 tests EOF
' and Fim2 reports. Failures are gathered into one closing message, and a raised error lets the
' user either skip the row or stop.
Option Explicit On

Imports ADODB
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6ArrayMethods
Imports VBLibrary.VB6VariantMethods


Partial Friend Class f77ESOS2100CadInicialVinc
    Inherits VBLibrary.VB6Form

    ''' <summary>
    ''' The routine returns nothing. Its results are the files in gCaminhoGeraXMLeSocial, the
    ''' Exportado marks, the progress window and the message boxes. It needs the include privilege
    ''' and a selected line in lstLista. The first 10 characters of that line hold the batch date
    ''' and the 8 characters from position 14 hold the batch time. It also fills iFilialResp and
    ''' oParFil, which are not local, before it uses them.
    ''' </summary>
    Private Sub pGeraXML2200()

        Dim sSQLBase As String = "" 'Instrução SQL básica
        Dim oRs1 As Recordset 'Recordset com a consulta
        Dim eSocial As HGeraXML_S.ns_evtAdmissao.eSocial
        Dim iCont As Short
        Dim enderBrasil As New HGeraXML_S.ns_evtAdmissao.T_endereco_brasil
        Dim enderExt As New HGeraXML_S.ns_evtAdmissao.T_endereco_exterior
        Dim Matricula As New HGeraXML_S.ns_evtAdmissao.T_localTrabGeral
        Dim oClsGeraXML As New HGeraXML_S.ClsGeraXML
        Dim oClsAssinaXML As New HAssinaXML.ClsAssinaXML
        Dim iRetGeraXML As Short
        Dim iRetAssinaXML As Short

        ' Share of the progress bar for each processed row. It stays 0 when the batch count is
        ' zero, so the bar does not move until the final forced 100.
        Dim lPercProgresso As Double
        Dim lRegistros As Integer

        Dim sMsg1Final As String = ""
        ' Stays True while every processed row has been generated and signed. Any failure or
        ' confirmed error clears it. Only a True value gives the success message and records the
        ' event as generated.
        Dim bGerouIndividual As Boolean

        ' Declared once for the whole batch and re-dimensioned to empty for each worker who has at
        ' least one dependent row.
        Dim eSocialTrabalhadorDependente() As HGeraXML_S.ns_evtAdmissao.EvtAdmissaoTrabalhadorDependente

        Dim Trab_DepRs As Recordset

        Dim eSocialTrab_Aprend As New HGeraXML_S.ns_evtAdmissao.T_aprend

        Dim eSocialInfoRegimeTrabInfoCeletista As New HGeraXML_S.ns_evtAdmissao.EvtAdmissaoVinculoInfoRegimeTrabInfoCeletista

        Dim eSocialTrabSubstituidos() As HGeraXML_S.ns_evtAdmissao.EvtAdmissaoVinculoInfoRegimeTrabInfoCeletistaTrabTemporarioIdeTrabSubstituido

        Dim eSocialInfoRegimeTrabInfoEstatutario As New HGeraXML_S.ns_evtAdmissao.EvtAdmissaoVinculoInfoRegimeTrabInfoEstatutario

        Dim eSocialObservacoes() As HGeraXML_S.ns_evtAdmissao.EvtAdmissaoVinculoInfoContratoObservacoes

        Dim eSocialTreiCap() As HGeraXML_S.ns_evtAdmissao.T_treiCap

        ' Holds the content of filial parameter 630. The value "1" makes both the count and the
        ' SELECT skip rows already marked exported. Any other value takes the whole batch again.
        Dim sCRESocGeraEventoAux As String = ""

        Dim iConta22 As Integer

        Dim sTratamentoTreiCap As String = ""

        Dim sTratamentoTreiCapLOCAL() As String

        Dim sDscJorn As String = ""

        Dim sMsgAuxV As String = ""

        ' True only while a row is being processed, so the error handler knows that oRs1 sits on a
        ' readable row and can add that row's CodPessoa to the message.
        Dim iFluxoRodouI As Boolean

        'Inicia o tratamento de erros
        On Error GoTo Trata_Erro

        ' Cleared before any work, so an error raised before the first row is reported without
        ' reading oRs1, which is still Nothing at that point.
        iFluxoRodouI = False

        ' The privilege index is passed in parentheses, so VB hands over a copy and the call
        ' cannot change lsUsrPrivInd. Without the include privilege the routine returns at once
        ' and touches no data.
        If Not CR77Lib.CR_f76ChecaUsrPriv((lsUsrPrivInd), CRSegMgr80.crEnumPrivilegios.crPriv_INCLUIR, 0) Then
            Exit Sub
        End If

        ' Val turns the company parameter text into a number, so a missing or non-numeric value
        ' gives filial 0. Parameter 630 below is then read for that filial.
        iFilialResp = Val(CR77Lib.oModObj.CR_f77GetParamEmpESocial(CR77LibLogin.HSIS.CodEmpresa, 1))

        ' Parameter 630 of the responsible filial is read through oParFil. MontaSet must run after
        ' the three key properties are set, and a Retorno of 0 means the parameter was found.
        oParFil.FilCodEmpresa = CR77LibLogin.HSIS.CodEmpresa
        oParFil.FilNroFilial = iFilialResp
        oParFil.FilNroSequencial = 630
        oParFil.MontaSet()
        If oParFil.Retorno = 0 Then
            sCRESocGeraEventoAux = oParFil.FilConteudoParam
        Else
            ' A parameter that cannot be read counts as "0", so rows already marked exported are
            ' processed again instead of being skipped.
            sCRESocGeraEventoAux = "0"
        End If

        ' The same date and time slices of lstLista and the same exported-row switch are passed to
        ' ESO_ContaReg as to the SELECT below, so the count covers the rows the loop will visit.
        ' It is used only to scale the progress bar.
        lRegistros = CR77Lib.ESO_ContaReg(Strings.Left(lstLista.Text, 10), Mid(lstLista.Text, 14, 8), CR77LibLogin.HSIS.CodEmpresa, "ESO_CAD_TRABALHADOR", sCRESocGeraEventoAux)
        ' Example: a batch of 8 rows gives 12.5 per row, so after the fourth row the bar shows 4 ×
        ' 12.5 = 50.
        If lRegistros <> 0 Then lPercProgresso = 100 / lRegistros

        'Zera o Conteúdo da SQL 
        sSQLBase = ""
        ' The @ date marker and the $[...] text markers are left for CR_Traduz to render in the
        ' syntax of the connected DBMS. The batch is identified by generation date, generation
        ' time, company and event code S-2200.
        sSQLBase = sSQLBase & " SELECT * FROM ESO_CAD_TRABALHADOR "
        sSQLBase = sSQLBase & " WHERE DataGeracao = @" & Strings.Left(lstLista.Text, 10)
        sSQLBase = sSQLBase & " AND HoraGeracao = $[" & Mid(lstLista.Text, 14, 8) & "]"
        sSQLBase = sSQLBase & " AND CodEmpresa = $[" & CR77LibLogin.HSIS.CodEmpresa & "]"
        sSQLBase = sSQLBase & " AND Evento = $[S-2200]"

        ' Exportado is null for rows never touched, so both a null and any value other than S
        ' count as still pending.
        If sCRESocGeraEventoAux = "1" Then
            sSQLBase = sSQLBase & " AND (Exportado Is Null OR Exportado <> $[S]) "
        End If


        'Traduzir a SQL básica para o DBMS
        If CR77Lib.oSQL.CR_Traduz(sSQLBase, False) Then
            'Abre o Recordset com o resultado da SQL básica traduzida
            oRs1 = CR77LibLogin.HSIS.BDConexao.Execute(CR77Lib.oSQL.CR_SQLGerado, , 0)
        Else
            ' If the SQL cannot be translated, error 1019 is shown with the translator's message
            ' and the generated text. The routine then leaves before any file is written or any
            ' row is marked.
            iRetGeraXML = CR77Lib.oErr.CR_ExibeErros(1019, CR77Lib.oSQL.CR_MsgErro & vbCrLf & CR77Lib.oSQL.CR_SQLGerado, 16, "Método: MontaSet", 0)
            'O retorno da função foi inválido.
            'Interrompe a rotina
            Exit Sub
        End If

        ' The first row is reached by jumping to Continua2, which tests EOF again and enters
        ' Repete2. bGerouIndividual starts True only when there is at least one row. An empty
        ' batch goes straight to Fim2 and ends with the "no XML" message, listing no ids.
        ' The output folder is checked before any record is marked exported.
        If CR77LibWS_eSocial.gCaminhoGeraXMLeSocial = "" Then
            ' This check runs after the recordset is already open. Only an empty setting stops the
            ' routine here, because a folder that does not exist yet is created later for each
            ' row.
            MsgBox6("Informe o parâmetro de empresa nº 4", MsgBoxStyle.Information, Nothing)
            Exit Sub
        End If

        If oRs1.EOF = False Then
            bGerouIndividual = True
            ' iCont counts the rows entered so far. Multiplied by lPercProgresso it gives the
            ' progress value for the current row.
            iCont = 0
            GoTo Continua2
        Else
            GoTo Fim2
        End If

Repete2:
        ' From here until Fim2 clears it, any error is reported together with the current row's
        ' CodPessoa.
        iFluxoRodouI = True


        ' A new eSocial object is built for each row. Optional groups that one worker sets to
        ' Nothing therefore start fresh for the next worker. The helper objects declared once
        ' above, such as enderExt, Matricula and eSocialTrab_Aprend, are instead refilled and
        ' attached again.
        eSocial = New HGeraXML_S.ns_evtAdmissao.eSocial

        iCont = iCont + 1

        ' idEvento is used again below to build the file name handed to the signer and to select
        ' the rows marked as exported.
        eSocial.evtAdmissao.Id = If(IsDBNull(oRs1.Fields("idEvento").Value), "", oRs1.Fields("idEvento").Value)
        ' A null indRetificacao becomes 0. Because 0 is not 2, such a row also gets no receipt
        ' number.
        eSocial.evtAdmissao.ideEvento.indRetif = If(IsDBNull(oRs1.Fields("indRetificacao").Value), 0, oRs1.Fields("indRetificacao").Value)
        'Somente caso seja retificação, terá esta TAG
        If (Not IsDBNull(oRs1.Fields("indRetificacao").Value)) AndAlso (oRs1.Fields("indRetificacao").Value = 2) Then
            eSocial.evtAdmissao.ideEvento.nrRecibo = If(IsDBNull(oRs1.Fields("nrRecibo").Value), "", oRs1.Fields("nrRecibo").Value)
        Else
            eSocial.evtAdmissao.ideEvento.nrRecibo = Empty6
        End If
        ' A null tpAmb or procEmi becomes 0, and a null verProc becomes an empty string. All three
        ' are copied from the row without further checks.
        eSocial.evtAdmissao.ideEvento.tpAmb = If(IsDBNull(oRs1.Fields("tpAmb").Value), 0, oRs1.Fields("tpAmb").Value)
        eSocial.evtAdmissao.ideEvento.procEmi = If(IsDBNull(oRs1.Fields("procEmi").Value), 0, oRs1.Fields("procEmi").Value)
        eSocial.evtAdmissao.ideEvento.verProc = If(IsDBNull(oRs1.Fields("verProc").Value), "", oRs1.Fields("verProc").Value)

        ' The employer identity comes from each stored row, not from the company the user is
        ' logged into.
        eSocial.evtAdmissao.ideEmpregador.tpInsc = If(IsDBNull(oRs1.Fields("tpInscricao").Value), 0, oRs1.Fields("tpInscricao").Value)
        eSocial.evtAdmissao.ideEmpregador.nrInsc = If(IsDBNull(oRs1.Fields("nrInscricao").Value), "", oRs1.Fields("nrInscricao").Value)

        eSocial.evtAdmissao.trabalhador.cpfTrab = If(IsDBNull(oRs1.Fields("cpfTrab").Value), "", oRs1.Fields("cpfTrab").Value)
        eSocial.evtAdmissao.trabalhador.nmTrab = If(IsDBNull(oRs1.Fields("nomeTrab").Value), "", oRs1.Fields("nomeTrab").Value)
        eSocial.evtAdmissao.trabalhador.sexo = If(IsDBNull(oRs1.Fields("Sexo").Value), "", oRs1.Fields("Sexo").Value)

        ' A null RacaCor becomes 0.
        eSocial.evtAdmissao.trabalhador.racaCor = If(IsDBNull(oRs1.Fields("RacaCor").Value), 0, oRs1.Fields("RacaCor").Value)
        ' estCivSpecified follows the same rule as the value set after it: null and 0 both leave
        ' the optional element out, and any other code sends it.
        If (Not IsDBNull(oRs1.Fields("EstadoCivil").Value)) Then
            If (oRs1.Fields("EstadoCivil").Value <> 0) Then
                eSocial.evtAdmissao.trabalhador.estCivSpecified = True
            Else
                eSocial.evtAdmissao.trabalhador.estCivSpecified = False
            End If
        Else
            eSocial.evtAdmissao.trabalhador.estCivSpecified = False
        End If
        eSocial.evtAdmissao.trabalhador.estCiv = If(IsDBNull(oRs1.Fields("EstadoCivil").Value), Empty6, If(oRs1.Fields("EstadoCivil").Value = 0, Empty6, oRs1.Fields("EstadoCivil").Value))
        ' grauInstrucao is padded to two characters. For example, 7 gives "07", while 12 gives
        ' "012" and Right keeps "12".
        eSocial.evtAdmissao.trabalhador.grauInstr = If(IsDBNull(oRs1.Fields("grauInstrucao").Value), "", Strings.Right("0" & oRs1.Fields("grauInstrucao").Value, 2))
        ' Empty6 is used for both null and empty text, so a blank social name is treated the same
        ' as a missing one.
        eSocial.evtAdmissao.trabalhador.nmSoc = If(IsDBNull(oRs1.Fields("nomeSoc").Value), Empty6, If(oRs1.Fields("nomeSoc").Value = "", Empty6, oRs1.Fields("nomeSoc").Value))
        ' Each date passes through ESO_Valida_Data before it reaches the event, and a null date
        ' becomes Empty6.
        eSocial.evtAdmissao.trabalhador.nascimento.dtNascto = If(IsDBNull(oRs1.Fields("dtNascto").Value), Empty6, CR77Lib.ESO_Valida_Data(oRs1.Fields("dtNascto").Value))
        eSocial.evtAdmissao.trabalhador.nascimento.paisNascto = If(IsDBNull(oRs1.Fields("paisNascto").Value), "", oRs1.Fields("paisNascto").Value)
        eSocial.evtAdmissao.trabalhador.nascimento.paisNac = If(IsDBNull(oRs1.Fields("paisNacionalidade").Value), "", oRs1.Fields("paisNacionalidade").Value)

        ' A non-empty foreign country of residence selects the foreign address. Otherwise the
        ' Brazilian address columns are used, even when all of them are null.
        If Not IsDBNull(oRs1.Fields("paisResidenciaEndExt").Value) AndAlso oRs1.Fields("paisResidenciaEndExt").Value <> "" Then
            enderExt.paisResid = If(IsDBNull(oRs1.Fields("paisResidenciaEndExt").Value), "", oRs1.Fields("paisResidenciaEndExt").Value)
            enderExt.dscLograd = If(IsDBNull(oRs1.Fields("descLogradouroEndExt").Value), "", oRs1.Fields("descLogradouroEndExt").Value)
            ' A null or empty street number becomes "S/N" in both address variants.
            enderExt.nrLograd = If(IsDBNull(oRs1.Fields("nrLogradouroEndExt").Value), "S/N", If(oRs1.Fields("nrLogradouroEndExt").Value = "", "S/N", oRs1.Fields("nrLogradouroEndExt").Value))
            enderExt.complemento = If(IsDBNull(oRs1.Fields("complementoEndExt").Value), Empty6, If(oRs1.Fields("complementoEndExt").Value = "", Empty6, oRs1.Fields("complementoEndExt").Value))
            enderExt.bairro = If(IsDBNull(oRs1.Fields("bairroEndExt").Value), Empty6, If(oRs1.Fields("bairroEndExt").Value = "", Empty6, oRs1.Fields("bairroEndExt").Value))
            enderExt.nmCid = If(IsDBNull(oRs1.Fields("nomeCidadeEndExt").Value), "", oRs1.Fields("nomeCidadeEndExt").Value)
            enderExt.codPostal = If(IsDBNull(oRs1.Fields("codPostalEndExt").Value), Empty6, If(oRs1.Fields("codPostalEndExt").Value = "", Empty6, oRs1.Fields("codPostalEndExt").Value))

            ' endereco.Item holds a single address object. The branch decides whether the foreign
            ' type or the Brazilian type is written.
            eSocial.evtAdmissao.trabalhador.endereco.Item = enderExt
        Else 'Endereço no Brasil
            enderBrasil.tpLograd = If(IsDBNull(oRs1.Fields("tpLogradouroEndBR").Value), "", oRs1.Fields("tpLogradouroEndBR").Value)
            enderBrasil.dscLograd = If(IsDBNull(oRs1.Fields("descLogradouroEndBR").Value), "", oRs1.Fields("descLogradouroEndBR").Value)
            enderBrasil.nrLograd = If(IsDBNull(oRs1.Fields("nrLogradouroEndBR").Value), "S/N", If(oRs1.Fields("nrLogradouroEndBR").Value = "", "S/N", oRs1.Fields("nrLogradouroEndBR").Value))
            enderBrasil.complemento = If(IsDBNull(oRs1.Fields("complementoEndBR").Value), Empty6, If(oRs1.Fields("complementoEndBR").Value = "", Empty6, oRs1.Fields("complementoEndBR").Value))
            enderBrasil.bairro = If(IsDBNull(oRs1.Fields("bairroEndBR").Value), Empty6, If(oRs1.Fields("bairroEndBR").Value = "", Empty6, oRs1.Fields("bairroEndBR").Value))
            enderBrasil.cep = If(IsDBNull(oRs1.Fields("cepEndBR").Value), "", oRs1.Fields("cepEndBR").Value)
            enderBrasil.codMunic = If(IsDBNull(oRs1.Fields("codMunicipioEndBR").Value), 0, oRs1.Fields("codMunicipioEndBR").Value)
            ' The stored state value is converted by CR_f77GetUFeSocial. The "" & prefix turns the
            ' field into text before the call.
            enderBrasil.uf = If(IsDBNull(oRs1.Fields("ufEndBR").Value), "", CR77Lib.CR_f77GetUFeSocial("" & oRs1.Fields("ufEndBR").Value))

            eSocial.evtAdmissao.trabalhador.endereco.Item = enderBrasil

        End If

        'Se foi preenchido, significa que é Estrangeiro Porto n° 25
        If (Not IsDBNull(oRs1.Fields("classTrabEstrang").Value)) AndAlso (oRs1.Fields("classTrabEstrang").Value <> 0) Then
            'Trabalhador Imigrante ou Brasileiro com visto permanente no exterior
            If (Not IsDBNull(oRs1.Fields("tmpResid").Value)) AndAlso (oRs1.Fields("tmpResid").Value <> 0) Then
                ' tmpResid is sent only when it is non-zero. The value is still copied below, with
                ' 0 for null, but the Specified flag decides whether it appears.
                eSocial.evtAdmissao.trabalhador.trabImig.tmpResidSpecified = True
            Else
                eSocial.evtAdmissao.trabalhador.trabImig.tmpResidSpecified = False
            End If

            eSocial.evtAdmissao.trabalhador.trabImig.tmpResid = If(IsDBNull(oRs1.Fields("tmpResid").Value), 0, oRs1.Fields("tmpResid").Value)
            ' condIng takes the same classification that opened this branch, so it is non-zero
            ' here.
            eSocial.evtAdmissao.trabalhador.trabImig.condIng = If(IsDBNull(oRs1.Fields("classTrabEstrang").Value), 0, oRs1.Fields("classTrabEstrang").Value)
        Else
            ' Setting trabImig to Nothing drops the whole immigrant group for workers with no
            ' foreign classification.
            eSocial.evtAdmissao.trabalhador.trabImig = Nothing
        End If


        ' Each deficiency flag is normalised: exactly "S" stays "S", and any other stored value
        ' becomes "N".
        eSocial.evtAdmissao.trabalhador.infoDeficiencia.defFisica = If(oRs1.Fields("defMotoraInfoDefic").Value = "S", "S", "N")
        eSocial.evtAdmissao.trabalhador.infoDeficiencia.defVisual = If(oRs1.Fields("defVisualInfoDefic").Value = "S", "S", "N")
        eSocial.evtAdmissao.trabalhador.infoDeficiencia.defAuditiva = If(oRs1.Fields("defAuditivaInfoDefic").Value = "S", "S", "N")
        eSocial.evtAdmissao.trabalhador.infoDeficiencia.defMental = If(oRs1.Fields("defMentalInfoDefic").Value = "S", "S", "N")
        eSocial.evtAdmissao.trabalhador.infoDeficiencia.defIntelectual = If(oRs1.Fields("defIntelectualInfoDefic").Value = "S", "S", "N")
        eSocial.evtAdmissao.trabalhador.infoDeficiencia.reabReadap = If(oRs1.Fields("reabilitacaoInfoDefic").Value = "S", "S", "N")

        ' infoCota is sent only for tpRegimeTrab 1. A null or any other regime clears both the
        ' flag and the value.
        If (Not IsDBNull(oRs1.Fields("tpRegimeTrab").Value)) AndAlso (oRs1.Fields("tpRegimeTrab").Value = 1) Then 'Se Cetetista
            eSocial.evtAdmissao.trabalhador.infoDeficiencia.infoCotaSpecified = True
            eSocial.evtAdmissao.trabalhador.infoDeficiencia.infoCota = If(oRs1.Fields("infoCota").Value = "S", "S", "N")
        Else 'Se Estatutário
            eSocial.evtAdmissao.trabalhador.infoDeficiencia.infoCotaSpecified = False
            eSocial.evtAdmissao.trabalhador.infoDeficiencia.infoCota = Nothing
        End If

        ' A null or empty observation becomes Empty6, following the same rule as the other
        ' optional text fields.
        eSocial.evtAdmissao.trabalhador.infoDeficiencia.observacao = If(IsDBNull(oRs1.Fields("ObservacaoInfoDefic").Value), Empty6, If(oRs1.Fields("ObservacaoInfoDefic").Value = "", Empty6, oRs1.Fields("ObservacaoInfoDefic").Value))

        'DEPENDENTE
        sSQLBase = ""
        ' Dependents are found by the current row's own generation date, time, company and
        ' chvIdentificacao. They are sorted by NroDependente, so they appear in the XML in that
        ' order.
        sSQLBase = sSQLBase & " SELECT * FROM ESO_CAD_TRABALHADOR_DEP "
        sSQLBase = sSQLBase & " WHERE DataGeracao = @" & oRs1.Fields("DataGeracao").Value
        sSQLBase = sSQLBase & " AND HoraGeracao = $[" & oRs1.Fields("HoraGeracao").Value & "]"
        sSQLBase = sSQLBase & " AND CodEmpresa = $[" & oRs1.Fields("CodEmpresa").Value & "]"
        sSQLBase = sSQLBase & " AND chvIdentificacao = $[" & oRs1.Fields("chvIdentificacao").Value & "]"
        sSQLBase = sSQLBase & " ORDER BY NroDependente ASC "

        'Traduzir a SQL básica para o DBMS
        If CR77Lib.oSQL.CR_Traduz(sSQLBase, False) Then
            'Abre o Recordset com o resultado da SQL básica traduzida
            Trab_DepRs = CR77LibLogin.HSIS.BDConexao.Execute(CR77Lib.oSQL.CR_SQLGerado, , 0)
        Else
            ' If translation fails here, the routine leaves in the middle of the batch. Rows
            ' already processed keep their files and their Exportado marks, and no closing message
            ' is shown.
            iRetGeraXML = CR77Lib.oErr.CR_ExibeErros(1019, CR77Lib.oSQL.CR_MsgErro & vbCrLf & CR77Lib.oSQL.CR_SQLGerado, 16, "Método: MontaSet", 0)
            'O retorno da função foi inválido.
            'Interrompe a rotina
            Exit Sub
        End If

        If Trab_DepRs.EOF = False Then

            ' The array is reset to empty, with upper bound -1, for each worker who has
            ' dependents, so the first append lands at index 0. For example, three dependent rows
            ' move the bound from -1 to 0, then 1, then 2.
            Redim6(eSocialTrabalhadorDependente, 0, -1)

            Do While Trab_DepRs.EOF = False

                RedimPreserve6(eSocialTrabalhadorDependente, 0, UBound(eSocialTrabalhadorDependente) + 1)

                eSocialTrabalhadorDependente(UBound(eSocialTrabalhadorDependente)).tpDep = If(IsDBNull(Trab_DepRs.Fields("tpDep").Value), "", Trab_DepRs.Fields("tpDep").Value)
                eSocialTrabalhadorDependente(UBound(eSocialTrabalhadorDependente)).nmDep = If(IsDBNull(Trab_DepRs.Fields("nomeDep").Value), "", Trab_DepRs.Fields("nomeDep").Value)
                eSocialTrabalhadorDependente(UBound(eSocialTrabalhadorDependente)).dtNascto = If(IsDBNull(Trab_DepRs.Fields("dtNascto").Value), Empty6, CR77Lib.ESO_Valida_Data(Trab_DepRs.Fields("dtNascto").Value))
                eSocialTrabalhadorDependente(UBound(eSocialTrabalhadorDependente)).cpfDep = If(IsDBNull(Trab_DepRs.Fields("cpfDep").Value), Empty6, If(Trab_DepRs.Fields("cpfDep").Value = "", Empty6, Trab_DepRs.Fields("cpfDep").Value))
                eSocialTrabalhadorDependente(UBound(eSocialTrabalhadorDependente)).sexoDep = If(IsDBNull(Trab_DepRs.Fields("SexoDep").Value), "", Trab_DepRs.Fields("SexoDep").Value)
                ' The three dependent flags use the same S/N normalisation as the deficiency
                ' flags.
                eSocialTrabalhadorDependente(UBound(eSocialTrabalhadorDependente)).depIRRF = If(Trab_DepRs.Fields("depIRRF").Value = "S", "S", "N")
                eSocialTrabalhadorDependente(UBound(eSocialTrabalhadorDependente)).depSF = If(Trab_DepRs.Fields("depSF").Value = "S", "S", "N")
                eSocialTrabalhadorDependente(UBound(eSocialTrabalhadorDependente)).incTrab = If(Trab_DepRs.Fields("incTrab").Value = "S", "S", "N")
                Trab_DepRs.MoveNext()
            Loop

            ' When the query returns no rows, the dependente list is never assigned, so it keeps
            ' whatever the new eSocial object starts with.
            eSocial.evtAdmissao.trabalhador.dependente = eSocialTrabalhadorDependente

        End If

        ' AndAlso binds tighter than OrElse, so the test reads as four "present and not empty"
        ' pairs joined by OrElse. Any single phone or e-mail keeps the contact group.
        If (Not IsDBNull(oRs1.Fields("fonePrincipalContato").Value)) AndAlso (oRs1.Fields("fonePrincipalContato").Value <> "") OrElse (Not IsDBNull(oRs1.Fields("foneAlternativoContato").Value)) AndAlso (oRs1.Fields("foneAlternativoContato").Value <> "") OrElse (Not IsDBNull(oRs1.Fields("emaiPrincipalContato").Value)) AndAlso (oRs1.Fields("emaiPrincipalContato").Value <> "") OrElse (Not IsDBNull(oRs1.Fields("emaiAlternativoContato").Value)) AndAlso (oRs1.Fields("emaiAlternativoContato").Value <> "") Then
            ' Only the main phone and the main e-mail are written, so a row with only alternative
            ' contacts produces a contact group with both values set to Empty6. The phone is
            ' passed through ESO_Valida_Fone.
            eSocial.evtAdmissao.trabalhador.contato.fonePrinc = If(IsDBNull(oRs1.Fields("fonePrincipalContato").Value), Empty6, If(oRs1.Fields("fonePrincipalContato").Value = "", Empty6, CR77Lib.ESO_Valida_Fone("" & oRs1.Fields("fonePrincipalContato").Value)))
            eSocial.evtAdmissao.trabalhador.contato.emailPrinc = If(IsDBNull(oRs1.Fields("emaiPrincipalContato").Value), Empty6, If(oRs1.Fields("emaiPrincipalContato").Value = "", Empty6, oRs1.Fields("emaiPrincipalContato").Value))
        Else
            eSocial.evtAdmissao.trabalhador.contato = Nothing
        End If

        eSocial.evtAdmissao.vinculo.matricula = If(IsDBNull(oRs1.Fields("matricula").Value), "", oRs1.Fields("matricula").Value)
        eSocial.evtAdmissao.vinculo.tpRegTrab = If(IsDBNull(oRs1.Fields("tpRegimeTrab").Value), 0, oRs1.Fields("tpRegimeTrab").Value)
        eSocial.evtAdmissao.vinculo.tpRegPrev = If(IsDBNull(oRs1.Fields("tpRegimePrev").Value), 0, oRs1.Fields("tpRegimePrev").Value)
        ' cadIni is also the switch, further down, that decides whether leave, termination and
        ' transfer blocks are sent.
        eSocial.evtAdmissao.vinculo.cadIni = If(IsDBNull(oRs1.Fields("cadIni").Value), "", oRs1.Fields("cadIni").Value)

        ' Regime 1 builds the celetista block, and regime 2, tested in the Else, builds the
        ' statutory block. Any other value leaves infoRegimeTrab.Item unassigned.
        If oRs1.Fields("tpRegimeTrab").Value = 1 Then 'Se trabalhador cetetista

            ' A new celetista object is built for each row, so no field from the previous worker
            ' remains.
            eSocialInfoRegimeTrabInfoCeletista = New HGeraXML_S.ns_evtAdmissao.EvtAdmissaoVinculoInfoRegimeTrabInfoCeletista

            eSocialInfoRegimeTrabInfoCeletista.dtAdm = If(IsDBNull(oRs1.Fields("DtAdmissao").Value), Empty6, CR77Lib.ESO_Valida_Data(oRs1.Fields("DtAdmissao").Value))
            eSocialInfoRegimeTrabInfoCeletista.tpAdmissao = If(IsDBNull(oRs1.Fields("tpAdmissao").Value), 0, oRs1.Fields("tpAdmissao").Value)
            eSocialInfoRegimeTrabInfoCeletista.indAdmissao = If(IsDBNull(oRs1.Fields("indAdmissao").Value), 0, oRs1.Fields("indAdmissao").Value)
            eSocialInfoRegimeTrabInfoCeletista.nrProcTrab = If(IsDBNull(oRs1.Fields("nrProcJud").Value), Empty6, If(oRs1.Fields("nrProcJud").Value = "", Empty6, oRs1.Fields("nrProcJud").Value))
            eSocialInfoRegimeTrabInfoCeletista.tpRegJor = If(IsDBNull(oRs1.Fields("tpRegimeJor").Value), 0, oRs1.Fields("tpRegimeJor").Value)
            eSocialInfoRegimeTrabInfoCeletista.natAtividade = If(IsDBNull(oRs1.Fields("natAtividade").Value), 0, oRs1.Fields("natAtividade").Value)
            ' dtBase follows the same Specified pattern as the other optional values: a null or
            ' zero month leaves it out.
            If (Not IsDBNull(oRs1.Fields("mesdataBase").Value)) AndAlso (oRs1.Fields("mesdataBase").Value <> 0) Then
                eSocialInfoRegimeTrabInfoCeletista.dtBaseSpecified = True
            Else
                eSocialInfoRegimeTrabInfoCeletista.dtBaseSpecified = False
            End If
            eSocialInfoRegimeTrabInfoCeletista.dtBase = If(IsDBNull(oRs1.Fields("mesdataBase").Value), Empty6, If(oRs1.Fields("mesdataBase").Value = 0, Empty6, oRs1.Fields("mesdataBase").Value))
            eSocialInfoRegimeTrabInfoCeletista.cnpjSindCategProf = If(IsDBNull(oRs1.Fields("cnpjSindCategProf").Value), "", oRs1.Fields("cnpjSindCategProf").Value)
            ' FGTS is always cleared, so that group never appears in the generated event.
            eSocialInfoRegimeTrabInfoCeletista.FGTS = Nothing

            'Trabalhador temporário
            If (Not IsDBNull(oRs1.Fields("codCateg").Value)) AndAlso (oRs1.Fields("codCateg").Value = "106") Then
                ' Category "106" gets the temporary-worker group. Its justification is the four
                ' justContr columns joined in order with no separator.
                eSocialInfoRegimeTrabInfoCeletista.trabTemporario.hipLeg = If(IsDBNull(oRs1.Fields("hipLeg").Value), 0, oRs1.Fields("hipLeg").Value)
                eSocialInfoRegimeTrabInfoCeletista.trabTemporario.justContr = ("" & oRs1.Fields("justContr1").Value & "" & oRs1.Fields("justContr2").Value & "" & oRs1.Fields("justContr3").Value & "" & oRs1.Fields("justContr4").Value)

                ' The client establishment is sent only when its inscription number is filled.
                ' Otherwise the whole ideEstabVinc group is dropped.
                If (Not IsDBNull(oRs1.Fields("nrInscrTomaServ").Value)) AndAlso oRs1.Fields("nrInscrTomaServ").Value <> "" Then
                    eSocialInfoRegimeTrabInfoCeletista.trabTemporario.ideEstabVinc.tpInsc = If(IsDBNull(oRs1.Fields("tpInscrTomaServ").Value), 0, oRs1.Fields("tpInscrTomaServ").Value)
                    eSocialInfoRegimeTrabInfoCeletista.trabTemporario.ideEstabVinc.nrInsc = If(IsDBNull(oRs1.Fields("nrInscrTomaServ").Value), "", oRs1.Fields("nrInscrTomaServ").Value)
                Else
                    eSocialInfoRegimeTrabInfoCeletista.trabTemporario.ideEstabVinc = Nothing
                End If


                ' Only one substitute CPF is stored per row, so the list always has a single
                ' entry. Trim makes a value made only of spaces count as empty.
                If (Not IsDBNull(oRs1.Fields("cpfTrabSubstituidoTemp").Value)) AndAlso Trim(oRs1.Fields("cpfTrabSubstituidoTemp").Value) <> "" Then
                    Redim6(eSocialTrabSubstituidos, 0, 0)
                    eSocialTrabSubstituidos(UBound(eSocialTrabSubstituidos)).cpfTrabSubst = If(IsDBNull(oRs1.Fields("cpfTrabSubstituidoTemp").Value), "", oRs1.Fields("cpfTrabSubstituidoTemp").Value)
                    eSocialInfoRegimeTrabInfoCeletista.trabTemporario.ideTrabSubstituido = VBLibrary.VB6Support.CloneArray6(eSocialTrabSubstituidos, False)
                End If

            Else
                eSocialInfoRegimeTrabInfoCeletista.trabTemporario = Nothing
            End If

            'Trab_Aprendiz
            If (Not IsDBNull(oRs1.Fields("codCateg").Value)) AndAlso (oRs1.Fields("codCateg").Value = "103") Then
                If (Not IsDBNull(oRs1.Fields("nrInscrAprend").Value)) AndAlso oRs1.Fields("nrInscrAprend").Value <> "" Then
                    eSocialTrab_Aprend.tpInsc = If(IsDBNull(oRs1.Fields("tpInscrAprend").Value), 0, oRs1.Fields("tpInscrAprend").Value)
                    eSocialTrab_Aprend.nrInsc = If(IsDBNull(oRs1.Fields("nrInscrAprend").Value), "", oRs1.Fields("nrInscrAprend").Value)

                    ' eSocialTrab_Aprend is one object shared by every apprentice row and refilled
                    ' before each attachment.
                    eSocialInfoRegimeTrabInfoCeletista.aprend = eSocialTrab_Aprend
                Else
                    eSocialInfoRegimeTrabInfoCeletista.aprend = Nothing
                End If

            Else
                eSocialInfoRegimeTrabInfoCeletista.aprend = Nothing
            End If

            eSocial.evtAdmissao.vinculo.infoRegimeTrab.Item = eSocialInfoRegimeTrabInfoCeletista

        Else 'se Estatutário

            If (oRs1.Fields("tpRegimeTrab").Value = 2) Then 'Se trabalhador estatutário

                eSocialInfoRegimeTrabInfoEstatutario.tpProv = If(IsDBNull(oRs1.Fields("tpProvEstat").Value), 0, oRs1.Fields("tpProvEstat").Value)
                eSocialInfoRegimeTrabInfoEstatutario.dtExercicio = If(IsDBNull(oRs1.Fields("dtExercicioEstat").Value), Empty6, CR77Lib.ESO_Valida_Data(oRs1.Fields("dtExercicioEstat").Value))

                ' A null or zero tpPlanRP becomes Empty6, and a null or empty indTetoRGPS becomes
                ' Empty6 in the same way.
                eSocialInfoRegimeTrabInfoEstatutario.tpPlanRP = If(IsDBNull(oRs1.Fields("tpPlanRP").Value), Empty6, If(oRs1.Fields("tpPlanRP").Value = 0, Empty6, oRs1.Fields("tpPlanRP").Value))
                eSocialInfoRegimeTrabInfoEstatutario.indTetoRGPS = If(IsDBNull(oRs1.Fields("indTetoRGPS").Value), Empty6, If(oRs1.Fields("indTetoRGPS").Value = "", Empty6, oRs1.Fields("indTetoRGPS").Value))
                ' indAbonoPerm is sent only when it is filled, and its Specified flag is set
                ' together with it.
                If (Not IsDBNull(oRs1.Fields("indAbonoPerm").Value)) AndAlso (oRs1.Fields("indAbonoPerm").Value <> "") Then
                    eSocialInfoRegimeTrabInfoEstatutario.indAbonoPermSpecified = True
                    eSocialInfoRegimeTrabInfoEstatutario.indAbonoPerm = If(IsDBNull(oRs1.Fields("indAbonoPerm").Value), "", oRs1.Fields("indAbonoPerm").Value)
                Else
                    eSocialInfoRegimeTrabInfoEstatutario.indAbonoPermSpecified = False
                End If

                ' The abono start date is sent only when the column holds a value that IsDate
                ' accepts.
                If (Not IsDBNull(oRs1.Fields("dtIniAbono").Value)) AndAlso IsDate(oRs1.Fields("dtIniAbono").Value) Then
                    eSocialInfoRegimeTrabInfoEstatutario.dtIniAbonoSpecified = True
                    eSocialInfoRegimeTrabInfoEstatutario.dtIniAbono = If(IsDBNull(oRs1.Fields("dtIniAbono").Value), Empty6, CR77Lib.ESO_Valida_Data(oRs1.Fields("dtIniAbono").Value))
                Else
                    eSocialInfoRegimeTrabInfoEstatutario.dtIniAbonoSpecified = False
                End If

                eSocial.evtAdmissao.vinculo.infoRegimeTrab.Item = eSocialInfoRegimeTrabInfoEstatutario
            End If
        End If

        ' The cargo and function names and their CBO codes all map null or empty to Empty6.
        eSocial.evtAdmissao.vinculo.infoContrato.nmCargo = If(IsDBNull(oRs1.Fields("nmCargo").Value), Empty6, If(oRs1.Fields("nmCargo").Value = "", Empty6, oRs1.Fields("nmCargo").Value))
        eSocial.evtAdmissao.vinculo.infoContrato.CBOCargo = If(IsDBNull(oRs1.Fields("CBOCargo").Value), Empty6, If(oRs1.Fields("CBOCargo").Value = "", Empty6, oRs1.Fields("CBOCargo").Value))
        eSocial.evtAdmissao.vinculo.infoContrato.dtIngrCargo = If(IsDBNull(oRs1.Fields("dtIngrCargo").Value), Empty6, CR77Lib.ESO_Valida_Data(oRs1.Fields("dtIngrCargo").Value))
        eSocial.evtAdmissao.vinculo.infoContrato.nmFuncao = If(IsDBNull(oRs1.Fields("nmFuncao").Value), Empty6, If(oRs1.Fields("nmFuncao").Value = "", Empty6, oRs1.Fields("nmFuncao").Value))
        eSocial.evtAdmissao.vinculo.infoContrato.CBOFuncao = If(IsDBNull(oRs1.Fields("CBOFuncao").Value), Empty6, If(oRs1.Fields("CBOFuncao").Value = "", Empty6, oRs1.Fields("CBOFuncao").Value))

        ' acumCargo is sent only when it is filled, and its Specified flag follows the same test.
        If (Not IsDBNull(oRs1.Fields("acumCargo").Value)) AndAlso (oRs1.Fields("acumCargo").Value <> "") Then
            eSocial.evtAdmissao.vinculo.infoContrato.acumCargoSpecified = True
            eSocial.evtAdmissao.vinculo.infoContrato.acumCargo = If(IsDBNull(oRs1.Fields("acumCargo").Value), Empty6, If(oRs1.Fields("acumCargo").Value = "", Empty6, oRs1.Fields("acumCargo").Value))
        Else
            eSocial.evtAdmissao.vinculo.infoContrato.acumCargoSpecified = False
        End If

        eSocial.evtAdmissao.vinculo.infoContrato.codCateg = If(IsDBNull(oRs1.Fields("CodCateg").Value), 0, oRs1.Fields("CodCateg").Value)
        ' The fixed salary is passed through ESO_Valida_Valor with 2 as its second argument. A
        ' null salary becomes 0 and a null unit also becomes 0.
        eSocial.evtAdmissao.vinculo.infoContrato.remuneracao.vrSalFx = If(IsDBNull(oRs1.Fields("vlrSalFixo").Value), 0, CR77Lib.ESO_Valida_Valor(oRs1.Fields("vlrSalFixo").Value, 2))
        eSocial.evtAdmissao.vinculo.infoContrato.remuneracao.undSalFixo = If(IsDBNull(oRs1.Fields("unidSalFixo").Value), 0, oRs1.Fields("unidSalFixo").Value)
        eSocial.evtAdmissao.vinculo.infoContrato.remuneracao.dscSalVar = If(IsDBNull(oRs1.Fields("descSalVariavel").Value), Empty6, If(oRs1.Fields("descSalVariavel").Value = "", Empty6, oRs1.Fields("descSalVariavel").Value))

        ' A null contract type becomes 0, which also skips the end date below.
        eSocial.evtAdmissao.vinculo.infoContrato.duracao.tpContr = If(IsDBNull(oRs1.Fields("TpContrato").Value), 0, oRs1.Fields("TpContrato").Value)

        If (Not IsDBNull(oRs1.Fields("TpContrato").Value)) AndAlso (oRs1.Fields("TpContrato").Value = 2) Then
            'Contrato estabelecido por prazo determinado, obriga preenchimento do dtTerm
            eSocial.evtAdmissao.vinculo.infoContrato.duracao.dtTermSpecified = True
            eSocial.evtAdmissao.vinculo.infoContrato.duracao.dtTerm = If(IsDBNull(oRs1.Fields("dtTermino").Value), Empty6, CR77Lib.ESO_Valida_Data(oRs1.Fields("dtTermino").Value))
        Else
            eSocial.evtAdmissao.vinculo.infoContrato.duracao.dtTermSpecified = False
        End If

        ' The assured-term clause is sent only when the stored value is filled.
        If (Not IsDBNull(oRs1.Fields("clauAsseg").Value)) AndAlso (oRs1.Fields("clauAsseg").Value <> "") Then
            eSocial.evtAdmissao.vinculo.infoContrato.duracao.clauAssecSpecified = True
            eSocial.evtAdmissao.vinculo.infoContrato.duracao.clauAssec = If(IsDBNull(oRs1.Fields("clauAsseg").Value), Empty6, If(oRs1.Fields("clauAsseg").Value = "", Empty6, oRs1.Fields("clauAsseg").Value))
        Else
            eSocial.evtAdmissao.vinculo.infoContrato.duracao.clauAssecSpecified = False
        End If
        eSocial.evtAdmissao.vinculo.infoContrato.duracao.objDet = If(IsDBNull(oRs1.Fields("objDet").Value), Empty6, If(oRs1.Fields("objDet").Value = "", Empty6, oRs1.Fields("objDet").Value))

        ' Categories "104" and "106", together with a null category that fails the first test,
        ' take the Else branch and send a workplace address built from the LocTrabDom columns. All
        ' other categories send the general workplace inscription.
        If (Not IsDBNull(oRs1.Fields("codCateg").Value)) AndAlso (oRs1.Fields("codCateg").Value <> "104") AndAlso (oRs1.Fields("codCateg").Value <> "106") Then
            eSocial.evtAdmissao.vinculo.infoContrato.localTrabalho.localTempDom = Nothing

            ' Matricula is a single T_localTrabGeral object refilled for each row that takes this
            ' branch.
            Matricula.tpInsc = If(IsDBNull(oRs1.Fields("tpInscricaoLocTrab").Value), 0, oRs1.Fields("tpInscricaoLocTrab").Value)
            Matricula.nrInsc = If(IsDBNull(oRs1.Fields("nrInscricaoLocTrab").Value), "", oRs1.Fields("nrInscricaoLocTrab").Value)

            Matricula.descComp = If(IsDBNull(oRs1.Fields("descCompLocTrab").Value), Empty6, If(oRs1.Fields("descCompLocTrab").Value = "", Empty6, oRs1.Fields("descCompLocTrab").Value))

            eSocial.evtAdmissao.vinculo.infoContrato.localTrabalho.localTrabGeral = Matricula
        Else

            eSocial.evtAdmissao.vinculo.infoContrato.localTrabalho.localTrabGeral = Nothing

            ' A new address object is built here, so it starts with none of the residence fields
            ' filled in earlier for the worker.
            enderBrasil = New HGeraXML_S.ns_evtAdmissao.T_endereco_brasil

            enderBrasil.tpLograd = If(IsDBNull(oRs1.Fields("tpLogradLocTrabDom").Value), "", oRs1.Fields("tpLogradLocTrabDom").Value)
            enderBrasil.dscLograd = If(IsDBNull(oRs1.Fields("dscLogradLocTrabDom").Value), "", oRs1.Fields("dscLogradLocTrabDom").Value)
            enderBrasil.nrLograd = If(IsDBNull(oRs1.Fields("nrLogradLocTrabDom").Value), "S/N", If(oRs1.Fields("nrLogradLocTrabDom").Value = "", "S/N", oRs1.Fields("nrLogradLocTrabDom").Value))
            enderBrasil.complemento = If(IsDBNull(oRs1.Fields("complementoLocTrabDom").Value), Empty6, If(oRs1.Fields("complementoLocTrabDom").Value = "", Empty6, oRs1.Fields("complementoLocTrabDom").Value))
            enderBrasil.bairro = If(IsDBNull(oRs1.Fields("bairroLocTrabDom").Value), Empty6, If(oRs1.Fields("bairroLocTrabDom").Value = "", Empty6, oRs1.Fields("bairroLocTrabDom").Value))
            enderBrasil.cep = If(IsDBNull(oRs1.Fields("cepLocTrabDom").Value), "", oRs1.Fields("cepLocTrabDom").Value)
            enderBrasil.codMunic = If(IsDBNull(oRs1.Fields("codMunicLocTrabDom").Value), 0, oRs1.Fields("codMunicLocTrabDom").Value)
            enderBrasil.uf = If(IsDBNull(oRs1.Fields("ufLocTrabDom").Value), "", CR77Lib.CR_f77GetUFeSocial("" & oRs1.Fields("ufLocTrabDom").Value))

            eSocial.evtAdmissao.vinculo.infoContrato.localTrabalho.localTempDom = enderBrasil

        End If

        ' transfDom is sent only when cpfSubstituidoDom is filled. A null matricAnt becomes
        ' Empty6, but an empty string is passed through unchanged.
        If (Not IsDBNull(oRs1.Fields("cpfSubstituidoDom").Value)) AndAlso oRs1.Fields("cpfSubstituidoDom").Value <> "" Then

            eSocial.evtAdmissao.vinculo.transfDom.cpfSubstituido = If(IsDBNull(oRs1.Fields("cpfSubstituidoDom").Value), "", oRs1.Fields("cpfSubstituidoDom").Value)
            eSocial.evtAdmissao.vinculo.transfDom.matricAnt = If(IsDBNull(oRs1.Fields("matricAntDom").Value), Empty6, oRs1.Fields("matricAntDom").Value)
            eSocial.evtAdmissao.vinculo.transfDom.dtTransf = If(IsDBNull(oRs1.Fields("dtTransfDom").Value), Empty6, CR77Lib.ESO_Valida_Data(oRs1.Fields("dtTransfDom").Value))

        Else
            eSocial.evtAdmissao.vinculo.transfDom = Nothing
        End If

        ' mudancaCPF is sent only when a previous CPF is filled. Its matricula and observation
        ' default to empty text.
        If (Not IsDBNull(oRs1.Fields("cpfAntMD").Value)) AndAlso (oRs1.Fields("cpfAntMD").Value <> "") Then
            eSocial.evtAdmissao.vinculo.mudancaCPF.cpfAnt = If(IsDBNull(oRs1.Fields("cpfAntMD").Value), "", oRs1.Fields("cpfAntMD").Value)
            eSocial.evtAdmissao.vinculo.mudancaCPF.matricAnt = If(IsDBNull(oRs1.Fields("matricAntMD").Value), "", oRs1.Fields("matricAntMD").Value)
            eSocial.evtAdmissao.vinculo.mudancaCPF.dtAltCPF = If(IsDBNull(oRs1.Fields("dtAltCPFMD").Value), Empty6, CR77Lib.ESO_Valida_Data(oRs1.Fields("dtAltCPFMD").Value))
            eSocial.evtAdmissao.vinculo.mudancaCPF.observacao = If(IsDBNull(oRs1.Fields("observacaoMD").Value), "", oRs1.Fields("observacaoMD").Value)
        Else
            eSocial.evtAdmissao.vinculo.mudancaCPF = Nothing
        End If

        ' The contract schedule is sent only for tpRegimeJor 1 or 4. Any other regime, or a null
        ' one, drops horContratual.
        If Not IsDBNull(oRs1.Fields("tpRegimeJor").Value) AndAlso (oRs1.Fields("tpRegimeJor").Value = 1 Or oRs1.Fields("tpRegimeJor").Value = 4) Then
            ' Category "111", or a null category, omits both the weekly hours and the night-shift
            ' flag, but keeps tpJornada, tmpParc and dscJorn.
            If Not IsDBNull(oRs1.Fields("codCateg").Value) AndAlso oRs1.Fields("codCateg").Value <> "111" Then
                'Se for tag Opcional, atribuo a propriedade & Specified
                eSocial.evtAdmissao.vinculo.infoContrato.horContratual.qtdHrsSemSpecified = True
                eSocial.evtAdmissao.vinculo.infoContrato.horContratual.qtdHrsSem = If(IsDBNull(oRs1.Fields("qtdHorasTF").Value), 0, CR77Lib.ESO_Valida_Valor(oRs1.Fields("qtdHorasTF").Value, 2))
            Else
                'Se for tag Opcional, atribuo a propriedade & Specified
                eSocial.evtAdmissao.vinculo.infoContrato.horContratual.qtdHrsSemSpecified = False
                eSocial.evtAdmissao.vinculo.infoContrato.horContratual.qtdHrsSem = Empty6
            End If

            eSocial.evtAdmissao.vinculo.infoContrato.horContratual.tpJornada = If(IsDBNull(oRs1.Fields("tpJornadaTF").Value), 0, oRs1.Fields("tpJornadaTF").Value)
            eSocial.evtAdmissao.vinculo.infoContrato.horContratual.tmpParc = If(IsDBNull(oRs1.Fields("tmpParc").Value), 0, oRs1.Fields("tmpParc").Value)
            If Not IsDBNull(oRs1.Fields("codCateg").Value) AndAlso oRs1.Fields("codCateg").Value <> "111" Then
                'Se for tag Opcional, atribuo a propriedade & Specified
                eSocial.evtAdmissao.vinculo.infoContrato.horContratual.horNoturnoSpecified = True
                eSocial.evtAdmissao.vinculo.infoContrato.horContratual.horNoturno = If(IsDBNull(oRs1.Fields("horNoturno").Value), "", oRs1.Fields("horNoturno").Value)
            Else
                'Se for tag Opcional, atribuo a propriedade & Specified
                eSocial.evtAdmissao.vinculo.infoContrato.horContratual.horNoturnoSpecified = False
            End If

            ' The schedule description is the four stored parts joined in order with no separator.
            sDscJorn = "" & oRs1.Fields("dscJorn1").Value & "" & oRs1.Fields("dscJorn2").Value & "" & oRs1.Fields("dscJorn3").Value & "" & oRs1.Fields("dscJorn4").Value

            eSocial.evtAdmissao.vinculo.infoContrato.horContratual.dscJorn = sDscJorn


        Else
            eSocial.evtAdmissao.vinculo.infoContrato.horContratual = Nothing
        End If


        ' The judicial permit group is sent only when its process number is filled.
        If (Not IsDBNull(oRs1.Fields("nrProcJudAlvJud").Value)) AndAlso (oRs1.Fields("nrProcJudAlvJud").Value <> "") Then
            eSocial.evtAdmissao.vinculo.infoContrato.alvaraJudicial.nrProcJud = If(IsDBNull(oRs1.Fields("nrProcJudAlvJud").Value), Empty6, If(oRs1.Fields("nrProcJudAlvJud").Value = "", Empty6, oRs1.Fields("nrProcJudAlvJud").Value))
        Else
            eSocial.evtAdmissao.vinculo.infoContrato.alvaraJudicial = Nothing
        End If


        ' Observations start only when obsContrTrab0 is filled. Fields 1 to 20 are then appended
        ' in order, and empty ones are skipped, so the list has no gaps. For example, with fields
        ' 0, 3 and 7 filled, the array has three entries in that order.
        If (Not IsDBNull(oRs1.Fields("obsContrTrab0").Value)) AndAlso (oRs1.Fields("obsContrTrab0").Value <> "") Then
            ' Redim6 with bounds 0 to 0 starts a fresh one-element array for this worker.
            Redim6(eSocialObservacoes, 0, 0)
            eSocialObservacoes(UBound(eSocialObservacoes)).observacao = oRs1.Fields("obsContrTrab0").Value
            If (Not IsDBNull(oRs1.Fields("obsContrTrab1").Value)) AndAlso (oRs1.Fields("obsContrTrab1").Value <> "") Then
                RedimPreserve6(eSocialObservacoes, 0, UBound(eSocialObservacoes) + 1)
                eSocialObservacoes(UBound(eSocialObservacoes)).observacao = oRs1.Fields("obsContrTrab1").Value
            End If

            If (Not IsDBNull(oRs1.Fields("obsContrTrab2").Value)) AndAlso (oRs1.Fields("obsContrTrab2").Value <> "") Then
                RedimPreserve6(eSocialObservacoes, 0, UBound(eSocialObservacoes) + 1)
                eSocialObservacoes(UBound(eSocialObservacoes)).observacao = oRs1.Fields("obsContrTrab2").Value
            End If

            If (Not IsDBNull(oRs1.Fields("obsContrTrab3").Value)) AndAlso (oRs1.Fields("obsContrTrab3").Value <> "") Then
                RedimPreserve6(eSocialObservacoes, 0, UBound(eSocialObservacoes) + 1)
                eSocialObservacoes(UBound(eSocialObservacoes)).observacao = oRs1.Fields("obsContrTrab3").Value
            End If

            If (Not IsDBNull(oRs1.Fields("obsContrTrab4").Value)) AndAlso (oRs1.Fields("obsContrTrab4").Value <> "") Then
                RedimPreserve6(eSocialObservacoes, 0, UBound(eSocialObservacoes) + 1)
                eSocialObservacoes(UBound(eSocialObservacoes)).observacao = oRs1.Fields("obsContrTrab4").Value
            End If

            If (Not IsDBNull(oRs1.Fields("obsContrTrab5").Value)) AndAlso (oRs1.Fields("obsContrTrab5").Value <> "") Then
                RedimPreserve6(eSocialObservacoes, 0, UBound(eSocialObservacoes) + 1)
                eSocialObservacoes(UBound(eSocialObservacoes)).observacao = oRs1.Fields("obsContrTrab5").Value
            End If

            If (Not IsDBNull(oRs1.Fields("obsContrTrab6").Value)) AndAlso (oRs1.Fields("obsContrTrab6").Value <> "") Then
                RedimPreserve6(eSocialObservacoes, 0, UBound(eSocialObservacoes) + 1)
                eSocialObservacoes(UBound(eSocialObservacoes)).observacao = oRs1.Fields("obsContrTrab6").Value
            End If

            If (Not IsDBNull(oRs1.Fields("obsContrTrab7").Value)) AndAlso (oRs1.Fields("obsContrTrab7").Value <> "") Then
                RedimPreserve6(eSocialObservacoes, 0, UBound(eSocialObservacoes) + 1)
                eSocialObservacoes(UBound(eSocialObservacoes)).observacao = oRs1.Fields("obsContrTrab7").Value
            End If

            If (Not IsDBNull(oRs1.Fields("obsContrTrab8").Value)) AndAlso (oRs1.Fields("obsContrTrab8").Value <> "") Then
                RedimPreserve6(eSocialObservacoes, 0, UBound(eSocialObservacoes) + 1)
                eSocialObservacoes(UBound(eSocialObservacoes)).observacao = oRs1.Fields("obsContrTrab8").Value
            End If

            If (Not IsDBNull(oRs1.Fields("obsContrTrab9").Value)) AndAlso (oRs1.Fields("obsContrTrab9").Value <> "") Then
                RedimPreserve6(eSocialObservacoes, 0, UBound(eSocialObservacoes) + 1)
                eSocialObservacoes(UBound(eSocialObservacoes)).observacao = oRs1.Fields("obsContrTrab9").Value
            End If

            If (Not IsDBNull(oRs1.Fields("obsContrTrab10").Value)) AndAlso (oRs1.Fields("obsContrTrab10").Value <> "") Then
                RedimPreserve6(eSocialObservacoes, 0, UBound(eSocialObservacoes) + 1)
                eSocialObservacoes(UBound(eSocialObservacoes)).observacao = oRs1.Fields("obsContrTrab10").Value
            End If

            If (Not IsDBNull(oRs1.Fields("obsContrTrab11").Value)) AndAlso (oRs1.Fields("obsContrTrab11").Value <> "") Then
                RedimPreserve6(eSocialObservacoes, 0, UBound(eSocialObservacoes) + 1)
                eSocialObservacoes(UBound(eSocialObservacoes)).observacao = oRs1.Fields("obsContrTrab11").Value
            End If

            If (Not IsDBNull(oRs1.Fields("obsContrTrab12").Value)) AndAlso (oRs1.Fields("obsContrTrab12").Value <> "") Then
                RedimPreserve6(eSocialObservacoes, 0, UBound(eSocialObservacoes) + 1)
                eSocialObservacoes(UBound(eSocialObservacoes)).observacao = oRs1.Fields("obsContrTrab12").Value
            End If

            If (Not IsDBNull(oRs1.Fields("obsContrTrab13").Value)) AndAlso (oRs1.Fields("obsContrTrab13").Value <> "") Then
                RedimPreserve6(eSocialObservacoes, 0, UBound(eSocialObservacoes) + 1)
                eSocialObservacoes(UBound(eSocialObservacoes)).observacao = oRs1.Fields("obsContrTrab13").Value
            End If

            If (Not IsDBNull(oRs1.Fields("obsContrTrab14").Value)) AndAlso (oRs1.Fields("obsContrTrab14").Value <> "") Then
                RedimPreserve6(eSocialObservacoes, 0, UBound(eSocialObservacoes) + 1)
                eSocialObservacoes(UBound(eSocialObservacoes)).observacao = oRs1.Fields("obsContrTrab14").Value
            End If

            If (Not IsDBNull(oRs1.Fields("obsContrTrab15").Value)) AndAlso (oRs1.Fields("obsContrTrab15").Value <> "") Then
                RedimPreserve6(eSocialObservacoes, 0, UBound(eSocialObservacoes) + 1)
                eSocialObservacoes(UBound(eSocialObservacoes)).observacao = oRs1.Fields("obsContrTrab15").Value
            End If

            If (Not IsDBNull(oRs1.Fields("obsContrTrab16").Value)) AndAlso (oRs1.Fields("obsContrTrab16").Value <> "") Then
                RedimPreserve6(eSocialObservacoes, 0, UBound(eSocialObservacoes) + 1)
                eSocialObservacoes(UBound(eSocialObservacoes)).observacao = oRs1.Fields("obsContrTrab16").Value
            End If

            If (Not IsDBNull(oRs1.Fields("obsContrTrab17").Value)) AndAlso (oRs1.Fields("obsContrTrab17").Value <> "") Then
                RedimPreserve6(eSocialObservacoes, 0, UBound(eSocialObservacoes) + 1)
                eSocialObservacoes(UBound(eSocialObservacoes)).observacao = oRs1.Fields("obsContrTrab17").Value
            End If

            If (Not IsDBNull(oRs1.Fields("obsContrTrab18").Value)) AndAlso (oRs1.Fields("obsContrTrab18").Value <> "") Then
                RedimPreserve6(eSocialObservacoes, 0, UBound(eSocialObservacoes) + 1)
                eSocialObservacoes(UBound(eSocialObservacoes)).observacao = oRs1.Fields("obsContrTrab18").Value
            End If

            If (Not IsDBNull(oRs1.Fields("obsContrTrab19").Value)) AndAlso (oRs1.Fields("obsContrTrab19").Value <> "") Then
                RedimPreserve6(eSocialObservacoes, 0, UBound(eSocialObservacoes) + 1)
                eSocialObservacoes(UBound(eSocialObservacoes)).observacao = oRs1.Fields("obsContrTrab19").Value
            End If

            If (Not IsDBNull(oRs1.Fields("obsContrTrab20").Value)) AndAlso (oRs1.Fields("obsContrTrab20").Value <> "") Then
                RedimPreserve6(eSocialObservacoes, 0, UBound(eSocialObservacoes) + 1)
                eSocialObservacoes(UBound(eSocialObservacoes)).observacao = oRs1.Fields("obsContrTrab20").Value
            End If

            ' Because of Trim, a field 0 made only of spaces passes the first test but keeps the
            ' whole observation list out of the event.
            If Trim(oRs1.Fields("obsContrTrab0").Value) <> "" Then
                eSocial.evtAdmissao.vinculo.infoContrato.observacoes = eSocialObservacoes
            End If
        End If

        ' The array starts empty, so the first append lands at index 0.
        Redim6(eSocialTreiCap, 0, -1)

        ' The two code columns are joined with no separator before the split on commas. A list
        ' continued from codTreiCap1 into codTreiCap2 therefore needs the comma between them. For
        ' example, "A,B," and "C" give A, B and C.
        sTratamentoTreiCap = "" & oRs1.Fields("codTreiCap1").Value & "" & oRs1.Fields("codTreiCap2").Value

        ' When both columns are null or empty, the list is set to Nothing. Trim removes only the
        ' outer spaces, not spaces around the commas.
        If sTratamentoTreiCap <> "" Then

            sTratamentoTreiCapLOCAL = Split6(Trim(sTratamentoTreiCap), ",", -1, CompareMethod.Binary)

            For iConta22 = 0 To UBound(sTratamentoTreiCapLOCAL)

                RedimPreserve6(eSocialTreiCap, 0, UBound(eSocialTreiCap) + 1)
                eSocialTreiCap(UBound(eSocialTreiCap)).codTreiCap = sTratamentoTreiCapLOCAL(iConta22)

            Next


            eSocial.evtAdmissao.vinculo.infoContrato.treiCap = eSocialTreiCap

        Else
            eSocial.evtAdmissao.vinculo.infoContrato.treiCap = Nothing

        End If

        ' Succession data is sent only when a previous employer number is filled.
        If (Not IsDBNull(oRs1.Fields("cnpjEmpregadorAnterior").Value)) AndAlso (oRs1.Fields("cnpjEmpregadorAnterior").Value <> "") Then
            eSocial.evtAdmissao.vinculo.sucessaoVinc.tpInsc = If(IsDBNull(oRs1.Fields("tpInscAnt").Value), 0, oRs1.Fields("tpInscAnt").Value)
            eSocial.evtAdmissao.vinculo.sucessaoVinc.nrInsc = If(IsDBNull(oRs1.Fields("cnpjEmpregadorAnterior").Value), "", oRs1.Fields("cnpjEmpregadorAnterior").Value)
            eSocial.evtAdmissao.vinculo.sucessaoVinc.matricAnt = If(IsDBNull(oRs1.Fields("matriculaEmpregadorAnterior").Value), Empty6, If(oRs1.Fields("matriculaEmpregadorAnterior").Value = "", Empty6, oRs1.Fields("matriculaEmpregadorAnterior").Value))
            eSocial.evtAdmissao.vinculo.sucessaoVinc.dtTransf = If(IsDBNull(oRs1.Fields("dtInicioVinculoEmprAnterior").Value), Empty6, CR77Lib.ESO_Valida_Data(oRs1.Fields("dtInicioVinculoEmprAnterior").Value))
            eSocial.evtAdmissao.vinculo.sucessaoVinc.observacao = If(IsDBNull(oRs1.Fields("observacaoEmprAnterior").Value), Empty6, If(oRs1.Fields("observacaoEmprAnterior").Value = "", Empty6, oRs1.Fields("observacaoEmprAnterior").Value))
        Else
            eSocial.evtAdmissao.vinculo.sucessaoVinc = Nothing
        End If

        ' The leave, termination and transfer blocks each need a date that IsDate accepts and
        ' cadIni "S". If either condition fails, the block is dropped.
        If (Not IsDBNull(oRs1.Fields("dtIniAfast").Value)) AndAlso IsDate(oRs1.Fields("dtIniAfast").Value) Then

            If (Not IsDBNull(oRs1.Fields("cadIni").Value)) AndAlso (oRs1.Fields("cadIni").Value = "S") Then
                eSocial.evtAdmissao.vinculo.afastamento.dtIniAfast = If(IsDBNull(oRs1.Fields("dtIniAfast").Value), Empty6, CR77Lib.ESO_Valida_Data(oRs1.Fields("dtIniAfast").Value))
                eSocial.evtAdmissao.vinculo.afastamento.codMotAfast = If(IsDBNull(oRs1.Fields("CodMotAfast").Value), "", oRs1.Fields("CodMotAfast").Value)
            Else
                eSocial.evtAdmissao.vinculo.afastamento = Nothing
            End If
        Else
            eSocial.evtAdmissao.vinculo.afastamento = Nothing
        End If

        If (Not IsDBNull(oRs1.Fields("dtDeslig").Value)) AndAlso IsDate(oRs1.Fields("dtDeslig").Value) Then
            If (Not IsDBNull(oRs1.Fields("cadIni").Value)) AndAlso (oRs1.Fields("cadIni").Value = "S") Then
                eSocial.evtAdmissao.vinculo.desligamento.dtDeslig = If(IsDBNull(oRs1.Fields("dtDeslig").Value), Empty6, CR77Lib.ESO_Valida_Data(oRs1.Fields("dtDeslig").Value))
            Else
                eSocial.evtAdmissao.vinculo.desligamento = Nothing
            End If
        Else
            eSocial.evtAdmissao.vinculo.desligamento = Nothing
        End If

        If (Not IsDBNull(oRs1.Fields("dtIniCessao").Value)) AndAlso IsDate(oRs1.Fields("dtIniCessao").Value) Then
            If (Not IsDBNull(oRs1.Fields("cadIni").Value)) AndAlso (oRs1.Fields("cadIni").Value = "S") Then
                eSocial.evtAdmissao.vinculo.cessao.dtIniCessao = If(IsDBNull(oRs1.Fields("dtIniCessao").Value), Empty6, CR77Lib.ESO_Valida_Data(oRs1.Fields("dtIniCessao").Value))
            Else
                eSocial.evtAdmissao.vinculo.cessao = Nothing
            End If
        Else
            eSocial.evtAdmissao.vinculo.cessao = Nothing
        End If

        ' Dir6 with the Directory attribute returns empty when the folder is missing, and the
        ' folder is then created before generation.
        If Dir6(CR77LibWS_eSocial.gCaminhoGeraXMLeSocial, FileAttribute.Directory) = "" Then
            MkDir(CR77LibWS_eSocial.gCaminhoGeraXMLeSocial)
        End If

        ' GerarArquivo writes eSocial, using the eSocial XSD type, into the folder. A return of 0
        ' means success, and any other code is reported later.
        oClsGeraXML.CaminhoArquivo = CR77LibWS_eSocial.gCaminhoGeraXMLeSocial
        iRetGeraXML = oClsGeraXML.GerarArquivo(HGeraXML_S.ClsGeraXML.hTipoArquivoXSD.eXSD_eSocial, eSocial)

        If iRetGeraXML = 0 Then
            ' Signing runs only after successful generation. The signer receives the folder plus
            ' "S2200_", the idEvento and ".xml", along with the certificate serial and path from
            ' the same settings module.
            iRetAssinaXML = oClsAssinaXML.AssinarArquivo(CR77LibWS_eSocial.gCaminhoGeraXMLeSocial & "S2200_" & If(IsDBNull(oRs1.Fields("idEvento").Value), "", oRs1.Fields("idEvento").Value) & ".xml", CR77LibWS_eSocial.vSerialCertificado, CR77LibWS_eSocial.vCaminhoCertificado)
        End If

        ' The progress window titles are set again for each row. For example, with 8 rows the
        ' fourth call passes 4 × 12.5 = 50.
        CR77Lib.oProgresso.CR_iTituloProcesso = "Processando... "
        CR77Lib.oProgresso.CR_iTituloJanela = "Gerando Dados para Emissão do XML"
        CR77Lib.oProgresso.CR_SetProgresso("Gerando envio do Evento ao Ambiente do eSocial...", iCont * lPercProgresso)

        ' Generation is tested first because signing is skipped when generation fails. Each
        ' failure appends the idEvento with "- HGERA" or "- HASSINA" and the return code to the
        ' final message, and clears bGerouIndividual.
        If iRetGeraXML <> 0 Then
            bGerouIndividual = False
            sMsg1Final = sMsg1Final & " " & oRs1.Fields("idEvento").Value & " - HGERA " & iRetGeraXML
        ElseIf iRetAssinaXML <> 0 Then
            bGerouIndividual = False
            sMsg1Final = sMsg1Final & " " & oRs1.Fields("idEvento").Value & " - HASSINA " & iRetAssinaXML
        Else
            'Zera o Conteúdo da SQL 
            sSQLBase = ""
            ' The record is marked Exportado = 'S' only once its XML is built and signed. A record
            ' that fails generation or signing, or raises an error, stays unmarked, so the next run
            ' takes it again. The WHERE repeats the batch keys plus idEvento, so every row of this
            ' batch that shares the idEvento is marked.
            sSQLBase = sSQLBase & " UPDATE ESO_CAD_TRABALHADOR SET "
            sSQLBase = sSQLBase & " Exportado = $[S] "
            sSQLBase = sSQLBase & " WHERE DataGeracao = @" & Strings.Left(lstLista.Text, 10)
            sSQLBase = sSQLBase & " AND HoraGeracao = $[" & Mid(lstLista.Text, 14, 8) & "]"
            sSQLBase = sSQLBase & " AND CodEmpresa = $[" & CR77LibLogin.HSIS.CodEmpresa & "]"
            sSQLBase = sSQLBase & " AND Evento = $[S-2200]"

            sSQLBase = sSQLBase & " AND idEvento = $[" & oRs1.Fields("idEvento").Value & "]"

            'Traduzir a SQL básica para o DBMS
            If CR77Lib.oSQL.CR_Traduz(sSQLBase, False) Then
                CR77LibLogin.HSIS.BDConexao.Execute(CR77Lib.oSQL.CR_SQLGerado, , -1)
            Else
                iRetGeraXML = CR77Lib.oErr.CR_ExibeErros(1019, CR77Lib.oSQL.CR_MsgErro & vbCrLf & CR77Lib.oSQL.CR_SQLGerado, 16, "Método: MontaSet", 0)
                'O retorno da função foi inválido.
                'Interrompe a rotina
                Exit Sub
            End If
        End If

Proximo2:
        ' The error handler also resumes at Proximo2, so the row that raised an error is skipped
        ' by this MoveNext.
        oRs1.MoveNext()
Continua2:
        ' Continua2 is where the first row enters the loop, and it is the only place where EOF
        ' ends the walk.
        If oRs1.EOF = False Then GoTo Repete2

Fim2:
        ' The flag is cleared after the last row because oRs1 is then at EOF, and the handler
        ' could no longer read its fields.
        iFluxoRodouI = False

        ' The bar is forced to 100 even when some rows failed, and then the progress window is
        ' closed.
        CR77Lib.oProgresso.CR_SetProgresso("Gerando envio do Evento ao Ambiente do eSocial...", 100)
        CR77Lib.oProgresso.CR_Termina()
        DoEvents6()

        If bGerouIndividual Then
            MsgBox6("Arquivos XML gerados com sucesso em " & CR77LibWS_eSocial.gCaminhoGeraXMLeSocial & " ", MsgBoxStyle.Information, Nothing)
            ' The event is recorded as generated through CR_f77CtrGerEventoSet only when every row
            ' succeeded.
            CR77Lib.oModObj.CR_f77CtrGerEventoSet("S-2200")
        Else
            MsgBox6("ATENÇÃO - Não houve geração de arquivos XML!" & sMsg1Final, MsgBoxStyle.Exclamation, Nothing)
        End If


        ' Trab_DepRs holds only the last worker's dependents query, because each new Execute
        ' replaced the one before it.
        If (oRs1 Is Nothing) = False Then
            oRs1.Close()
        End If

        oRs1 = Nothing

        If (Trab_DepRs Is Nothing) = False Then
            Trab_DepRs.Close()
        End If

        Trab_DepRs = Nothing

        ' Exit Sub keeps the normal path from falling into the error handler.
        Exit Sub

        'Caso ocorra algum erro, exibe mensagem de aviso
Trata_Erro:

        ' Before the first row, or after the last, the message leaves out CodPessoa because oRs1
        ' is Nothing or at EOF.
        If iFluxoRodouI = False Then
            iRetGeraXML = CR77Lib.oErr.CR_ExibeErros(Err.Number, Err.Description, 16, "Exportação XML ambiente eSocial Lin.: " & Erl, 0)
        Else
            iRetGeraXML = CR77Lib.oErr.CR_ExibeErros(Err.Number, Err.Description, 16, "Exportação XML ambiente eSocial Lin.: " & Erl & " Matr.Mitadex: " & oRs1.Fields("CodPessoa").Value, 0)
        End If

        sMsgAuxV = " Você confirma o prosseguimento do processo de exportação para os demais vínculos?"

        ' No is the default button. Any answer other than Yes closes the progress window and ends
        ' the routine. On Yes the failed row keeps its Exportado mark if the UPDATE had already
        ' run for it, and, like a row that fails generation, the run is not reported a success.
        If MsgBox6(sMsgAuxV, MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "Exportação XML") <> MsgBoxResult.Yes Then
            CR77Lib.oProgresso.CR_Termina()
            DoEvents6()
            Exit Sub
        Else
            ' Clearing the flag makes the run end with the warning message instead of the success
            ' message.
            bGerouIndividual = False
            ' Resume Proximo2 clears the error and continues at MoveNext, so the row that raised
            ' the error is skipped and the batch goes on.
            Resume Proximo2
            Resume
        End If

    End Sub
End Class
