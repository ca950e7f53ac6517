' Turns the batch selected in lstLista into signed eSocial XML files and also holds a salary or
' gratification history lookup and the export button handler. The button picks a generator from
' mTipoEvento; the S-2190 generator queries that batch's ESO_CAD_TRABALHADOR rows, fills one
' evtAdmPrelim object per row, writes it through HGeraXML_S and signs it through HAssinaXML, then
' flags the row as exported. Progress is shown through the shared oProgresso, and failures are
' collected into one message shown at the end. The history lookup returns its findings only
' through its ByRef parameters.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports VBLibrary
Partial Friend Class f77ESOS2100CadInicialVinc
	Inherits VBLibrary.VB6Form


    ''' <summary>
    ''' Requires the exclusion privilege, a selected lstLista entry and a non-empty
    ''' gCaminhoGeraXMLeSocial. Rows are processed one at a time: build, generate, sign, then mark
    ''' exported, so a failure on one row does not stop the rows after it.
    ''' </summary>
    Private Sub pGeraXML2190()

        On Error GoTo hErro


        Dim lSet As ADODB.Recordset

        Dim x As HGeraXML_S.ns_evtAdmPrelim.eSocial

        Dim SQL As String = ""
        Dim oXML As HGeraXML_S.ClsGeraXML
        oXML = New HGeraXML_S.ClsGeraXML

        Dim iRetorno As Short
        Dim sMsgErroTotal As String = ""

        Dim lCont As Integer
        Dim nPercental As Double

        Dim iStatus As Boolean

        Dim iCont As Short

        Dim oAssinatura As HAssinaXML.ClsAssinaXML
        oAssinatura = New HAssinaXML.ClsAssinaXML

        Dim lhResultadoAssinatura As Short
        Dim lsBackup As String = ""

        If Not CR_f76ChecaUsrPriv(lsUsrPrivInd, CRSegMgr80.crEnumPrivilegios.crPrivExclusao, 0) Then
            Exit Sub
        End If

        '----------------(VSS_PVCS=1.0)
        iFilialResp = CShort(Val(oModObj.CR_f77GetParamEmpESocial(CR77LibLogin.HSIS.CodEmpresa, 1))) 'Retorna o valor do parametro
        oParFil.FilCodEmpresa = CR77LibLogin.HSIS.CodEmpresa
        oParFil.FilNroFilial = iFilialResp
        oParFil.FilNroSequencial = 630 '630
        oParFil.MontaSet()
        If oParFil.Retorno = 0 Then
            lsBackup = oParFil.FilConteudoParam
        Else
            lsBackup = "0"
        End If
        ' The batch key comes from the list entry: its first 10 characters give DataGeracao and
        ' characters 14 to 21 give HoraGeracao. The same slices are reused in the SELECT and in
        ' each UPDATE, so all three address the same rows.
        lCont = ESO_ContaReg(VB.Left(lstLista.Text, 10), Mid(lstLista.Text, 14, 8), HSIS.CodEmpresa, "ESO_CAD_TRABALHADOR", lsBackup)

        ' Each processed row adds this share to the progress bar; with 4 rows nPercental is 25, so
        ' the third row shows 75. With a count of 0 it stays 0 and the bar only jumps to 100 after
        ' the loop.
        If lCont <> 0 Then
            nPercental = 100 / lCont
        End If

        SQL = ""

        ' The query uses the placeholder syntax that oSQL.CR_Traduz accepts; only its CR_SQLGerado
        ' output is executed, and a failed translation shows the error and leaves before anything
        ' is generated.
        SQL = SQL & " SELECT * FROM ESO_CAD_TRABALHADOR "
        SQL = SQL & " WHERE DataGeracao = @" & VB.Left(lstLista.Text, 10)
        SQL = SQL & " AND HoraGeracao = $[" & Mid(lstLista.Text, 14, 8) & "]"
        SQL = SQL & " AND CodEmpresa = $[" & HSIS.CodEmpresa & "]"
        SQL = SQL & " AND Evento = $[S-2190]"
        If lsBackup = "1" Then
            SQL = SQL & " AND (Exportado Is Null OR Exportado <> $[S]) "
        End If

        If oSQL.CR_Traduz(SQL, False) Then
            lSet = HSIS.BDConexao.Execute(oSQL.CR_SQLGerado, , 0)
        Else
            iRetorno = oErr.CR_ExibeErros(1019, oSQL.CR_MsgErro & vbCrLf & oSQL.CR_SQLGerado, 16, "Método: MontaSet", 0)
            Exit Sub
        End If

        ' The output folder is checked before any row is marked exported.
        If gCaminhoGeraXMLeSocial = "" Then
            MsgBox6("Informe o parâmetro de empresa nº 4", MsgBoxStyle.Information, Nothing)
            Exit Sub
        End If

        ' iStatus starts False, so an empty batch falls through to the "no XML files" message
        ' rather than the success message.
        If Not lSet.EOF Then
            iStatus = True
            iCont = 0
            Do While Not lSet.EOF


                x = New HGeraXML_S.ns_evtAdmPrelim.eSocial

                iCont = iCont + 1


                ' Every nullable column is mapped to a neutral default (empty string or 0) so that
                ' a null never reaches the XML object.
                x.evtAdmPrelim.Id = IIf(IsDBNull(lSet.Fields("idEvento").Value), "", lSet.Fields("idEvento").Value)

                x.evtAdmPrelim.ideEvento.indRetif = IIf(IsDBNull(lSet.Fields("indRetificacao").Value), 0, lSet.Fields("indRetificacao").Value)

                ' A receipt number is sent only when indRetificacao is 2; any other value, or
                ' null, clears nrRecibo.
                If Not IsDBNull(lSet.Fields("indRetificacao").Value) Then
                    If lSet.Fields("indRetificacao").Value = 2 Then
                        x.evtAdmPrelim.ideEvento.nrRecibo = IIf(IsDBNull(lSet.Fields("nrRecibo").Value), "", lSet.Fields("nrRecibo").Value)
                    Else
                        x.evtAdmPrelim.ideEvento.nrRecibo = VB6VariantMethods.Empty6
                    End If
                Else
                    x.evtAdmPrelim.ideEvento.nrRecibo = VB6VariantMethods.Empty6
                End If


                x.evtAdmPrelim.ideEvento.tpAmb = IIf(IsDBNull(lSet.Fields("tpAmb").Value), 0, lSet.Fields("tpAmb").Value)
                x.evtAdmPrelim.ideEvento.procEmi = IIf(IsDBNull(lSet.Fields("procEmi").Value), 0, lSet.Fields("procEmi").Value)
                x.evtAdmPrelim.ideEvento.verProc = IIf(IsDBNull(lSet.Fields("verProc").Value), "", lSet.Fields("verProc").Value)

                x.evtAdmPrelim.ideEmpregador.tpInsc = IIf(IsDBNull(lSet.Fields("tpInscricao").Value), 0, lSet.Fields("tpInscricao").Value)
                x.evtAdmPrelim.ideEmpregador.nrInsc = IIf(IsDBNull(lSet.Fields("nrInscricao").Value), "", lSet.Fields("nrInscricao").Value)

                x.evtAdmPrelim.infoRegPrelim.cpfTrab = IIf(IsDBNull(lSet.Fields("cpfTrab").Value), "", lSet.Fields("cpfTrab").Value)
                x.evtAdmPrelim.infoRegPrelim.dtNascto = If(IsDBNull(lSet.Fields("dtNascto").Value), VB6VariantMethods.Empty6, ESO_Valida_Data(lSet.Fields("dtNascto").Value))
                x.evtAdmPrelim.infoRegPrelim.dtAdm = If(IsDBNull(lSet.Fields("DtAdmissao").Value), VB6VariantMethods.Empty6, ESO_Valida_Data(lSet.Fields("DtAdmissao").Value))
                x.evtAdmPrelim.infoRegPrelim.matricula = IIf(IsDBNull(lSet.Fields("matricula").Value), "", lSet.Fields("matricula").Value)
                x.evtAdmPrelim.infoRegPrelim.codCateg = IIf(IsDBNull(lSet.Fields("CodCateg").Value), 0, lSet.Fields("CodCateg").Value)

                ' natAtividade and its Specified flag are set together: the flag goes True only
                ' for a non-null, non-zero value, and zero is treated the same as missing.
                If Not IsDBNull(lSet.Fields("natAtividade").Value) Then
                    If lSet.Fields("natAtividade").Value <> 0 Then
                        x.evtAdmPrelim.infoRegPrelim.natAtividadeSpecified = True
                        x.evtAdmPrelim.infoRegPrelim.natAtividade = IIf(IsDBNull(lSet.Fields("natAtividade").Value), 0, lSet.Fields("natAtividade").Value)
                    Else
                        x.evtAdmPrelim.infoRegPrelim.natAtividadeSpecified = False
                        x.evtAdmPrelim.infoRegPrelim.natAtividade = Nothing
                    End If
                Else
                    x.evtAdmPrelim.infoRegPrelim.natAtividadeSpecified = False
                    x.evtAdmPrelim.infoRegPrelim.natAtividade = Nothing
                End If

                x.evtAdmPrelim.infoRegPrelim.infoRegCTPS.CBOCargo = IIf(IsDBNull(lSet.Fields("CBOCargo").Value), "", lSet.Fields("CBOCargo").Value)
                x.evtAdmPrelim.infoRegPrelim.infoRegCTPS.vrSalFx = If(IsDBNull(lSet.Fields("vlrSalFixo").Value), 0, ESO_Valida_Valor(lSet.Fields("vlrSalFixo").Value, 2))
                x.evtAdmPrelim.infoRegPrelim.infoRegCTPS.undSalFixo = IIf(IsDBNull(lSet.Fields("unidSalFixo").Value), 0, lSet.Fields("unidSalFixo").Value)
                x.evtAdmPrelim.infoRegPrelim.infoRegCTPS.tpContr = IIf(IsDBNull(lSet.Fields("TpContrato").Value), 0, lSet.Fields("TpContrato").Value)
                ' A termination date is filled only for TpContrato 2; for any other contract type
                ' dtTermSpecified stays False and dtTerm is not touched.
                If Not IsDBNull(lSet.Fields("TpContrato").Value) Then
                    If lSet.Fields("TpContrato").Value = 2 Then
                        x.evtAdmPrelim.infoRegPrelim.infoRegCTPS.dtTermSpecified = True
                        x.evtAdmPrelim.infoRegPrelim.infoRegCTPS.dtTerm = If(IsDBNull(lSet.Fields("dtTermino").Value), VB6VariantMethods.Empty6, ESO_Valida_Data(lSet.Fields("dtTermino").Value))
                    Else
                        x.evtAdmPrelim.infoRegPrelim.infoRegCTPS.dtTermSpecified = False
                    End If
                Else
                    x.evtAdmPrelim.infoRegPrelim.infoRegCTPS.dtTermSpecified = False
                End If

                ' The output folder is checked on every row, so it is created again if it
                ' disappears in the middle of the batch.
                If Dir6(gCaminhoGeraXMLeSocial, VB.FileAttribute.Directory) = "" Then
                    MkDir(gCaminhoGeraXMLeSocial)
                End If

                oXML.CaminhoArquivo = gCaminhoGeraXMLeSocial

                iRetorno = oXML.GerarArquivo(HGeraXML_S.ClsGeraXML.hTipoArquivoXSD.taXML, x)

                If iRetorno = 0 Then
                    ' Signing expects the generated file at the folder plus "S2190_" plus idEvento
                    ' plus ".xml". The folder value is joined without adding a separator, so it
                    ' must end with one. Signing runs only when generation returned 0.
                    lhResultadoAssinatura = oAssinatura.AssinarArquivo(gCaminhoGeraXMLeSocial & "S2190_" & IIf(IsDBNull(lSet.Fields("idEvento").Value), "", lSet.Fields("idEvento").Value) & ".xml", vSerialCertificado, vCaminhoCertificado)
                End If

                oProgresso.CR_iTituloProcesso = "Processando... "
                oProgresso.CR_iTituloJanela = "Gerando Dados para Emissão do XML"
                ' The percentage is cast to Short; with a count of 3, nPercental is 33.33 and the
                ' third row shows 100.
                oProgresso.CR_SetProgresso("Gerando envio do Evento ao Ambiente do eSocial...", CShort(iCont * nPercental))

                'Mostrar Erros Caso Ocorra
                If iRetorno <> 0 Then
                    iStatus = False
                    sMsgErroTotal = sMsgErroTotal & " " & lSet.Fields("idEvento").Value & " - HGERA " & iRetorno
                ElseIf lhResultadoAssinatura <> 0 Then
                    iStatus = False
                    sMsgErroTotal = sMsgErroTotal & " " & lSet.Fields("idEvento").Value & " - HASSINA " & lhResultadoAssinatura
                Else
                    SQL = ""
                    ' The row is marked exported only once its file is built and signed, so a row
                    ' whose generation or signing fails keeps its Exportado and the next run takes it
                    ' again.
                    SQL = SQL & " UPDATE ESO_CAD_TRABALHADOR SET "
                    SQL = SQL & " Exportado = $[S] "
                    SQL = SQL & " WHERE DataGeracao = @" & VB.Left(lstLista.Text, 10)
                    SQL = SQL & " AND HoraGeracao = $[" & Mid(lstLista.Text, 14, 8) & "]"
                    SQL = SQL & " AND CodEmpresa = $[" & HSIS.CodEmpresa & "]"
                    SQL = SQL & " AND Evento = $[S-2190]"
                    ' The UPDATE repeats the batch filters and adds idEvento, so it flags only the
                    ' row just signed.
                    SQL = SQL & " AND idEvento = $[" & lSet.Fields("idEvento").Value & "]"


                    If oSQL.CR_Traduz(SQL, False) Then
                        HSIS.BDConexao.Execute(oSQL.CR_SQLGerado)
                    Else
                        iRetorno = oErr.CR_ExibeErros(1019, oSQL.CR_MsgErro & vbCrLf & oSQL.CR_SQLGerado, 16, "Método: MontaSet", 0)
                        ' A translation failure here ends the whole export at once; the progress
                        ' window and recordset are left as they are, and no summary message is
                        ' shown.
                        Exit Sub
                    End If
                End If

                lSet.MoveNext()
            Loop
        End If

        oProgresso.CR_SetProgresso("Gerando envio do Evento ao Ambiente do eSocial...", 100)

        oProgresso.CR_Termina()

        DoEvents6()

        ' Success is reported, and S-2190 registered through CR_f77CtrGerEventoSet, only when
        ' every row was generated and signed. A single failing row turns the whole run into the
        ' warning, even though the other rows were still written and flagged.
        If iStatus Then
            MsgBox6("Arquivos XML gerados com sucesso em " & gCaminhoGeraXMLeSocial & " ", MsgBoxStyle.Information, Nothing)
            oModObj.CR_f77CtrGerEventoSet("S-2190")
        Else
            MsgBox6("ATENÇÃO - Não houve geração de arquivos XML!" & sMsgErroTotal, MsgBoxStyle.Exclamation, Nothing)
        End If

        If Not lSet Is Nothing Then
            lSet.Close()
        End If
        lSet = Nothing

        Exit Sub

hErro:
        ' Any runtime error ends the export here; the progress window is closed, but rows already
        ' flagged keep their Exportado value.
        iRetorno = oErr.CR_ExibeErros(Err.Number, Err.Description, 16, "Exportação XML ambiente eSocial Lin.: " & Erl, 0)
        oProgresso.CR_Termina()
        Exit Sub
    End Sub

    ''' <summary>
    ''' Finds the latest history change for a person and returns its date (as dd/mm/yyyy), its
    ''' reason text and its RAIS code through the ByRef parameters. The Object return value is never
    ''' assigned.
    ''' </summary>
    Public Function fGetDataAltHistCargoSalarioGratif(ByRef pCodPessoa As Integer, ByRef pPeriodoBusca As Object, ByRef pDataRetorno As Object, ByRef pMotivoRetorno As String, ByRef pTipoHist As Short, Optional ByRef pCadCodRAIS As Integer = 0, Optional ByRef pCodGratif As String = "", Optional ByRef pCBOGratif As String = "", Optional ByRef pNmGratif As String = "") As Object

        On Error GoTo hErro

        Dim Rst As ADODB.Recordset
        Dim sPeriodoIniBusca As String

        Dim StrSql As String = ""

        ' These two outputs are cleared before any work, so a failed query leaves them at 0 and
        ' "".
        pCadCodRAIS = 0
        pCodGratif = ""

        sPeriodoIniBusca = "01/" & VB.Right(Format6(pPeriodoBusca, "dd/mm/yyyy", 0, 0), 7)
        StrSql = " SELECT * FROM"
        StrSql = StrSql & " MATRICULA_EXTERNA, HSTSALAR,"

        ' pTipoHist 1 reads the gratification history joined with GRATIF_VALOR; 0 and any other
        ' value read the salary history.
        If pTipoHist = 0 Then
            StrSql = StrSql & " RGL_HISTORICO_SALARIAL"
        ElseIf pTipoHist = 1 Then
            StrSql = StrSql & " RGL_HISTORICO_GRATIFICACAO, GRATIF_VALOR"
        Else
            StrSql = StrSql & " RGL_HISTORICO_SALARIAL"
        End If

        StrSql = StrSql & " WHERE mteCodPessoa = " & pCodPessoa
        StrSql = StrSql & " AND mteCodPessoa = codPessoa"
        StrSql = StrSql & " AND codMotivo = cadCodDetAssunto"

        If pTipoHist = 0 Then
            ' A salary change is matched by value: only history rows whose ValorSalario equals the
            ' current salary in F_LEGAIS.oCadPes qualify.
            StrSql = StrSql & " AND ValorSalario = " & oLib.CR_DesformatVlr(CStr(F_LEGAIS.oCadPes.CR_PFFValorSalario))
        Else
            ' A gratification is joined to its value row by company, table, validity date and
            ' code, and only changes on or before pPeriodoBusca count.
            StrSql = StrSql & " AND CodEmpresaGratificacao = gvlCodEmpresa"
            StrSql = StrSql & " AND CodTabela = gvlCodTabela"
            StrSql = StrSql & " AND DataVigencia = gvlDataVigencia"
            StrSql = StrSql & " AND CodGratificacao = gvlCodGratificacao"
            StrSql = StrSql & " AND mteCodPessoa = codPessoa"
            StrSql = StrSql & " AND DataAlteracao <= " & oLib.CR_FormatData(pPeriodoBusca, HSIS.BDClasse)
        End If


        ' Sorting by DataAlteracao descending makes the first row the most recent qualifying
        ' change, and only that row is read.
        StrSql = StrSql & " ORDER BY DataAlteracao DESC"

        Rst = HSIS.BDConexao.Execute(StrSql, , 0)

        If Not Rst.EOF Then
            pDataRetorno = If(IsDBNull(Rst.Fields("DataAlteracao").Value), "", Format6(Rst.Fields("DataAlteracao").Value, "dd/mm/yyyy", 0, 0))
            pMotivoRetorno = IIf(IsDBNull(Rst.Fields("cadDenominacao").Value), "", Rst.Fields("cadDenominacao").Value)
            pCadCodRAIS = IIf(IsDBNull(Rst.Fields("cadCodRAIS").Value), 0, Rst.Fields("cadCodRAIS").Value)
            ' The gratification code, CBO and name are filled only for pTipoHist 1; for a salary
            ' lookup that finds a row, they keep whatever the caller passed in.
            If pTipoHist = 1 Then
                pCodGratif = "" & Rst.Fields("CodGratificacao").Value
                pCBOGratif = "" & Rst.Fields("gvlCodCBO").Value
                pNmGratif = "" & Rst.Fields("gvlDenominacao").Value
            End If
        Else
            pCadCodRAIS = 0
            pDataRetorno = ""
            pMotivoRetorno = ""
            pCodGratif = ""
            pCBOGratif = ""
            pNmGratif = ""
        End If

        GoTo hFechar

' An error falls straight through to the cleanup without a message, so the caller only sees
' whatever outputs were already set.
hErro:

hFechar:

        If Not Rst Is Nothing Then
            Rst.Close()
        End If
        Rst = Nothing

        StrSql = ""

    End Function

    ''' <summary>
    ''' Event types 1 and 2 both generate S-2200, 3 and 8 both generate S-2300, and 4 generates
    ''' S-2190; any other value does nothing.
    ''' </summary>
    Private Sub cmdExportacao_Click() Handles cmdExportacao.Click

        If mTipoEvento = 1 Then 'Vinculo - Admissao - N0
            pGeraXML2200()
        ElseIf mTipoEvento = 2 Then 'Vinculo - Retificação - N0
            pGeraXML2200()
        ElseIf mTipoEvento = 3 Then 'Vinculo - Trabalhador Estrangeiro N1
            pGeraXML2300()
        ElseIf mTipoEvento = 4 Then 'Vinculo - Trabalhador Sem Vinculo N0
            pGeraXML2190()
        ElseIf mTipoEvento = 8 Then 'Vinculo - Trabalhador Estrangeiro - Retificação  N1
            pGeraXML2300()
        End If

    End Sub
End Class
