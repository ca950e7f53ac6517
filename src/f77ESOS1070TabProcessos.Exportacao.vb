' Exports one selected batch of S-1070 process-table rows to signed eSocial XML files, one file
' per row. The click handler takes the batch date and time from the selected list entry and can
' skip rows already flagged as exported. For each row it fills an eSocial event object whose
' infoProcesso item is an inclusion, alteration or exclusion shape, chosen by the Operacao column.
' Each object goes to one shared generator, the file it writes is signed with the configured
' certificate, and only then is the row flagged 'S'. Progress is reported per row, failures are
' gathered into one message, and the S-1070 event-control record is updated only when every row
' succeeded.
Imports VBLibrary

Partial Class f77ESOS1070TabProcessos
    Inherits VBLibrary.VB6Form

    ''' <summary>
    ''' Runs in a fixed order: privilege check, read the progress parameter, count rows for the
    ''' progress step, query the batch, check the output folder, then build, generate, sign and flag
    ''' each row, and finally report. Every database step reuses the date, time and company taken
    ''' from lstLista.Text. That keeps the SELECT, the count and each UPDATE aimed at the same
    ''' batch.
    ''' </summary>
    Private Sub cmdExportacao_Click() Handles cmdExportacao.Click
        Dim sSQL As String = ""
        Dim rsTab As ADODB.Recordset
        ' Declared as Object, so the eSocial members below are reached late-bound. It is replaced
        ' with a fresh instance for each row, so no value from an earlier row carries into the
        ' next file.
        Dim I As Object = Nothing

        ' Holds the suspension entries for the current row only. It is reset to empty and then
        ' grown one slot at a time from up to 21 column groups, CodSusp and CodSusp1 through
        ' CodSusp20.
        Dim dadosProcInfoSusp() As HGeraXML_S.ns_evtTabProcesso.T_dadosProcInfoSusp

        ' Only one of these three shapes is attached to a row's event, matching the row's Operacao
        ' of I, A or E. All three are still recreated for every row.
        Dim oEvtTabProcInC As HGeraXML_S.ns_evtTabProcesso.EvtTabProcessoInfoProcessoInclusao
        Dim oEvtTabProcInA As HGeraXML_S.ns_evtTabProcesso.EvtTabProcessoInfoProcessoAlteracao
        Dim oEvtTabProcInE As HGeraXML_S.ns_evtTabProcesso.EvtTabProcessoInfoProcessoExclusao

        ' One generator and one signer serve the whole batch. Only the output folder, the event
        ' object and the file path change from row to row.
        Dim oGeraXML As New HGeraXML_S.ClsGeraXML
        Dim oAssinaXML As New HAssinaXML.ClsAssinaXML
        Dim iRet As Short
        Dim sErro As String = ""
        Dim iNroProc As Integer

        Dim iCont As Short
        Dim dPercentual As Double
        ' Stays False for an empty batch and is set True before the loop starts. Any row that
        ' fails generation or signing sets it back to False. Later successes never set it True
        ' again, so a single failure switches the final message to the warning.
        Dim bExportado As Boolean
        Dim iRetAss As Short
        ' Holds the value of filial parameter 630. The value "1" adds a filter so that only rows
        ' not yet flagged 'S' are counted and selected.
        Dim sPedeProgresso As String = ""

        ' Any runtime error jumps to PROC_ERR, which reports the error number, its description and
        ' the Erl() line, then leaves. Rows flagged before the error stay flagged, because each
        ' UPDATE runs immediately.
        On Error GoTo PROC_ERR

        Me.MousePointer = VBRUN.MousePointerConstants.vbDefault
        ' A user without the consult privilege leaves here silently, before any parameter read or
        ' query.
        If Not CR_f76ChecaUsrPriv(lsUsrPrivInd, CRSegMgr80.crEnumPrivilegios.crConsultar, 0) Then Exit Sub

        ' The responsible filial comes from eSocial company parameter 1 through Val. A non-numeric
        ' value therefore gives filial 0.
        iFilialResp = Val(oModObj.CR_f77GetParamEmpESocial(HSIS.CodEmpresa, 1))

        oParFil.FilCodEmpresa = HSIS.CodEmpresa
        oParFil.FilNroFilial = iFilialResp
        oParFil.FilNroSequencial = 630 ' Pedir o Progresso na Exportação para o eSocial?
        ' MontaSet looks up parameter 630 for this company and filial. A Retorno of 0 means it was
        ' found. Any other Retorno falls back to "0", which turns off the already-exported filter.
        oParFil.MontaSet()
        If oParFil.Retorno = 0 Then
            sPedeProgresso = oParFil.FilConteudoParam
        Else
            sPedeProgresso = "0"
        End If

        ' The selected list text carries the batch key by position: characters 1 to 10 are the
        ' generation date and characters 14 to 21 are the 8-character generation time. The same
        ' slices are used again in the SELECT and the UPDATE.
        iNroProc = ESO_ContaReg(Strings.Left(lstLista.Text, 10), Mid(lstLista.Text, 14, 8), HSIS.CodEmpresa, "ESO_S1070_TAB_PROCESSO", sPedeProgresso)

        If iNroProc <> 0 Then
            ' This is the progress step per row. For example, a count of 4 gives 25, so rows 1 to
            ' 4 report 25, 50, 75 and 100. With a zero count it stays 0, and the bar jumps
            ' straight to the final 100.
            dPercentual = (100 / iNroProc)
        End If

        sSQL = ""
        sSQL = sSQL & " SELECT * FROM ESO_S1070_TAB_PROCESSO "

        ' The @ and $[...] markers are not raw SQL. They are placeholders that oSQL.CR_Traduz
        ' turns into the statement read back from CR_SQLGerado. The batch values are concatenated
        ' straight into this text.
        sSQL = sSQL & " WHERE DataGeracao = @" & Strings.Left(lstLista.Text, 10)
        sSQL = sSQL & " AND HoraGeracao = $[" & Mid(lstLista.Text, 14, 8) & "]"
        sSQL = sSQL & " AND CodEmpresa = $[" & HSIS.CodEmpresa & "]"
        ' The filter keeps rows whose Exportado is null or anything other than 'S'. A rerun with
        ' this option on therefore picks up only rows that failed or were never processed.
        If sPedeProgresso = "1" Then
            sSQL = sSQL & " AND (Exportado Is Null OR Exportado <> $[S]) "
        End If
        ' A failed translation shows error 1019 with the message and the generated text, then
        ' leaves before any file is written.
        If oSQL.CR_Traduz(sSQL, False) Then
            rsTab = HSIS.BDConexao.Execute(oSQL.CR_SQLGerado, , 0)
        Else
            iRet = oErr.CR_ExibeErros(1019, oSQL.CR_MsgErro & vbCrLf & oSQL.CR_SQLGerado, 16, "Método: MontaSet", 0)
            Exit Sub
        End If

        ' For an empty batch, bExportado stays False, so the "no XML" message is shown.
        ' The output folder is checked before any row is marked exported.
        If CR77LibWS_eSocial.gCaminhoGeraXMLeSocial = "" Then
            VB6Methods.MsgBox6("Informe o parâmetro de empresa nº 4", vbInformation)
            Exit Sub
        End If

        ' Rows are processed one at a time in recordset order. Each row is built, generated,
        ' signed and flagged before MoveNext.
        If Not rsTab.EOF Then
            bExportado = True
            iCont = 0
            While Not rsTab.EOF

                ' The eSocial root is built fresh so that its EvtTabProcesso header fields start
                ' empty for this row.
                I = New HGeraXML_S.ns_evtTabProcesso.eSocial()

                oEvtTabProcInC = New HGeraXML_S.ns_evtTabProcesso.EvtTabProcessoInfoProcessoInclusao
                oEvtTabProcInA = New HGeraXML_S.ns_evtTabProcesso.EvtTabProcessoInfoProcessoAlteracao
                oEvtTabProcInE = New HGeraXML_S.ns_evtTabProcesso.EvtTabProcessoInfoProcessoExclusao

                ' Counts the rows processed so far. It feeds only the progress percentage.
                iCont = iCont + 1

                '1- evtTabProcesso - Informações da Tabela de Processos
                I.EvtTabProcesso.Id = If(IsDBNull(rsTab.Fields("idEvento").Value), "", rsTab.Fields("idEvento").Value)
                '1.1- ideEvento - Identificação do Evento
                I.EvtTabProcesso.ideEvento.tpAmb = If(IsDBNull(rsTab.Fields("tpAmb").Value), 0, rsTab.Fields("tpAmb").Value)
                I.EvtTabProcesso.ideEvento.procEmi = If(IsDBNull(rsTab.Fields("procEmi").Value), 0, rsTab.Fields("procEmi").Value)
                I.EvtTabProcesso.ideEvento.verProc = If(IsDBNull(rsTab.Fields("verProc").Value), "", rsTab.Fields("verProc").Value)

                '1.2- ideEmpregador – Identificação do Contribuinte
                I.EvtTabProcesso.ideEmpregador.tpInsc = If(IsDBNull(rsTab.Fields("tpInscricao").Value), 0, rsTab.Fields("tpInscricao").Value)
                I.EvtTabProcesso.ideEmpregador.nrInsc = If(IsDBNull(rsTab.Fields("nrInscricao").Value), "", rsTab.Fields("nrInscricao").Value)

                '1.3- infoProcesso – Informações do Processo
                '1.3.1- dadosProc - Dados Gerais do Processo
                VB6ArrayMethods.Redim6(dadosProcInfoSusp, 0, -1)

                ' A suspension group is added only when its CodSusp column is neither null nor
                ' empty. Blank groups are skipped without leaving a gap in the array.
                If Not IsDBNull(rsTab.Fields("CodSusp").Value) Then
                    If rsTab.Fields("CodSusp").Value <> "" Then

                        ' Grows the array by one and keeps the existing entries. The new entry
                        ' always sits at the new upper bound. For example, if only CodSusp and
                        ' CodSusp3 are filled, they land at indexes 0 and 1.
                        VB6ArrayMethods.RedimPreserve6(dadosProcInfoSusp, 0, VB6ArrayMethods.UBound6(dadosProcInfoSusp, 1) + 1)
                        ' The code is stored as read. The null and zero fallbacks only map those
                        ' two cases to 0.
                        dadosProcInfoSusp(VB6ArrayMethods.UBound6(dadosProcInfoSusp, 1)).codSusp = If(IsDBNull(rsTab.Fields("CodSusp").Value), 0, If(rsTab.Fields("CodSusp").Value = 0, 0, rsTab.Fields("CodSusp").Value))
                        ' Pads to two characters by prefixing "0" and keeping the rightmost two.
                        ' "5" becomes "05", and "12" becomes "012" and then "12". A null gives "".
                        dadosProcInfoSusp(VB6ArrayMethods.UBound6(dadosProcInfoSusp, 1)).indSusp = If(IsDBNull(rsTab.Fields("indSusp").Value), "", Strings.Right("0" & rsTab.Fields("indSusp").Value, 2))
                        ' A present date is passed through ESO_Valida_Data. A null leaves the
                        ' field Empty6.
                        dadosProcInfoSusp(VB6ArrayMethods.UBound6(dadosProcInfoSusp, 1)).dtDecisao = If(IsDBNull(rsTab.Fields("dtDecisao").Value), VB6VariantMethods.Empty6, ESO_Valida_Data(rsTab.Fields("dtDecisao").Value))
                        ' A stored 1 is sent as "S" and any other value as "N". A null gives "".
                        dadosProcInfoSusp(VB6ArrayMethods.UBound6(dadosProcInfoSusp, 1)).indDeposito = If(IsDBNull(rsTab.Fields("indDeposito").Value), "", If(rsTab.Fields("indDeposito").Value = 1, "S", "N"))
                    End If
                End If

                ' Each remaining group, CodSusp1 through CodSusp20, repeats the same rules with
                ' its own numbered indSusp, dtDecisao and indDeposito columns. The array therefore
                ' lists the filled groups in column order.
                If Not IsDBNull(rsTab.Fields("CodSusp1").Value) Then
                    If rsTab.Fields("CodSusp1").Value <> "" Then

                        VB6ArrayMethods.RedimPreserve6(dadosProcInfoSusp, 0, VB6ArrayMethods.UBound6(dadosProcInfoSusp, 1) + 1)
                        dadosProcInfoSusp(VB6ArrayMethods.UBound6(dadosProcInfoSusp, 1)).codSusp = If(IsDBNull(rsTab.Fields("CodSusp1").Value), 0, If(rsTab.Fields("CodSusp1").Value = 0, 0, rsTab.Fields("CodSusp1").Value))
                        dadosProcInfoSusp(VB6ArrayMethods.UBound6(dadosProcInfoSusp, 1)).indSusp = If(IsDBNull(rsTab.Fields("indSusp1").Value), "", Strings.Right("0" & rsTab.Fields("indSusp1").Value, 2))
                        dadosProcInfoSusp(VB6ArrayMethods.UBound6(dadosProcInfoSusp, 1)).dtDecisao = If(IsDBNull(rsTab.Fields("dtDecisao1").Value), VB6VariantMethods.Empty6, ESO_Valida_Data(rsTab.Fields("dtDecisao1").Value))
                        dadosProcInfoSusp(VB6ArrayMethods.UBound6(dadosProcInfoSusp, 1)).indDeposito = If(IsDBNull(rsTab.Fields("indDeposito1").Value), "", If(rsTab.Fields("indDeposito1").Value = 1, "S", "N"))
                    End If
                End If

                If Not IsDBNull(rsTab.Fields("CodSusp2").Value) Then
                    If rsTab.Fields("CodSusp2").Value <> "" Then

                        VB6ArrayMethods.RedimPreserve6(dadosProcInfoSusp, 0, VB6ArrayMethods.UBound6(dadosProcInfoSusp, 1) + 1)
                        dadosProcInfoSusp(VB6ArrayMethods.UBound6(dadosProcInfoSusp, 1)).codSusp = If(IsDBNull(rsTab.Fields("CodSusp2").Value), 0, If(rsTab.Fields("CodSusp2").Value = 0, 0, rsTab.Fields("CodSusp2").Value))
                        dadosProcInfoSusp(VB6ArrayMethods.UBound6(dadosProcInfoSusp, 1)).indSusp = If(IsDBNull(rsTab.Fields("indSusp2").Value), "", Strings.Right("0" & rsTab.Fields("indSusp2").Value, 2))
                        dadosProcInfoSusp(VB6ArrayMethods.UBound6(dadosProcInfoSusp, 1)).dtDecisao = If(IsDBNull(rsTab.Fields("dtDecisao2").Value), VB6VariantMethods.Empty6, ESO_Valida_Data(rsTab.Fields("dtDecisao2").Value))
                        dadosProcInfoSusp(VB6ArrayMethods.UBound6(dadosProcInfoSusp, 1)).indDeposito = If(IsDBNull(rsTab.Fields("indDeposito2").Value), "", If(rsTab.Fields("indDeposito2").Value = 1, "S", "N"))
                    End If
                End If

                If Not IsDBNull(rsTab.Fields("CodSusp3").Value) Then
                    If rsTab.Fields("CodSusp3").Value <> "" Then

                        VB6ArrayMethods.RedimPreserve6(dadosProcInfoSusp, 0, VB6ArrayMethods.UBound6(dadosProcInfoSusp, 1) + 1)
                        dadosProcInfoSusp(VB6ArrayMethods.UBound6(dadosProcInfoSusp, 1)).codSusp = If(IsDBNull(rsTab.Fields("CodSusp3").Value), 0, If(rsTab.Fields("CodSusp3").Value = 0, 0, rsTab.Fields("CodSusp3").Value))
                        dadosProcInfoSusp(VB6ArrayMethods.UBound6(dadosProcInfoSusp, 1)).indSusp = If(IsDBNull(rsTab.Fields("indSusp3").Value), "", Strings.Right("0" & rsTab.Fields("indSusp3").Value, 2))
                        dadosProcInfoSusp(VB6ArrayMethods.UBound6(dadosProcInfoSusp, 1)).dtDecisao = If(IsDBNull(rsTab.Fields("dtDecisao3").Value), VB6VariantMethods.Empty6, ESO_Valida_Data(rsTab.Fields("dtDecisao3").Value))
                        dadosProcInfoSusp(VB6ArrayMethods.UBound6(dadosProcInfoSusp, 1)).indDeposito = If(IsDBNull(rsTab.Fields("indDeposito3").Value), "", If(rsTab.Fields("indDeposito3").Value = 1, "S", "N"))
                    End If
                End If

                If Not IsDBNull(rsTab.Fields("CodSusp4").Value) Then
                    If rsTab.Fields("CodSusp4").Value <> "" Then

                        VB6ArrayMethods.RedimPreserve6(dadosProcInfoSusp, 0, VB6ArrayMethods.UBound6(dadosProcInfoSusp, 1) + 1)
                        dadosProcInfoSusp(VB6ArrayMethods.UBound6(dadosProcInfoSusp, 1)).codSusp = If(IsDBNull(rsTab.Fields("CodSusp4").Value), 0, If(rsTab.Fields("CodSusp4").Value = 0, 0, rsTab.Fields("CodSusp4").Value))
                        dadosProcInfoSusp(VB6ArrayMethods.UBound6(dadosProcInfoSusp, 1)).indSusp = If(IsDBNull(rsTab.Fields("indSusp4").Value), "", Strings.Right("0" & rsTab.Fields("indSusp4").Value, 2))
                        dadosProcInfoSusp(VB6ArrayMethods.UBound6(dadosProcInfoSusp, 1)).dtDecisao = If(IsDBNull(rsTab.Fields("dtDecisao4").Value), VB6VariantMethods.Empty6, ESO_Valida_Data(rsTab.Fields("dtDecisao4").Value))
                        dadosProcInfoSusp(VB6ArrayMethods.UBound6(dadosProcInfoSusp, 1)).indDeposito = If(IsDBNull(rsTab.Fields("indDeposito4").Value), "", If(rsTab.Fields("indDeposito4").Value = 1, "S", "N"))
                    End If
                End If

                If Not IsDBNull(rsTab.Fields("CodSusp5").Value) Then
                    If rsTab.Fields("CodSusp5").Value <> "" Then

                        VB6ArrayMethods.RedimPreserve6(dadosProcInfoSusp, 0, VB6ArrayMethods.UBound6(dadosProcInfoSusp, 1) + 1)
                        dadosProcInfoSusp(VB6ArrayMethods.UBound6(dadosProcInfoSusp, 1)).codSusp = If(IsDBNull(rsTab.Fields("CodSusp5").Value), 0, If(rsTab.Fields("CodSusp5").Value = 0, 0, rsTab.Fields("CodSusp5").Value))
                        dadosProcInfoSusp(VB6ArrayMethods.UBound6(dadosProcInfoSusp, 1)).indSusp = If(IsDBNull(rsTab.Fields("indSusp5").Value), "", Strings.Right("0" & rsTab.Fields("indSusp5").Value, 2))
                        dadosProcInfoSusp(VB6ArrayMethods.UBound6(dadosProcInfoSusp, 1)).dtDecisao = If(IsDBNull(rsTab.Fields("dtDecisao5").Value), VB6VariantMethods.Empty6, ESO_Valida_Data(rsTab.Fields("dtDecisao5").Value))
                        dadosProcInfoSusp(VB6ArrayMethods.UBound6(dadosProcInfoSusp, 1)).indDeposito = If(IsDBNull(rsTab.Fields("indDeposito5").Value), "", If(rsTab.Fields("indDeposito5").Value = 1, "S", "N"))
                    End If
                End If

                If Not IsDBNull(rsTab.Fields("CodSusp6").Value) Then
                    If rsTab.Fields("CodSusp6").Value <> "" Then

                        VB6ArrayMethods.RedimPreserve6(dadosProcInfoSusp, 0, VB6ArrayMethods.UBound6(dadosProcInfoSusp, 1) + 1)
                        dadosProcInfoSusp(VB6ArrayMethods.UBound6(dadosProcInfoSusp, 1)).codSusp = If(IsDBNull(rsTab.Fields("CodSusp6").Value), 0, If(rsTab.Fields("CodSusp6").Value = 0, 0, rsTab.Fields("CodSusp6").Value))
                        dadosProcInfoSusp(VB6ArrayMethods.UBound6(dadosProcInfoSusp, 1)).indSusp = If(IsDBNull(rsTab.Fields("indSusp6").Value), "", Strings.Right("0" & rsTab.Fields("indSusp6").Value, 2))
                        dadosProcInfoSusp(VB6ArrayMethods.UBound6(dadosProcInfoSusp, 1)).dtDecisao = If(IsDBNull(rsTab.Fields("dtDecisao6").Value), VB6VariantMethods.Empty6, ESO_Valida_Data(rsTab.Fields("dtDecisao6").Value))
                        dadosProcInfoSusp(VB6ArrayMethods.UBound6(dadosProcInfoSusp, 1)).indDeposito = If(IsDBNull(rsTab.Fields("indDeposito6").Value), "", If(rsTab.Fields("indDeposito6").Value = 1, "S", "N"))
                    End If
                End If


                If Not IsDBNull(rsTab.Fields("CodSusp7").Value) Then
                    If rsTab.Fields("CodSusp7").Value <> "" Then

                        VB6ArrayMethods.RedimPreserve6(dadosProcInfoSusp, 0, VB6ArrayMethods.UBound6(dadosProcInfoSusp, 1) + 1)
                        dadosProcInfoSusp(VB6ArrayMethods.UBound6(dadosProcInfoSusp, 1)).codSusp = If(IsDBNull(rsTab.Fields("CodSusp7").Value), 0, If(rsTab.Fields("CodSusp7").Value = 0, 0, rsTab.Fields("CodSusp7").Value))
                        dadosProcInfoSusp(VB6ArrayMethods.UBound6(dadosProcInfoSusp, 1)).indSusp = If(IsDBNull(rsTab.Fields("indSusp7").Value), "", Strings.Right("0" & rsTab.Fields("indSusp7").Value, 2))
                        dadosProcInfoSusp(VB6ArrayMethods.UBound6(dadosProcInfoSusp, 1)).dtDecisao = If(IsDBNull(rsTab.Fields("dtDecisao7").Value), VB6VariantMethods.Empty6, ESO_Valida_Data(rsTab.Fields("dtDecisao7").Value))
                        dadosProcInfoSusp(VB6ArrayMethods.UBound6(dadosProcInfoSusp, 1)).indDeposito = If(IsDBNull(rsTab.Fields("indDeposito7").Value), "", If(rsTab.Fields("indDeposito7").Value = 1, "S", "N"))
                    End If
                End If

                If Not IsDBNull(rsTab.Fields("CodSusp8").Value) Then
                    If rsTab.Fields("CodSusp8").Value <> "" Then

                        VB6ArrayMethods.RedimPreserve6(dadosProcInfoSusp, 0, VB6ArrayMethods.UBound6(dadosProcInfoSusp, 1) + 1)
                        dadosProcInfoSusp(VB6ArrayMethods.UBound6(dadosProcInfoSusp, 1)).codSusp = If(IsDBNull(rsTab.Fields("CodSusp8").Value), 0, If(rsTab.Fields("CodSusp8").Value = 0, 0, rsTab.Fields("CodSusp8").Value))
                        dadosProcInfoSusp(VB6ArrayMethods.UBound6(dadosProcInfoSusp, 1)).indSusp = If(IsDBNull(rsTab.Fields("indSusp8").Value), "", Strings.Right("0" & rsTab.Fields("indSusp8").Value, 2))
                        dadosProcInfoSusp(VB6ArrayMethods.UBound6(dadosProcInfoSusp, 1)).dtDecisao = If(IsDBNull(rsTab.Fields("dtDecisao8").Value), VB6VariantMethods.Empty6, ESO_Valida_Data(rsTab.Fields("dtDecisao8").Value))
                        dadosProcInfoSusp(VB6ArrayMethods.UBound6(dadosProcInfoSusp, 1)).indDeposito = If(IsDBNull(rsTab.Fields("indDeposito8").Value), "", If(rsTab.Fields("indDeposito8").Value = 1, "S", "N"))
                    End If
                End If


                If Not IsDBNull(rsTab.Fields("CodSusp9").Value) Then
                    If rsTab.Fields("CodSusp9").Value <> "" Then

                        VB6ArrayMethods.RedimPreserve6(dadosProcInfoSusp, 0, VB6ArrayMethods.UBound6(dadosProcInfoSusp, 1) + 1)
                        dadosProcInfoSusp(VB6ArrayMethods.UBound6(dadosProcInfoSusp, 1)).codSusp = If(IsDBNull(rsTab.Fields("CodSusp9").Value), 0, If(rsTab.Fields("CodSusp9").Value = 0, 0, rsTab.Fields("CodSusp9").Value))
                        dadosProcInfoSusp(VB6ArrayMethods.UBound6(dadosProcInfoSusp, 1)).indSusp = If(IsDBNull(rsTab.Fields("indSusp9").Value), "", Strings.Right("0" & rsTab.Fields("indSusp9").Value, 2))
                        dadosProcInfoSusp(VB6ArrayMethods.UBound6(dadosProcInfoSusp, 1)).dtDecisao = If(IsDBNull(rsTab.Fields("dtDecisao9").Value), VB6VariantMethods.Empty6, ESO_Valida_Data(rsTab.Fields("dtDecisao9").Value))
                        dadosProcInfoSusp(VB6ArrayMethods.UBound6(dadosProcInfoSusp, 1)).indDeposito = If(IsDBNull(rsTab.Fields("indDeposito9").Value), "", If(rsTab.Fields("indDeposito9").Value = 1, "S", "N"))
                    End If
                End If

                If Not IsDBNull(rsTab.Fields("CodSusp10").Value) Then
                    If rsTab.Fields("CodSusp10").Value <> "" Then

                        VB6ArrayMethods.RedimPreserve6(dadosProcInfoSusp, 0, VB6ArrayMethods.UBound6(dadosProcInfoSusp, 1) + 1)
                        dadosProcInfoSusp(VB6ArrayMethods.UBound6(dadosProcInfoSusp, 1)).codSusp = If(IsDBNull(rsTab.Fields("CodSusp10").Value), 0, If(rsTab.Fields("CodSusp10").Value = 0, 0, rsTab.Fields("CodSusp10").Value))
                        dadosProcInfoSusp(VB6ArrayMethods.UBound6(dadosProcInfoSusp, 1)).indSusp = If(IsDBNull(rsTab.Fields("indSusp10").Value), "", Strings.Right("0" & rsTab.Fields("indSusp10").Value, 2))
                        dadosProcInfoSusp(VB6ArrayMethods.UBound6(dadosProcInfoSusp, 1)).dtDecisao = If(IsDBNull(rsTab.Fields("dtDecisao10").Value), VB6VariantMethods.Empty6, ESO_Valida_Data(rsTab.Fields("dtDecisao10").Value))
                        dadosProcInfoSusp(VB6ArrayMethods.UBound6(dadosProcInfoSusp, 1)).indDeposito = If(IsDBNull(rsTab.Fields("indDeposito10").Value), "", If(rsTab.Fields("indDeposito10").Value = 1, "S", "N"))
                    End If
                End If

                If Not IsDBNull(rsTab.Fields("CodSusp11").Value) Then
                    If rsTab.Fields("CodSusp11").Value <> "" Then

                        VB6ArrayMethods.RedimPreserve6(dadosProcInfoSusp, 0, VB6ArrayMethods.UBound6(dadosProcInfoSusp, 1) + 1)
                        dadosProcInfoSusp(VB6ArrayMethods.UBound6(dadosProcInfoSusp, 1)).codSusp = If(IsDBNull(rsTab.Fields("CodSusp11").Value), 0, If(rsTab.Fields("CodSusp11").Value = 0, 0, rsTab.Fields("CodSusp11").Value))
                        dadosProcInfoSusp(VB6ArrayMethods.UBound6(dadosProcInfoSusp, 1)).indSusp = If(IsDBNull(rsTab.Fields("indSusp11").Value), "", Strings.Right("0" & rsTab.Fields("indSusp11").Value, 2))
                        dadosProcInfoSusp(VB6ArrayMethods.UBound6(dadosProcInfoSusp, 1)).dtDecisao = If(IsDBNull(rsTab.Fields("dtDecisao11").Value), VB6VariantMethods.Empty6, ESO_Valida_Data(rsTab.Fields("dtDecisao11").Value))
                        dadosProcInfoSusp(VB6ArrayMethods.UBound6(dadosProcInfoSusp, 1)).indDeposito = If(IsDBNull(rsTab.Fields("indDeposito11").Value), "", If(rsTab.Fields("indDeposito11").Value = 1, "S", "N"))
                    End If
                End If

                If Not IsDBNull(rsTab.Fields("CodSusp12").Value) Then
                    If rsTab.Fields("CodSusp12").Value <> "" Then

                        VB6ArrayMethods.RedimPreserve6(dadosProcInfoSusp, 0, VB6ArrayMethods.UBound6(dadosProcInfoSusp, 1) + 1)
                        dadosProcInfoSusp(VB6ArrayMethods.UBound6(dadosProcInfoSusp, 1)).codSusp = If(IsDBNull(rsTab.Fields("CodSusp12").Value), 0, If(rsTab.Fields("CodSusp12").Value = 0, 0, rsTab.Fields("CodSusp12").Value))
                        dadosProcInfoSusp(VB6ArrayMethods.UBound6(dadosProcInfoSusp, 1)).indSusp = If(IsDBNull(rsTab.Fields("indSusp12").Value), "", Strings.Right("0" & rsTab.Fields("indSusp12").Value, 2))
                        dadosProcInfoSusp(VB6ArrayMethods.UBound6(dadosProcInfoSusp, 1)).dtDecisao = If(IsDBNull(rsTab.Fields("dtDecisao12").Value), VB6VariantMethods.Empty6, ESO_Valida_Data(rsTab.Fields("dtDecisao12").Value))
                        dadosProcInfoSusp(VB6ArrayMethods.UBound6(dadosProcInfoSusp, 1)).indDeposito = If(IsDBNull(rsTab.Fields("indDeposito12").Value), "", If(rsTab.Fields("indDeposito12").Value = 1, "S", "N"))
                    End If
                End If


                If Not IsDBNull(rsTab.Fields("CodSusp13").Value) Then
                    If rsTab.Fields("CodSusp13").Value <> "" Then

                        VB6ArrayMethods.RedimPreserve6(dadosProcInfoSusp, 0, VB6ArrayMethods.UBound6(dadosProcInfoSusp, 1) + 1)
                        dadosProcInfoSusp(VB6ArrayMethods.UBound6(dadosProcInfoSusp, 1)).codSusp = If(IsDBNull(rsTab.Fields("CodSusp13").Value), 0, If(rsTab.Fields("CodSusp13").Value = 0, 0, rsTab.Fields("CodSusp13").Value))
                        dadosProcInfoSusp(VB6ArrayMethods.UBound6(dadosProcInfoSusp, 1)).indSusp = If(IsDBNull(rsTab.Fields("indSusp13").Value), "", Strings.Right("0" & rsTab.Fields("indSusp13").Value, 2))
                        dadosProcInfoSusp(VB6ArrayMethods.UBound6(dadosProcInfoSusp, 1)).dtDecisao = If(IsDBNull(rsTab.Fields("dtDecisao13").Value), VB6VariantMethods.Empty6, ESO_Valida_Data(rsTab.Fields("dtDecisao13").Value))
                        dadosProcInfoSusp(VB6ArrayMethods.UBound6(dadosProcInfoSusp, 1)).indDeposito = If(IsDBNull(rsTab.Fields("indDeposito13").Value), "", If(rsTab.Fields("indDeposito13").Value = 1, "S", "N"))
                    End If
                End If

                If Not IsDBNull(rsTab.Fields("CodSusp14").Value) Then
                    If rsTab.Fields("CodSusp14").Value <> "" Then

                        VB6ArrayMethods.RedimPreserve6(dadosProcInfoSusp, 0, VB6ArrayMethods.UBound6(dadosProcInfoSusp, 1) + 1)
                        dadosProcInfoSusp(VB6ArrayMethods.UBound6(dadosProcInfoSusp, 1)).codSusp = If(IsDBNull(rsTab.Fields("CodSusp14").Value), 0, If(rsTab.Fields("CodSusp14").Value = 0, 0, rsTab.Fields("CodSusp14").Value))
                        dadosProcInfoSusp(VB6ArrayMethods.UBound6(dadosProcInfoSusp, 1)).indSusp = If(IsDBNull(rsTab.Fields("indSusp14").Value), "", Strings.Right("0" & rsTab.Fields("indSusp14").Value, 2))
                        dadosProcInfoSusp(VB6ArrayMethods.UBound6(dadosProcInfoSusp, 1)).dtDecisao = If(IsDBNull(rsTab.Fields("dtDecisao14").Value), VB6VariantMethods.Empty6, ESO_Valida_Data(rsTab.Fields("dtDecisao14").Value))
                        dadosProcInfoSusp(VB6ArrayMethods.UBound6(dadosProcInfoSusp, 1)).indDeposito = If(IsDBNull(rsTab.Fields("indDeposito14").Value), "", If(rsTab.Fields("indDeposito14").Value = 1, "S", "N"))
                    End If
                End If

                If Not IsDBNull(rsTab.Fields("CodSusp15").Value) Then
                    If rsTab.Fields("CodSusp15").Value <> "" Then

                        VB6ArrayMethods.RedimPreserve6(dadosProcInfoSusp, 0, VB6ArrayMethods.UBound6(dadosProcInfoSusp, 1) + 1)
                        dadosProcInfoSusp(VB6ArrayMethods.UBound6(dadosProcInfoSusp, 1)).codSusp = If(IsDBNull(rsTab.Fields("CodSusp15").Value), 0, If(rsTab.Fields("CodSusp15").Value = 0, 0, rsTab.Fields("CodSusp15").Value))
                        dadosProcInfoSusp(VB6ArrayMethods.UBound6(dadosProcInfoSusp, 1)).indSusp = If(IsDBNull(rsTab.Fields("indSusp15").Value), "", Strings.Right("0" & rsTab.Fields("indSusp15").Value, 2))
                        dadosProcInfoSusp(VB6ArrayMethods.UBound6(dadosProcInfoSusp, 1)).dtDecisao = If(IsDBNull(rsTab.Fields("dtDecisao15").Value), VB6VariantMethods.Empty6, ESO_Valida_Data(rsTab.Fields("dtDecisao15").Value))
                        dadosProcInfoSusp(VB6ArrayMethods.UBound6(dadosProcInfoSusp, 1)).indDeposito = If(IsDBNull(rsTab.Fields("indDeposito15").Value), "", If(rsTab.Fields("indDeposito15").Value = 1, "S", "N"))
                    End If
                End If

                If Not IsDBNull(rsTab.Fields("CodSusp16").Value) Then
                    If rsTab.Fields("CodSusp16").Value <> "" Then

                        VB6ArrayMethods.RedimPreserve6(dadosProcInfoSusp, 0, VB6ArrayMethods.UBound6(dadosProcInfoSusp, 1) + 1)
                        dadosProcInfoSusp(VB6ArrayMethods.UBound6(dadosProcInfoSusp, 1)).codSusp = If(IsDBNull(rsTab.Fields("CodSusp16").Value), 0, If(rsTab.Fields("CodSusp16").Value = 0, 0, rsTab.Fields("CodSusp16").Value))
                        dadosProcInfoSusp(VB6ArrayMethods.UBound6(dadosProcInfoSusp, 1)).indSusp = If(IsDBNull(rsTab.Fields("indSusp16").Value), "", Strings.Right("0" & rsTab.Fields("indSusp16").Value, 2))
                        dadosProcInfoSusp(VB6ArrayMethods.UBound6(dadosProcInfoSusp, 1)).dtDecisao = If(IsDBNull(rsTab.Fields("dtDecisao16").Value), VB6VariantMethods.Empty6, ESO_Valida_Data(rsTab.Fields("dtDecisao16").Value))
                        dadosProcInfoSusp(VB6ArrayMethods.UBound6(dadosProcInfoSusp, 1)).indDeposito = If(IsDBNull(rsTab.Fields("indDeposito16").Value), "", If(rsTab.Fields("indDeposito16").Value = 1, "S", "N"))
                    End If
                End If

                If Not IsDBNull(rsTab.Fields("CodSusp17").Value) Then
                    If rsTab.Fields("CodSusp17").Value <> "" Then

                        VB6ArrayMethods.RedimPreserve6(dadosProcInfoSusp, 0, VB6ArrayMethods.UBound6(dadosProcInfoSusp, 1) + 1)
                        dadosProcInfoSusp(VB6ArrayMethods.UBound6(dadosProcInfoSusp, 1)).codSusp = If(IsDBNull(rsTab.Fields("CodSusp17").Value), 0, If(rsTab.Fields("CodSusp17").Value = 0, 0, rsTab.Fields("CodSusp17").Value))
                        dadosProcInfoSusp(VB6ArrayMethods.UBound6(dadosProcInfoSusp, 1)).indSusp = If(IsDBNull(rsTab.Fields("indSusp17").Value), "", Strings.Right("0" & rsTab.Fields("indSusp17").Value, 2))
                        dadosProcInfoSusp(VB6ArrayMethods.UBound6(dadosProcInfoSusp, 1)).dtDecisao = If(IsDBNull(rsTab.Fields("dtDecisao17").Value), VB6VariantMethods.Empty6, ESO_Valida_Data(rsTab.Fields("dtDecisao17").Value))
                        dadosProcInfoSusp(VB6ArrayMethods.UBound6(dadosProcInfoSusp, 1)).indDeposito = If(IsDBNull(rsTab.Fields("indDeposito17").Value), "", If(rsTab.Fields("indDeposito17").Value = 1, "S", "N"))
                    End If
                End If


                If Not IsDBNull(rsTab.Fields("CodSusp18").Value) Then
                    If rsTab.Fields("CodSusp18").Value <> "" Then

                        VB6ArrayMethods.RedimPreserve6(dadosProcInfoSusp, 0, VB6ArrayMethods.UBound6(dadosProcInfoSusp, 1) + 1)
                        dadosProcInfoSusp(VB6ArrayMethods.UBound6(dadosProcInfoSusp, 1)).codSusp = If(IsDBNull(rsTab.Fields("CodSusp18").Value), 0, If(rsTab.Fields("CodSusp18").Value = 0, 0, rsTab.Fields("CodSusp18").Value))
                        dadosProcInfoSusp(VB6ArrayMethods.UBound6(dadosProcInfoSusp, 1)).indSusp = If(IsDBNull(rsTab.Fields("indSusp18").Value), "", Strings.Right("0" & rsTab.Fields("indSusp18").Value, 2))
                        dadosProcInfoSusp(VB6ArrayMethods.UBound6(dadosProcInfoSusp, 1)).dtDecisao = If(IsDBNull(rsTab.Fields("dtDecisao18").Value), VB6VariantMethods.Empty6, ESO_Valida_Data(rsTab.Fields("dtDecisao18").Value))
                        dadosProcInfoSusp(VB6ArrayMethods.UBound6(dadosProcInfoSusp, 1)).indDeposito = If(IsDBNull(rsTab.Fields("indDeposito18").Value), "", If(rsTab.Fields("indDeposito18").Value = 1, "S", "N"))
                    End If
                End If

                If Not IsDBNull(rsTab.Fields("CodSusp19").Value) Then
                    If rsTab.Fields("CodSusp19").Value <> "" Then

                        VB6ArrayMethods.RedimPreserve6(dadosProcInfoSusp, 0, VB6ArrayMethods.UBound6(dadosProcInfoSusp, 1) + 1)
                        dadosProcInfoSusp(VB6ArrayMethods.UBound6(dadosProcInfoSusp, 1)).codSusp = If(IsDBNull(rsTab.Fields("CodSusp19").Value), 0, If(rsTab.Fields("CodSusp19").Value = 0, 0, rsTab.Fields("CodSusp19").Value))
                        dadosProcInfoSusp(VB6ArrayMethods.UBound6(dadosProcInfoSusp, 1)).indSusp = If(IsDBNull(rsTab.Fields("indSusp19").Value), "", Strings.Right("0" & rsTab.Fields("indSusp19").Value, 2))
                        dadosProcInfoSusp(VB6ArrayMethods.UBound6(dadosProcInfoSusp, 1)).dtDecisao = If(IsDBNull(rsTab.Fields("dtDecisao19").Value), VB6VariantMethods.Empty6, ESO_Valida_Data(rsTab.Fields("dtDecisao19").Value))
                        dadosProcInfoSusp(VB6ArrayMethods.UBound6(dadosProcInfoSusp, 1)).indDeposito = If(IsDBNull(rsTab.Fields("indDeposito19").Value), "", If(rsTab.Fields("indDeposito19").Value = 1, "S", "N"))
                    End If
                End If

                ' This is the last of the 21 groups. After it, the array holds between 0 and 21
                ' entries for this row.
                If Not IsDBNull(rsTab.Fields("CodSusp20").Value) Then
                    If rsTab.Fields("CodSusp20").Value <> "" Then

                        VB6ArrayMethods.RedimPreserve6(dadosProcInfoSusp, 0, VB6ArrayMethods.UBound6(dadosProcInfoSusp, 1) + 1)
                        dadosProcInfoSusp(VB6ArrayMethods.UBound6(dadosProcInfoSusp, 1)).codSusp = If(IsDBNull(rsTab.Fields("CodSusp20").Value), 0, If(rsTab.Fields("CodSusp20").Value = 0, 0, rsTab.Fields("CodSusp20").Value))
                        dadosProcInfoSusp(VB6ArrayMethods.UBound6(dadosProcInfoSusp, 1)).indSusp = If(IsDBNull(rsTab.Fields("indSusp20").Value), "", Strings.Right("0" & rsTab.Fields("indSusp20").Value, 2))
                        dadosProcInfoSusp(VB6ArrayMethods.UBound6(dadosProcInfoSusp, 1)).dtDecisao = If(IsDBNull(rsTab.Fields("dtDecisao20").Value), VB6VariantMethods.Empty6, ESO_Valida_Data(rsTab.Fields("dtDecisao20").Value))
                        dadosProcInfoSusp(VB6ArrayMethods.UBound6(dadosProcInfoSusp, 1)).indDeposito = If(IsDBNull(rsTab.Fields("indDeposito20").Value), "", If(rsTab.Fields("indDeposito20").Value = 1, "S", "N"))
                    End If
                End If

                ' The Operacao column picks the event shape. A value other than I, A or E attaches
                ' no item and still goes on to generation below.
                If rsTab.Fields("Operacao").Value = "I" Then
                    If Not IsDBNull(rsTab.Fields("tpProcesso").Value) Then
                        ' indAutoria is flagged as present only when tpProcesso is the text "2". A
                        ' null or any other type leaves it unflagged.
                        If rsTab.Fields("tpProcesso").Value = "2" Then
                            oEvtTabProcInC.dadosProc.indAutoriaSpecified = True
                        Else
                            oEvtTabProcInC.dadosProc.indAutoriaSpecified = False
                        End If
                    Else
                        oEvtTabProcInC.dadosProc.indAutoriaSpecified = False
                    End If
                    ' The process type is converted with Val, so "2" becomes 2. A null gives 0.
                    oEvtTabProcInC.ideProcesso.tpProc = If(IsDBNull(rsTab.Fields("tpProcesso").Value), 0, Val(rsTab.Fields("tpProcesso").Value))
                    ' The process number goes through ESO_Valida_Texto with a limit of 20.
                    oEvtTabProcInC.ideProcesso.nrProc = If(IsDBNull(rsTab.Fields("nrProcesso").Value), "", ESO_Valida_Texto(VB6SpecialMethods.ByVal6(rsTab.Fields("nrProcesso").Value), 20))

                    oEvtTabProcInC.ideProcesso.iniValid = If(IsDBNull(rsTab.Fields("dtIniValidade").Value), "", rsTab.Fields("dtIniValidade").Value)
                    ' An end-of-validity date that is null or an empty string is sent as Empty6.
                    ' Any other value is copied as read.
                    oEvtTabProcInC.ideProcesso.fimValid = If(IsDBNull(rsTab.Fields("dtFimValidade").Value), VB6VariantMethods.Empty6, If(rsTab.Fields("dtFimValidade").Value = "", VB6VariantMethods.Empty6, rsTab.Fields("dtFimValidade").Value))

                    ' indAutoria is read from the indAuditoria column. A null or 0 is sent as
                    ' Empty6.
                    oEvtTabProcInC.dadosProc.indAutoria = If(IsDBNull(rsTab.Fields("indAuditoria").Value), VB6VariantMethods.Empty6, If(rsTab.Fields("indAuditoria").Value = 0, VB6VariantMethods.Empty6, rsTab.Fields("indAuditoria").Value))

                    oEvtTabProcInC.dadosProc.indMatProc = If(IsDBNull(rsTab.Fields("IndMatProc").Value), 0, rsTab.Fields("IndMatProc").Value)
                    ' The judicial block is filled only when idVara is present and not empty.
                    ' Otherwise dadosProcJud is set to Nothing. The state code is passed through
                    ' CR_f77GetUFeSocial after being joined to "" so that a string is always
                    ' handed over.
                    If Not IsDBNull(rsTab.Fields("idVara").Value) Then
                        If rsTab.Fields("idVara").Value <> "" Then
                            oEvtTabProcInC.dadosProc.dadosProcJud.ufVara = If(IsDBNull(rsTab.Fields("ufVara").Value), "", CR_f77GetUFeSocial("" & rsTab.Fields("ufVara").Value))
                            oEvtTabProcInC.dadosProc.dadosProcJud.codMunic = If(IsDBNull(rsTab.Fields("CodMunicipio").Value), 0, rsTab.Fields("CodMunicipio").Value)
                            oEvtTabProcInC.dadosProc.dadosProcJud.idVara = If(IsDBNull(rsTab.Fields("idVara").Value), "", rsTab.Fields("idVara").Value)
                        Else
                            oEvtTabProcInC.dadosProc.dadosProcJud = Nothing
                        End If
                    Else
                        oEvtTabProcInC.dadosProc.dadosProcJud = Nothing
                    End If

                    ' infoSusp is set only when at least one suspension group was read. With none,
                    ' the shape keeps whatever infoSusp it was built with.
                    If VB6ArrayMethods.UBound6(dadosProcInfoSusp, 1) <> -1 Then
                        oEvtTabProcInC.dadosProc.infoSusp = VB6Support.CloneArray6(dadosProcInfoSusp, False)
                    End If

                    ' Attaches the inclusion shape as the single infoProcesso item of this row's
                    ' event.
                    I.EvtTabProcesso.infoProcesso.Item = oEvtTabProcInC

                ElseIf rsTab.Fields("Operacao").Value = "A" Then
                    ' The alteration branch fills the same identification, authorship, matter and
                    ' judicial fields as the inclusion branch, and adds the novaValidade period.
                    If Not IsDBNull(rsTab.Fields("tpProcesso").Value) Then
                        If rsTab.Fields("tpProcesso").Value = "2" Then
                            oEvtTabProcInA.dadosProc.indAutoriaSpecified = True
                        Else
                            oEvtTabProcInA.dadosProc.indAutoriaSpecified = False
                        End If
                    Else
                        oEvtTabProcInA.dadosProc.indAutoriaSpecified = False
                    End If
                    oEvtTabProcInA.ideProcesso.tpProc = If(IsDBNull(rsTab.Fields("tpProcesso").Value), 0, Val(rsTab.Fields("tpProcesso").Value))
                    oEvtTabProcInA.ideProcesso.nrProc = If(IsDBNull(rsTab.Fields("nrProcesso").Value), "", ESO_Valida_Texto(VB6SpecialMethods.ByVal6(rsTab.Fields("nrProcesso").Value), 20))
                    oEvtTabProcInA.ideProcesso.iniValid = If(IsDBNull(rsTab.Fields("dtIniValidade").Value), "", rsTab.Fields("dtIniValidade").Value)
                    oEvtTabProcInA.ideProcesso.fimValid = If(IsDBNull(rsTab.Fields("dtFimValidade").Value), VB6VariantMethods.Empty6, If(rsTab.Fields("dtFimValidade").Value = "", VB6VariantMethods.Empty6, rsTab.Fields("dtFimValidade").Value))

                    oEvtTabProcInA.dadosProc.indAutoria = If(IsDBNull(rsTab.Fields("indAuditoria").Value), VB6VariantMethods.Empty6, If(rsTab.Fields("indAuditoria").Value = 0, VB6VariantMethods.Empty6, rsTab.Fields("indAuditoria").Value))

                    oEvtTabProcInA.dadosProc.indMatProc = If(IsDBNull(rsTab.Fields("IndMatProc").Value), 0, rsTab.Fields("IndMatProc").Value)

                    If Not IsDBNull(rsTab.Fields("idVara").Value) Then
                        If rsTab.Fields("idVara").Value <> "" Then

                            oEvtTabProcInA.dadosProc.dadosProcJud.ufVara = If(IsDBNull(rsTab.Fields("ufVara").Value), "", CR_f77GetUFeSocial("" & rsTab.Fields("ufVara").Value))
                            oEvtTabProcInA.dadosProc.dadosProcJud.codMunic = If(IsDBNull(rsTab.Fields("CodMunicipio").Value), 0, rsTab.Fields("CodMunicipio").Value)
                            oEvtTabProcInA.dadosProc.dadosProcJud.idVara = If(IsDBNull(rsTab.Fields("idVara").Value), "", rsTab.Fields("idVara").Value)
                        Else
                            oEvtTabProcInA.dadosProc.dadosProcJud = Nothing
                        End If
                    Else
                        oEvtTabProcInA.dadosProc.dadosProcJud = Nothing
                    End If

                    ' The new validity period comes from the two Alt date columns. A missing or
                    ' empty end date becomes Empty6, the same rule used for fimValid.
                    oEvtTabProcInA.novaValidade.iniValid = If(IsDBNull(rsTab.Fields("dtIniNovaValidadeAlt").Value), "", rsTab.Fields("dtIniNovaValidadeAlt").Value)
                    oEvtTabProcInA.novaValidade.fimValid = If(IsDBNull(rsTab.Fields("dtFimNovaValidadeAlt").Value), VB6VariantMethods.Empty6, If(rsTab.Fields("dtFimNovaValidadeAlt").Value = "", VB6VariantMethods.Empty6, rsTab.Fields("dtFimNovaValidadeAlt").Value))

                    ' Suspension entries are attached here under the same condition as in the
                    ' inclusion branch.
                    If VB6ArrayMethods.UBound6(dadosProcInfoSusp, 1) <> -1 Then
                        oEvtTabProcInA.dadosProc.infoSusp = VB6Support.CloneArray6(dadosProcInfoSusp, False)
                    End If

                    I.EvtTabProcesso.infoProcesso.Item = oEvtTabProcInA

                ElseIf rsTab.Fields("Operacao").Value = "E" Then

                    oEvtTabProcInE.ideProcesso.tpProc = If(IsDBNull(rsTab.Fields("tpProcesso").Value), 0, Val(rsTab.Fields("tpProcesso").Value))
                    oEvtTabProcInE.ideProcesso.nrProc = If(IsDBNull(rsTab.Fields("nrProcesso").Value), "", rsTab.Fields("nrProcesso").Value)

                    oEvtTabProcInE.ideProcesso.iniValid = If(IsDBNull(rsTab.Fields("dtIniValidade").Value), "", rsTab.Fields("dtIniValidade").Value)
                    oEvtTabProcInE.ideProcesso.fimValid = If(IsDBNull(rsTab.Fields("dtFimValidade").Value), VB6VariantMethods.Empty6, If(rsTab.Fields("dtFimValidade").Value = "", VB6VariantMethods.Empty6, rsTab.Fields("dtFimValidade").Value))

                    I.EvtTabProcesso.infoProcesso.Item = oEvtTabProcInE

                End If

                ' The output folder is checked on every row and created when Dir6 finds no such
                ' directory.
                If VB6Methods.Dir6(CR77LibWS_eSocial.gCaminhoGeraXMLeSocial, FileAttribute.Directory) = "" Then
                    MkDir(CR77LibWS_eSocial.gCaminhoGeraXMLeSocial)
                End If

                ' The generator writes into this folder. The signer below builds its own path from
                ' the same folder.
                oGeraXML.CaminhoArquivo = CR77LibWS_eSocial.gCaminhoGeraXMLeSocial

                ' The event object is handed to the generator together with the fixed selector 38.
                ' A return of 0 is treated as success, and any other code is recorded as an HGERA
                ' failure for this row.
                iRet = oGeraXML.GerarArquivo(38, I)

                If iRet = 0 Then
                    ' Signing runs only after a successful generation. The file path joins the
                    ' folder, "S1070_", the row's idEvento and ".xml" with no separator added, so
                    ' it must match the name the generator wrote.
                    iRetAss = oAssinaXML.AssinarArquivo(CR77LibWS_eSocial.gCaminhoGeraXMLeSocial & "S1070_" & If(IsDBNull(rsTab.Fields("idEvento").Value), "", rsTab.Fields("idEvento").Value) & ".xml", CR77LibWS_eSocial.vSerialCertificado, CR77LibWS_eSocial.vCaminhoCertificado)
                End If

                oProgresso.CR_iTituloProcesso = "Processando... "
                oProgresso.CR_iTituloJanela = "Gerando Dados para Emissão do XML"
                ' The percentage is the row count times the step, converted with CShort. For
                ' example, with 3 rows the step is 33.33, so row 2 reports 67.
                oProgresso.CR_SetProgresso("Gerando envio do Evento ao Ambiente do eSocial...", CShort(iCont * dPercentual))

                ' A generation failure is checked before the signing result. On such a row iRetAss
                ' still holds the previous row's value, but it is never read.
                If iRet <> 0 Then
                    bExportado = False

                    ' Each failure adds " idEvento - HGERA code" or " idEvento - HASSINA code" to
                    ' sErro. The whole list is shown in the final warning.
                    sErro = sErro & " " & rsTab.Fields("idEvento").Value & " - HGERA " & iRet
                ElseIf iRetAss <> 0 Then
                    bExportado = False

                    sErro = sErro & " " & rsTab.Fields("idEvento").Value & " - HASSINA " & iRetAss
                Else
                    ' The row is marked 'S' only once its XML is built and signed, so a row whose
                    ' generation or signing fails stays unmarked and is selected again.
                    sSQL = ""
                    sSQL = sSQL & " UPDATE ESO_S1070_TAB_PROCESSO SET "
                    sSQL = sSQL & " Exportado = $[S] "

                    sSQL = sSQL & " WHERE DataGeracao = @" & Strings.Left(lstLista.Text, 10)
                    sSQL = sSQL & " AND HoraGeracao = $[" & Mid(lstLista.Text, 14, 8) & "]"
                    sSQL = sSQL & " AND CodEmpresa = $[" & HSIS.CodEmpresa & "]"
                    ' The update is keyed by the batch date, time and company plus this row's
                    ' idEvento, so it flags only the row just signed.
                    sSQL = sSQL & " AND idEvento = $[" & rsTab.Fields("idEvento").Value & "]"
                    If oSQL.CR_Traduz(sSQL, False) Then
                        ' Runs at once for each row, not at the end of the batch. A later failure
                        ' or error does not undo earlier flags.
                        HSIS.BDConexao.Execute(oSQL.CR_SQLGerado)
                    Else
                        ' A translation failure here stops the batch. Files already written and
                        ' rows already flagged for earlier rows stay as they are.
                        iRet = oErr.CR_ExibeErros(1019, oSQL.CR_MsgErro & vbCrLf & oSQL.CR_SQLGerado, 16, "Método: MontaSet", 0)
                        Exit Sub
                    End If
                End If

                ' Moves on to the next row. The loop ends at EOF whatever the earlier rows
                ' returned.
                rsTab.MoveNext()
            End While
        End If
        ' Forces the bar to 100 and closes it, also when the batch was empty and no step was
        ' reported.
        oProgresso.CR_SetProgresso("Gerando envio do Evento ao Ambiente do eSocial...", 100)
        oProgresso.CR_Termina()
        VB6Methods.DoEvents6()
        ' True only when the batch had rows and none failed. Only then is the success message
        ' shown and the S-1070 control record updated.
        If bExportado Then
            VB6Methods.MsgBox6("Arquivos XML gerados com sucesso em " & CR77LibWS_eSocial.gCaminhoGeraXMLeSocial & " ", vbInformation)
            Call oModObj.CR_f77CtrGerEventoSet("S-1070")
        Else
            ' The warning lists every failed idEvento with its HGERA or HASSINA code. For an empty
            ' batch the list is empty.
            VB6Methods.MsgBox6("ATENÇÃO - Não houve geração de arquivos XML!" & sErro, vbExclamation)
        End If
        ' Closing the recordset happens only on the normal path. The early exits and the error
        ' handler leave without reaching it.
        rsTab.Close()
        rsTab = Nothing
        Exit Sub
PROC_ERR:
        ' Shows the runtime error with the line reported by Erl() and leaves the handler. Work
        ' already done for earlier rows is kept.
        iRet = oErr.CR_ExibeErros(Err.Number, Err.Description, 16, "Exportação XML ambiente eSocial Lin.: " & Erl(), 0)
        Exit Sub
        Resume
    End Sub
End Class
