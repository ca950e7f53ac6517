' Reads and writes rows of the ESO_REG_PRELIMINAR table through a shared ADODB connection and
' exposes one row at a time as properties. MontaSet or MontaSetCpfNascim opens a recordset and
' loads its first row through sMoveDados, and LeProximo steps forward and reloads. Saving is
' two-step: BuscaChave records whether Codigo already exists, and Salva then picks INSERT or
' UPDATE from that result and its pModo argument. Each SQL text is passed through oSQL.CR_Traduz
' and the generated text is run on BDConexao. BDConexao and BDClasse must be set first, and
' callers read the outcome from Retorno: 0 success, 1 no (more) rows, 2 error.
Option Strict Off
Option Explicit On

Imports ADODB
Imports VBLibrary

Friend Class o77EsoRegPreliminar
	Implements IDisposable


	'Class:      77EsoRegPreliminar
	Const ctObj As String = "o77EsoRegPreliminar"

	'Variáveis de controle
	Private mChaveExiste As Boolean = False
	''' <summary>
	''' True only after a BuscaChave call that reached the query and finished. Salva refuses to run
	''' while it is False. Both flags keep their values until the next BuscaChave call, including
	''' across Salva calls.
	''' </summary>
	Private mBuscaChave As Boolean = False


	'ADO
	Private mCnx As ADODB.Connection = Nothing
	''' <summary>
	''' Recordset filled by MontaSet or MontaSetCpfNascim and walked by LeProximo; sMoveDados copies
	''' its current row into the fields below.
	''' </summary>
	Private mDset As ADODB.Recordset = Nothing

	'Variável para armazenar o status da chamada de método
	Private mRetorno As Short
	Private mTotalSet As Boolean

	'Ordem do Set
	Private mOrdemSet As Short

	'Tipo de banco de dados
	Private mTipoBanco As Short = -1

	Private mCodigo As Integer

	Private mCodEmpresa As String = ""

	Private mNroFilial As Short

	Private mNomeExtenso As String = ""

	Private mNroCPF As String = ""

	''' <summary>
	''' Holds whatever sMoveDados read from the column, or "" when the column is NULL, so it is
	''' typed as Object rather than Date.
	''' </summary>
	Private mDtNascimento As Object

	Private mdtAdmissao As String = ""

	Private mGerado As Short

	Private mDesabilitado As Short

	Private mAdmitido As Short

	Public Property codCateg() As String
		Get
			codCateg = mcodCateg
		End Get
		Set(ByVal Value As String)
			mcodCateg = Value
		End Set
	End Property
	Private mcodCateg As String


	Public Property CBOCargo() As String
		Get
			CBOCargo = mCBOCargo
		End Get
		Set(ByVal Value As String)
			mCBOCargo = Value
		End Set
	End Property
	Private mCBOCargo As String


	Public Property codCargo() As String
		Get
			codCargo = mcodCargo
		End Get
		Set(ByVal Value As String)
			mcodCargo = Value
		End Set
	End Property
	Private mcodCargo As String


	Public Property natAtividade() As Short
		Get
			natAtividade = mnatAtividade
		End Get
		Set(ByVal Value As Short)
			mnatAtividade = Value
		End Set
	End Property
	Private mnatAtividade As Short

	Public Property VlrSalFixo() As Double
		Get
			VlrSalFixo = mVlrSalFixo
		End Get
		Set(ByVal Value As Double)
			mVlrSalFixo = Value
		End Set
	End Property
	Private mVlrSalFixo As Double


	Public Property dtTermino() As String
		Get
			dtTermino = mdtTermino
		End Get
		Set(ByVal Value As String)
			mdtTermino = Value
		End Set
	End Property
	Private mdtTermino As String


	Public Property matriculaESocial() As String
		Get
			matriculaESocial = mmatriculaESocial
		End Get
		Set(ByVal Value As String)
			mmatriculaESocial = Value
		End Set
	End Property
	Private mmatriculaESocial As String


	Public Property unidSalFixo() As Short
		Get
			unidSalFixo = munidSalFixo
		End Get
		Set(ByVal Value As Short)
			munidSalFixo = Value
		End Set
	End Property
	Private munidSalFixo As Short

	Public Property tpContrato() As Short
		Get
			tpContrato = mtpContrato
		End Get
		Set(ByVal Value As Short)
			mtpContrato = Value
		End Set
	End Property
	Private mtpContrato As Short

	Public Property Codigo() As Integer
		Get
			Codigo = mCodigo
		End Get
		Set(ByVal Value As Integer)
			mCodigo = Value
		End Set
	End Property


	Public Property CodEmpresa() As String
		Get
			CodEmpresa = mCodEmpresa
		End Get
		Set(ByVal Value As String)
			mCodEmpresa = Value
		End Set
	End Property


	Public Property NroFilial() As Short
		Get
			NroFilial = mNroFilial
		End Get
		Set(ByVal Value As Short)
			mNroFilial = Value
		End Set
	End Property


	Public Property NomeExtenso() As String
		Get
			NomeExtenso = mNomeExtenso
		End Get
		Set(ByVal Value As String)
			mNomeExtenso = Value
		End Set
	End Property


	Public Property NroCPF() As String
		Get
			NroCPF = mNroCPF
		End Get
		Set(ByVal Value As String)
			mNroCPF = Value
		End Set
	End Property


	Public Property DtNascimento() As Object
		Get
			DtNascimento = mDtNascimento
		End Get
		Set(ByVal Value As Object)
			mDtNascimento = Value
		End Set
	End Property

	Public Property DtAdmissao() As String
		Get
			DtAdmissao = mdtAdmissao
		End Get
		Set(ByVal Value As String)
			mdtAdmissao = Value
		End Set
	End Property


	Public Property Gerado() As Short
		Get
			Gerado = mGerado
		End Get
		Set(ByVal Value As Short)
			mGerado = Value
		End Set
	End Property


	Public Property Desabilitado() As Short
		Get
			Desabilitado = mDesabilitado
		End Get
		Set(ByVal Value As Short)
			mDesabilitado = Value
		End Set
	End Property


	Public Property Admitido() As Short
		Get
			Admitido = mAdmitido
		End Get
		Set(ByVal Value As Short)
			mAdmitido = Value
		End Set
	End Property

	'Propriedade para tratar a conexão ativa
	Public Property BDConexao() As ADODB.Connection
		Get
			BDConexao = mCnx
		End Get
		Set(ByVal Value As ADODB.Connection)
			' The new Connection is discarded by the next assignment, so the object kept is the
			' caller's own connection. Class_Terminate_VB6 only drops this reference to it.
			mCnx = New ADODB.Connection
			mCnx = Value
			mTotalSet = True
		End Set
	End Property

	Public ReadOnly Property Retorno() As Short
		Get
			Retorno = mRetorno
		End Get
	End Property

	'Propriedade "TotalSet" não implementada para evitar montagem excessiva de Set com grande volume de informação
	Public WriteOnly Property TotalSet() As Boolean
		Set(ByVal Value As Boolean)
			mTotalSet = Value
		End Set
	End Property


	Public Property DtInicio() As Object
		Get
			DtInicio = mDtInicio
		End Get
		Set(ByVal Value As Object)
			mDtInicio = Value
		End Set
	End Property
	Private mDtInicio As Object


	Public Property DtFinal() As Object
		Get
			DtFinal = mDtFinal
		End Get
		Set(ByVal Value As Object)
			mDtFinal = Value
		End Set
	End Property
	Private mDtFinal As Object

	Public WriteOnly Property BDClasse() As Short
		Set(ByVal Value As Short)
			mTipoBanco = Value
		End Set
	End Property

	Public WriteOnly Property OrdemSet() As Short
		Set(ByVal Value As Short)
			mOrdemSet = Value
		End Set
	End Property

	''' <summary>
	''' pTotal True selects every row of CodEmpresa whose DtAdmissao lies between DtInicio and
	''' DtFinal, both ends included; any other value selects the single row with Codigo. For
	''' example, pTotal False and Codigo 5 build "SELECT * FROM ESO_REG_PRELIMINAR WHERE Codigo = %5
	''' ORDER BY Codigo" before translation.
	''' </summary>
	Public Sub MontaSet(ByRef pTotal As Object)


		On Error GoTo Erro_MontaSet

		Dim pSQL As String


		pSQL = ""
		If mCnx Is Nothing Then
			Call oErr.CR_ExibeErros(1002, "", 16, "Método: MontaSet", 1)
			mRetorno = 2
			Exit Sub
		End If

		If mTipoBanco = -1 Then
			Call oErr.CR_ExibeErros(1020, "", 16, "Método: MontaSet", 1)
			mRetorno = 2
			Exit Sub
		End If

		' The previous recordset and its position are dropped, so a scan in progress with
		' LeProximo cannot be resumed afterwards.
		mDset = Nothing
		mDset = New ADODB.Recordset

		If pTotal = True Then

			pSQL = "SELECT * FROM ESO_REG_PRELIMINAR"
			pSQL = pSQL & " WHERE "
			pSQL = pSQL & " CodEmpresa = $" & mCodEmpresa
			pSQL = pSQL & " AND DtAdmissao >= @" & mDtInicio
			pSQL = pSQL & " AND DtAdmissao <= @" & mDtFinal
		Else
			pSQL = "SELECT * FROM ESO_REG_PRELIMINAR"
			pSQL = pSQL & " WHERE "
			pSQL = pSQL & " Codigo = %" & mCodigo
		End If

		pSQL = pSQL & " ORDER BY Codigo"

		With oSQL
			If .CR_Traduz(pSQL, False) Then
				' Connection.Execute returns a forward-only, read-only recordset, so LeProximo can
				' only move forward through it.
				mDset = mCnx.Execute(.CR_SQLGerado, , 0)
			Else
				Call oErr.CR_ExibeErros(1019, .CR_MsgErro & vbNewLine & .CR_SQLGerado, 16, "Método: MontaSet", 0)
				mRetorno = 2
				Exit Sub
			End If
		End With

		' With no match, Retorno becomes 1 and the properties keep the values they had before the
		' call.
		If mDset.EOF Then
			mRetorno = 1
		Else
			sMoveDados()
		End If

		Exit Sub

Erro_MontaSet:

		Call oErr.CR_ExibeErros(Err.Number, Err.Description, 16, "Método: MontaSet", 0)
		mRetorno = 2

	End Sub

	''' <summary>
	''' Looks up rows by company, birth date and CPF together. There is no ORDER BY, so when several
	''' rows match, the database decides which one is loaded first.
	''' </summary>
	Public Sub MontaSetCpfNascim(ByRef pTotal As Object)


		On Error GoTo Erro_MontaSet

		Dim pSQL As String


		pSQL = ""
		If mCnx Is Nothing Then
			Call oErr.CR_ExibeErros(1002, "", 16, "Método: MontaSetCpfNascimento", 1)
			mRetorno = 2
			Exit Sub
		End If

		If mTipoBanco = -1 Then
			Call oErr.CR_ExibeErros(1020, "", 16, "Método: MontaSetCpfNascimento", 1)
			mRetorno = 2
			Exit Sub
		End If

		mDset = Nothing
		mDset = New ADODB.Recordset

		pSQL = "SELECT * FROM ESO_REG_PRELIMINAR"
		pSQL = pSQL & " WHERE "
		pSQL = pSQL & " CodEmpresa = $[" & mCodEmpresa & "]"
		pSQL = pSQL & " AND DtNascimento = @" & mDtNascimento
		pSQL = pSQL & " AND NroCPF = $[" & mNroCPF & "]"

		With oSQL
			If .CR_Traduz(pSQL, False) Then
				mDset = mCnx.Execute(.CR_SQLGerado, , 0)
			Else
				Call oErr.CR_ExibeErros(1019, .CR_MsgErro & vbNewLine & .CR_SQLGerado, 16, "Método: MontaSetCpfNascimento", 0)
				mRetorno = 2
				Exit Sub
			End If
		End With

		If mDset.EOF Then
			mRetorno = 1
		Else
			sMoveDados()
		End If

		Exit Sub

Erro_MontaSet:

		Call oErr.CR_ExibeErros(Err.Number, Err.Description, 16, "Método: MontaSetCpfNascimento", 0)
		mRetorno = 2

	End Sub

	''' <summary>
	''' Checks only whether a row with Codigo exists. It uses its own local recordset, so a
	''' recordset opened by MontaSet and its current row are left untouched.
	''' </summary>
	Public Function BuscaChave() As Boolean


		On Error GoTo Erro_BuscaChave

		Dim pSQL As String
		Dim rs As ADODB.Recordset

		mBuscaChave = False
		BuscaChave = False

		pSQL = ""
		If mCnx Is Nothing Then
			Call oErr.CR_ExibeErros(1002, "", 16, "Método: BuscaChave", 1)
			' Returning here leaves mBuscaChave False, so a following Salva stops with error 1024.
			Exit Function
		End If

		If mTipoBanco = -1 Then
			Call oErr.CR_ExibeErros(1020, "", 16, "Método: BuscaChave", 1)
			Exit Function
		End If

		pSQL = "SELECT * FROM ESO_REG_PRELIMINAR"
		pSQL = pSQL & " WHERE "
		pSQL = pSQL & " Codigo = %" & mCodigo

		With oSQL
			If .CR_Traduz(pSQL, False) Then
				rs = mCnx.Execute(.CR_SQLGerado, , 0)
			Else
				Call oErr.CR_ExibeErros(1019, .CR_MsgErro & vbNewLine & .CR_SQLGerado, 16, "Método: BuscaChave", 0)
				' A failed translation also leaves mBuscaChave False.
				GoTo ExitProc
			End If
		End With

		If rs.EOF Then
			mChaveExiste = False
			BuscaChave = False
		Else
			mChaveExiste = True
			BuscaChave = True
		End If

		mBuscaChave = True

ExitProc:
		rs = Nothing
		Exit Function

Erro_BuscaChave:

		Call oErr.CR_ExibeErros(Err.Number, Err.Description, 16, "Método: BuscaChave", 0)
		mBuscaChave = False
		BuscaChave = False
		Resume ExitProc

	End Function

	''' <summary>
	''' Outcome by case: key absent and pModo 1 inserts; key absent and any other pModo raises error
	''' 45; key present and pModo 1 raises error 15; key present and any other pModo updates. For
	''' example, after BuscaChave finds Codigo 7, Salva(1) shows error 15 and sets Retorno to 2.
	''' </summary>
	Public Sub Salva(ByVal pModo As Short)


		'*************************************************************************************
		'
		' Parâmetros: pModo = 1 - Inclusão
		'             pModo = 0 - Alteração
		'
		'*************************************************************************************

		On Error GoTo Erro_Salva

		Dim pSQL As String
		Dim pMODOINTERNO As Short


		pSQL = ""
		If mBuscaChave = False Then
			Call oErr.CR_ExibeErros(1024, "", 16, "Método: Salva", 1)
			mRetorno = 2
			Exit Sub
		End If

		If mChaveExiste = False Then
			If pModo = 1 Then
				pMODOINTERNO = 1
			Else
				Call oErr.CR_ExibeErros(45, "", 16, "Método: Salva", 0)
				mRetorno = 2
				Exit Sub
			End If
		Else
			If pModo = 1 Then
				Call oErr.CR_ExibeErros(15, "", 16, "Método: Salva", 0)
				mRetorno = 2
				Exit Sub
			Else
				pMODOINTERNO = 0
			End If
		End If

Monta_SQL:
		If pMODOINTERNO = 1 Then

			pSQL = "INSERT INTO ESO_REG_PRELIMINAR("
			pSQL = pSQL & "Codigo,"
			pSQL = pSQL & "CodEmpresa,"
			pSQL = pSQL & "NroFilial,"
			pSQL = pSQL & "NomeExtenso,"
			pSQL = pSQL & "NroCPF,"
			pSQL = pSQL & "DtNascimento,"
			pSQL = pSQL & "DtAdmissao,"
			pSQL = pSQL & "Gerado,"
			pSQL = pSQL & "Desabilitado,"
			pSQL = pSQL & "Admitido,"
			pSQL = pSQL & "matriculaESocial,"
			pSQL = pSQL & "codCateg,"
			pSQL = pSQL & "natAtividade,"
			pSQL = pSQL & "codCargo,"
			pSQL = pSQL & "CBOCargo,"
			pSQL = pSQL & "vlrSalFixo,"
			pSQL = pSQL & "unidSalFixo,"
			pSQL = pSQL & "tpContrato,"
			pSQL = pSQL & "dtTermino)"
			pSQL = pSQL & " VALUES ("
			pSQL = pSQL & "%" & mCodigo & ","
			pSQL = pSQL & "$[" & mCodEmpresa & "],"
			pSQL = pSQL & "%" & mNroFilial & ","
			pSQL = pSQL & "$[" & mNomeExtenso & "],"
			pSQL = pSQL & "$[" & mNroCPF & "],"
			' On insert, a date counts as missing when it trims to blank, and an unset Object
			' trims to "". On update, any value that IsDate6 rejects is written as NULL instead.
			If Trim(mDtNascimento) = "" Then
				pSQL = pSQL & "NULL,"
			Else
				pSQL = pSQL & "@" & mDtNascimento & ","
			End If
			If Trim(mdtAdmissao) = "" Then
				pSQL = pSQL & "NULL,"
			Else
				pSQL = pSQL & "@" & mdtAdmissao & ","
			End If
			pSQL = pSQL & "%" & mGerado & ","
			pSQL = pSQL & "%" & mDesabilitado & ","
			pSQL = pSQL & "%" & mAdmitido & ","
			pSQL = pSQL & "$[" & mmatriculaESocial & "],"
			pSQL = pSQL & "$[" & mcodCateg & "],"
			pSQL = pSQL & "%" & mnatAtividade & ","
			pSQL = pSQL & "$[" & mcodCargo & "],"
			pSQL = pSQL & "$[" & mCBOCargo & "],"
			pSQL = pSQL & "#" & mVlrSalFixo & ","
			pSQL = pSQL & "%" & munidSalFixo & ","
			pSQL = pSQL & "%" & mtpContrato & ","

			If Trim(mdtTermino) = "" Then
				pSQL = pSQL & "NULL)"
			Else
				pSQL = pSQL & "@" & mdtTermino & ")"
			End If

		Else

			' Codigo is only matched in the WHERE clause and never changed; every other column is
			' overwritten from the current field values.
			pSQL = "UPDATE ESO_REG_PRELIMINAR SET "
			pSQL = pSQL & "CodEmpresa =$[" & mCodEmpresa & "],"
			pSQL = pSQL & "NroFilial = %" & mNroFilial & ","
			pSQL = pSQL & "NomeExtenso =$[" & mNomeExtenso & "],"
			pSQL = pSQL & "NroCPF =$[" & mNroCPF & "],"
			If Not VB6Methods.IsDate6(mDtNascimento) Then
				pSQL = pSQL & "DtNascimento = NULL,"
			Else
				pSQL = pSQL & "DtNascimento = @" & mDtNascimento & ","
			End If
			If Not VB6Methods.IsDate6(mdtAdmissao) Then
				pSQL = pSQL & "DtAdmissao = NULL,"
			Else
				pSQL = pSQL & "DtAdmissao = @" & mdtAdmissao & ","
			End If
			pSQL = pSQL & "Gerado =%" & mGerado & ","
			pSQL = pSQL & "Desabilitado =%" & mDesabilitado & ","
			pSQL = pSQL & "Admitido =%" & mAdmitido & ","
			pSQL = pSQL & "matriculaESocial =$[" & mmatriculaESocial & "],"
			pSQL = pSQL & "codCateg =$[" & mcodCateg & "],"
			pSQL = pSQL & "natAtividade =%" & mnatAtividade & ","
			pSQL = pSQL & "codCargo =$[" & mcodCargo & "],"
			pSQL = pSQL & "CBOCargo =$[" & mCBOCargo & "],"
			pSQL = pSQL & "vlrSalFixo =#" & mVlrSalFixo & ","
			pSQL = pSQL & "unidSalFixo =%" & munidSalFixo & ","
			pSQL = pSQL & "tpContrato =%" & mtpContrato & ","
			If Not VB6Methods.IsDate6(mdtTermino) Then
				pSQL = pSQL & "dtTermino = NULL"
			Else
				pSQL = pSQL & "dtTermino = @" & mdtTermino
			End If

			pSQL = pSQL & " WHERE "
			pSQL = pSQL & " Codigo = %" & mCodigo
		End If

		With oSQL
			If .CR_Traduz(pSQL, False) Then
				' Connection.Execute does not report an UPDATE that matched no row as an error, so
				' Retorno 0 means only that the statement ran.
				mCnx.Execute(.CR_SQLGerado)
			Else
				Call oErr.CR_ExibeErros(1019, .CR_MsgErro & vbNewLine & .CR_SQLGerado, 16, "Método: Salva", 0)
				mRetorno = 2
				Exit Sub
			End If
		End With

		mRetorno = 0

ExitProc:
		Exit Sub

Erro_Salva:


		' If the user answers Retry in the error dialog, the statement is rebuilt from the current
		' field values under the same pMODOINTERNO and run again. Any other answer leaves Retorno
		' at 2.
		If oErr.CR_ExibeErros(Err.Number, Err.Description, 16, "Método: Salva", 0) = vbRetry Then
			Resume Monta_SQL
		End If

		mRetorno = 2
		Resume ExitProc

	End Sub

	''' <summary>
	''' Copies every column of the current row into the fields, replacing NULL with "" for text and
	''' dates and with 0 for numbers. Dates stored as "" are written back as NULL by Salva.
	''' </summary>
	Private Sub sMoveDados()

		On Error GoTo Erro_MoveDados

		If mDset Is Nothing Then
			mRetorno = 1
			Exit Sub
		End If

		If mDset.EOF Then
			mRetorno = 1
			Exit Sub
		End If

		' A value that cannot be converted to its field type jumps to Erro_MoveDados with Retorno
		' 2. Fields assigned before that column already hold the new row's values, and the rest
		' keep the old ones.
		If IsDBNull(mDset.Fields("Codigo").Value) Then
			mCodigo = 0
		Else
			mCodigo = mDset.Fields("Codigo").Value
		End If
		If IsDBNull(mDset.Fields("CodEmpresa").Value) Then
			mCodEmpresa = ""
		Else
			mCodEmpresa = mDset.Fields("CodEmpresa").Value
		End If
		If IsDBNull(mDset.Fields("NroFilial").Value) Then
			mNroFilial = 0
		Else
			mNroFilial = mDset.Fields("NroFilial").Value
		End If
		If IsDBNull(mDset.Fields("NomeExtenso").Value) Then
			mNomeExtenso = ""
		Else
			mNomeExtenso = mDset.Fields("NomeExtenso").Value
		End If
		If IsDBNull(mDset.Fields("NroCPF").Value) Then
			mNroCPF = ""
		Else
			mNroCPF = mDset.Fields("NroCPF").Value
		End If
		If IsDBNull(mDset.Fields("DtNascimento").Value) Then
			mDtNascimento = ""
		Else
			mDtNascimento = mDset.Fields("DtNascimento").Value
		End If
		If IsDBNull(mDset.Fields("DtAdmissao").Value) Then
			mdtAdmissao = ""
		Else
			mdtAdmissao = mDset.Fields("DtAdmissao").Value
		End If
		If IsDBNull(mDset.Fields("Gerado").Value) Then
			mGerado = 0
		Else
			mGerado = mDset.Fields("Gerado").Value
		End If
		If IsDBNull(mDset.Fields("Desabilitado").Value) Then
			mDesabilitado = 0
		Else
			mDesabilitado = mDset.Fields("Desabilitado").Value
		End If
		If IsDBNull(mDset.Fields("Admitido").Value) Then
			mAdmitido = 0
		Else
			mAdmitido = mDset.Fields("Admitido").Value
		End If

		If IsDBNull(mDset.Fields("matriculaESocial").Value) Then
			mmatriculaESocial = ""

		Else
			mmatriculaESocial = mDset.Fields("matriculaESocial").Value
		End If

		If IsDBNull(mDset.Fields("codCateg").Value) Then
			mcodCateg = ""

		Else
			mcodCateg = mDset.Fields("codCateg").Value
		End If


		If IsDBNull(mDset.Fields("natAtividade").Value) Then
			mnatAtividade = 0
		Else
			mnatAtividade = mDset.Fields("natAtividade").Value
		End If

		If IsDBNull(mDset.Fields("codCargo").Value) Then
			codCargo = ""

		Else
			mcodCargo = mDset.Fields("codCargo").Value
		End If

		If IsDBNull(mDset.Fields("CBOCargo").Value) Then
			mCBOCargo = ""

		Else
			mCBOCargo = mDset.Fields("CBOCargo").Value
		End If

		If IsDBNull(mDset.Fields("VlrSalFixo").Value) Then
			mVlrSalFixo = 0.0
		Else
			mVlrSalFixo = mDset.Fields("VlrSalFixo").Value
		End If

		If IsDBNull(mDset.Fields("unidSalFixo").Value) Then
			munidSalFixo = 0
		Else
			munidSalFixo = mDset.Fields("unidSalFixo").Value
		End If


		If IsDBNull(mDset.Fields("tpContrato").Value) Then
			mtpContrato = 0
		Else
			mtpContrato = mDset.Fields("tpContrato").Value
		End If

		If IsDBNull(mDset.Fields("dtTermino").Value) Then
			mdtTermino = ""

		Else
			mdtTermino = mDset.Fields("dtTermino").Value
		End If

		' Reached only when every column was copied.
		mRetorno = 0

Sai_sMoveDados:
		Exit Sub

Erro_MoveDados:
		Call oErr.CR_ExibeErros(Err.Number, Err.Description, 16, "Método: MoveDados", 0)
		mRetorno = 2

	End Sub

	''' <summary>
	''' Returns MAX(Codigo) plus 1, or -1 on error. An aggregate always yields one row, so on an
	''' empty table the value is NULL and the prefix "0" makes the result 1; a maximum of 41 gives
	''' "041" plus 1, which is 42. The number is only calculated here and is not written until Salva
	''' inserts it.
	''' </summary>
	Public Function ProximoRegistro() As Short


		On Error GoTo Erro_ProximoRegistro

		Dim pSQL As String
		Dim rs As ADODB.Recordset

		pSQL = "SELECT MAX(Codigo) as P FROM ESO_REG_PRELIMINAR "

		' Runs the plain SQL text directly, without CR_Traduz, and without the connection and
		' BDClasse checks the other methods make.
		rs = mCnx.Execute(pSQL, , 0)

		If rs.EOF Then
			ProximoRegistro = 1
		Else
			'Incrementa 1 ao último código lido. (Garante a Unicidade)
			ProximoRegistro = (0 & rs.Fields("p").Value) + 1
		End If

ExitProc:
		rs = Nothing
		Exit Function

Erro_ProximoRegistro:
		Call oErr.CR_TrataErros(Err.Number, Err.Description, 0, "Método: ProximoRegistro")
		ProximoRegistro = -1
		Resume ExitProc

	End Function

	''' <summary>
	''' Deletes by Codigo without requiring BuscaChave. A Codigo that matches no row still ends with
	''' Retorno 0, and a missing connection ends in Erro_Exclui with Retorno 2.
	''' </summary>
	Public Sub Exclui()

		On Error GoTo Erro_Exclui

		Dim pSQL As String

		pSQL = "DELETE FROM ESO_REG_PRELIMINAR"
		pSQL = pSQL & " WHERE "
		pSQL = pSQL & " Codigo = %" & mCodigo

		With oSQL
			If .CR_Traduz(pSQL, False) Then
				mCnx.Execute(.CR_SQLGerado)
			Else
				Call oErr.CR_ExibeErros(1019, .CR_MsgErro & vbNewLine & .CR_SQLGerado, 16, "Método: Exclui", 0)
				mRetorno = 2
				Exit Sub
			End If
		End With

		mRetorno = 0

		Exit Sub

Erro_Exclui:

		Call oErr.CR_ExibeErros(Err.Number, Err.Description, 16, "Método: Exclui", 0)
		mRetorno = 2

	End Sub

	''' <summary>
	''' Intended loop: call MontaSet, then read the properties and call LeProximo while Retorno is
	''' 0. Errors here are ignored by Resume Next, so a failed MoveNext still goes on to the EOF
	''' test.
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
				sMoveDados()
			End If
		End If

	End Sub

	Private Sub Class_Initialize_VB6()

	End Sub

	''' <summary>
	''' Only clears both references; Close is not called on the recordset or the connection.
	''' </summary>
	Private Sub Class_Terminate_VB6()

		On Error Resume Next

		mDset = Nothing

		mCnx = Nothing

	End Sub

	Public Sub New()
		Class_Initialize_VB6()
	End Sub
	''' <summary>
	''' Finalization runs the same cleanup as Dispose.
	''' </summary>
	Protected Overrides Sub Finalize()
		Class_Terminate_VB6()
		MyBase.Finalize()
	End Sub
#Region " IDisposable Support "
	''' <summary>
	''' Calls Dispose(False), which runs the same cleanup, and then suppresses finalization so
	''' Class_Terminate_VB6 is not run a second time.
	''' </summary>
	Overloads Sub Dispose() Implements IDisposable.Dispose
		Dispose(False)
		GC.SuppressFinalize(Me)
	End Sub

	Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
		Class_Terminate_VB6()
	End Sub
#End Region

End Class
