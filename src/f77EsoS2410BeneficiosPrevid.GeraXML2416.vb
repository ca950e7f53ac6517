' Exports the eSocial S-2416 benefit-change rows of the generation batch chosen in lstLista as
' signed XML files. One query picks the batch's rows, optionally only those not yet exported. Each
' row is copied into an evtCdBenAlt event object, written by ClsGeraXML into the folder in
' gCaminhoGeraXMLeSocial, signed by ClsAssinaXML, and only then marked Exportado = S. A progress
' window advances once per row, and the errors from all rows are gathered into one message shown
' at the end.
Imports HAssinaXML
Imports HGeraXML_S
Imports HGeraXML_S.ClsGeraXML
Imports System.Xml
Imports VBLibrary
Imports CR77Lib
Imports CR77LibLogin
Imports CR77LibEsoc
Imports CR77LibWS_eSocial

Partial Class f77EsoS2410BeneficiosPrevid
    Inherits VBLibrary.VB6Form

    Private Sub pGeraXML2416()
        Dim dPercentualGerado As Double
        Dim sSQL As String = "", rsAux As ADODB.Recordset
        Dim tTipoEvento As HGeraXML_S.ns_evtCdBenAlt.eSocial
        Dim oGeraXML As New HGeraXML_S.ClsGeraXML
        Dim oAssinaXML As New HAssinaXML.ClsAssinaXML
        Dim iRetorno As Short, iRetAssinatura As Short, sMsgErr As String = ""
        Dim lQtdReg As Integer, bOK As Boolean, l_Incr As Short
        Dim sParamGeraSoNaoExportado As String = ""

        On Error GoTo TrataErro

        'Verifica Privilegio
        If Not CR_f76ChecaUsrPriv(lsUsrPrivInd, crPriMnt, 0) Then
            ' Leaves with no message when the user lacks the maintenance privilege, before
            ' anything is read or written.
            Exit Sub
        End If

        'Iniciar variavel para filial responsavel
        iFilialResp = Val(oModObj.CR_f77GetParamEmpESocial(HSIS.CodEmpresa, 1))

        oParFil.FilCodEmpresa = HSIS.CodEmpresa
        oParFil.FilNroFilial = iFilialResp
        ' Parameter 630 of the responsible branch decides the filter. When its value is "1", rows
        ' already marked exported are skipped. When the lookup fails (Retorno not 0), it falls
        ' back to "0", so every row of the batch is taken.
        oParFil.FilNroSequencial = 630
        oParFil.MontaSet()

        If oParFil.Retorno = 0 Then
            sParamGeraSoNaoExportado = oParFil.FilConteudoParam
        Else
            sParamGeraSoNaoExportado = "0"
        End If

        ' lstLista.Text carries the batch key: characters 1 to 10 are the generation date and
        ' characters 14 to 21 the generation time, with 11 to 13 skipped. The same slices are used
        ' again in the query and the update.
        lQtdReg = ESO_ContaReg(Left(lstLista.Text, 10), Mid(lstLista.Text, 14, 8), HSIS.CodEmpresa, "ESO_S2416_BENEF_PREVID", sParamGeraSoNaoExportado)

        ' With no rows the step stays 0. For example, 4 rows give 25, so the bar shows 25, 50, 75
        ' and 100 as l_Incr counts 1 to 4.
        If lQtdReg Then
            dPercentualGerado = (100 / lQtdReg)
        End If

        sSQL = ""
        sSQL = sSQL & " SELECT * FROM ESO_S2416_BENEF_PREVID "
        sSQL = sSQL & " WHERE DataGeracao = @" & Left(lstLista.Text, 10)
        sSQL = sSQL & " AND HoraGeracao = $[" & Mid(lstLista.Text, 14, 8) & "]"
        sSQL = sSQL & " AND CodEmpresa = $[" & HSIS.CodEmpresa & "]"
        sSQL = sSQL & " AND Evento = $[S-2416]"
        If sParamGeraSoNaoExportado = "1" Then
            sSQL = sSQL & " AND (Exportado Is Null OR Exportado <> $[S]) "
        End If

        ' CR_Traduz turns the query, written with @ and $[...] markers, into the SQL sent to the
        ' connection. If it fails, the error is shown and nothing is exported.
        If oSQL.CR_Traduz(sSQL, False) Then
            rsAux = HSIS.BDConexao.Execute(oSQL.CR_SQLGerado, , 0)
        Else
            iRetorno = oErr.CR_ExibeErros(1019, oSQL.CR_MsgErro & vbNewLine & oSQL.CR_SQLGerado, 16, "Método: MontaSet", 0)
            Exit Sub
        End If

        ' The output folder is checked before any row is marked exported.
        If gCaminhoGeraXMLeSocial = "" Then
            VB6Methods.MsgBox6("Informe o parâmetro de empresa nº 4", MsgBoxStyle.Information)
            Exit Sub
        End If

        ' When the query returns no rows, bOK keeps its default False, so the closing message
        ' reports that no files were generated.
        If Not rsAux.EOF Then
            bOK = True : l_Incr = 0

            Do While Not rsAux.EOF

                ' A fresh event object for each row keeps values, and groups set to Nothing, from
                ' carrying over into the next row.
                tTipoEvento = New HGeraXML_S.ns_evtCdBenAlt.eSocial

                l_Incr = l_Incr + 1
                tTipoEvento.evtCdBenAlt.Id = If(IsDBNull(rsAux.Fields("idEvento").Value), "", rsAux.Fields("idEvento").Value)
                tTipoEvento.evtCdBenAlt.ideEvento.indRetif = If(IsDBNull(rsAux.Fields("indRetificacao").Value), 0, rsAux.Fields("indRetificacao").Value)
                ' The receipt number is filled only when indRetificacao is 2. For any other value
                ' nrRecibo is left empty, even if the column holds a receipt.
                If Not IsDBNull(rsAux.Fields("indRetificacao").Value) AndAlso rsAux.Fields("indRetificacao").Value = 2 Then
                    tTipoEvento.evtCdBenAlt.ideEvento.nrRecibo = If(IsDBNull(rsAux.Fields("nrRecibo").Value), "", rsAux.Fields("nrRecibo").Value)
                Else
                    tTipoEvento.evtCdBenAlt.ideEvento.nrRecibo = VB6VariantMethods.Empty6
                End If
                tTipoEvento.evtCdBenAlt.ideEvento.tpAmb = If(IsDBNull(rsAux.Fields("tpAmb").Value), 0, rsAux.Fields("tpAmb").Value)
                tTipoEvento.evtCdBenAlt.ideEvento.procEmi = If(IsDBNull(rsAux.Fields("procEmi").Value), 0, rsAux.Fields("procEmi").Value)
                tTipoEvento.evtCdBenAlt.ideEvento.verProc = If(IsDBNull(rsAux.Fields("verProc").Value), "", rsAux.Fields("verProc").Value)
                tTipoEvento.evtCdBenAlt.ideEmpregador.tpInsc = If(IsDBNull(rsAux.Fields("tpInscricao").Value), 0, rsAux.Fields("tpInscricao").Value)
                tTipoEvento.evtCdBenAlt.ideEmpregador.nrInsc = If(IsDBNull(rsAux.Fields("nrInscricao").Value), "", rsAux.Fields("nrInscricao").Value)
                tTipoEvento.evtCdBenAlt.ideBeneficio.cpfBenef = If(IsDBNull(rsAux.Fields("cpfTrab").Value), "", rsAux.Fields("cpfTrab").Value)
                tTipoEvento.evtCdBenAlt.ideBeneficio.nrBeneficio = If(IsDBNull(rsAux.Fields("nrbenef").Value), "", rsAux.Fields("nrbenef").Value)
                tTipoEvento.evtCdBenAlt.infoBenAlteracao.dtAltBeneficio = If(IsDBNull(rsAux.Fields("dtBenef").Value), VB6VariantMethods.Empty6, ESO_Valida_Data(rsAux.Fields("dtBenef").Value))
                tTipoEvento.evtCdBenAlt.infoBenAlteracao.dadosBeneficio.tpBeneficio = If(IsDBNull(rsAux.Fields("tpBenef").Value), "", rsAux.Fields("tpBenef").Value)
                tTipoEvento.evtCdBenAlt.infoBenAlteracao.dadosBeneficio.tpPlanRP = If(IsDBNull(rsAux.Fields("tpPlanRP").Value), 0, rsAux.Fields("tpPlanRP").Value)
                tTipoEvento.evtCdBenAlt.infoBenAlteracao.dadosBeneficio.dsc = If(IsDBNull(rsAux.Fields("dscSit").Value), "", rsAux.Fields("dscSit").Value)
                tTipoEvento.evtCdBenAlt.infoBenAlteracao.dadosBeneficio.indSuspensao = If(IsDBNull(rsAux.Fields("indSuspensao").Value), "", rsAux.Fields("indSuspensao").Value)
                ' The death-pension group is set to Nothing when tpPenMorte is null or 0, and the
                ' suspension group likewise when mtvSuspensao is null or empty. Inside each branch
                ' the value is known to be present, so the inner IsDBNull checks never take their
                ' default.
                If Not IsDBNull(rsAux.Fields("tpPenMorte").Value) AndAlso rsAux.Fields("tpPenMorte").Value <> 0 Then
                    tTipoEvento.evtCdBenAlt.infoBenAlteracao.dadosBeneficio.infoPenMorte.tpPenMorte = If(IsDBNull(rsAux.Fields("tpPenMorte").Value), 0, rsAux.Fields("tpPenMorte").Value)
                Else
                    tTipoEvento.evtCdBenAlt.infoBenAlteracao.dadosBeneficio.infoPenMorte = Nothing
                End If
                If Not IsDBNull(rsAux.Fields("mtvSuspensao").Value) AndAlso rsAux.Fields("mtvSuspensao").Value <> "" Then
                    tTipoEvento.evtCdBenAlt.infoBenAlteracao.dadosBeneficio.suspensao.mtvSuspensao = If(IsDBNull(rsAux.Fields("mtvSuspensao").Value), "", rsAux.Fields("mtvSuspensao").Value)
                    tTipoEvento.evtCdBenAlt.infoBenAlteracao.dadosBeneficio.suspensao.dscSuspensao = If(IsDBNull(rsAux.Fields("dscSuspensao").Value), "", rsAux.Fields("dscSuspensao").Value)
                Else
                    tTipoEvento.evtCdBenAlt.infoBenAlteracao.dadosBeneficio.suspensao = Nothing
                End If

                ' The folder's existence is checked again on every row and it is created when
                ' missing.
                If VB6Methods.Dir6(gCaminhoGeraXMLeSocial, FileAttribute.Directory) = "" Then
                    MkDir(gCaminhoGeraXMLeSocial)
                End If

                oGeraXML.CaminhoArquivo = gCaminhoGeraXMLeSocial
                iRetorno = oGeraXML.GerarArquivo(hTipoArquivoXSD.Xsd_S_1_0, tTipoEvento)

                ' A return of 0 from GerarArquivo is the only case in which signing is attempted.
                If iRetorno = 0 Then
                    'Codigo de Assinatura do XML
                    iRetAssinatura = oAssinaXML.AssinarArquivo((gCaminhoGeraXMLeSocial & "S2416_" & If(IsDBNull(rsAux.Fields("idEvento").Value), "", rsAux.Fields("idEvento").Value) & ".xml"), vSerialCertificado, vCaminhoCertificado)
                End If

                oProgresso.CR_iTituloProcesso = "Processando... "
                oProgresso.CR_iTituloJanela = "Gerando Dados para Emissão do XML"
                oProgresso.CR_SetProgresso("Gerando envio do Evento ao Ambiente do eSocial...", (l_Incr * dPercentualGerado))

                ' Generation errors are tested first. iRetAssinatura keeps the previous row's
                ' value when generation fails, so this order keeps it from being read for a row
                ' that was never signed. Each failure appends idEvento, then HGERA or HASSINA,
                ' then the return code to sMsgErr.
                If iRetorno <> 0 Then
                    bOK = False
                    sMsgErr = sMsgErr & " " & rsAux.Fields("idEvento").Value & " - HGERA " & iRetorno
                ElseIf iRetAssinatura <> 0 Then
                    bOK = False
                    sMsgErr = sMsgErr & " " & rsAux.Fields("idEvento").Value & " - HASSINA " & iRetAssinatura
                Else
                    sSQL = ""
                    ' The row is marked exported only once its XML is generated and signed, so a
                    ' failure leaves it unmarked and the next run takes it again.
                    sSQL = sSQL & " UPDATE ESO_S2416_BENEF_PREVID SET "
                    sSQL = sSQL & " Exportado = $[S] "
                    sSQL = sSQL & " WHERE DataGeracao = @" & Left(lstLista.Text, 10)
                    sSQL = sSQL & " AND HoraGeracao = $[" & Mid(lstLista.Text, 14, 8) & "]"
                    sSQL = sSQL & " AND CodEmpresa = $[" & HSIS.CodEmpresa & "]"
                    sSQL = sSQL & " AND Evento = $[S-2416]"
                    ' The update is narrowed to this row's idEvento within the same batch, so only
                    ' rows whose file was both generated and signed are flagged.
                    sSQL = sSQL & " AND idEvento = $[" & rsAux.Fields("idEvento").Value & "]"

                    If oSQL.CR_Traduz(sSQL, False) Then
                        HSIS.BDConexao.Execute(oSQL.CR_SQLGerado, , -1)
                    Else
                        ' A failed translation here ends the method mid-loop. Rows updated before
                        ' it stay marked, and the remaining rows are left for a later run.
                        iRetorno = oErr.CR_ExibeErros(1019, oSQL.CR_MsgErro & vbNewLine & oSQL.CR_SQLGerado, 16, "Método: MontaSet", 0)
                        Exit Sub
                    End If
                End If

                rsAux.MoveNext()
            Loop
        End If

        oProgresso.CR_SetProgresso("Gerando envio do Evento ao Ambiente do eSocial...", 100)
        oProgresso.CR_Termina()
        VB6Methods.DoEvents6()

        ' A single failed row is enough to show the failure message and skip
        ' CR_f77CtrGerEventoSet, even though the other rows were exported and marked.
        If bOK Then
            VB6Methods.MsgBox6("Arquivos XML gerados com sucesso em " & gCaminhoGeraXMLeSocial & " ", MsgBoxStyle.Information)

            Call oModObj.CR_f77CtrGerEventoSet("S-2416")
        Else
            VB6Methods.MsgBox6("ATENÇÃO - Não houve geração de arquivos XML!" & sMsgErr, MsgBoxStyle.Exclamation)
        End If

        rsAux = Nothing
        Exit Sub

TrataErro:
        ' Any runtime error ends up here and is shown together with Erl(), and then the method
        ' ends. Rows already marked exported stay marked.
        iRetorno = oErr.CR_ExibeErros(Err.Number, Err.Description, 16, "Exportação XML ambiente eSocial Lin.: " & Erl(), 0)
        Exit Sub
        Resume
    End Sub
End Class
