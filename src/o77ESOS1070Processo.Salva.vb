' Saves one record of the ESO_S1070_TAB_PROCESSO table from the class's field values, inserting a
' new row or updating an existing one. Salva relies on state set earlier in the class: mBuscaChave
' must be true and mChaveExiste says whether the key was found. The SQL is built as text with type
' markers ($[...] for text, % for numbers, @ for dates), then passed to oSQL.CR_Traduz, and the
' translated text in CR_SQLGerado is run on mCnx. The result is left in mRetorno: 0 on success, 2
' on any refusal or failure.
Imports VB = Microsoft.VisualBasic
Imports VBLibrary.VB6Methods
Imports CRLib80
Imports CRSql80
Imports CRCfgMgr80.CRCfgGer
Imports CRErro80.CRErros
Imports CRLgnMgr80.CRLogin

Partial Friend Class o77ESOS1070Processo
	
	''' <summary>
	''' pModo = 1 asks for an insert and is accepted only when the key does not exist yet; any other
	''' value asks for an update and is accepted only when the key already exists. The other two
	''' pairings are refused with a message and mRetorno = 2.
	''' </summary>
	Public Sub Salva(pModo As Short)
		
		' Any runtime error from here on jumps to L3, which either rebuilds and reruns the
		' statement from L1 or sets mRetorno to 2 and leaves.
		On Error GoTo L3

		Dim vSQL As String = ""

		' Without a completed key lookup, mChaveExiste cannot be trusted, so nothing is written
		' and the caller gets mRetorno = 2.
		If Not mBuscaChave Then
			oErr.CR_ExibeErros(1024, "", 16, "Método: Salva", 1)

			mRetorno = 2
			Exit Sub
		End If

		' 1 selects the INSERT branch and 0 the UPDATE branch at L1; it is set on every path that
		' reaches L1, so a retry from L3 reuses the same choice.
		Dim vModoGravacao As Short

		' Key not found: only an insert request (pModo = 1) can go on; for example, pModo = 0 here
		' stops with error 45.
		If Not mChaveExiste Then
			If pModo = 1 Then
				vModoGravacao = 1
				GoTo L1
			End If

			oErr.CR_ExibeErros(45, "", 16, "Método: Salva", 0)

			mRetorno = 2
			Exit Sub
		End If

		' Key found: an update request goes on, while pModo = 1 would insert a duplicate key and
		' stops with error 15.
		If pModo <> 1 Then
			vModoGravacao = 0
		Else
			oErr.CR_ExibeErros(15, "", 16, "Método: Salva", 0)

			mRetorno = 2
			Exit Sub
		End If

' Both branches below start vSQL with a plain assignment rather than an append, so a Resume L1
' from the error handler throws away any partly built statement.
L1:
		If vModoGravacao = 1 Then

			' The column list has 34 leading columns, then 20 groups of
			' codSusp/indSusp/dtDecisao/indDeposito numbered 1 to 20, and ends with
			' ChaveAlteracao. The VALUES list below must follow exactly the same order and count,
			' so a new column has to be added to both lists at the same position.
			vSQL = "INSERT INTO ESO_S1070_TAB_PROCESSO("
			vSQL = vSQL & "DataGeracao,"
			vSQL = vSQL & "HoraGeracao,"
			vSQL = vSQL & "CodEmpresa,"
			vSQL = vSQL & "NroFilial,"
			vSQL = vSQL & "IdentProcesso,"
			vSQL = vSQL & "idChvProcesso,"
			vSQL = vSQL & "Operacao,"
			vSQL = vSQL & "IndExportacao,"
			vSQL = vSQL & "Exportado,"
			vSQL = vSQL & "Evento,"
			vSQL = vSQL & "versao,"
			vSQL = vSQL & "idEvento,"
			vSQL = vSQL & "tpAmb,"
			vSQL = vSQL & "procEmi,"
			vSQL = vSQL & "verProc,"
			vSQL = vSQL & "tpInscricao,"
			vSQL = vSQL & "nrInscricao,"
			vSQL = vSQL & "dtIniValidade,"
			vSQL = vSQL & "dtFimValidade,"
			vSQL = vSQL & "tpProcesso,"
			vSQL = vSQL & "nrProcesso,"
			vSQL = vSQL & "indSusp,"
			vSQL = vSQL & "dtDecisao,"
			vSQL = vSQL & "indDeposito,"
			vSQL = vSQL & "ufVara,"
			vSQL = vSQL & "codMunicipio,"
			vSQL = vSQL & "idVara,"
			vSQL = vSQL & "indAuditoria,"
			vSQL = vSQL & "nroRecibo,"
			vSQL = vSQL & "dtIniNovaValidadeAlt,"
			vSQL = vSQL & "dtFimNovaValidadeAlt,"
			vSQL = vSQL & "indMatProc,"
			vSQL = vSQL & "codSusp,"
			vSQL = vSQL & "observacao,"
			vSQL = vSQL & "codSusp1,"
			vSQL = vSQL & "indSusp1,"
			vSQL = vSQL & "dtDecisao1,"
			vSQL = vSQL & "indDeposito1,"
			vSQL = vSQL & "codSusp2,"
			vSQL = vSQL & "indSusp2,"
			vSQL = vSQL & "dtDecisao2,"
			vSQL = vSQL & "indDeposito2,"
			vSQL = vSQL & "codSusp3,"
			vSQL = vSQL & "indSusp3,"
			vSQL = vSQL & "dtDecisao3,"
			vSQL = vSQL & "indDeposito3,"
			vSQL = vSQL & "codSusp4,"
			vSQL = vSQL & "indSusp4,"
			vSQL = vSQL & "dtDecisao4,"
			vSQL = vSQL & "indDeposito4,"
			vSQL = vSQL & "codSusp5,"
			vSQL = vSQL & "indSusp5,"
			vSQL = vSQL & "dtDecisao5,"
			vSQL = vSQL & "indDeposito5,"
			vSQL = vSQL & "codSusp6,"
			vSQL = vSQL & "indSusp6,"
			vSQL = vSQL & "dtDecisao6,"
			vSQL = vSQL & "indDeposito6,"
			vSQL = vSQL & "codSusp7,"
			vSQL = vSQL & "indSusp7,"
			vSQL = vSQL & "dtDecisao7,"
			vSQL = vSQL & "indDeposito7,"
			vSQL = vSQL & "codSusp8,"
			vSQL = vSQL & "indSusp8,"
			vSQL = vSQL & "dtDecisao8,"
			vSQL = vSQL & "indDeposito8,"
			vSQL = vSQL & "codSusp9,"
			vSQL = vSQL & "indSusp9,"
			vSQL = vSQL & "dtDecisao9,"
			vSQL = vSQL & "indDeposito9,"
			vSQL = vSQL & "codSusp10,"
			vSQL = vSQL & "indSusp10,"
			vSQL = vSQL & "dtDecisao10,"
			vSQL = vSQL & "indDeposito10,"
			vSQL = vSQL & "codSusp11,"
			vSQL = vSQL & "indSusp11,"
			vSQL = vSQL & "dtDecisao11,"
			vSQL = vSQL & "indDeposito11,"
			vSQL = vSQL & "codSusp12,"
			vSQL = vSQL & "indSusp12,"
			vSQL = vSQL & "dtDecisao12,"
			vSQL = vSQL & "indDeposito12,"
			vSQL = vSQL & "codSusp13,"
			vSQL = vSQL & "indSusp13,"
			vSQL = vSQL & "dtDecisao13,"
			vSQL = vSQL & "indDeposito13,"
			vSQL = vSQL & "codSusp14,"
			vSQL = vSQL & "indSusp14,"
			vSQL = vSQL & "dtDecisao14,"
			vSQL = vSQL & "indDeposito14,"
			vSQL = vSQL & "codSusp15,"
			vSQL = vSQL & "indSusp15,"
			vSQL = vSQL & "dtDecisao15,"
			vSQL = vSQL & "indDeposito15,"
			vSQL = vSQL & "codSusp16,"
			vSQL = vSQL & "indSusp16,"
			vSQL = vSQL & "dtDecisao16,"
			vSQL = vSQL & "indDeposito16,"
			vSQL = vSQL & "codSusp17,"
			vSQL = vSQL & "indSusp17,"
			vSQL = vSQL & "dtDecisao17,"
			vSQL = vSQL & "indDeposito17,"
			vSQL = vSQL & "codSusp18,"
			vSQL = vSQL & "indSusp18,"
			vSQL = vSQL & "dtDecisao18,"
			vSQL = vSQL & "indDeposito18,"
			vSQL = vSQL & "codSusp19,"
			vSQL = vSQL & "indSusp19,"
			vSQL = vSQL & "dtDecisao19,"
			vSQL = vSQL & "indDeposito19,"
			vSQL = vSQL & "codSusp20,"
			vSQL = vSQL & "indSusp20,"
			vSQL = vSQL & "dtDecisao20,"
			vSQL = vSQL & "indDeposito20,"
			'-- finalização
			vSQL = vSQL & "ChaveAlteracao)"
			' Each value is one marker plus the field, ended with a comma. For example, mNroFilial
			' = 5 gives "%5," and mCodEmpresa = "01" gives "$[01],"; CR_Traduz turns these markers
			' into the SQL that is sent.
			vSQL = vSQL & " VALUES ("
			' A blank or space-only DataGeracao is stored as NULL instead of passing an empty
			' value through the @ date marker.
			If Trim(mDataGeracao) = "" Then
				vSQL = vSQL & "NULL,"
			Else
				vSQL = vSQL & "@" & mDataGeracao & ","
			End If
			' HoraGeracao goes in as text, while the date part above uses the date marker.
			vSQL = vSQL & "$[" & mHoraGeracao & "],"
			vSQL = vSQL & "$[" & mCodEmpresa & "],"
			' Numeric fields use CStr before the % marker; the indSusp fields further on are
			' appended without CStr and rely on VB's implicit conversion to string in the &
			' operator.
			vSQL = vSQL & "%" & CStr(mNroFilial) & ","
			vSQL = vSQL & "$[" & mIdentProcesso & "],"
			vSQL = vSQL & "$[" & midChvProcesso & "],"
			vSQL = vSQL & "$[" & mOperacao & "],"
			vSQL = vSQL & "$[" & mIndExportacao & "],"
			vSQL = vSQL & "$[" & mExportado & "],"
			vSQL = vSQL & "$[" & mEvento & "],"
			vSQL = vSQL & "$[" & mversao & "],"
			vSQL = vSQL & "$[" & midEvento & "],"
			vSQL = vSQL & "%" & CStr(mtpAmb) & ","
			vSQL = vSQL & "%" & CStr(mprocEmi) & ","
			vSQL = vSQL & "$[" & mverProc & "],"
			vSQL = vSQL & "%" & CStr(mtpInscricao) & ","
			vSQL = vSQL & "$[" & mnrInscricao & "],"
			' Both validity dates and the dtIniNovaValidadeAlt/dtFimNovaValidadeAlt pair below are
			' sent as text with $[...], so an empty value is stored as an empty string and not as
			' NULL.
			vSQL = vSQL & "$[" & mdtIniValidade & "],"
			vSQL = vSQL & "$[" & mdtFimValidade & "],"
			vSQL = vSQL & "$[" & mtpProcesso & "],"
			vSQL = vSQL & "$[" & mnrProcesso & "],"
			' After indSusp, each decision date gets the same blank test and is written either as
			' NULL or with the @ marker. For example, mdtDecisao = "" produces "NULL," and a
			' filled value produces "@" followed by the value.
			vSQL = vSQL & "%" & mindSusp & ","
			If Trim(mdtDecisao) = "" Then
				vSQL = vSQL & "NULL,"
			Else
				vSQL = vSQL & "@" & mdtDecisao & ","
			End If
			vSQL = vSQL & "%" & CStr(mindDeposito) & ","
			vSQL = vSQL & "$[" & mufVara & "],"
			vSQL = vSQL & "$[" & mcodMunicipio & "],"
			vSQL = vSQL & "$[" & midVara & "],"
			vSQL = vSQL & "%" & CStr(mindAuditoria) & ","
			vSQL = vSQL & "$[" & mnroRecibo & "],"
			vSQL = vSQL & "$[" & mdtIniNovaValidadeAlt & "],"
			vSQL = vSQL & "$[" & mdtFimNovaValidadeAlt & "],"
			vSQL = vSQL & "%" & CStr(mindMatProc) & ","
			vSQL = vSQL & "$[" & mcodSusp & "],"
			vSQL = vSQL & "$[" & mObservacao & "],"
			' The first of 20 identical blocks for groups 1 to 20. Each block writes codSusp as
			' text, indSusp with %, dtDecisao as NULL when blank or with @ otherwise, and
			' indDeposito with %.
			vSQL = vSQL & "$[" & mCodSusp1 & "],"
			vSQL = vSQL & "%" & mIndSusp1 & ","
			' Only a blank test is made here. A non-blank value that is not a valid date still
			' goes through the @ marker, whereas the UPDATE branch checks such values with
			' IsDate6.
			If Trim(mDtDecisao1) = "" Then
				vSQL = vSQL & "NULL,"
			Else
				vSQL = vSQL & "@" & mDtDecisao1 & ","
			End If
			vSQL = vSQL & "%" & CStr(mIndDeposito1) & ","
			vSQL = vSQL & "$[" & mCodSusp2 & "],"
			vSQL = vSQL & "%" & mIndSusp2 & ","
			If Trim(mDtDecisao2) = "" Then
				vSQL = vSQL & "NULL,"
			Else
				vSQL = vSQL & "@" & mDtDecisao2 & ","
			End If
			vSQL = vSQL & "%" & CStr(mIndDeposito2) & ","
			vSQL = vSQL & "$[" & mCodSusp3 & "],"
			vSQL = vSQL & "%" & mIndSusp3 & ","
			If Trim(mDtDecisao3) = "" Then
				vSQL = vSQL & "NULL,"
			Else
				vSQL = vSQL & "@" & mDtDecisao3 & ","
			End If
			vSQL = vSQL & "%" & CStr(mIndDeposito3) & ","
			vSQL = vSQL & "$[" & mCodSusp4 & "],"
			vSQL = vSQL & "%" & mIndSusp4 & ","
			If Trim(mDtDecisao4) = "" Then
				vSQL = vSQL & "NULL,"
			Else
				vSQL = vSQL & "@" & mDtDecisao4 & ","
			End If
			vSQL = vSQL & "%" & CStr(mIndDeposito4) & ","
			vSQL = vSQL & "$[" & mCodSusp5 & "],"
			vSQL = vSQL & "%" & mIndSusp5 & ","
			If Trim(mDtDecisao5) = "" Then
				vSQL = vSQL & "NULL,"
			Else
				vSQL = vSQL & "@" & mDtDecisao5 & ","
			End If
			vSQL = vSQL & "%" & CStr(mIndDeposito5) & ","
			vSQL = vSQL & "$[" & mCodSusp6 & "],"
			vSQL = vSQL & "%" & mIndSusp6 & ","
			If Trim(mDtDecisao6) = "" Then
				vSQL = vSQL & "NULL,"
			Else
				vSQL = vSQL & "@" & mDtDecisao6 & ","
			End If
			vSQL = vSQL & "%" & CStr(mIndDeposito6) & ","
			vSQL = vSQL & "$[" & mCodSusp7 & "],"
			vSQL = vSQL & "%" & mIndSusp7 & ","
			If Trim(mDtDecisao7) = "" Then
				vSQL = vSQL & "NULL,"
			Else
				vSQL = vSQL & "@" & mDtDecisao7 & ","
			End If
			vSQL = vSQL & "%" & CStr(mIndDeposito7) & ","
			vSQL = vSQL & "$[" & mCodSusp8 & "],"
			vSQL = vSQL & "%" & mIndSusp8 & ","
			If Trim(mDtDecisao8) = "" Then
				vSQL = vSQL & "NULL,"
			Else
				vSQL = vSQL & "@" & mDtDecisao8 & ","
			End If
			vSQL = vSQL & "%" & CStr(mIndDeposito8) & ","
			vSQL = vSQL & "$[" & mCodSusp9 & "],"
			vSQL = vSQL & "%" & mIndSusp9 & ","
			If Trim(mDtDecisao9) = "" Then
				vSQL = vSQL & "NULL,"
			Else
				vSQL = vSQL & "@" & mDtDecisao9 & ","
			End If
			vSQL = vSQL & "%" & CStr(mIndDeposito9) & ","
			vSQL = vSQL & "$[" & mCodSusp10 & "],"
			vSQL = vSQL & "%" & mIndSusp10 & ","
			If Trim(mDtDecisao10) = "" Then
				vSQL = vSQL & "NULL,"
			Else
				vSQL = vSQL & "@" & mDtDecisao10 & ","
			End If
			vSQL = vSQL & "%" & CStr(mIndDeposito10) & ","
			vSQL = vSQL & "$[" & mCodSusp11 & "],"
			vSQL = vSQL & "%" & mIndSusp11 & ","
			If Trim(mDtDecisao11) = "" Then
				vSQL = vSQL & "NULL,"
			Else
				vSQL = vSQL & "@" & mDtDecisao11 & ","
			End If
			vSQL = vSQL & "%" & CStr(mIndDeposito11) & ","
			vSQL = vSQL & "$[" & mCodSusp12 & "],"
			vSQL = vSQL & "%" & mIndSusp12 & ","
			If Trim(mDtDecisao12) = "" Then
				vSQL = vSQL & "NULL,"
			Else
				vSQL = vSQL & "@" & mDtDecisao12 & ","
			End If
			vSQL = vSQL & "%" & CStr(mIndDeposito12) & ","
			vSQL = vSQL & "$[" & mCodSusp13 & "],"
			vSQL = vSQL & "%" & mIndSusp13 & ","
			If Trim(mDtDecisao13) = "" Then
				vSQL = vSQL & "NULL,"
			Else
				vSQL = vSQL & "@" & mDtDecisao13 & ","
			End If
			vSQL = vSQL & "%" & CStr(mIndDeposito13) & ","
			vSQL = vSQL & "$[" & mCodSusp14 & "],"
			vSQL = vSQL & "%" & mIndSusp14 & ","
			If Trim(mDtDecisao14) = "" Then
				vSQL = vSQL & "NULL,"
			Else
				vSQL = vSQL & "@" & mDtDecisao14 & ","
			End If
			vSQL = vSQL & "%" & CStr(mIndDeposito14) & ","
			vSQL = vSQL & "$[" & mCodSusp15 & "],"
			vSQL = vSQL & "%" & mIndSusp15 & ","
			If Trim(mDtDecisao15) = "" Then
				vSQL = vSQL & "NULL,"
			Else
				vSQL = vSQL & "@" & mDtDecisao15 & ","
			End If
			vSQL = vSQL & "%" & CStr(mIndDeposito15) & ","
			vSQL = vSQL & "$[" & mCodSusp16 & "],"
			vSQL = vSQL & "%" & mIndSusp16 & ","
			If Trim(mDtDecisao16) = "" Then
				vSQL = vSQL & "NULL,"
			Else
				vSQL = vSQL & "@" & mDtDecisao16 & ","
			End If
			vSQL = vSQL & "%" & CStr(mIndDeposito16) & ","
			vSQL = vSQL & "$[" & mCodSusp17 & "],"
			vSQL = vSQL & "%" & mIndSusp17 & ","
			If Trim(mDtDecisao17) = "" Then
				vSQL = vSQL & "NULL,"
			Else
				vSQL = vSQL & "@" & mDtDecisao17 & ","
			End If
			vSQL = vSQL & "%" & CStr(mIndDeposito17) & ","
			vSQL = vSQL & "$[" & mCodSusp18 & "],"
			vSQL = vSQL & "%" & mIndSusp18 & ","
			If Trim(mDtDecisao18) = "" Then
				vSQL = vSQL & "NULL,"
			Else
				vSQL = vSQL & "@" & mDtDecisao18 & ","
			End If
			vSQL = vSQL & "%" & CStr(mIndDeposito18) & ","
			vSQL = vSQL & "$[" & mCodSusp19 & "],"
			vSQL = vSQL & "%" & mIndSusp19 & ","
			If Trim(mDtDecisao19) = "" Then
				vSQL = vSQL & "NULL,"
			Else
				vSQL = vSQL & "@" & mDtDecisao19 & ","
			End If
			vSQL = vSQL & "%" & CStr(mIndDeposito19) & ","
			vSQL = vSQL & "$[" & mCodSusp20 & "],"
			vSQL = vSQL & "%" & mIndSusp20 & ","
			If Trim(mDtDecisao20) = "" Then
				vSQL = vSQL & "NULL,"
			Else
				vSQL = vSQL & "@" & mDtDecisao20 & ","
			End If
			vSQL = vSQL & "%" & CStr(mIndDeposito20) & ","
			' ChaveAlteracao is the last value and has no trailing comma; the closing parenthesis
			' matches the one opened at " VALUES (".
			vSQL = vSQL & "$[" & mChaveAlteracao & "])"

		Else

			' The SET list leaves out DataGeracao, HoraGeracao, CodEmpresa, NroFilial,
			' IdentProcesso and idChvProcesso, which locate the row in the WHERE clause. Every
			' other column from the INSERT is rewritten from the current fields.
			vSQL = "UPDATE ESO_S1070_TAB_PROCESSO SET "
			' Operacao is both assigned here and tested in the WHERE clause with the same
			' mOperacao, so the value written is the value already stored.
			vSQL = vSQL & "Operacao =$[" & mOperacao & "],"
			vSQL = vSQL & "IndExportacao =$[" & mIndExportacao & "],"
			vSQL = vSQL & "Exportado =$[" & mExportado & "],"
			vSQL = vSQL & "Evento =$[" & mEvento & "],"
			vSQL = vSQL & "versao =$[" & mversao & "],"
			vSQL = vSQL & "idEvento =$[" & midEvento & "],"
			vSQL = vSQL & "tpAmb = %" & CStr(mtpAmb) & ","
			vSQL = vSQL & "procEmi = %" & CStr(mprocEmi) & ","
			vSQL = vSQL & "verProc =$[" & mverProc & "],"
			vSQL = vSQL & "tpInscricao = %" & CStr(mtpInscricao) & ","
			vSQL = vSQL & "nrInscricao =$[" & mnrInscricao & "],"
			vSQL = vSQL & "nroRecibo =$[" & mnroRecibo & "],"
			vSQL = vSQL & "dtIniValidade = $[" & mdtIniValidade & "],"
			vSQL = vSQL & "dtFimValidade = $[" & mdtFimValidade & "],"
			vSQL = vSQL & "tpProcesso =$[" & mtpProcesso & "],"
			vSQL = vSQL & "nrProcesso =$[" & mnrProcesso & "],"
			vSQL = vSQL & "indSusp = %" & mindSusp & ","
			' In the UPDATE branch a decision date is tested with IsDate6 instead of a blank test,
			' so any value that fails IsDate6, blank or not, is written as NULL.
			If Not IsDate6(mdtDecisao) Then
				vSQL = vSQL & "dtDecisao = NULL,"
			Else
				vSQL = vSQL & "dtDecisao = @" & mdtDecisao & ","
			End If
			vSQL = vSQL & "indDeposito = %" & CStr(mindDeposito) & ","
			vSQL = vSQL & "ufVara =$[" & mufVara & "],"
			vSQL = vSQL & "codMunicipio =$[" & mcodMunicipio & "],"
			vSQL = vSQL & "idVara =$[" & midVara & "],"
			vSQL = vSQL & "indAuditoria = %" & CStr(mindAuditoria) & ","
			' observacao is set here after indAuditoria, while nroRecibo was moved up beside
			' nrInscricao. The SET list is a name = value list, so this order does not have to
			' match the INSERT.
			vSQL = vSQL & "observacao = $[" & mObservacao & "],"
			vSQL = vSQL & "dtIniNovaValidadeAlt = $[" & mdtIniNovaValidadeAlt & "],"
			vSQL = vSQL & "dtFimNovaValidadeAlt = $[" & mdtFimNovaValidadeAlt & "],"
			vSQL = vSQL & "indMatProc = %" & CStr(mindMatProc) & ","
			vSQL = vSQL & "codSusp =$[" & mcodSusp & "],"
			' The 20 repeating groups follow the same four-column pattern as in the INSERT, each
			' decision date tested with IsDate6 in the same way as dtDecisao.
			vSQL = vSQL & "codSusp1 =$[" & mCodSusp1 & "],"
			vSQL = vSQL & "indSusp1 = %" & mIndSusp1 & ","
			If Not IsDate6(mDtDecisao1) Then
				vSQL = vSQL & "dtDecisao1 = NULL,"
			Else
				vSQL = vSQL & "dtDecisao1 = @" & mDtDecisao1 & ","
			End If
			vSQL = vSQL & "indDeposito1 = %" & CStr(mIndDeposito1) & ","
			vSQL = vSQL & "codSusp2 =$[" & mCodSusp2 & "],"
			vSQL = vSQL & "indSusp2 = %" & mIndSusp2 & ","
			If Not IsDate6(mDtDecisao2) Then
				vSQL = vSQL & "dtDecisao2 = NULL,"
			Else
				vSQL = vSQL & "dtDecisao2 = @" & mDtDecisao2 & ","
			End If
			vSQL = vSQL & "indDeposito2 = %" & CStr(mIndDeposito2) & ","
			vSQL = vSQL & "codSusp3 =$[" & mCodSusp3 & "],"
			vSQL = vSQL & "indSusp3 = %" & mIndSusp3 & ","
			If Not IsDate6(mDtDecisao3) Then
				vSQL = vSQL & "dtDecisao3 = NULL,"
			Else
				vSQL = vSQL & "dtDecisao3 = @" & mDtDecisao3 & ","
			End If
			vSQL = vSQL & "indDeposito3 = %" & CStr(mIndDeposito3) & ","
			vSQL = vSQL & "codSusp4 =$[" & mCodSusp4 & "],"
			vSQL = vSQL & "indSusp4 = %" & mIndSusp4 & ","
			If Not IsDate6(mDtDecisao4) Then
				vSQL = vSQL & "dtDecisao4 = NULL,"
			Else
				vSQL = vSQL & "dtDecisao4 = @" & mDtDecisao4 & ","
			End If
			vSQL = vSQL & "indDeposito4 = %" & CStr(mIndDeposito4) & ","
			vSQL = vSQL & "codSusp5 =$[" & mCodSusp5 & "],"
			vSQL = vSQL & "indSusp5 = %" & mIndSusp5 & ","
			If Not IsDate6(mDtDecisao5) Then
				vSQL = vSQL & "dtDecisao5 = NULL,"
			Else
				vSQL = vSQL & "dtDecisao5 = @" & mDtDecisao5 & ","
			End If
			vSQL = vSQL & "indDeposito5 = %" & CStr(mIndDeposito5) & ","
			vSQL = vSQL & "codSusp6 =$[" & mCodSusp6 & "],"
			vSQL = vSQL & "indSusp6 = %" & mIndSusp6 & ","
			If Not IsDate6(mDtDecisao6) Then
				vSQL = vSQL & "dtDecisao6 = NULL,"
			Else
				vSQL = vSQL & "dtDecisao6 = @" & mDtDecisao6 & ","
			End If
			vSQL = vSQL & "indDeposito6 = %" & CStr(mIndDeposito6) & ","
			vSQL = vSQL & "codSusp7 =$[" & mCodSusp7 & "],"
			vSQL = vSQL & "indSusp7 = %" & mIndSusp7 & ","
			If Not IsDate6(mDtDecisao7) Then
				vSQL = vSQL & "dtDecisao7 = NULL,"
			Else
				vSQL = vSQL & "dtDecisao7 = @" & mDtDecisao7 & ","
			End If
			vSQL = vSQL & "indDeposito7 = %" & CStr(mIndDeposito7) & ","
			vSQL = vSQL & "codSusp8 =$[" & mCodSusp8 & "],"
			vSQL = vSQL & "indSusp8 = %" & mIndSusp8 & ","
			If Not IsDate6(mDtDecisao8) Then
				vSQL = vSQL & "dtDecisao8 = NULL,"
			Else
				vSQL = vSQL & "dtDecisao8 = @" & mDtDecisao8 & ","
			End If
			vSQL = vSQL & "indDeposito8 = %" & CStr(mIndDeposito8) & ","
			vSQL = vSQL & "codSusp9 =$[" & mCodSusp9 & "],"
			vSQL = vSQL & "indSusp9 = %" & mIndSusp9 & ","
			If Not IsDate6(mDtDecisao9) Then
				vSQL = vSQL & "dtDecisao9 = NULL,"
			Else
				vSQL = vSQL & "dtDecisao9 = @" & mDtDecisao9 & ","
			End If
			vSQL = vSQL & "indDeposito9 = %" & CStr(mIndDeposito9) & ","
			vSQL = vSQL & "codSusp10 =$[" & mCodSusp10 & "],"
			vSQL = vSQL & "indSusp10 = %" & mIndSusp10 & ","
			If Not IsDate6(mDtDecisao10) Then
				vSQL = vSQL & "dtDecisao10 = NULL,"
			Else
				vSQL = vSQL & "dtDecisao10 = @" & mDtDecisao10 & ","
			End If
			vSQL = vSQL & "indDeposito10 = %" & CStr(mIndDeposito10) & ","
			vSQL = vSQL & "codSusp11 =$[" & mCodSusp11 & "],"
			vSQL = vSQL & "indSusp11 = %" & mIndSusp11 & ","
			If Not IsDate6(mDtDecisao11) Then
				vSQL = vSQL & "dtDecisao11 = NULL,"
			Else
				vSQL = vSQL & "dtDecisao11 = @" & mDtDecisao11 & ","
			End If
			vSQL = vSQL & "indDeposito11 = %" & CStr(mIndDeposito11) & ","
			vSQL = vSQL & "codSusp12 =$[" & mCodSusp12 & "],"
			vSQL = vSQL & "indSusp12 = %" & mIndSusp12 & ","
			If Not IsDate6(mDtDecisao12) Then
				vSQL = vSQL & "dtDecisao12 = NULL,"
			Else
				vSQL = vSQL & "dtDecisao12 = @" & mDtDecisao12 & ","
			End If
			vSQL = vSQL & "indDeposito12 = %" & CStr(mIndDeposito12) & ","
			vSQL = vSQL & "codSusp13 =$[" & mCodSusp13 & "],"
			vSQL = vSQL & "indSusp13 = %" & mIndSusp13 & ","
			If Not IsDate6(mDtDecisao13) Then
				vSQL = vSQL & "dtDecisao13 = NULL,"
			Else
				vSQL = vSQL & "dtDecisao13 = @" & mDtDecisao13 & ","
			End If
			vSQL = vSQL & "indDeposito13 = %" & CStr(mIndDeposito13) & ","
			vSQL = vSQL & "codSusp14 =$[" & mCodSusp14 & "],"
			vSQL = vSQL & "indSusp14 = %" & mIndSusp14 & ","
			If Not IsDate6(mDtDecisao14) Then
				vSQL = vSQL & "dtDecisao14 = NULL,"
			Else
				vSQL = vSQL & "dtDecisao14 = @" & mDtDecisao14 & ","
			End If
			vSQL = vSQL & "indDeposito14 = %" & CStr(mIndDeposito14) & ","
			vSQL = vSQL & "codSusp15 =$[" & mCodSusp15 & "],"
			vSQL = vSQL & "indSusp15 = %" & mIndSusp15 & ","
			If Not IsDate6(mDtDecisao15) Then
				vSQL = vSQL & "dtDecisao15 = NULL,"
			Else
				vSQL = vSQL & "dtDecisao15 = @" & mDtDecisao15 & ","
			End If
			vSQL = vSQL & "indDeposito15 = %" & CStr(mIndDeposito15) & ","
			vSQL = vSQL & "codSusp16 =$[" & mCodSusp16 & "],"
			vSQL = vSQL & "indSusp16 = %" & mIndSusp16 & ","
			If Not IsDate6(mDtDecisao16) Then
				vSQL = vSQL & "dtDecisao16 = NULL,"
			Else
				vSQL = vSQL & "dtDecisao16 = @" & mDtDecisao16 & ","
			End If
			vSQL = vSQL & "indDeposito16 = %" & CStr(mIndDeposito16) & ","
			vSQL = vSQL & "codSusp17 =$[" & mCodSusp17 & "],"
			vSQL = vSQL & "indSusp17 = %" & mIndSusp17 & ","
			If Not IsDate6(mDtDecisao17) Then
				vSQL = vSQL & "dtDecisao17 = NULL,"
			Else
				vSQL = vSQL & "dtDecisao17 = @" & mDtDecisao17 & ","
			End If
			vSQL = vSQL & "indDeposito17 = %" & CStr(mIndDeposito17) & ","
			vSQL = vSQL & "codSusp18 =$[" & mCodSusp18 & "],"
			vSQL = vSQL & "indSusp18 = %" & mIndSusp18 & ","
			If Not IsDate6(mDtDecisao18) Then
				vSQL = vSQL & "dtDecisao18 = NULL,"
			Else
				vSQL = vSQL & "dtDecisao18 = @" & mDtDecisao18 & ","
			End If
			vSQL = vSQL & "indDeposito18 = %" & CStr(mIndDeposito18) & ","
			vSQL = vSQL & "codSusp19 =$[" & mCodSusp19 & "],"
			vSQL = vSQL & "indSusp19 = %" & mIndSusp19 & ","
			If Not IsDate6(mDtDecisao19) Then
				vSQL = vSQL & "dtDecisao19 = NULL,"
			Else
				vSQL = vSQL & "dtDecisao19 = @" & mDtDecisao19 & ","
			End If
			vSQL = vSQL & "indDeposito19 = %" & CStr(mIndDeposito19) & ","
			vSQL = vSQL & "codSusp20 =$[" & mCodSusp20 & "],"
			vSQL = vSQL & "indSusp20 = %" & mIndSusp20 & ","
			If Not IsDate6(mDtDecisao20) Then
				vSQL = vSQL & "dtDecisao20 = NULL,"
			Else
				vSQL = vSQL & "dtDecisao20 = @" & mDtDecisao20 & ","
			End If
			vSQL = vSQL & "indDeposito20 = %" & CStr(mIndDeposito20) & ","
			' This is the last SET item and has no trailing comma, so the WHERE text that follows
			' attaches directly after it.
			vSQL = vSQL & "ChaveAlteracao =$[" & mChaveAlteracao & "]"
			' The row is located by the first seven columns of the INSERT list, as in BuscaChave. None
			' of them may be added to the SET list above, or the key of the row would change.
			vSQL = vSQL & " WHERE "
			' As informações abaixo contidas no bloco identificado por [WHERE], não irão ser
			' alteradas.
			vSQL = vSQL & " DataGeracao = @" & mDataGeracao
			' DataGeracao above has no blank test, so an empty mDataGeracao leaves only the @
			' marker with nothing after it in the WHERE clause. The clauses that follow use the
			' same markers as the INSERT, so they match the stored values exactly.
			vSQL = vSQL & " AND HoraGeracao =$[" & mHoraGeracao & "]"
			vSQL = vSQL & " AND CodEmpresa =$[" & mCodEmpresa & "]"
			vSQL = vSQL & " AND NroFilial = %" & CStr(mNroFilial)
			vSQL = vSQL & " AND IdentProcesso =$[" & mIdentProcesso & "]"
			vSQL = vSQL & " AND idChvProcesso =$[" & midChvProcesso & "]"
			vSQL = vSQL & " AND Operacao =$[" & mOperacao & "]"

		End If

		' The translation must succeed before anything runs. If it fails, its message and the
		' generated SQL are shown and mRetorno becomes 2.
		With oSQL
			
			If Not .CR_Traduz(vSQL, False) Then
				oErr.CR_ExibeErros(1019, .CR_MsgErro & vbNewLine & .CR_SQLGerado, 16, "Método: Salva", 0)
				mRetorno = 2
				Exit Sub
			End If
			
			' The translated SQL in CR_SQLGerado is what reaches the connection, not the marked-up
			' text in vSQL.
			mCnx.Execute(.CR_SQLGerado)
		End With
		
		' mRetorno is set to 0 only after Execute returns without raising an error, so success
		' means the statement ran.
		mRetorno = 0
		
' The shared exit point, used by the normal path and by the handler's Resume L2 so the pending
' error is cleared before the method leaves.
L2:
		Exit Sub

L3: 
		' The error is shown with its number and description. A return of 4 resumes at L1, which
		' rebuilds the same statement from the current fields and runs it again with the earlier
		' mode choice; no attempt count is kept, so repeated failures can loop for as long as 4
		' keeps coming back.
		If oErr.CR_ExibeErros(Err.Number, Err.Description, 16, "Método: Salva", 0) = 4 Then
			Resume L1
		End If

		' Any other answer records failure and resumes at L2, so the method leaves through its
		' normal exit with the error cleared.
		mRetorno = 2
		Resume L2
	End Sub
End Class
