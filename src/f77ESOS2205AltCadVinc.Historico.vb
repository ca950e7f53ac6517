' Reads a person's history from the database for this form. One function finds the latest salary,
' gratification or position change and hands back its date, motive text, cadCodRAIS and, for
' gratifications, code, CBO and name, all through ByRef arguments. A routine gathers the person's
' training codes from three sources into the form field sListaTreinam as one comma-separated
' string. Both build SQL by concatenation, run it on HSIS.BDConexao, and use HSIS.BDClasse for
' date formatting or extra filters. The two do not depend on each other.
Imports VBLibrary

Partial Friend Class f77ESOS2205AltCadVinc
  Inherits VB6Form


  Public Function fGetDataAltHistCargoSalarioGratif(ByRef pCodPessoa As Integer, ByRef pPeriodoBusca As Object, ByRef pDataRetorno As Object, ByRef pMotivoRetorno As String, _
                                         ByRef pTipoHist As Short, Optional ByRef pCadCodRAIS As Integer = 0, _
                                         Optional ByRef pCodGratif As String = "", Optional ByRef pCBOGratif As String = "", _
                                         Optional ByRef pNmGratif As String = "")

    Dim rs As ADODB.Recordset
    Dim sSQL As String = ""
    Dim sDataRef As String
    On Error GoTo ErrorHandler

    ' These two outputs are cleared before any query runs, so an error before the read leaves them
    ' at 0 and "".
    pCadCodRAIS = 0
    pCodGratif = ""

    sDataRef = "01/" & Strings.Right(VB6Methods.Format6(pPeriodoBusca, "dd/mm/yyyy", 0, 0), 7)

    '=== Para gratificacoes faz a leitura tambem da tabela de GRATIF_VALOR onde
    '=== estão as denominações das gratificações
    sSQL = " SELECT *"
    sSQL = sSQL & " FROM"
    sSQL = sSQL & " MATRICULA_EXTERNA, HSTSALAR,"
    ' Any pTipoHist other than 0 or 1 uses the same salary history table as type 0, but it gets
    ' the date-bounded filter below instead of the salary match.
    If pTipoHist = 0 Then
      sSQL = sSQL & " RGL_HISTORICO_SALARIAL"
    ElseIf pTipoHist = 1 Then 'Grtificacao
      sSQL = sSQL & " RGL_HISTORICO_GRATIFICACAO, GRATIF_VALOR"
    Else 'Cargo
      sSQL = sSQL & " RGL_HISTORICO_SALARIAL"
    End If
    sSQL = sSQL & " WHERE mteCodPessoa = " & pCodPessoa
    sSQL = sSQL & " AND mteCodPessoa = codPessoa"
    ' This pairs the change's motive code with the row carrying cadDenominacao and cadCodRAIS,
    ' which are returned as the motive text and RAIS code.
    sSQL = sSQL & " AND codMotivo = cadCodDetAssunto"

    ' Only type 0 is matched on the current salary value from oCadPes; every other type is limited
    ' to changes up to the search period, and type 1 is also joined to the bonus value table.
    If pTipoHist = 0 Then
      ' The current salary of oCadPes goes through oLib.CR_DesformatVlr and is embedded as a
      ' literal, so type 0 finds changes whose value equals today's salary, with no date limit.
      sSQL = sSQL & " AND ValorSalario = " & oLib.CR_DesformatVlr(CStr(oCadPes.CR_PFFValorSalario))
    Else
      If pTipoHist = 1 Then
        ' These four columns tie the gratification history row to the one GRATIF_VALOR row for
        ' that company, table, effective date and code. That row supplies gvlCodCBO and
        ' gvlDenominacao.
        sSQL = sSQL & " AND CodEmpresaGratificacao = gvlCodEmpresa"
        sSQL = sSQL & " AND CodTabela = gvlCodTabela"
        sSQL = sSQL & " AND DataVigencia = gvlDataVigencia"
        sSQL = sSQL & " AND CodGratificacao = gvlCodGratificacao"
      End If
      sSQL = sSQL & " AND mteCodPessoa = codPessoa"
      ' The bound is inclusive. The date is formatted by oLib.CR_FormatData for the database kind
      ' in HSIS.BDClasse.
      sSQL = sSQL & " AND DataAlteracao <= " & oLib.CR_FormatData(CStr(pPeriodoBusca), HSIS.BDClasse)
    End If
    ' Descending order makes the first row the most recent qualifying change, and only that row is
    ' read.
    sSQL = sSQL & " ORDER BY DataAlteracao DESC"

    rs = HSIS.BDConexao.Execute(sSQL)

    If Not rs.EOF Then
      ' A NULL date becomes "". Otherwise it is returned as dd/mm/yyyy text.
      pDataRetorno = If(IsDBNull(rs.Fields("DataAlteracao").Value) = True, "", VB6Methods.Format6(rs.Fields("DataAlteracao").Value, "dd/mm/yyyy", 0, 0))
      pMotivoRetorno = If(IsDBNull(rs.Fields("cadDenominacao").Value) = True, "", rs.Fields("cadDenominacao").Value)
      pCadCodRAIS = If(IsDBNull(rs.Fields("cadCodRAIS").Value) = True, 0, rs.Fields("cadCodRAIS").Value)
      If pTipoHist = 1 Then
        ' These columns exist only in the type 1 query, since GRATIF_VALOR is joined only then.
        pCodGratif = "" & rs.Fields("CodGratificacao").Value
        pCBOGratif = "" & rs.Fields("gvlCodCBO").Value
        pNmGratif = "" & rs.Fields("gvlDenominacao").Value
      End If
    Else
      ' With no match, every output is blanked, including the gratification fields that were not
      ' reset at the start.
      pCadCodRAIS = 0
      pDataRetorno = ""
      pMotivoRetorno = ""
      pCodGratif = ""
      pCBOGratif = ""
      pNmGratif = ""
    End If

' Normal completion falls through into this label as well as arriving here on error, so the
' recordset is closed on both paths. If Execute failed, rs is Nothing and the close is skipped.
ErrorHandler:
    If Not rs Is Nothing Then
      rs.Close()
    End If
    rs = Nothing
    sSQL = ""

  End Function

  Private Sub sMontaListaTreinamentos(ByVal pCodPessoa As Integer)

    On Error GoTo ErrorHandler
    Dim rs As ADODB.Recordset
    Dim sSQL As String = ""

    ' The shared field is reset first, so a repeated call replaces the list instead of appending
    ' to it.
    sListaTreinam = ""

    Dim iOrigem As Short
    ' Sources are read in a fixed order (course events, CRL_CURSO, then TREINAM_NR), and codes
    ' appear in that order without removing duplicates.
    For iOrigem = 1 To 3
      Select Case iOrigem
          '--- CRL ---
        Case 1
          sSQL = ""
          sSQL = sSQL & " SELECT *"
          sSQL = sSQL & " FROM ((((((CRL_TREINAMENTO CRL_TREINAMENTO"
          sSQL = sSQL & " INNER JOIN TRN_EVENTO TRN_EVENTO ON CRL_TREINAMENTO.CodEmpresa = TRN_EVENTO.eveCodEmpresa AND CRL_TREINAMENTO.CodEvento = TRN_EVENTO.eveCodEvento AND CRL_TREINAMENTO.CodCurso = TRN_EVENTO.eveCodCurso)"
          sSQL = sSQL & " INNER JOIN TRN_CURSO TRN_CURSO ON TRN_EVENTO.eveCodEmpresa = TRN_CURSO.crsCodEmpresa AND TRN_EVENTO.eveCodCurso = TRN_CURSO.crsCodCurso)"
          sSQL = sSQL & " INNER JOIN MATRICULA_EXTERNA MATRICULA_EXTERNA ON MATRICULA_EXTERNA.mteCodPessoa = CRL_TREINAMENTO.CodPessoa)"
          sSQL = sSQL & " INNER JOIN PESSOA_FUNC PESSOA_FUNC ON MATRICULA_EXTERNA.mteCodPessoa = PESSOA_FUNC.pfuCodPessoa)"
          sSQL = sSQL & " INNER JOIN PESSOA_PESS PESSOA_PESS ON MATRICULA_EXTERNA.mteCodPessoa = PESSOA_PESS.pesCodPessoa)"
          sSQL = sSQL & " INNER JOIN TIPO_PESSOA TIPO_PESSOA ON PESSOA_PESS.pesTipoPessoa = TIPO_PESSOA.tppCodTipoPessoa)"
          ' Only course events are limited to the company in P_EmpCurso. Quotes are doubled so the
          ' value stays a single SQL string literal.
          sSQL = sSQL & " WHERE TRN_EVENTO.eveCodEmpresa = '" & Replace(P_EmpCurso, "'", "''") & "'"
          sSQL = sSQL & " AND MATRICULA_EXTERNA.mteCandidato = 0"
          sSQL = sSQL & " AND MATRICULA_EXTERNA.mteUltSituacao <> '3'"
          sSQL = sSQL & " AND TRN_CURSO.crscodTreiCap Is Not Null "
          ' When BDClasse is 1, only NULL codes are excluded. For other classes, empty-string
          ' codes are excluded as well.
          If HSIS.BDClasse <> 1 Then
            sSQL = sSQL & " AND TRN_CURSO.crscodTreiCap <> ''"
          End If
          '--- EST ---
        Case 2
          sSQL = ""
          sSQL = sSQL & " SELECT *"
          sSQL = sSQL & " FROM ((((CRL_CURSO CRL_CURSO"
          sSQL = sSQL & " INNER JOIN MATRICULA_EXTERNA MATRICULA_EXTERNA ON CRL_CURSO.CodPessoa = MATRICULA_EXTERNA.mteCodPessoa)"
          sSQL = sSQL & " INNER JOIN PESSOA_FUNC PESSOA_FUNC ON MATRICULA_EXTERNA.mteCodPessoa = PESSOA_FUNC.pfuCodPessoa)"
          sSQL = sSQL & " INNER JOIN PESSOA_PESS PESSOA_PESS ON MATRICULA_EXTERNA.mteCodPessoa = PESSOA_PESS.pesCodPessoa)"
          sSQL = sSQL & " INNER JOIN TIPO_PESSOA TIPO_PESSOA ON PESSOA_PESS.pesTipoPessoa = TIPO_PESSOA.tppCodTipoPessoa)"
          sSQL = sSQL & " WHERE MATRICULA_EXTERNA.mteCandidato = 0"
          sSQL = sSQL & " AND MATRICULA_EXTERNA.mteUltSituacao <> '3'"
          sSQL = sSQL & " AND CRL_CURSO.codTreiCap Is Not Null "
          If HSIS.BDClasse <> 1 Then
            sSQL = sSQL & " AND CRL_CURSO.codTreiCap <> ''"
          End If
          '--- NRS ---
        Case 3
          sSQL = ""
          sSQL = sSQL & " SELECT *"
          sSQL = sSQL & " FROM ((((TREINAM_NR TREINAM_NR"
          sSQL = sSQL & " INNER JOIN MATRICULA_EXTERNA MATRICULA_EXTERNA ON TREINAM_NR.tnrCodPessoa = MATRICULA_EXTERNA.mteCodPessoa)"
          sSQL = sSQL & " INNER JOIN PESSOA_FUNC PESSOA_FUNC ON MATRICULA_EXTERNA.mteCodPessoa = PESSOA_FUNC.pfuCodPessoa)"
          sSQL = sSQL & " INNER JOIN PESSOA_PESS PESSOA_PESS ON MATRICULA_EXTERNA.mteCodPessoa = PESSOA_PESS.pesCodPessoa)"
          sSQL = sSQL & " INNER JOIN TIPO_PESSOA TIPO_PESSOA ON PESSOA_PESS.pesTipoPessoa = TIPO_PESSOA.tppCodTipoPessoa)"
          sSQL = sSQL & " WHERE MATRICULA_EXTERNA.mteCandidato = 0"
          sSQL = sSQL & " AND MATRICULA_EXTERNA.mteUltSituacao <> '3'"
          sSQL = sSQL & " AND TREINAM_NR.tnrcodTreiCap Is Not Null "
          If HSIS.BDClasse <> 1 Then
            sSQL = sSQL & " AND TREINAM_NR.tnrcodTreiCap <> ''"
          End If
      End Select
      ' This is appended after whichever WHERE clause was built, so all three sources are limited
      ' to the same person.
      sSQL = sSQL & " AND mteCodPessoa = " & pCodPessoa

      rs = HSIS.BDConexao.Execute(sSQL)

      If Not rs.EOF Then
        Do While Not rs.EOF
          ' A comma goes in front of every value except the first. For example, codes A and B from
          ' the first source and C from the third give "A,B,C".
          If Trim(sListaTreinam) <> "" Then
            sListaTreinam = sListaTreinam & ","
          End If
          Select Case iOrigem
            Case 1
              sListaTreinam = sListaTreinam & If(IsDBNull(rs.Fields("crscodTreiCap").Value) = True, "", rs.Fields("crscodTreiCap").Value)
            Case 2
              sListaTreinam = sListaTreinam & If(IsDBNull(rs.Fields("codTreiCap").Value) = True, "", rs.Fields("codTreiCap").Value)
            Case 3
              sListaTreinam = sListaTreinam & If(IsDBNull(rs.Fields("tnrcodTreiCap").Value) = True, "", rs.Fields("tnrcodTreiCap").Value)
          End Select
          rs.MoveNext()
        Loop
      End If
      ' Each source's recordset is closed before the next iteration reassigns rs.
      rs.Close()
    Next

ExitHandler:
    If Not rs Is Nothing Then
      ' After an error the recordset may still be open mid-loop, so it is closed only when its
      ' state is open.
      If rs.State = ADODB.ObjectStateEnum.adStateOpen Then rs.Close()
    End If
    MousePointer = VBRUN.MousePointerConstants.vbDefault

    Exit Sub
ErrorHandler:
    ' The error is shown through oErr.CR_ExibeErros under the routine's name before cleanup.
    ' sListaTreinam keeps whatever codes were gathered before the failure.
    X = oErr.CR_ExibeErros(Err.Number, Err.Description, 16, "MontaListaTreinamentos", 0)
    Resume ExitHandler
  End Sub


End Class
