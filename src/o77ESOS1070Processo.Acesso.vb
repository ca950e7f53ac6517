' Deletes, reads and steps through rows of ESO_S1070_TAB_PROCESSO over the ADO connection held in
' mCnx. Each query is built as text with ? placeholders and passed to CR77Lib.oSQL.CR_Traduz. The
' SQL it produces is wrapped by fNovoComando, and positional parameters are then appended in
' placeholder order. Rows land in mDset and are copied into the fields by sMoveDados, and
' LeProximo advances the recordset that MontaSetID leaves open. Outcomes go to mRetorno: 1 means
' no row, 2 means error, and Exclui sets 0 on success.
Option Strict Off
Option Explicit On

Partial Friend Class o77ESOS1070Processo
	Implements IDisposable

	''' <summary>
	''' Builds a plain-text command bound to mCnx, so the connection must already be assigned before
	''' any query method runs.
	''' </summary>
	Private Function fNovoComando(ByVal pSql As String) As ADODB.Command
		Dim oCmd As New ADODB.Command
		oCmd.ActiveConnection = mCnx
		oCmd.CommandText = pSql
		oCmd.CommandType = ADODB.CommandTypeEnum.adCmdText
		Return oCmd
	End Function
	''' <summary>
	''' Nothing becomes an empty string, and the size is forced to at least 1 because ADO rejects a
	''' zero size for adVarChar; for example "" gets size 1 and "ABC" gets size 3.
	''' </summary>
	Private Sub sParamTexto(ByVal pCmd As ADODB.Command, ByVal pValor As String)
		Dim tmpValor As String = If(pValor, "")
		pCmd.Parameters.Append(pCmd.CreateParameter("", ADODB.DataTypeEnum.adVarChar, ADODB.ParameterDirectionEnum.adParamInput, Math.Max(Len(tmpValor), 1), tmpValor))
	End Sub
	Private Sub sParamData(ByVal pCmd As ADODB.Command, ByVal pValor As Object)
		' CDate converts the value here, so a value that cannot be converted raises an error,
		' which the calling method's handler reports.
		pCmd.Parameters.Append(pCmd.CreateParameter("", ADODB.DataTypeEnum.adDate, ADODB.ParameterDirectionEnum.adParamInput, 0, CDate(pValor)))
	End Sub
	Private Sub sParamShort(ByVal pCmd As ADODB.Command, ByVal pValor As Short)
		pCmd.Parameters.Append(pCmd.CreateParameter("", ADODB.DataTypeEnum.adSmallInt, ADODB.ParameterDirectionEnum.adParamInput, 0, pValor))
	End Sub
	Public Sub Exclui()
		
		Dim TmpSql As String
		Dim oSql As CRSql80.CRSql
		Dim oCmd As ADODB.Command
		
		On Error GoTo Err_Renamed
		
		TmpSql = "DELETE FROM ESO_S1070_TAB_PROCESSO"
		TmpSql = TmpSql & " WHERE "
		TmpSql = TmpSql & " DataGeracao = ?"
		TmpSql = TmpSql & " AND HoraGeracao = ?"
		TmpSql = TmpSql & " AND CodEmpresa = ?"
		'Monta o SQL para excluir apenas os nao exportados
		TmpSql = TmpSql & " AND (Exportado Is Null OR (Exportado <> $[S] AND Exportado <> $[E]))"
		
		' With mNroFilial at 0 only date, hour and company filter the delete, so every unexported
		' row for that batch is removed; a nonzero branch narrows it to one process row.
		If mNroFilial <> 0 Then
			TmpSql = TmpSql & " AND NroFilial = ?"
			TmpSql = TmpSql & " AND IdentProcesso = ?"
			TmpSql = TmpSql & " AND idChvProcesso = ?"
			TmpSql = TmpSql & " AND Operacao = ?"
		End If
		
		oSql = CR77Lib.oSQL
		' When translation fails, the message plus the generated SQL is shown and mRetorno becomes
		' 2 without touching the database.
		If oSql.CR_Traduz(TmpSql, False) Then 
			oCmd = fNovoComando(oSql.CR_SQLGerado)
			' Parameters are positional, so this append order must match the placeholder order
			' above, including the conditional block.
			Call sParamData(oCmd, mDataGeracao)
			Call sParamTexto(oCmd, mHoraGeracao)
			Call sParamTexto(oCmd, mCodEmpresa)
			If mNroFilial <> 0 Then
				Call sParamShort(oCmd, mNroFilial)
				Call sParamTexto(oCmd, mIdentProcesso)
				Call sParamTexto(oCmd, midChvProcesso)
				Call sParamTexto(oCmd, mOperacao)
			End If
			oCmd.Execute()
			oCmd = Nothing
		Else 
			Call CR77Lib.oErr.CR_ExibeErros(1019, oSql.CR_MsgErro & vbNewLine & oSql.CR_SQLGerado, 16, "Método: Exclui", 0)
			mRetorno = 2
			Exit Sub 
		End If
		oSql = Nothing
		
		mRetorno = 0
		Exit Sub 
		
		
Err_Renamed: 
		Call CR77Lib.oErr.CR_ExibeErros(Err.Number, Err.Description, 16, "Método: Exclui", 0)
		mRetorno = 2
		
	End Sub
	''' <summary>
	''' Errors are swallowed; mRetorno becomes 1 when there is no recordset or MoveNext hits EOF,
	''' and is left unchanged when a row is loaded.
	''' </summary>
	Public Sub LeProximo()
		
		On Error Resume Next
		If mDset Is Nothing Then 
			mRetorno = 1
		Else 
			mDset.MoveNext()
			If mDset.EOF Then 
				mRetorno = 1
			Else 
				Call sMoveDados()
			End If
		End If
	End Sub
	Private Sub Class_Initialize_VB6()
		
		
	End Sub
	Private Sub Class_Terminate_VB6()
		
		On Error Resume Next
		mDset = Nothing
		mCnx = Nothing
	End Sub
	''' <summary>
	''' Looks up one row by the Hm* key values and loads it through sMoveDados, then always releases
	''' mDset, so LeProximo afterwards reports 1.
	''' </summary>
	Public Function BuscaRegHistorico() As Boolean
		
		Dim tmpSQL As String
		Dim oSql As CRSql80.CRSql
		Dim oCmd As ADODB.Command
		On Error GoTo Err_Renamed
		tmpSQL = ""
		' Reports code 1002 when no connection is set and code 1020 when mTipoBanco is still -1,
		' leaving before any SQL is built.
		If mCnx Is Nothing Then 
			Call CR77Lib.oErr.CR_ExibeErros(1002, "", 16, "Método: BuscaRegHistorico", 1)
			Exit Function 
		End If
		If mTipoBanco = -1 Then 
			Call CR77Lib.oErr.CR_ExibeErros(1020, "", 16, "Método: BuscaRegHistorico", 1)
			Exit Function 
		End If
		
		tmpSQL = "SELECT * FROM ESO_S1070_TAB_PROCESSO"
		tmpSQL = tmpSQL & " WHERE "
		tmpSQL = tmpSQL & " DataGeracao = ?"
		tmpSQL = tmpSQL & " AND HoraGeracao = ?"
		tmpSQL = tmpSQL & " AND CodEmpresa = ?"
		tmpSQL = tmpSQL & " AND NroFilial = ?"
		tmpSQL = tmpSQL & " AND Operacao = ?"
		tmpSQL = tmpSQL & " AND IdentProcesso = ?"
		
		oSql = CR77Lib.oSQL
		If oSql.CR_Traduz(tmpSQL, False) Then 
			oCmd = fNovoComando(oSql.CR_SQLGerado)
			Call sParamData(oCmd, HmDataGeracao)
			Call sParamTexto(oCmd, HmHoraGeracao)
			Call sParamTexto(oCmd, HmCodEmpresa)
			Call sParamShort(oCmd, HmNroFilial)
			Call sParamTexto(oCmd, HmOperacao)
			Call sParamTexto(oCmd, HmIdentProcesso)
			mDset = oCmd.Execute()
			oCmd = Nothing
		Else 
			Call CR77Lib.oErr.CR_ExibeErros(1019, oSql.CR_MsgErro & vbNewLine & oSql.CR_SQLGerado, 16, "Método: BuscaRegHistorico", 0)
			GoTo SaiDaFuncao
		End If
		oSql = Nothing
		
		If Not mDset.EOF Then 
			Call sMoveDados()
		End If
		
' Reached on success, on translation failure and, through Resume, after a runtime error, so mDset
' is cleared on every path.
SaiDaFuncao: 
		
		mDset = Nothing
	Exit Function
	
Err_Renamed: 
		Call CR77Lib.oErr.CR_ExibeErros(Err.Number, Err.Description, 16, "Método: BuscaRegHistorico", 0)
		Resume SaiDaFuncao
	End Function
	''' <summary>
	''' Selects rows by midEvento and leaves mDset open so that LeProximo can continue from the
	''' first row.
	''' </summary>
	Public Sub MontaSetID()
		
		On Error GoTo Err_Renamed
		
		Dim TmpSql As String
		Dim oSql As CRSql80.CRSql
		Dim oCmd As ADODB.Command
		
		TmpSql = ""
		
		If Not mCnx Is Nothing Then 
		Else 
			Call CR77Lib.oErr.CR_ExibeErros(1002, "", 16, "Método: MontaSet", 1)
			mRetorno = 2
			Exit Sub 
		End If
		
		If mTipoBanco <> -1 Then 
		Else 
			Call CR77Lib.oErr.CR_ExibeErros(1020, "", 16, "Método: MontaSet", 1)
			mRetorno = 2
			Exit Sub 
		End If
		
		mDset = Nothing
		mDset = New ADODB.Recordset
		
		TmpSql = "SELECT * FROM ESO_S1070_TAB_PROCESSO"
		TmpSql = TmpSql & " WHERE Idevento = ?"
		TmpSql = TmpSql & " Order By Idevento ASC"
		
		oSql = CR77Lib.oSQL
		If oSql.CR_Traduz(TmpSql, False) Then 
			oCmd = fNovoComando(oSql.CR_SQLGerado)
			Call sParamTexto(oCmd, midEvento)
			mDset = oCmd.Execute()
			oCmd = Nothing
		Else 
			Call CR77Lib.oErr.CR_ExibeErros(1019, oSql.CR_MsgErro & vbNewLine & oSql.CR_SQLGerado, 16, "Método: MontaSet", 0)
			mRetorno = 2
			Exit Sub 
		End If
		oSql = Nothing
		
		' An empty result sets mChaveExiste True and mRetorno 1; a hit sets mChaveExiste False and
		' mBuscaChave True and loads the first row.
		If mDset.EOF Then 
			mChaveExiste = True
			mRetorno = 1
			Exit Sub 
		Else 
			mChaveExiste = False
			mBuscaChave = True
			Call sMoveDados()
		End If
		Exit Sub 
		
Err_Renamed: 
		Call CR77Lib.oErr.CR_ExibeErros(Err.Number, Err.Description, 16, "Método: MontaSet", 0)
		mRetorno = 2
		
		
	End Sub
	''' <summary>
	''' Resets every key and payload field, both the m* set and the Hm* set used by
	''' BuscaRegHistorico, to empty strings. mTipoBanco is set to -1, which the query methods reject
	''' until it is assigned.
	''' </summary>
	Public Sub New()
		MyBase.New()
		mChaveExiste = False
		mBuscaChave = False
		mCnx = Nothing
		mDset = Nothing
		mTipoBanco = -1
		mHoraGeracao = ""
		mCodEmpresa = ""
		mIdentProcesso = ""
		midChvProcesso = ""
		mOperacao = ""
		mIndExportacao = ""
		mExportado = ""
		mEvento = ""
		mversao = ""
		midEvento = ""
		mverProc = ""
		mnrInscricao = ""
		mtpProcesso = ""
		mnrProcesso = ""
		mindSusp = ""
		mufVara = ""
		mcodMunicipio = ""
		midVara = ""
		mChaveAlteracao = ""
		mnroRecibo = ""
		mcodSusp = ""
		mObservacao = ""
		HmdtIniValidade = ""
		HmdtFimValidade = ""
		HmtpProcesso = ""
		HmnrProcesso = ""
		HMindSusp = ""
		HmdtDecisao = ""
		HmufVara = ""
		HmcodMunicipio = ""
		HmidVara = ""
		HmDataGeracao = ""
		HmHoraGeracao = ""
		HmCodEmpresa = ""
		HmOperacao = ""
		HmIdentProcesso = ""
		HmidChvProcesso = ""
		HmcodSusp = ""
		Hmobservacao = ""
		mCodSusp1 = ""
		mIndSusp1 = ""
		mCodSusp2 = ""
		mIndSusp2 = ""
		mCodSusp3 = ""
		mIndSusp3 = ""
		mCodSusp4 = ""
		mIndSusp4 = ""
		mCodSusp5 = ""
		mIndSusp5 = ""
		mCodSusp6 = ""
		mIndSusp6 = ""
		mCodSusp7 = ""
		mIndSusp7 = ""
		mCodSusp8 = ""
		mIndSusp8 = ""
		mCodSusp9 = ""
		mIndSusp9 = ""
		mCodSusp10 = ""
		mIndSusp10 = ""
		mCodSusp11 = ""
		mIndSusp11 = ""
		mCodSusp12 = ""
		mIndSusp12 = ""
		mCodSusp13 = ""
		mIndSusp13 = ""
		mCodSusp14 = ""
		mIndSusp14 = ""
		mCodSusp15 = ""
		mIndSusp15 = ""
		mCodSusp16 = ""
		mIndSusp16 = ""
		mCodSusp17 = ""
		mIndSusp17 = ""
		mCodSusp18 = ""
		mIndSusp18 = ""
		mCodSusp19 = ""
		mIndSusp19 = ""
		mCodSusp20 = ""
		mIndSusp20 = ""
		HmCodSusp1 = ""
		HmIndSusp1 = ""
		HmCodSusp2 = ""
		HmIndSusp2 = ""
		HmCodSusp3 = ""
		HmIndSusp3 = ""
		HmCodSusp4 = ""
		HmIndSusp4 = ""
		HmCodSusp5 = ""
		HmIndSusp5 = ""
		HmCodSusp6 = ""
		HmIndSusp6 = ""
		HmCodSusp7 = ""
		HmIndSusp7 = ""
		HmCodSusp8 = ""
		HmIndSusp8 = ""
		HmCodSusp9 = ""
		HmIndSusp9 = ""
		HmCodSusp10 = ""
		HmIndSusp10 = ""
		HmCodSusp11 = ""
		HmIndSusp11 = ""
		HmCodSusp12 = ""
		HmIndSusp12 = ""
		HmCodSusp13 = ""
		HmIndSusp13 = ""
		HmCodSusp14 = ""
		HmIndSusp14 = ""
		HmCodSusp15 = ""
		HmIndSusp15 = ""
		HmCodSusp16 = ""
		HmIndSusp16 = ""
		HmCodSusp17 = ""
		HmIndSusp17 = ""
		HmCodSusp18 = ""
		HmIndSusp18 = ""
		HmCodSusp19 = ""
		HmIndSusp19 = ""
		HmCodSusp20 = ""
		HmIndSusp20 = ""
		Class_Initialize_VB6()
	End Sub
	''' <summary>
	''' Passes False, yet Class_Terminate_VB6 runs whatever the flag is, dropping the references
	''' held in mDset and mCnx.
	''' </summary>
	Public Sub Dispose() Implements IDisposable.Dispose
		Dispose(False)
		GC.SuppressFinalize(Me)
	End Sub
	Protected Overridable Sub Dispose(ByVal disposing As Boolean)
		Class_Terminate_VB6()
	End Sub
End Class
