' Reads the most recent exported inclusion record for the current company, branch, process
' identifier and transmission environment from ESO_S1070_TAB_PROCESSO, and copies its columns into
' the class's Hm* fields. The query text is written with markers ($[...] around text values, %
' before numeric values). It passes through CR_Traduz, and the CR_SQLGerado text it produces is
' what runs on mCnx. Callers must have set mCnx and loaded the configuration, so that mTipoBanco
' is not -1, before calling. Afterwards they read the loaded values from the Hm* fields, and the
' Boolean result tells whether a row was found and copied.
Imports ADODB

Partial Friend Class o77ESOS1070Processo
    Implements IDisposable

    ''' <summary>
    ''' Returns True only when a matching row exists and every column was copied without a runtime
    ''' error. It returns False when a precondition check fails, when SQL translation fails, when no
    ''' row matches, or when any error reaches the handler.
    ''' </summary>
    Public Function BuscaChaveHistorico() As Boolean

        ' Any runtime error from here on jumps to Erro_Grava, which reports it and resumes at Sair
        ' so the recordset is still closed; the return value stays False because the True
        ' assignment is the last step of a successful load.
        On Error GoTo Erro_Grava
        Dim sSQL As String = ""
        '
        BuscaChaveHistorico = False
        '
        If mCnx Is Nothing Then
            ' Without a connection nothing can be queried, so error 1002 is shown and the function
            ' ends with its initial False, before any SQL is built.
            oErr.CR_ExibeErros(1002, "", 16, "Método: BuscaChaveHistorico", 1)
            Exit Function
        End If
        ' This check has to come before the SQL is built, because the dialect branch further down
        ' depends on mTipoBanco holding a loaded database type.
        If mTipoBanco = -1 Then 'Não carrregou configuração
            oErr.CR_ExibeErros(1020, "", 16, "Método: BuscaChaveHistorico", 1)
            Exit Function
        End If
        '
        sSQL = "SELECT * FROM ESO_S1070_TAB_PROCESSO"
        sSQL = sSQL & " WHERE "
        ' The company code is placed inside a $[ ] text marker and the branch number after a %
        ' numeric marker, so the rows are limited to the current company and branch held in
        ' mCodEmpresa and mNroFilial.
        sSQL = sSQL & " CodEmpresa =$[" & mCodEmpresa & "]"
        sSQL = sSQL & " AND NroFilial = %" & CStr(mNroFilial)
        sSQL = sSQL & " AND Operacao = $[I]"
        sSQL = sSQL & " AND Exportado = $[S]"
        ' Restricting on mIdentProcesso makes each call look only at the history of one process
        ' identifier within the company and branch.
        sSQL = sSQL & " AND IdentProcesso =$[" & mIdentProcesso & "]"

        'Inclusão da utilização da empresa para validar ambiente de transmissão - ESOCIAL - SMS 158526 - 11/05/2021

        'tpAMb é obrigatório
        sSQL = sSQL & " AND tpAmb = %" & gTipoAmbAtualeSocial

        ' Rows without a receipt number are excluded, so only records that carry a receipt can be
        ' returned.
        sSQL = sSQL & " AND nroRecibo Is not Null"

        ' For every database type except 1, rows whose nroRecibo equals the literal written as
        ' $[@@] are also excluded; for type 1 only the null test above applies.
        If mTipoBanco <> 1 Then 'SQL/Sybase/Informix
            sSQL = sSQL & " AND nroRecibo <> $[@@] "
        End If

        ' Newest first, so reading only the first row gives the latest generated record; when two
        ' rows share the same date and time, which one comes first is left to the database.
        sSQL = sSQL & " ORDER BY DataGeracao DESC, HoraGeracao DESC"

        '
        Dim rstChave As Recordset
        Dim oSQL As CRSql80.CRSql
        ' The shared CR77Lib.oSQL instance is used for translation; the query only runs when
        ' CR_Traduz succeeds, and the text executed is CR_SQLGerado, not the marker text in sSQL.
        oSQL = CR77Lib.oSQL
        If oSQL.CR_Traduz(sSQL, False) Then
            rstChave = mCnx.Execute(oSQL.CR_SQLGerado)
        Else
            ' On a translation failure the message and the generated SQL are shown together.
            ' Control then jumps straight to Sair with rstChave still Nothing, which is why Sair
            ' tests it for Nothing before closing. The function returns False in this case.
            oErr.CR_ExibeErros(1019, oSQL.CR_MsgErro & vbCrLf & oSQL.CR_SQLGerado, 16, "Método: BuscaChaveHistorico", 0)
            GoTo Sair
        End If
        ' Setting the local variable to Nothing clears only this reference; the instance held by
        ' CR77Lib.oSQL is not affected. This line is skipped on the failure path, but the local
        ' goes out of scope anyway.
        oSQL = Nothing
        '

        HmDataGeracao = ""
        HmHoraGeracao = ""
        HmCodEmpresa = ""
        HmNroFilial = 0
        HmOperacao = ""
        HmIdentProcesso = ""
        Hmobservacao = ""
        '
        If Not rstChave.EOF Then
            ' Every column below follows the same pattern: test for DBNull first, because
            ' assigning DBNull to a String or numeric field raises a conversion error that would
            ' divert to Erro_Grava. Text fields fall back to "" and numeric indicators fall back
            ' to 0.
            If IsDBNull(rstChave.Fields("DataGeracao").Value) Then
                HmDataGeracao = ""
            Else
                HmDataGeracao = rstChave.Fields("DataGeracao").Value
            End If
            '
            If IsDBNull(rstChave.Fields("HoraGeracao").Value) Then
                HmHoraGeracao = ""
            Else
                HmHoraGeracao = rstChave.Fields("HoraGeracao").Value
            End If
            '
            If IsDBNull(rstChave.Fields("CodEmpresa").Value) Then
                HmCodEmpresa = ""
            Else
                HmCodEmpresa = rstChave.Fields("CodEmpresa").Value
            End If
            '
            If IsDBNull(rstChave.Fields("NroFilial").Value) Then
                ' The branch number is numeric, so a null becomes 0 rather than "".
                HmNroFilial = 0
            Else
                HmNroFilial = rstChave.Fields("NroFilial").Value
            End If
            '
            If IsDBNull(rstChave.Fields("IdentProcesso").Value) Then
                HmIdentProcesso = ""
            Else
                HmIdentProcesso = rstChave.Fields("IdentProcesso").Value
            End If
            '
            If IsDBNull(rstChave.Fields("Operacao").Value) Then
                HmOperacao = ""
            Else
                HmOperacao = rstChave.Fields("Operacao").Value
            End If
            '
            If IsDBNull(rstChave.Fields("dtIniValidade").Value) Then
                ' The validity start date is one of the fields that is not cleared before the EOF
                ' test, so it is only assigned when a row is found.
                HmdtIniValidade = ""
            Else
                HmdtIniValidade = rstChave.Fields("dtIniValidade").Value
            End If

            'dtFimValidade(B01)->15
            'dtFimValidade(15, ,I,);
            If IsDBNull(rstChave.Fields("dtFimValidade").Value) OrElse Trim(rstChave.Fields("dtFimValidade").Value) = "-" Then
                HmdtFimValidade = ""
            Else
                HmdtFimValidade = rstChave.Fields("dtFimValidade").Value
            End If

            'tpProcesso(B01)->1
            'tpProcesso(1, ,I,);
            If IsDBNull(rstChave.Fields("tpProcesso").Value) Then
                HmtpProcesso = ""
            Else
                ' The process type is copied as text, with "" for null.
                HmtpProcesso = rstChave.Fields("tpProcesso").Value
            End If

            'nrProcesso(B01)->21
            'nrProcesso(21, ,I,);
            If IsDBNull(rstChave.Fields("nrProcesso").Value) Then
                HmnrProcesso = ""
            Else
                HmnrProcesso = rstChave.Fields("nrProcesso").Value
            End If
            '
            If IsDBNull(rstChave.Fields("indSusp").Value) Then
                HMindSusp = ""
            Else
                HMindSusp = rstChave.Fields("indSusp").Value
            End If

            '
            If IsDBNull(rstChave.Fields("dtDecisao").Value) Then
                HmdtDecisao = ""
            Else
                HmdtDecisao = rstChave.Fields("dtDecisao").Value
            End If
            '
            If IsDBNull(rstChave.Fields("indDeposito").Value) Then
                ' The deposit indicator is numeric, so a null becomes 0, the same convention used
                ' for indAuditoria, IndMatProc and indDeposito1 to indDeposito20.
                HmindDeposito = 0
            Else
                HmindDeposito = rstChave.Fields("indDeposito").Value
            End If

            'UFVara(02)->2
            'UFVara(2, ,I,);
            If IsDBNull(rstChave.Fields("ufVara").Value) Then
                HmufVara = ""
            Else
                HmufVara = rstChave.Fields("ufVara").Value
            End If

            'codMunicipio(5)->5
            'codMunicipio(5, ,I,);
            If IsDBNull(rstChave.Fields("CodMunicipio").Value) Then
                HmcodMunicipio = ""
            Else
                ' The column is read as CodMunicipio and stored in HmcodMunicipio, with "" when it
                ' is null.
                HmcodMunicipio = rstChave.Fields("CodMunicipio").Value
            End If

            'idVara(14)->14
            'idVara(14, ,I,);
            If IsDBNull(rstChave.Fields("idVara").Value) Then
                HmidVara = ""
            Else
                HmidVara = rstChave.Fields("idVara").Value
            End If

            'indAuditoria->1
            'indAuditoria(1, ,I,);
            If IsDBNull(rstChave.Fields("indAuditoria").Value) Then
                HmindAuditoria = 0		'solicitado devido ao erro de conversãoe (null)
            Else
                HmindAuditoria = rstChave.Fields("indAuditoria").Value
            End If

            'indMatProc->1
            'indMatProc(1, ,I,);
            If IsDBNull(rstChave.Fields("IndMatProc").Value) Then
                ' Like indAuditoria just above, this indicator is numeric and defaults to 0 on
                ' null.
                HmindMatProc = 0		'solicitado devido ao erro de conversãoe (null)
            Else
                HmindMatProc = rstChave.Fields("IndMatProc").Value
            End If

            'atribuição da variáveis que conterão valores de retorno Retorno 1 ao 20
            '
            If IsDBNull(rstChave.Fields("CodSusp").Value) Then
                ' The base suspension code is followed by twenty numbered slots per attribute
                ' (CodSusp, indSusp, dtDecisao, indDeposito), each copied by explicit column name
                ' rather than in a loop. Adding a slot therefore needs both a new block here and a
                ' matching Hm field.
                HmcodSusp = ""
            Else
                HmcodSusp = rstChave.Fields("CodSusp").Value
            End If

            ' Observacao was blanked before the EOF test, and this overwrites it with the row's
            ' value when a row exists.
            If IsDBNull(rstChave.Fields("Observacao").Value) Then
                Hmobservacao = ""
            Else
                Hmobservacao = rstChave.Fields("Observacao").Value
            End If

            ' CodSusp1 to CodSusp20 map one to one onto HmCodSusp1 to HmCodSusp20, and a null code
            ' becomes "".
            If IsDBNull(rstChave.Fields("CodSusp1").Value) Then
                HmCodSusp1 = ""
            Else
                HmCodSusp1 = rstChave.Fields("CodSusp1").Value
            End If
            '
            If IsDBNull(rstChave.Fields("CodSusp2").Value) Then
                HmCodSusp2 = ""
            Else
                HmCodSusp2 = rstChave.Fields("CodSusp2").Value
            End If

            If IsDBNull(rstChave.Fields("CodSusp3").Value) Then
                HmCodSusp3 = ""
            Else
                HmCodSusp3 = rstChave.Fields("CodSusp3").Value
            End If
            '
            If IsDBNull(rstChave.Fields("CodSusp4").Value) Then
                HmCodSusp4 = ""
            Else
                HmCodSusp4 = rstChave.Fields("CodSusp4").Value
            End If
            '
            If IsDBNull(rstChave.Fields("CodSusp5").Value) Then
                HmCodSusp5 = ""
            Else
                HmCodSusp5 = rstChave.Fields("CodSusp5").Value
            End If
            '
            If IsDBNull(rstChave.Fields("CodSusp6").Value) Then
                HmCodSusp6 = ""
            Else
                HmCodSusp6 = rstChave.Fields("CodSusp6").Value
            End If
            '
            If IsDBNull(rstChave.Fields("CodSusp7").Value) Then
                HmCodSusp7 = ""
            Else
                HmCodSusp7 = rstChave.Fields("CodSusp7").Value
            End If
            '
            If IsDBNull(rstChave.Fields("CodSusp8").Value) Then
                HmCodSusp8 = ""
            Else
                HmCodSusp8 = rstChave.Fields("CodSusp8").Value
            End If

            If IsDBNull(rstChave.Fields("CodSusp9").Value) Then
                HmCodSusp9 = ""
            Else
                HmCodSusp9 = rstChave.Fields("CodSusp9").Value
            End If
            '
            If IsDBNull(rstChave.Fields("CodSusp10").Value) Then
                HmCodSusp10 = ""
            Else
                HmCodSusp10 = rstChave.Fields("CodSusp10").Value
            End If

            If IsDBNull(rstChave.Fields("CodSusp11").Value) Then
                HmCodSusp11 = ""
            Else
                HmCodSusp11 = rstChave.Fields("CodSusp11").Value
            End If

            If IsDBNull(rstChave.Fields("CodSusp12").Value) Then
                HmCodSusp12 = ""
            Else
                HmCodSusp12 = rstChave.Fields("CodSusp12").Value
            End If

            If IsDBNull(rstChave.Fields("CodSusp13").Value) Then
                HmCodSusp13 = ""
            Else
                HmCodSusp13 = rstChave.Fields("CodSusp13").Value
            End If

            If IsDBNull(rstChave.Fields("CodSusp14").Value) Then
                HmCodSusp14 = ""
            Else
                HmCodSusp14 = rstChave.Fields("CodSusp14").Value
            End If
            '
            If IsDBNull(rstChave.Fields("CodSusp15").Value) Then
                HmCodSusp15 = ""
            Else
                HmCodSusp15 = rstChave.Fields("CodSusp15").Value
            End If
            '
            If IsDBNull(rstChave.Fields("CodSusp16").Value) Then
                HmCodSusp16 = ""
            Else
                HmCodSusp16 = rstChave.Fields("CodSusp16").Value
            End If
            '
            If IsDBNull(rstChave.Fields("CodSusp17").Value) Then
                HmCodSusp17 = ""
            Else
                HmCodSusp17 = rstChave.Fields("CodSusp17").Value
            End If
            '
            If IsDBNull(rstChave.Fields("CodSusp18").Value) Then
                HmCodSusp18 = ""
            Else
                HmCodSusp18 = rstChave.Fields("CodSusp18").Value
            End If
            '
            If IsDBNull(rstChave.Fields("CodSusp19").Value) Then
                HmCodSusp19 = ""
            Else
                HmCodSusp19 = rstChave.Fields("CodSusp19").Value
            End If
            '
            If IsDBNull(rstChave.Fields("CodSusp20").Value) Then
                HmCodSusp20 = ""
            Else
                HmCodSusp20 = rstChave.Fields("CodSusp20").Value
            End If
            '
            If IsDBNull(rstChave.Fields("indSusp1").Value) Then
                HmIndSusp1 = ""
            Else
                HmIndSusp1 = rstChave.Fields("indSusp1").Value
            End If
            '
            If IsDBNull(rstChave.Fields("indSusp2").Value) Then
                HmIndSusp2 = ""
            Else
                HmIndSusp2 = rstChave.Fields("indSusp2").Value
            End If
            '
            If IsDBNull(rstChave.Fields("indSusp3").Value) Then
                HmIndSusp3 = ""
            Else
                HmIndSusp3 = rstChave.Fields("indSusp3").Value
            End If
            '
            If IsDBNull(rstChave.Fields("indSusp4").Value) Then
                HmIndSusp4 = ""
            Else
                HmIndSusp4 = rstChave.Fields("indSusp4").Value
            End If
            '
            If IsDBNull(rstChave.Fields("indSusp5").Value) Then
                HmIndSusp5 = ""
            Else
                HmIndSusp5 = rstChave.Fields("indSusp5").Value
            End If
            '
            If IsDBNull(rstChave.Fields("indSusp6").Value) Then
                HmIndSusp6 = ""
            Else
                HmIndSusp6 = rstChave.Fields("indSusp6").Value
            End If
            '
            If IsDBNull(rstChave.Fields("indSusp7").Value) Then
                HmIndSusp7 = ""
            Else
                HmIndSusp7 = rstChave.Fields("indSusp7").Value
            End If
            '
            If IsDBNull(rstChave.Fields("indSusp8").Value) Then
                HmIndSusp8 = ""
            Else
                HmIndSusp8 = rstChave.Fields("indSusp8").Value
            End If
            '
            If IsDBNull(rstChave.Fields("indSusp9").Value) Then
                HmIndSusp9 = ""
            Else
                HmIndSusp9 = rstChave.Fields("indSusp9").Value
            End If
            '
            If IsDBNull(rstChave.Fields("indSusp10").Value) Then
                HmIndSusp10 = ""
            Else
                HmIndSusp10 = rstChave.Fields("indSusp10").Value
            End If
            '
            If IsDBNull(rstChave.Fields("indSusp11").Value) Then
                HmIndSusp11 = ""
            Else
                HmIndSusp11 = rstChave.Fields("indSusp11").Value
            End If
            '
            If IsDBNull(rstChave.Fields("indSusp12").Value) Then
                HmIndSusp12 = ""
            Else
                HmIndSusp12 = rstChave.Fields("indSusp12").Value
            End If
            '
            If IsDBNull(rstChave.Fields("indSusp13").Value) Then
                HmIndSusp13 = ""
            Else
                HmIndSusp13 = rstChave.Fields("indSusp13").Value
            End If
            '
            If IsDBNull(rstChave.Fields("indSusp14").Value) Then
                HmIndSusp14 = ""
            Else
                HmIndSusp14 = rstChave.Fields("indSusp14").Value
            End If
            '
            If IsDBNull(rstChave.Fields("indSusp15").Value) Then
                HmIndSusp15 = ""
            Else
                HmIndSusp15 = rstChave.Fields("indSusp15").Value
            End If
            '
            If IsDBNull(rstChave.Fields("indSusp16").Value) Then
                HmIndSusp16 = ""
            Else
                HmIndSusp16 = rstChave.Fields("indSusp16").Value
            End If
            '
            If IsDBNull(rstChave.Fields("indSusp17").Value) Then
                HmIndSusp17 = ""
            Else
                HmIndSusp17 = rstChave.Fields("indSusp17").Value
            End If
            '
            If IsDBNull(rstChave.Fields("indSusp18").Value) Then
                HmIndSusp18 = ""
            Else
                HmIndSusp18 = rstChave.Fields("indSusp18").Value
            End If
            '
            If IsDBNull(rstChave.Fields("indSusp19").Value) Then
                HmIndSusp19 = ""
            Else
                HmIndSusp19 = rstChave.Fields("indSusp19").Value
            End If
            '
            If IsDBNull(rstChave.Fields("indSusp20").Value) Then
                HmIndSusp20 = ""
            Else
                HmIndSusp20 = rstChave.Fields("indSusp20").Value
            End If
            '
            If IsDBNull(rstChave.Fields("dtDecisao1").Value) Then
                HmDtDecisao1 = ""
            Else
                HmDtDecisao1 = rstChave.Fields("dtDecisao1").Value
            End If
            '
            If IsDBNull(rstChave.Fields("dtDecisao2").Value) Then
                HmDtDecisao2 = ""
            Else
                HmDtDecisao2 = rstChave.Fields("dtDecisao2").Value
            End If
            '
            If IsDBNull(rstChave.Fields("dtDecisao3").Value) Then
                HmDtDecisao3 = ""
            Else
                HmDtDecisao3 = rstChave.Fields("dtDecisao3").Value
            End If
            '
            If IsDBNull(rstChave.Fields("dtDecisao4").Value) Then
                HmDtDecisao4 = ""
            Else
                HmDtDecisao4 = rstChave.Fields("dtDecisao4").Value
            End If
            '
            If IsDBNull(rstChave.Fields("dtDecisao5").Value) Then
                HmDtDecisao5 = ""
            Else
                HmDtDecisao5 = rstChave.Fields("dtDecisao5").Value
            End If
            '
            If IsDBNull(rstChave.Fields("dtDecisao6").Value) Then
                HmDtDecisao6 = ""
            Else
                HmDtDecisao6 = rstChave.Fields("dtDecisao6").Value
            End If
            '
            If IsDBNull(rstChave.Fields("dtDecisao7").Value) Then
                HmDtDecisao7 = ""
            Else
                HmDtDecisao7 = rstChave.Fields("dtDecisao7").Value
            End If
            '
            If IsDBNull(rstChave.Fields("dtDecisao8").Value) Then
                HmDtDecisao8 = ""
            Else
                HmDtDecisao8 = rstChave.Fields("dtDecisao8").Value
            End If
            '
            If IsDBNull(rstChave.Fields("dtDecisao9").Value) Then
                HmDtDecisao9 = ""
            Else
                HmDtDecisao9 = rstChave.Fields("dtDecisao9").Value
            End If
            '
            If IsDBNull(rstChave.Fields("dtDecisao10").Value) Then
                HmDtDecisao10 = ""
            Else
                HmDtDecisao10 = rstChave.Fields("dtDecisao10").Value
            End If
            '
            If IsDBNull(rstChave.Fields("dtDecisao11").Value) Then
                HmDtDecisao11 = ""
            Else
                HmDtDecisao11 = rstChave.Fields("dtDecisao11").Value
            End If
            '
            If IsDBNull(rstChave.Fields("dtDecisao12").Value) Then
                HmDtDecisao12 = ""
            Else
                HmDtDecisao12 = rstChave.Fields("dtDecisao12").Value
            End If
            '
            If IsDBNull(rstChave.Fields("dtDecisao13").Value) Then
                HmDtDecisao13 = ""
            Else
                HmDtDecisao13 = rstChave.Fields("dtDecisao13").Value
            End If
            '
            If IsDBNull(rstChave.Fields("dtDecisao14").Value) Then
                HmDtDecisao14 = ""
            Else
                HmDtDecisao14 = rstChave.Fields("dtDecisao14").Value
            End If
            '
            If IsDBNull(rstChave.Fields("dtDecisao15").Value) Then
                HmDtDecisao15 = ""
            Else
                HmDtDecisao15 = rstChave.Fields("dtDecisao15").Value
            End If
            '
            If IsDBNull(rstChave.Fields("dtDecisao16").Value) Then
                HmDtDecisao16 = ""
            Else
                HmDtDecisao16 = rstChave.Fields("dtDecisao16").Value
            End If
            '
            If IsDBNull(rstChave.Fields("dtDecisao17").Value) Then
                HmDtDecisao17 = ""
            Else
                HmDtDecisao17 = rstChave.Fields("dtDecisao17").Value
            End If
            '
            If IsDBNull(rstChave.Fields("dtDecisao18").Value) Then
                HmDtDecisao18 = ""
            Else
                HmDtDecisao18 = rstChave.Fields("dtDecisao18").Value
            End If
            '
            If IsDBNull(rstChave.Fields("dtDecisao19").Value) Then
                HmDtDecisao19 = ""
            Else
                HmDtDecisao19 = rstChave.Fields("dtDecisao19").Value
            End If
            '
            If IsDBNull(rstChave.Fields("dtDecisao20").Value) Then
                HmDtDecisao20 = ""
            Else
                HmDtDecisao20 = rstChave.Fields("dtDecisao20").Value
            End If
            '
            If IsDBNull(rstChave.Fields("indDeposito1").Value) Then
                HmIndDeposito1 = 0
            Else
                HmIndDeposito1 = rstChave.Fields("indDeposito1").Value
            End If
            '
            If IsDBNull(rstChave.Fields("indDeposito2").Value) Then
                HmIndDeposito2 = 0
            Else
                HmIndDeposito2 = rstChave.Fields("indDeposito2").Value
            End If
            '
            If IsDBNull(rstChave.Fields("indDeposito3").Value) Then
                HmIndDeposito3 = 0
            Else
                HmIndDeposito3 = rstChave.Fields("indDeposito3").Value
            End If
            '
            If IsDBNull(rstChave.Fields("indDeposito4").Value) Then
                HmIndDeposito4 = 0
            Else
                HmIndDeposito4 = rstChave.Fields("indDeposito4").Value
            End If
            '
            If IsDBNull(rstChave.Fields("indDeposito5").Value) Then
                HmIndDeposito5 = 0
            Else
                HmIndDeposito5 = rstChave.Fields("indDeposito5").Value
            End If
            '
            If IsDBNull(rstChave.Fields("indDeposito6").Value) Then
                HmIndDeposito6 = 0
            Else
                HmIndDeposito6 = rstChave.Fields("indDeposito6").Value
            End If
            '
            If IsDBNull(rstChave.Fields("indDeposito7").Value) Then
                HmIndDeposito7 = 0
            Else
                HmIndDeposito7 = rstChave.Fields("indDeposito7").Value
            End If
            '
            If IsDBNull(rstChave.Fields("indDeposito8").Value) Then
                HmIndDeposito8 = 0
            Else
                HmIndDeposito8 = rstChave.Fields("indDeposito8").Value
            End If
            '
            If IsDBNull(rstChave.Fields("indDeposito9").Value) Then
                HmIndDeposito9 = 0
            Else
                HmIndDeposito9 = rstChave.Fields("indDeposito9").Value
            End If
            '
            If IsDBNull(rstChave.Fields("indDeposito10").Value) Then
                HmIndDeposito10 = 0
            Else
                HmIndDeposito10 = rstChave.Fields("indDeposito10").Value
            End If
            '
            If IsDBNull(rstChave.Fields("indDeposito11").Value) Then
                HmIndDeposito11 = 0
            Else
                HmIndDeposito11 = rstChave.Fields("indDeposito11").Value
            End If
            '
            If IsDBNull(rstChave.Fields("indDeposito12").Value) Then
                HmIndDeposito12 = 0
            Else
                HmIndDeposito12 = rstChave.Fields("indDeposito12").Value
            End If
            '
            If IsDBNull(rstChave.Fields("indDeposito13").Value) Then
                HmIndDeposito13 = 0
            Else
                HmIndDeposito13 = rstChave.Fields("indDeposito13").Value
            End If
            '
            If IsDBNull(rstChave.Fields("indDeposito14").Value) Then
                HmIndDeposito14 = 0
            Else
                HmIndDeposito14 = rstChave.Fields("indDeposito14").Value
            End If
            '
            If IsDBNull(rstChave.Fields("indDeposito15").Value) Then
                HmIndDeposito15 = 0
            Else
                HmIndDeposito15 = rstChave.Fields("indDeposito15").Value
            End If
            '
            If IsDBNull(rstChave.Fields("indDeposito16").Value) Then
                HmIndDeposito16 = 0
            Else
                HmIndDeposito16 = rstChave.Fields("indDeposito16").Value
            End If
            '
            If IsDBNull(rstChave.Fields("indDeposito17").Value) Then
                HmIndDeposito17 = 0
            Else
                HmIndDeposito17 = rstChave.Fields("indDeposito17").Value
            End If
            '
            If IsDBNull(rstChave.Fields("indDeposito18").Value) Then
                HmIndDeposito18 = 0
            Else
                HmIndDeposito18 = rstChave.Fields("indDeposito18").Value
            End If
            '
            If IsDBNull(rstChave.Fields("indDeposito19").Value) Then
                HmIndDeposito19 = 0
            Else
                HmIndDeposito19 = rstChave.Fields("indDeposito19").Value
            End If
            '
            If IsDBNull(rstChave.Fields("indDeposito20").Value) Then
                HmIndDeposito20 = 0
            Else
                HmIndDeposito20 = rstChave.Fields("indDeposito20").Value
            End If
            ' True is set only after every field has been copied. If a conversion error stops the
            ' copy partway, the handler takes over and the function returns False, even though
            ' some Hm fields already hold values from this row.
            BuscaChaveHistorico = True
        End If
Sair:
        ' Sair is reached after a normal load, after a translation failure and from the error
        ' handler. The recordset is closed and its reference released on every one of these paths.
        If Not rstChave Is Nothing Then
            ' The recordset is closed only if it is still open, because calling Close on an
            ' already closed recordset raises an error.
            If rstChave.State = ADODB.ObjectStateEnum.adStateOpen Then rstChave.Close()
        End If
        rstChave = Nothing
        '
        Exit Function
Erro_Grava:
        ' The runtime error number and description are shown under this method's label. The final
        ' argument is 0 here, as for the translation failure, while the precondition checks pass
        ' 1.
        oErr.CR_ExibeErros(Err.Number, Err.Description, 16, "Método: BuscaChaveHistorico", 0)
        ' Resume Sair clears the pending error and runs the shared cleanup, so the function
        ' returns normally with False instead of passing the error up to the caller.
        Resume Sair
    End Function

End Class
'Fim do Processo
