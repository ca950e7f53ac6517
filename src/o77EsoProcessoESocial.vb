' Maps one row of the ESO_PROCESSO_ESOCIAL table, keyed by company code, branch number and process
' number, onto in-memory fields, and writes those fields back through SQL text run on an ADO
' connection. A caller assigns the connection through BD and a database type through TipoBanco,
' then fills the key properties. To read, the caller runs MontaSet and then LeProximo; they share
' the open recordset mvarDset and copy each row into the fields through sMoveDados. To write, the
' caller runs Salva after BuscaChave has recorded whether the key already exists, and Exclui
' deletes by the same key. MontaSet, LeProximo, Salva and Exclui report through the read-only
' Retorno code: 0 success, 1 no row or end of data, 2 error or missing setup, 15 or 45 for a write
' that Salva refused; BuscaChave returns a Boolean instead.
Option Strict Off
Option Explicit On

Imports ADODB
Imports VBLibrary.VB6Methods
Imports VB = Microsoft.VisualBasic
Friend Class o77EsoProcessoESocial
	Implements IDisposable
	
	'Local variable(s) to hold property value(s)
	Private mvarChaveExiste As Boolean 'local copy
	''' <summary>
	''' Becomes True when BuscaChave's query completes and False when that query raises an error. An
	''' early exit for an unset database type leaves it unchanged. Salva refuses to run while it is
	''' False, and nothing resets it after a write, so repeated Salva calls reuse the last lookup.
	''' </summary>
	Private mvarBuscaChave As Boolean 'local copy
	''' <summary>
	''' Connection supplied by the caller through BD. Every query and command in the class runs on
	''' it, and no method here opens or closes it.
	''' </summary>
	Private mvarCn As ADODB.Connection 'local copy
	''' <summary>
	''' Recordset kept open between MontaSet and later LeProximo calls so they can walk the rows.
	''' MontaSet closes the previous one before replacing it, and Class_Terminate_VB6 closes the
	''' last one.
	''' </summary>
	Private mvarDset As ADODB.Recordset
	''' <summary>
	''' Outcome of the last MontaSet, LeProximo, Salva or Exclui call. 0 means success; 1 means no
	''' row or past the last row; 2 means an error or missing setup; 15 means an insert was refused
	''' because the key exists; 45 means an update was refused because it does not.
	''' </summary>
	Private mvarRetorno As Short
	''' <summary>
	''' Chooses MontaSet's query. True lists every process of the company and branch; False fetches
	''' only the one matching the process number. Assigning BD forces it to True, so TotalSet =
	''' False must be written after BD, not before.
	''' </summary>
	Private mvarTotalSet As Boolean 'local copy
	Private mvarOrdemSet As Short
	''' <summary>
	''' Database type handed to CR_FormatDataEdit whenever a date literal is built. New sets it to
	''' -1, which MontaSet and BuscaChave treat as not supplied.
	''' </summary>
	Private mvarTipoBanco As Short
	
	''' <summary>
	''' Column values of the current row, one field per eprXxx column. eprCodEmpresa, eprNroFilial
	''' and eprNrProcesso together form the key used by every WHERE clause in the class.
	''' </summary>
	Dim meprCodEmpresa As String
	Dim meprNroFilial As Short
	Dim meprNrProcesso As String
	Dim meprTpProcesso As Short
	''' <summary>
	''' Dates are held as Object so they can carry either the value read from the database or the
	''' empty string that sMoveDados stores for NULL. Salva turns them back into NULL when they are
	''' blank on insert, or when IsDate6 rejects them on update.
	''' </summary>
	Dim meprDtInicio As Object
	Dim meprDtEncerramento As Object
	Dim meprIndDecisao As Short
	Dim meprDtDecisao As Object
	Dim meprIndDeposito As Short
	Dim meprUFVaraProcJud As String
	Dim meprCodMunicProcJud As String
	Dim meprIdVaraProcJud As String
	Dim meprIndAutoriaProcJud As Short
	Dim meprObservacao1 As String
	Dim meprObservacao2 As String
	Dim meprHabilitado As Short
	Dim meprCodSusp As String
	Dim meprIndMatProc As Short
	''' <summary>
	''' From here the same four fields, CodSusp, IndDecisao, DtDecisao and IndDeposito, repeat with
	''' suffixes 1 to 20. Each group maps to the eprXxxN columns of the same row, and Salva writes
	''' all twenty groups in both branches, whether they were filled or not.
	''' </summary>
	Dim meprCodSusp1 As String
	Dim meprIndDecisao1 As Short
	Dim meprDtDecisao1 As Object
	Dim meprIndDeposito1 As Short
	Dim meprCodSusp2 As String
	Dim meprIndDecisao2 As Short
	Dim meprDtDecisao2 As Object
	Dim meprIndDeposito2 As Short
	Dim meprCodSusp3 As String
	Dim meprIndDecisao3 As Short
	Dim meprDtDecisao3 As Object
	Dim meprIndDeposito3 As Short
	Dim meprCodSusp4 As String
	Dim meprIndDecisao4 As Short
	Dim meprDtDecisao4 As Object
	Dim meprIndDeposito4 As Short
	Dim meprCodSusp5 As String
	Dim meprIndDecisao5 As Short
	Dim meprDtDecisao5 As Object
	Dim meprIndDeposito5 As Short
	Dim meprCodSusp6 As String
	Dim meprIndDecisao6 As Short
	Dim meprDtDecisao6 As Object
	Dim meprIndDeposito6 As Short
	Dim meprCodSusp7 As String
	Dim meprIndDecisao7 As Short
	Dim meprDtDecisao7 As Object
	Dim meprIndDeposito7 As Short
	Dim meprCodSusp8 As String
	Dim meprIndDecisao8 As Short
	Dim meprDtDecisao8 As Object
	Dim meprIndDeposito8 As Short
	Dim meprCodSusp9 As String
	Dim meprIndDecisao9 As Short
	Dim meprDtDecisao9 As Object
	Dim meprIndDeposito9 As Short
	Dim meprCodSusp10 As String
	Dim meprIndDecisao10 As Short
	Dim meprDtDecisao10 As Object
	Dim meprIndDeposito10 As Short
	Dim meprCodSusp11 As String
	Dim meprIndDecisao11 As Short
	Dim meprDtDecisao11 As Object
	Dim meprIndDeposito11 As Short
	Dim meprCodSusp12 As String
	Dim meprIndDecisao12 As Short
	Dim meprDtDecisao12 As Object
	Dim meprIndDeposito12 As Short
	Dim meprCodSusp13 As String
	Dim meprIndDecisao13 As Short
	Dim meprDtDecisao13 As Object
	Dim meprIndDeposito13 As Short
	Dim meprCodSusp14 As String
	Dim meprIndDecisao14 As Short
	Dim meprDtDecisao14 As Object
	Dim meprIndDeposito14 As Short
	Dim meprCodSusp15 As String
	Dim meprIndDecisao15 As Short
	Dim meprDtDecisao15 As Object
	Dim meprIndDeposito15 As Short
	Dim meprCodSusp16 As String
	Dim meprIndDecisao16 As Short
	Dim meprDtDecisao16 As Object
	Dim meprIndDeposito16 As Short
	Dim meprCodSusp17 As String
	Dim meprIndDecisao17 As Short
	Dim meprDtDecisao17 As Object
	Dim meprIndDeposito17 As Short
	Dim meprCodSusp18 As String
	Dim meprIndDecisao18 As Short
	Dim meprDtDecisao18 As Object
	Dim meprIndDeposito18 As Short
	Dim meprCodSusp19 As String
	Dim meprIndDecisao19 As Short
	Dim meprDtDecisao19 As Object
	Dim meprIndDeposito19 As Short
	Dim meprCodSusp20 As String
	Dim meprIndDecisao20 As Short
	Dim meprDtDecisao20 As Object
	Dim meprIndDeposito20 As Short
	
	
	''' <summary>
	''' Key part. MontaSet, BuscaChave, Salva and Exclui all filter on this value after fTextoSql
	''' doubles its apostrophes, so changing it between BuscaChave and Salva makes Salva act on a
	''' different key than the one that was looked up.
	''' </summary>
	Public Property CodEmpresa() As String
		Get
			CodEmpresa = meprCodEmpresa
		End Get
		Set(ByVal Value As String)
			meprCodEmpresa = Value
		End Set
	End Property
	
	Public Property CodSusp() As String
		Get
			CodSusp = meprCodSusp
		End Get
		Set(ByVal Value As String)
			meprCodSusp = Value
		End Set
	End Property
	
	''' <summary>
	''' Plain pass-through like the other numbered codes. The value is only transformed when Salva
	''' quotes it: through fTextoSql on insert and through CR_fCheckTexto on update.
	''' </summary>
	Public Property CodSusp1() As String
		Get
			CodSusp1 = meprCodSusp1
		End Get
		Set(ByVal Value As String)
			meprCodSusp1 = Value
		End Set
	End Property
	
	Public Property CodSusp2() As String
		Get
			CodSusp2 = meprCodSusp2
		End Get
		Set(ByVal Value As String)
			meprCodSusp2 = Value
		End Set
	End Property
	
	Public Property CodSusp3() As String
		Get
			CodSusp3 = meprCodSusp3
		End Get
		Set(ByVal Value As String)
			meprCodSusp3 = Value
		End Set
	End Property
	
	Public Property CodSusp4() As String
		Get
			CodSusp4 = meprCodSusp4
		End Get
		Set(ByVal Value As String)
			meprCodSusp4 = Value
		End Set
	End Property
	
	Public Property CodSusp5() As String
		Get
			CodSusp5 = meprCodSusp5
		End Get
		Set(ByVal Value As String)
			meprCodSusp5 = Value
		End Set
	End Property
	
	Public Property CodSusp6() As String
		Get
			CodSusp6 = meprCodSusp6
		End Get
		Set(ByVal Value As String)
			meprCodSusp6 = Value
		End Set
	End Property
	
	Public Property CodSusp7() As String
		Get
			CodSusp7 = meprCodSusp7
		End Get
		Set(ByVal Value As String)
			meprCodSusp7 = Value
		End Set
	End Property
	
	Public Property CodSusp8() As String
		Get
			CodSusp8 = meprCodSusp8
		End Get
		Set(ByVal Value As String)
			meprCodSusp8 = Value
		End Set
	End Property
	
	Public Property CodSusp9() As String
		Get
			CodSusp9 = meprCodSusp9
		End Get
		Set(ByVal Value As String)
			meprCodSusp9 = Value
		End Set
	End Property
	
	Public Property CodSusp10() As String
		Get
			CodSusp10 = meprCodSusp10
		End Get
		Set(ByVal Value As String)
			meprCodSusp10 = Value
		End Set
	End Property
	
	Public Property CodSusp11() As String
		Get
			CodSusp11 = meprCodSusp11
		End Get
		Set(ByVal Value As String)
			meprCodSusp11 = Value
		End Set
	End Property
	
	Public Property CodSusp12() As String
		Get
			CodSusp12 = meprCodSusp12
		End Get
		Set(ByVal Value As String)
			meprCodSusp12 = Value
		End Set
	End Property
	
	Public Property CodSusp13() As String
		Get
			CodSusp13 = meprCodSusp13
		End Get
		Set(ByVal Value As String)
			meprCodSusp13 = Value
		End Set
	End Property
	
	Public Property CodSusp14() As String
		Get
			CodSusp14 = meprCodSusp14
		End Get
		Set(ByVal Value As String)
			meprCodSusp14 = Value
		End Set
	End Property
	
	Public Property CodSusp15() As String
		Get
			CodSusp15 = meprCodSusp15
		End Get
		Set(ByVal Value As String)
			meprCodSusp15 = Value
		End Set
	End Property
	
	Public Property CodSusp16() As String
		Get
			CodSusp16 = meprCodSusp16
		End Get
		Set(ByVal Value As String)
			meprCodSusp16 = Value
		End Set
	End Property
	
	Public Property CodSusp17() As String
		Get
			CodSusp17 = meprCodSusp17
		End Get
		Set(ByVal Value As String)
			meprCodSusp17 = Value
		End Set
	End Property
	
	Public Property CodSusp18() As String
		Get
			CodSusp18 = meprCodSusp18
		End Get
		Set(ByVal Value As String)
			meprCodSusp18 = Value
		End Set
	End Property
	
	Public Property CodSusp19() As String
		Get
			CodSusp19 = meprCodSusp19
		End Get
		Set(ByVal Value As String)
			meprCodSusp19 = Value
		End Set
	End Property
	
	Public Property CodSusp20() As String
		Get
			CodSusp20 = meprCodSusp20
		End Get
		Set(ByVal Value As String)
			meprCodSusp20 = Value
		End Set
	End Property
	
	''' <summary>
	''' Numeric column written unquoted by Salva. A NULL in the database reads back as 0.
	''' </summary>
	Public Property IndMatProc() As Short
		Get
			IndMatProc = meprIndMatProc
		End Get
		Set(ByVal Value As Short)
			meprIndMatProc = Value
		End Set
	End Property
	
	''' <summary>
	''' Key part, written unquoted as a number in every WHERE clause. Because the type is Short,
	''' only values from -32768 to 32767 can be held.
	''' </summary>
	Public Property NroFilial() As Short
		Get
			NroFilial = meprNroFilial
		End Get
		Set(ByVal Value As Short)
			meprNroFilial = Value
		End Set
	End Property
	
	''' <summary>
	''' Key part. With TotalSet False it selects the single row MontaSet loads; with TotalSet True
	''' it is the ascending sort column that fixes the order LeProximo returns rows.
	''' </summary>
	Public Property nrProcesso() As String
		Get
			nrProcesso = meprNrProcesso
		End Get
		Set(ByVal Value As String)
			meprNrProcesso = Value
		End Set
	End Property
	
	Public Property UFVaraProcJud() As String
		Get
			UFVaraProcJud = meprUFVaraProcJud
		End Get
		Set(ByVal Value As String)
			meprUFVaraProcJud = Value
		End Set
	End Property
	
	Public Property CodMunicProcJud() As String
		Get
			CodMunicProcJud = meprCodMunicProcJud
		End Get
		Set(ByVal Value As String)
			meprCodMunicProcJud = Value
		End Set
	End Property
	
	Public Property IdvaraProcJud() As String
		Get
			IdvaraProcJud = meprIdVaraProcJud
		End Get
		Set(ByVal Value As String)
			meprIdVaraProcJud = Value
		End Set
	End Property
	
	''' <summary>
	''' Exposed as String but stored as Short. The setter converts with CShort, so "3" becomes 3,
	''' and text CShort cannot convert raises an error back to the caller. The getter hands the
	''' number back as text, for example "3".
	''' </summary>
	Public Property IndDecisao() As String
		Get
			IndDecisao = meprIndDecisao
		End Get
		Set(ByVal Value As String)
			meprIndDecisao = CShort(Value)
		End Set
	End Property
	
	''' <summary>
	''' Same String-over-Short pattern as IndDecisao, repeated for suffixes 1 to 20; a NULL column
	''' is loaded as 0, so the getter then returns "0".
	''' </summary>
	Public Property IndDecisao1() As String
		Get
			IndDecisao1 = meprIndDecisao1
		End Get
		Set(ByVal Value As String)
			meprIndDecisao1 = CShort(Value)
		End Set
	End Property
	
	Public Property IndDecisao2() As String
		Get
			IndDecisao2 = meprIndDecisao2
		End Get
		Set(ByVal Value As String)
			meprIndDecisao2 = CShort(Value)
		End Set
	End Property
	
	Public Property IndDecisao3() As String
		Get
			IndDecisao3 = meprIndDecisao3
		End Get
		Set(ByVal Value As String)
			meprIndDecisao3 = CShort(Value)
		End Set
	End Property
	
	Public Property IndDecisao4() As String
		Get
			IndDecisao4 = meprIndDecisao4
		End Get
		Set(ByVal Value As String)
			meprIndDecisao4 = CShort(Value)
		End Set
	End Property
	
	Public Property IndDecisao5() As String
		Get
			IndDecisao5 = meprIndDecisao5
		End Get
		Set(ByVal Value As String)
			meprIndDecisao5 = CShort(Value)
		End Set
	End Property
	
	Public Property IndDecisao6() As String
		Get
			IndDecisao6 = meprIndDecisao6
		End Get
		Set(ByVal Value As String)
			meprIndDecisao6 = CShort(Value)
		End Set
	End Property
	
	Public Property IndDecisao7() As String
		Get
			IndDecisao7 = meprIndDecisao7
		End Get
		Set(ByVal Value As String)
			meprIndDecisao7 = CShort(Value)
		End Set
	End Property
	
	Public Property IndDecisao8() As String
		Get
			IndDecisao8 = meprIndDecisao8
		End Get
		Set(ByVal Value As String)
			meprIndDecisao8 = CShort(Value)
		End Set
	End Property
	
	Public Property IndDecisao9() As String
		Get
			IndDecisao9 = meprIndDecisao9
		End Get
		Set(ByVal Value As String)
			meprIndDecisao9 = CShort(Value)
		End Set
	End Property
	
	Public Property IndDecisao10() As String
		Get
			IndDecisao10 = meprIndDecisao10
		End Get
		Set(ByVal Value As String)
			meprIndDecisao10 = CShort(Value)
		End Set
	End Property
	
	Public Property IndDecisao11() As String
		Get
			IndDecisao11 = meprIndDecisao11
		End Get
		Set(ByVal Value As String)
			meprIndDecisao11 = CShort(Value)
		End Set
	End Property
	
	Public Property IndDecisao12() As String
		Get
			IndDecisao12 = meprIndDecisao12
		End Get
		Set(ByVal Value As String)
			meprIndDecisao12 = CShort(Value)
		End Set
	End Property
	
	Public Property IndDecisao13() As String
		Get
			IndDecisao13 = meprIndDecisao13
		End Get
		Set(ByVal Value As String)
			meprIndDecisao13 = CShort(Value)
		End Set
	End Property
	
	Public Property IndDecisao14() As String
		Get
			IndDecisao14 = meprIndDecisao14
		End Get
		Set(ByVal Value As String)
			meprIndDecisao14 = CShort(Value)
		End Set
	End Property
	
	Public Property IndDecisao15() As String
		Get
			IndDecisao15 = meprIndDecisao15
		End Get
		Set(ByVal Value As String)
			meprIndDecisao15 = CShort(Value)
		End Set
	End Property
	
	Public Property IndDecisao16() As String
		Get
			IndDecisao16 = meprIndDecisao16
		End Get
		Set(ByVal Value As String)
			meprIndDecisao16 = CShort(Value)
		End Set
	End Property
	
	Public Property IndDecisao17() As String
		Get
			IndDecisao17 = meprIndDecisao17
		End Get
		Set(ByVal Value As String)
			meprIndDecisao17 = CShort(Value)
		End Set
	End Property
	
	Public Property IndDecisao18() As String
		Get
			IndDecisao18 = meprIndDecisao18
		End Get
		Set(ByVal Value As String)
			meprIndDecisao18 = CShort(Value)
		End Set
	End Property
	
	Public Property IndDecisao19() As String
		Get
			IndDecisao19 = meprIndDecisao19
		End Get
		Set(ByVal Value As String)
			meprIndDecisao19 = CShort(Value)
		End Set
	End Property
	
	Public Property IndDecisao20() As String
		Get
			IndDecisao20 = meprIndDecisao20
		End Get
		Set(ByVal Value As String)
			meprIndDecisao20 = CShort(Value)
		End Set
	End Property
	
	''' <summary>
	''' Written unquoted by Salva, and loaded as 0 from a NULL column.
	''' </summary>
	Public Property tpProcesso() As Short
		Get
			tpProcesso = meprTpProcesso
		End Get
		Set(ByVal Value As Short)
			meprTpProcesso = Value
		End Set
	End Property
	
	''' <summary>
	''' Accepts any object. On insert Salva writes NULL only when the value trims to an empty
	''' string; on update IsDate6 decides. Any other value is passed to CR_FormatDataEdit with the
	''' current TipoBanco.
	''' </summary>
	Public Property DtInicio() As Object
		Get
			DtInicio = meprDtInicio
		End Get
		Set(ByVal Value As Object)
			meprDtInicio = Value
		End Set
	End Property
	
	Public Property DtEncerramento() As Object
		Get
			DtEncerramento = meprDtEncerramento
		End Get
		Set(ByVal Value As Object)
			meprDtEncerramento = Value
		End Set
	End Property
	
	''' <summary>
	''' Same date rules as DtInicio; the numbered dtDecisao1 to dtDecisao20 below follow them too.
	''' </summary>
	Public Property dtDecisao() As Object
		Get
			dtDecisao = meprDtDecisao
		End Get
		Set(ByVal Value As Object)
			meprDtDecisao = Value
		End Set
	End Property
	
	Public Property dtDecisao1() As Object
		Get
			dtDecisao1 = meprDtDecisao1
		End Get
		Set(ByVal Value As Object)
			meprDtDecisao1 = Value
		End Set
	End Property
	
	Public Property dtDecisao2() As Object
		Get
			dtDecisao2 = meprDtDecisao2
		End Get
		Set(ByVal Value As Object)
			meprDtDecisao2 = Value
		End Set
	End Property
	
	Public Property dtDecisao3() As Object
		Get
			dtDecisao3 = meprDtDecisao3
		End Get
		Set(ByVal Value As Object)
			meprDtDecisao3 = Value
		End Set
	End Property
	
	Public Property dtDecisao4() As Object
		Get
			dtDecisao4 = meprDtDecisao4
		End Get
		Set(ByVal Value As Object)
			meprDtDecisao4 = Value
		End Set
	End Property
	
	Public Property dtDecisao5() As Object
		Get
			dtDecisao5 = meprDtDecisao5
		End Get
		Set(ByVal Value As Object)
			meprDtDecisao5 = Value
		End Set
	End Property
	
	Public Property dtDecisao6() As Object
		Get
			dtDecisao6 = meprDtDecisao6
		End Get
		Set(ByVal Value As Object)
			meprDtDecisao6 = Value
		End Set
	End Property
	
	Public Property dtDecisao7() As Object
		Get
			dtDecisao7 = meprDtDecisao7
		End Get
		Set(ByVal Value As Object)
			meprDtDecisao7 = Value
		End Set
	End Property
	
	Public Property dtDecisao8() As Object
		Get
			dtDecisao8 = meprDtDecisao8
		End Get
		Set(ByVal Value As Object)
			meprDtDecisao8 = Value
		End Set
	End Property
	
	Public Property dtDecisao9() As Object
		Get
			dtDecisao9 = meprDtDecisao9
		End Get
		Set(ByVal Value As Object)
			meprDtDecisao9 = Value
		End Set
	End Property
	
	Public Property dtDecisao10() As Object
		Get
			dtDecisao10 = meprDtDecisao10
		End Get
		Set(ByVal Value As Object)
			meprDtDecisao10 = Value
		End Set
	End Property
	
	Public Property dtDecisao11() As Object
		Get
			dtDecisao11 = meprDtDecisao11
		End Get
		Set(ByVal Value As Object)
			meprDtDecisao11 = Value
		End Set
	End Property
	
	Public Property dtDecisao12() As Object
		Get
			dtDecisao12 = meprDtDecisao12
		End Get
		Set(ByVal Value As Object)
			meprDtDecisao12 = Value
		End Set
	End Property
	
	Public Property dtDecisao13() As Object
		Get
			dtDecisao13 = meprDtDecisao13
		End Get
		Set(ByVal Value As Object)
			meprDtDecisao13 = Value
		End Set
	End Property
	
	Public Property dtDecisao14() As Object
		Get
			dtDecisao14 = meprDtDecisao14
		End Get
		Set(ByVal Value As Object)
			meprDtDecisao14 = Value
		End Set
	End Property
	
	Public Property dtDecisao15() As Object
		Get
			dtDecisao15 = meprDtDecisao15
		End Get
		Set(ByVal Value As Object)
			meprDtDecisao15 = Value
		End Set
	End Property
	
	Public Property dtDecisao16() As Object
		Get
			dtDecisao16 = meprDtDecisao16
		End Get
		Set(ByVal Value As Object)
			meprDtDecisao16 = Value
		End Set
	End Property
	
	Public Property dtDecisao17() As Object
		Get
			dtDecisao17 = meprDtDecisao17
		End Get
		Set(ByVal Value As Object)
			meprDtDecisao17 = Value
		End Set
	End Property
	
	Public Property dtDecisao18() As Object
		Get
			dtDecisao18 = meprDtDecisao18
		End Get
		Set(ByVal Value As Object)
			meprDtDecisao18 = Value
		End Set
	End Property
	
	Public Property dtDecisao19() As Object
		Get
			dtDecisao19 = meprDtDecisao19
		End Get
		Set(ByVal Value As Object)
			meprDtDecisao19 = Value
		End Set
	End Property
	
	Public Property dtDecisao20() As Object
		Get
			dtDecisao20 = meprDtDecisao20
		End Get
		Set(ByVal Value As Object)
			meprDtDecisao20 = Value
		End Set
	End Property
	
	''' <summary>
	''' Written unquoted as a number. Since sMoveDados also stores 0 for a NULL column, a loaded 0
	''' cannot be told apart from NULL, and saving it back stores 0.
	''' </summary>
	Public Property indDeposito() As Short
		Get
			indDeposito = meprIndDeposito
		End Get
		Set(ByVal Value As Short)
			meprIndDeposito = Value
		End Set
	End Property
	
	''' <summary>
	''' Numbered deposit indicators 1 to 20 behave like indDeposito: Short, unquoted in SQL, 0 when
	''' NULL.
	''' </summary>
	Public Property indDeposito1() As Short
		Get
			indDeposito1 = meprIndDeposito1
		End Get
		Set(ByVal Value As Short)
			meprIndDeposito1 = Value
		End Set
	End Property
	
	Public Property indDeposito2() As Short
		Get
			indDeposito2 = meprIndDeposito2
		End Get
		Set(ByVal Value As Short)
			meprIndDeposito2 = Value
		End Set
	End Property
	
	Public Property indDeposito3() As Short
		Get
			indDeposito3 = meprIndDeposito3
		End Get
		Set(ByVal Value As Short)
			meprIndDeposito3 = Value
		End Set
	End Property
	
	Public Property indDeposito4() As Short
		Get
			indDeposito4 = meprIndDeposito4
		End Get
		Set(ByVal Value As Short)
			meprIndDeposito4 = Value
		End Set
	End Property
	
	Public Property indDeposito5() As Short
		Get
			indDeposito5 = meprIndDeposito5
		End Get
		Set(ByVal Value As Short)
			meprIndDeposito5 = Value
		End Set
	End Property
	
	Public Property indDeposito6() As Short
		Get
			indDeposito6 = meprIndDeposito6
		End Get
		Set(ByVal Value As Short)
			meprIndDeposito6 = Value
		End Set
	End Property
	
	Public Property indDeposito7() As Short
		Get
			indDeposito7 = meprIndDeposito7
		End Get
		Set(ByVal Value As Short)
			meprIndDeposito7 = Value
		End Set
	End Property
	
	Public Property indDeposito8() As Short
		Get
			indDeposito8 = meprIndDeposito8
		End Get
		Set(ByVal Value As Short)
			meprIndDeposito8 = Value
		End Set
	End Property
	
	Public Property indDeposito9() As Short
		Get
			indDeposito9 = meprIndDeposito9
		End Get
		Set(ByVal Value As Short)
			meprIndDeposito9 = Value
		End Set
	End Property
	
	Public Property indDeposito10() As Short
		Get
			indDeposito10 = meprIndDeposito10
		End Get
		Set(ByVal Value As Short)
			meprIndDeposito10 = Value
		End Set
	End Property
	
	Public Property indDeposito11() As Short
		Get
			indDeposito11 = meprIndDeposito11
		End Get
		Set(ByVal Value As Short)
			meprIndDeposito11 = Value
		End Set
	End Property
	
	Public Property indDeposito12() As Short
		Get
			indDeposito12 = meprIndDeposito12
		End Get
		Set(ByVal Value As Short)
			meprIndDeposito12 = Value
		End Set
	End Property
	
	Public Property indDeposito13() As Short
		Get
			indDeposito13 = meprIndDeposito13
		End Get
		Set(ByVal Value As Short)
			meprIndDeposito13 = Value
		End Set
	End Property
	
	Public Property indDeposito14() As Short
		Get
			indDeposito14 = meprIndDeposito14
		End Get
		Set(ByVal Value As Short)
			meprIndDeposito14 = Value
		End Set
	End Property
	
	Public Property indDeposito15() As Short
		Get
			indDeposito15 = meprIndDeposito15
		End Get
		Set(ByVal Value As Short)
			meprIndDeposito15 = Value
		End Set
	End Property
	
	Public Property indDeposito16() As Short
		Get
			indDeposito16 = meprIndDeposito16
		End Get
		Set(ByVal Value As Short)
			meprIndDeposito16 = Value
		End Set
	End Property
	
	Public Property indDeposito17() As Short
		Get
			indDeposito17 = meprIndDeposito17
		End Get
		Set(ByVal Value As Short)
			meprIndDeposito17 = Value
		End Set
	End Property
	
	Public Property indDeposito18() As Short
		Get
			indDeposito18 = meprIndDeposito18
		End Get
		Set(ByVal Value As Short)
			meprIndDeposito18 = Value
		End Set
	End Property
	
	Public Property indDeposito19() As Short
		Get
			indDeposito19 = meprIndDeposito19
		End Get
		Set(ByVal Value As Short)
			meprIndDeposito19 = Value
		End Set
	End Property
	
	Public Property indDeposito20() As Short
		Get
			indDeposito20 = meprIndDeposito20
		End Get
		Set(ByVal Value As Short)
			meprIndDeposito20 = Value
		End Set
	End Property
	
	''' <summary>
	''' Numeric flag saved with the row in both INSERT and UPDATE; a NULL column reads back as 0.
	''' </summary>
	Public Property Habilitado() As Short
		Get
			Habilitado = meprHabilitado
		End Get
		Set(ByVal Value As Short)
			meprHabilitado = Value
		End Set
	End Property
	
	Public Property IndAutoriaProcJud() As Short
		Get
			IndAutoriaProcJud = meprIndAutoriaProcJud
		End Get
		Set(ByVal Value As Short)
			meprIndAutoriaProcJud = Value
		End Set
	End Property
	
	''' <summary>
	''' Free text that Salva passes through CR_fCheckTexto in both INSERT and UPDATE before quoting,
	''' unlike the key texts, which go through fTextoSql.
	''' </summary>
	Public Property Observacao1() As String
		Get
			Observacao1 = meprObservacao1
		End Get
		Set(ByVal Value As String)
			meprObservacao1 = Value
		End Set
	End Property
	
	Public Property Observacao2() As String
		Get
			Observacao2 = meprObservacao2
		End Get
		Set(ByVal Value As String)
			meprObservacao2 = Value
		End Set
	End Property
	
	
	''' <summary>
	''' Connection every method runs its SQL on. The getter returns the same object the caller
	''' supplied.
	''' </summary>
	Public Property BD() As ADODB.Connection
		Get
			BD = mvarCn
		End Get
		Set(ByVal Value As ADODB.Connection)
			mvarCn = Value
			' Assigning a connection also switches MontaSet to the all-rows query. Write TotalSet
			' = False after this setter to fetch a single process.
			mvarTotalSet = True
		End Set
	End Property
	
	''' <summary>
	''' Read after MontaSet, LeProximo, Salva or Exclui to learn the outcome. BuscaChave does not
	''' change it, so after BuscaChave it still holds the previous call's code.
	''' </summary>
	Public ReadOnly Property Retorno() As Short
		Get
			Retorno = mvarRetorno
		End Get
	End Property
	
	''' <summary>
	''' False restricts MontaSet to the process in nrProcesso; True lists all processes of the
	''' company and branch. BD overwrites it with True.
	''' </summary>
	Public WriteOnly Property TotalSet() As Boolean
		Set(ByVal Value As Boolean)
			mvarTotalSet = Value
		End Set
	End Property
	
	''' <summary>
	''' Must be set to something other than -1 before MontaSet or BuscaChave will run. Salva uses it
	''' only to format date literals.
	''' </summary>
	Public WriteOnly Property TipoBanco() As Short
		Set(ByVal Value As Short)
			mvarTipoBanco = Value
		End Set
	End Property
	
	Public WriteOnly Property OrdemSet() As Short
		Set(ByVal Value As Short)
			mvarOrdemSet = Value
		End Set
	End Property
	
	
	''' <summary>
	''' Runs the SELECT for the current company and branch, keeps the resulting recordset in
	''' mvarDset, and copies its first row into the fields through sMoveDados, leaving later rows
	''' for LeProximo. A missing connection or database type shows a message and sets Retorno 2, an
	''' empty result sets 1, and a loaded row sets 0.
	''' </summary>
	Public Sub MontaSet()
		Dim sSql As String
		
		sSql = ""
		
		' Checked before the error handler is installed, so this path shows its own message and
		' returns without calling CR_TrataErros.
		If mvarCn Is Nothing Then
			VBLibrary.VB6Methods.MsgBox6("oSauCrngAtivid:Banco de Dados não informado!", MsgBoxStyle.Critical, "Método: MontaSet")
			mvarRetorno = 2
			Exit Sub
		End If
		
		' -1 is the value New assigns, so TipoBanco must have been written at least once before
		' the first call.
		If mvarTipoBanco = - 1 Then
			VBLibrary.VB6Methods.MsgBox6("oSauCrngAtivid:Tipo do Banco de Dados não informado!", MsgBoxStyle.Critical, "Método: MontaSet")
			mvarRetorno = 2
			Exit Sub
		End If
		
		' From here on, errors from ADO or from the column copy inside sMoveDados' caller path
		' land at fim and set Retorno 2.
		On Error GoTo fim
		
		' Closing the old recordset before the new query keeps only one open per instance. Any
		' position reached through LeProximo on the old recordset is lost.
		If Not mvarDset Is Nothing Then
			mvarDset.Close()
			mvarDset = Nothing
		End If
		
		sSql = "SELECT * FROM ESO_PROCESSO_ESOCIAL"
		sSql = sSql & " WHERE "
		' Company and branch always restrict the query. For example, company 01 and branch 3 give
		' WHERE eprCodEmpresa ='01' AND eprNroFilial = 3.
		sSql = sSql & " eprCodEmpresa ='" & fTextoSql(meprCodEmpresa) & "'"
		sSql = sSql & " AND eprNroFilial = " & meprNroFilial
		' TotalSet False appends the process-number filter; True appends ORDER BY instead, so the
		' full list comes back sorted by process number ascending.
		If mvarTotalSet = False Then
			sSql = sSql & " AND eprNrProcesso = '" & fTextoSql(meprNrProcesso) & "'"
		Else
			sSql = sSql & " ORDER BY eprNrProcesso ASC"
		End If
		
		' The result stays open in mvarDset so LeProximo can continue after the first row.
		mvarDset = mvarCn.Execute(sSql, , 0)
		
		' On an empty result the fields keep the values they had before the call; only Retorno
		' changes, to 1. The empty recordset itself stays in mvarDset.
		If mvarDset.EOF Then
			mvarRetorno = 1
			Exit Sub
		End If
		
		' Loads the first row and sets Retorno to 0, or to 2 if a column cannot be read or
		' converted.
		sMoveDados()
		
		Exit Sub
		
' Reached for errors raised after the setup checks. If Execute itself failed, mvarDset is Nothing
' at this point because the old recordset was already released.
fim: 
		CR77Lib.oErr.CR_TrataErros(Err.Number, Err.Description, 0, "Método: MontaSet")
		mvarRetorno = 2
		Exit Sub
		
	End Sub
	
	
	''' <summary>
	''' Looks up the current key on a separate local recordset, so the cursor in mvarDset used by
	''' MontaSet and LeProximo is left untouched. It records existence in mvarChaveExiste and sets
	''' mvarBuscaChave, but does not load the row's values into the fields or change Retorno. It
	''' must run before Salva.
	''' </summary>
	Public Function BuscaChave() As Boolean
		Dim sSql As String
		Dim iDset As ADODB.Recordset
		'
		'  Esta função verifica se uma chave primária já existe na tabela,
		'  preenchendo os atributos desta classe (já que a rotina de inclusão
		'  é a mesma da atualização),  e setando a variável lógica
		' "mvarChaveExiste", para indicar se um registro da tabela foi
		'  selecionado na função.
		'
		' Retorna "true" se registro foi encontrado e
		'         "false" se registro não existe.
		'
		sSql = ""
		
		' Returns False without touching the flags, so a previous successful lookup would still
		' let Salva run.
		If mvarTipoBanco = - 1 Then
			VBLibrary.VB6Methods.MsgBox6("oSauCrngAtivid:Tipo do Banco de Dados não informado!", MsgBoxStyle.Critical, "Método: BuscaChave")
			Exit Function
		End If
		
		' From here errors go to BUSCA_ERR, which reports them and returns False.
		On Error GoTo BUSCA_ERR
		
		sSql = "SELECT * FROM ESO_PROCESSO_ESOCIAL"
		sSql = sSql & " WHERE "
		sSql = sSql & " eprCodEmpresa ='" & fTextoSql(meprCodEmpresa) & "'"
		sSql = sSql & " AND eprNroFilial = " & meprNroFilial
		' The three key values make this the same WHERE clause that Salva's UPDATE and Exclui use,
		' so the lookup tests exactly the row those statements would touch.
		sSql = sSql & " AND eprNrProcesso = '" & fTextoSql(meprNrProcesso) & "'"
		
		' mvarCn is not tested for Nothing here; with no connection, Execute raises, and the
		' handler returns False with mvarBuscaChave cleared.
		iDset = mvarCn.Execute(sSql, , 0)
		
		' EOF straight after Execute means no row matched the three key values.
		If iDset.EOF Then
			mvarChaveExiste = False
			BuscaChave = False
		Else
			mvarChaveExiste = True
			BuscaChave = True
		End If
		
		' Marks that a lookup completed, which is the precondition Salva checks.
		mvarBuscaChave = True
		
' Both the success path and the error path pass here, through Resume, so the local recordset is
' closed and released either way.
BUSCA_FIM: 
		' Errors while closing are ignored, so cleanup cannot change the function's result.
		On Error Resume Next
		
		If Not iDset Is Nothing Then
			iDset.Close()
		End If
		iDset = Nothing
		
		Exit Function
		
' Reports the error, then clears the lookup flag and returns False, so Salva refuses to write
' until a new BuscaChave succeeds.
BUSCA_ERR: 
		CR77Lib.oErr.CR_TrataErros(Err.Number, Err.Description, 0, "Método: BuscaChave")
		mvarBuscaChave = False
		BuscaChave = False
		' Resume jumps to the cleanup block and also clears the active error.
		Resume BUSCA_FIM
		
	End Function
	
	''' <summary>
	''' Builds one INSERT or UPDATE covering every column of the row from the current fields, and
	''' runs it on mvarCn. pModo 1 asks for an insert and any other value for an update; the request
	''' is matched against the mvarChaveExiste result of the last BuscaChave. Retorno becomes 0 on
	''' success, 15 or 45 when the request contradicts the lookup, and 2 on a missing lookup or a
	''' database error.
	''' </summary>
	Public Sub Salva(ByVal pModo As Short)
		'
		'  Esta rotina, dependendo do valor armazenado na variável "pModo",
		'  inclui um novo registro ou atualiza um existente na tabela.
		'
		'  Antes de chamar este método, deve-se chamar o método "BuscaChave" para
		'  certificar que a operação a ser executada é a que está sendo esperada
		'  (afinal de contas uma inclusão não pode acontecer se a chave já
		'  existir e , claro, uma atualização ou exclusão somente deve acontecer
		'  se o registro realmente existir).
		'
		'  No caso de erro durante a execução do comando será armazenado
		'  código do erro na variável "mvarRetorno" e a rotina será finalizada.
		'
		Dim sSql As String

		sSql = ""
		
		' Refuses when no lookup has succeeded, since mvarChaveExiste would not describe the
		' current key. The message appears before any error handler is active.
		If mvarBuscaChave = False Then
			VBLibrary.VB6Methods.MsgBox6("oSauCrngAtivid:Método BuscaChave não executado!", MsgBoxStyle.Critical, "Método: Salva")
			mvarRetorno = 2
			Exit Sub
		End If
		
		
		On Error GoTo SALVA_ERR
		
		Dim nInclui As Short
		
		' Decision table. Key missing with pModo 1 inserts; key missing with another pModo returns
		' 45; key present with pModo 1 returns 15; key present with, for example, pModo 2 updates.
		' The 45 and 15 exits leave the database untouched.
		If mvarChaveExiste = False Then
			If pModo = 1 Then
				nInclui = 1
			Else
				mvarRetorno = 45
				'Se esta atualizando manda mensagem de erro
				Exit Sub
			End If
		Else
			If pModo = 1 Then
				mvarRetorno = 15
				'Se esta incluindo e ja existe manda mensagem de erro
				Exit Sub
			Else
				nInclui = 0
			End If
		End If
		
		' The column list and the VALUES list must stay in the same order, 98 columns in all.
		' Adding a column means adding it in both lists, in the UPDATE branch and in sMoveDados.
		If nInclui = 1 Then
			'INCLUI O REGISTRO NA TABELA.....
			sSql = "INSERT INTO ESO_PROCESSO_ESOCIAL("
			sSql = sSql & "eprCodEmpresa,"
			sSql = sSql & "eprNroFilial,"
			sSql = sSql & "eprNrProcesso,"
			sSql = sSql & "eprTpProcesso,"
			sSql = sSql & "eprDtInicio,"
			sSql = sSql & "eprDtEncerramento,"
			sSql = sSql & "eprIndDecisao,"
			sSql = sSql & "eprDtDecisao,"
			sSql = sSql & "eprIndDeposito,"
			sSql = sSql & "eprUFVaraProcJud,"
			sSql = sSql & "eprCodMunicProcJud,"
			sSql = sSql & "eprIdVaraProcJud,"
			sSql = sSql & "eprIndAutoriaProcJud,"
			sSql = sSql & "eprObservacao1,"
			sSql = sSql & "eprObservacao2, eprCodSusp, eprIndMatProc, eprHabilitado,"
			sSql = sSql & "eprCodSusp1, eprIndDecisao1, eprDtDecisao1,eprIndDeposito1,"
			sSql = sSql & "eprCodSusp2, eprIndDecisao2, eprDtDecisao2,eprIndDeposito2,"
			sSql = sSql & "eprCodSusp3, eprIndDecisao3, eprDtDecisao3,eprIndDeposito3,"
			sSql = sSql & "eprCodSusp4, eprIndDecisao4, eprDtDecisao4,eprIndDeposito4,"
			sSql = sSql & "eprCodSusp5, eprIndDecisao5, eprDtDecisao5,eprIndDeposito5,"
			sSql = sSql & "eprCodSusp6, eprIndDecisao6, eprDtDecisao6,eprIndDeposito6,"
			sSql = sSql & "eprCodSusp7, eprIndDecisao7, eprDtDecisao7,eprIndDeposito7,"
			sSql = sSql & "eprCodSusp8, eprIndDecisao8, eprDtDecisao8,eprIndDeposito8,"
			sSql = sSql & "eprCodSusp9, eprIndDecisao9, eprDtDecisao9,eprIndDeposito9,"
			sSql = sSql & "eprCodSusp10, eprIndDecisao10, eprDtDecisao10,eprIndDeposito10,"
			sSql = sSql & "eprCodSusp11, eprIndDecisao11, eprDtDecisao11,eprIndDeposito11,"
			sSql = sSql & "eprCodSusp12, eprIndDecisao12, eprDtDecisao12,eprIndDeposito12,"
			sSql = sSql & "eprCodSusp13, eprIndDecisao13, eprDtDecisao13,eprIndDeposito13,"
			sSql = sSql & "eprCodSusp14, eprIndDecisao14, eprDtDecisao14,eprIndDeposito14,"
			sSql = sSql & "eprCodSusp15, eprIndDecisao15, eprDtDecisao15,eprIndDeposito15,"
			sSql = sSql & "eprCodSusp16, eprIndDecisao16, eprDtDecisao16,eprIndDeposito16,"
			sSql = sSql & "eprCodSusp17, eprIndDecisao17, eprDtDecisao17,eprIndDeposito17,"
			sSql = sSql & "eprCodSusp18, eprIndDecisao18, eprDtDecisao18,eprIndDeposito18,"
			sSql = sSql & "eprCodSusp19, eprIndDecisao19, eprDtDecisao19,eprIndDeposito19,"
			sSql = sSql & "eprCodSusp20, eprIndDecisao20, eprDtDecisao20,eprIndDeposito20"
			sSql = sSql & " )"
			sSql = sSql & " VALUES ("
			' Text values are wrapped in quotes after fTextoSql doubles apostrophes, so a'b is
			' written as 'a''b'.
			sSql = sSql & "'" & fTextoSql(meprCodEmpresa) & "',"
			' Numbers are written unquoted, relying on the implicit Short-to-text conversion
			' allowed by Option Strict Off.
			sSql = sSql & meprNroFilial & ","
			sSql = sSql & "'" & fTextoSql(meprNrProcesso) & "',"
			sSql = sSql & meprTpProcesso & ","
			' On insert a date becomes NULL only when it trims to an empty string, which is what
			' sMoveDados stores for a NULL column. Any other value goes to CR_FormatDataEdit.
			If Trim(meprDtInicio) = "" Then
				sSql = sSql & "NULL,"
			Else
				' The literal returned by CR_FormatDataEdit for the current TipoBanco is placed
				' directly in the VALUES list, followed by the separating comma.
				sSql = sSql & CR77Lib.oLib.CR_FormatDataEdit(meprDtInicio, mvarTipoBanco, "") & ","
			End If
			If Trim(meprDtEncerramento) = "" Then
				sSql = sSql & "NULL,"
			Else
				sSql = sSql & CR77Lib.oLib.CR_FormatDataEdit(meprDtEncerramento, mvarTipoBanco, "") & ","
			End If
			sSql = sSql & meprIndDecisao & ","
			If Trim(meprDtDecisao) = "" Then
				sSql = sSql & "NULL,"
			Else
				sSql = sSql & CR77Lib.oLib.CR_FormatDataEdit(meprDtDecisao, mvarTipoBanco, "") & ","
			End If
			sSql = sSql & meprIndDeposito & ","
			sSql = sSql & "'" & fTextoSql(meprUFVaraProcJud) & "',"
			sSql = sSql & "'" & fTextoSql(meprCodMunicProcJud) & "',"
			sSql = sSql & "'" & fTextoSql(meprIdVaraProcJud) & "',"
			sSql = sSql & meprIndAutoriaProcJud & ","
			' The two observation texts go through CR_fCheckTexto instead of fTextoSql before
			' being quoted.
			sSql = sSql & "'" & CR77Lib.oLib.CR_fCheckTexto(meprObservacao1) & "',"
			sSql = sSql & "'" & CR77Lib.oLib.CR_fCheckTexto(meprObservacao2) & "',"
			sSql = sSql & "'" & fTextoSql(meprCodSusp) & "',"
			sSql = sSql & meprIndMatProc & ","
			' After Habilitado the twenty numbered groups follow. Each contributes a quoted code,
			' a decision indicator, a date or NULL, and a deposit indicator, in the same order as
			' the column list.
			sSql = sSql & meprHabilitado & ","
			sSql = sSql & "'" & fTextoSql(meprCodSusp1) & "',"
			sSql = sSql & meprIndDecisao1 & ","
			If Trim(meprDtDecisao1) = "" Then
				sSql = sSql & "NULL,"
			Else
				sSql = sSql & CR77Lib.oLib.CR_FormatDataEdit(meprDtDecisao1, mvarTipoBanco, "") & ","
			End If
			sSql = sSql & meprIndDeposito1 & ","
			sSql = sSql & "'" & fTextoSql(meprCodSusp2) & "',"
			sSql = sSql & meprIndDecisao2 & ","
			If Trim(meprDtDecisao2) = "" Then
				sSql = sSql & "NULL,"
			Else
				sSql = sSql & CR77Lib.oLib.CR_FormatDataEdit(meprDtDecisao2, mvarTipoBanco, "") & ","
			End If
			sSql = sSql & meprIndDeposito2 & ","
			sSql = sSql & "'" & fTextoSql(meprCodSusp3) & "',"
			sSql = sSql & meprIndDecisao3 & ","
			If Trim(meprDtDecisao3) = "" Then
				sSql = sSql & "NULL,"
			Else
				sSql = sSql & CR77Lib.oLib.CR_FormatDataEdit(meprDtDecisao3, mvarTipoBanco, "") & ","
			End If
			sSql = sSql & meprIndDeposito3 & ","
			sSql = sSql & "'" & fTextoSql(meprCodSusp4) & "',"
			sSql = sSql & meprIndDecisao4 & ","
			If Trim(meprDtDecisao4) = "" Then
				sSql = sSql & "NULL,"
			Else
				sSql = sSql & CR77Lib.oLib.CR_FormatDataEdit(meprDtDecisao4, mvarTipoBanco, "") & ","
			End If
			sSql = sSql & meprIndDeposito4 & ","
			sSql = sSql & "'" & fTextoSql(meprCodSusp5) & "',"
			sSql = sSql & meprIndDecisao5 & ","
			If Trim(meprDtDecisao5) = "" Then
				sSql = sSql & "NULL,"
			Else
				sSql = sSql & CR77Lib.oLib.CR_FormatDataEdit(meprDtDecisao5, mvarTipoBanco, "") & ","
			End If
			sSql = sSql & meprIndDeposito5 & ","
			sSql = sSql & "'" & fTextoSql(meprCodSusp6) & "',"
			sSql = sSql & meprIndDecisao6 & ","
			If Trim(meprDtDecisao6) = "" Then
				sSql = sSql & "NULL,"
			Else
				sSql = sSql & CR77Lib.oLib.CR_FormatDataEdit(meprDtDecisao6, mvarTipoBanco, "") & ","
			End If
			sSql = sSql & meprIndDeposito6 & ","
			sSql = sSql & "'" & fTextoSql(meprCodSusp7) & "',"
			sSql = sSql & meprIndDecisao7 & ","
			If Trim(meprDtDecisao7) = "" Then
				sSql = sSql & "NULL,"
			Else
				sSql = sSql & CR77Lib.oLib.CR_FormatDataEdit(meprDtDecisao7, mvarTipoBanco, "") & ","
			End If
			sSql = sSql & meprIndDeposito7 & ","
			sSql = sSql & "'" & fTextoSql(meprCodSusp8) & "',"
			sSql = sSql & meprIndDecisao8 & ","
			If Trim(meprDtDecisao8) = "" Then
				sSql = sSql & "NULL,"
			Else
				sSql = sSql & CR77Lib.oLib.CR_FormatDataEdit(meprDtDecisao8, mvarTipoBanco, "") & ","
			End If
			sSql = sSql & meprIndDeposito8 & ","
			sSql = sSql & "'" & fTextoSql(meprCodSusp9) & "',"
			sSql = sSql & meprIndDecisao9 & ","
			If Trim(meprDtDecisao9) = "" Then
				sSql = sSql & "NULL,"
			Else
				sSql = sSql & CR77Lib.oLib.CR_FormatDataEdit(meprDtDecisao9, mvarTipoBanco, "") & ","
			End If
			sSql = sSql & meprIndDeposito9 & ","
			sSql = sSql & "'" & fTextoSql(meprCodSusp10) & "',"
			sSql = sSql & meprIndDecisao10 & ","
			If Trim(meprDtDecisao10) = "" Then
				sSql = sSql & "NULL,"
			Else
				sSql = sSql & CR77Lib.oLib.CR_FormatDataEdit(meprDtDecisao10, mvarTipoBanco, "") & ","
			End If
			sSql = sSql & meprIndDeposito10 & ","
			sSql = sSql & "'" & fTextoSql(meprCodSusp11) & "',"
			sSql = sSql & meprIndDecisao11 & ","
			If Trim(meprDtDecisao11) = "" Then
				sSql = sSql & "NULL,"
			Else
				sSql = sSql & CR77Lib.oLib.CR_FormatDataEdit(meprDtDecisao11, mvarTipoBanco, "") & ","
			End If
			sSql = sSql & meprIndDeposito11 & ","
			sSql = sSql & "'" & fTextoSql(meprCodSusp12) & "',"
			sSql = sSql & meprIndDecisao12 & ","
			If Trim(meprDtDecisao12) = "" Then
				sSql = sSql & "NULL,"
			Else
				sSql = sSql & CR77Lib.oLib.CR_FormatDataEdit(meprDtDecisao12, mvarTipoBanco, "") & ","
			End If
			sSql = sSql & meprIndDeposito12 & ","
			sSql = sSql & "'" & fTextoSql(meprCodSusp13) & "',"
			sSql = sSql & meprIndDecisao13 & ","
			If Trim(meprDtDecisao13) = "" Then
				sSql = sSql & "NULL,"
			Else
				sSql = sSql & CR77Lib.oLib.CR_FormatDataEdit(meprDtDecisao13, mvarTipoBanco, "") & ","
			End If
			sSql = sSql & meprIndDeposito13 & ","
			sSql = sSql & "'" & fTextoSql(meprCodSusp14) & "',"
			sSql = sSql & meprIndDecisao14 & ","
			If Trim(meprDtDecisao14) = "" Then
				sSql = sSql & "NULL,"
			Else
				sSql = sSql & CR77Lib.oLib.CR_FormatDataEdit(meprDtDecisao14, mvarTipoBanco, "") & ","
			End If
			sSql = sSql & meprIndDeposito14 & ","
			sSql = sSql & "'" & fTextoSql(meprCodSusp15) & "',"
			sSql = sSql & meprIndDecisao15 & ","
			If Trim(meprDtDecisao15) = "" Then
				sSql = sSql & "NULL,"
			Else
				sSql = sSql & CR77Lib.oLib.CR_FormatDataEdit(meprDtDecisao15, mvarTipoBanco, "") & ","
			End If
			sSql = sSql & meprIndDeposito15 & ","
			sSql = sSql & "'" & fTextoSql(meprCodSusp16) & "',"
			sSql = sSql & meprIndDecisao16 & ","
			If Trim(meprDtDecisao16) = "" Then
				sSql = sSql & "NULL,"
			Else
				sSql = sSql & CR77Lib.oLib.CR_FormatDataEdit(meprDtDecisao16, mvarTipoBanco, "") & ","
			End If
			sSql = sSql & meprIndDeposito16 & ","
			sSql = sSql & "'" & fTextoSql(meprCodSusp17) & "',"
			sSql = sSql & meprIndDecisao17 & ","
			If Trim(meprDtDecisao17) = "" Then
				sSql = sSql & "NULL,"
			Else
				sSql = sSql & CR77Lib.oLib.CR_FormatDataEdit(meprDtDecisao17, mvarTipoBanco, "") & ","
			End If
			sSql = sSql & meprIndDeposito17 & ","
			sSql = sSql & "'" & fTextoSql(meprCodSusp18) & "',"
			sSql = sSql & meprIndDecisao18 & ","
			If Trim(meprDtDecisao18) = "" Then
				sSql = sSql & "NULL,"
			Else
				sSql = sSql & CR77Lib.oLib.CR_FormatDataEdit(meprDtDecisao18, mvarTipoBanco, "") & ","
			End If
			sSql = sSql & meprIndDeposito18 & ","
			sSql = sSql & "'" & fTextoSql(meprCodSusp19) & "',"
			sSql = sSql & meprIndDecisao19 & ","
			If Trim(meprDtDecisao19) = "" Then
				sSql = sSql & "NULL,"
			Else
				sSql = sSql & CR77Lib.oLib.CR_FormatDataEdit(meprDtDecisao19, mvarTipoBanco, "") & ","
			End If
			sSql = sSql & meprIndDeposito19 & ","
			sSql = sSql & "'" & fTextoSql(meprCodSusp20) & "',"
			sSql = sSql & meprIndDecisao20 & ","
			If Trim(meprDtDecisao20) = "" Then
				sSql = sSql & "NULL,"
			Else
				sSql = sSql & CR77Lib.oLib.CR_FormatDataEdit(meprDtDecisao20, mvarTipoBanco, "") & ","
			End If
			' The last value has no trailing comma, matching eprIndDeposito20 closing the column
			' list.
			sSql = sSql & meprIndDeposito20
			sSql = sSql & ")"
		Else
			'ATUALIZA O REGISTRO NA TABELA.....
			sSql = "UPDATE ESO_PROCESSO_ESOCIAL SET "
			
			' The key columns are not in the SET list; they appear only in the WHERE clause, so an
			' update never changes the key.
			sSql = sSql & "eprTpProcesso =" & meprTpProcesso & ","
			
			' The update branch tests with IsDate6 instead of the blank test used for insert, so
			' any value IsDate6 rejects, including "", is stored as NULL.
			If IsDate6(meprDtInicio) = False Then
				sSql = sSql & "eprDtInicio = NULL,"
			Else
				sSql = sSql & "eprDtInicio = " & CR77Lib.oLib.CR_FormatDataEdit(meprDtInicio, mvarTipoBanco, "") & ","
			End If
			
			If IsDate6(meprDtEncerramento) = False Then
				sSql = sSql & "eprDtEncerramento = NULL,"
			Else
				sSql = sSql & "eprDtEncerramento = " & CR77Lib.oLib.CR_FormatDataEdit(meprDtEncerramento, mvarTipoBanco, "") & ","
			End If
			
			sSql = sSql & "eprIndDecisao =" & meprIndDecisao & ","
			
			If IsDate6(meprDtDecisao) = False Then
				sSql = sSql & "eprDtDecisao = NULL,"
			Else
				sSql = sSql & "eprDtDecisao = " & CR77Lib.oLib.CR_FormatDataEdit(meprDtDecisao, mvarTipoBanco, "") & ","
			End If
			
			sSql = sSql & "eprIndDeposito = " & meprIndDeposito & ","
			
			' The three text values here go through fTextoSql, as in the insert branch.
			sSql = sSql & "eprUFVaraProcJUD ='" & fTextoSql(meprUFVaraProcJud) & "',"
			sSql = sSql & "eprCodMunicProcJUD ='" & fTextoSql(meprCodMunicProcJud) & "',"
			sSql = sSql & "eprIdVaraProcJUD ='" & fTextoSql(meprIdVaraProcJud) & "',"
			
			sSql = sSql & "eprIndAutoriaProcJud = " & meprIndAutoriaProcJud & ","
			
			sSql = sSql & "eprObservacao1 ='" & CR77Lib.oLib.CR_fCheckTexto(meprObservacao1) & "',"
			sSql = sSql & "eprObservacao2 ='" & CR77Lib.oLib.CR_fCheckTexto(meprObservacao2) & "',"
			
			' In the update branch the CodSusp codes are escaped through CR_fCheckTexto, while the
			' insert branch passed them through fTextoSql.
			sSql = sSql & "eprCodSusp ='" & CR77Lib.oLib.CR_fCheckTexto(meprCodSusp) & "',"
			sSql = sSql & "eprIndMatProc =" & meprIndMatProc & ","
			sSql = sSql & "eprHabilitado = " & meprHabilitado & ","
			' The twenty numbered groups repeat the same four assignments, with dates going to
			' NULL whenever IsDate6 rejects them.
			sSql = sSql & "eprCodSusp1 ='" & CR77Lib.oLib.CR_fCheckTexto(meprCodSusp1) & "',"
			sSql = sSql & "eprIndDecisao1 =" & meprIndDecisao1 & ","
			
			If IsDate6(meprDtDecisao1) = False Then
				sSql = sSql & "eprDtDecisao1 = NULL,"
			Else
				sSql = sSql & "eprDtDecisao1 = " & CR77Lib.oLib.CR_FormatDataEdit(meprDtDecisao1, mvarTipoBanco, "") & ","
			End If
			
			sSql = sSql & "eprIndDeposito1 = " & meprIndDeposito1 & ","
			sSql = sSql & "eprCodSusp2 ='" & CR77Lib.oLib.CR_fCheckTexto(meprCodSusp2) & "',"
			sSql = sSql & "eprIndDecisao2 =" & meprIndDecisao2 & ","
			
			If IsDate6(meprDtDecisao2) = False Then
				sSql = sSql & "eprDtDecisao2 = NULL,"
			Else
				sSql = sSql & "eprDtDecisao2 = " & CR77Lib.oLib.CR_FormatDataEdit(meprDtDecisao2, mvarTipoBanco, "") & ","
			End If
			
			sSql = sSql & "eprIndDeposito2 = " & meprIndDeposito2 & ","
			sSql = sSql & "eprCodSusp3 ='" & CR77Lib.oLib.CR_fCheckTexto(meprCodSusp3) & "',"
			sSql = sSql & "eprIndDecisao3 =" & meprIndDecisao3 & ","
			
			If IsDate6(meprDtDecisao3) = False Then
				sSql = sSql & "eprDtDecisao3 = NULL,"
			Else
				sSql = sSql & "eprDtDecisao3 = " & CR77Lib.oLib.CR_FormatDataEdit(meprDtDecisao3, mvarTipoBanco, "") & ","
			End If
			
			sSql = sSql & "eprIndDeposito3 = " & meprIndDeposito3 & ","
			sSql = sSql & "eprCodSusp4 ='" & CR77Lib.oLib.CR_fCheckTexto(meprCodSusp4) & "',"
			sSql = sSql & "eprIndDecisao4 =" & meprIndDecisao4 & ","
			
			If IsDate6(meprDtDecisao4) = False Then
				sSql = sSql & "eprDtDecisao4 = NULL,"
			Else
				sSql = sSql & "eprDtDecisao4 = " & CR77Lib.oLib.CR_FormatDataEdit(meprDtDecisao4, mvarTipoBanco, "") & ","
			End If
			
			sSql = sSql & "eprIndDeposito4 = " & meprIndDeposito4 & ","
			sSql = sSql & "eprCodSusp5 ='" & CR77Lib.oLib.CR_fCheckTexto(meprCodSusp5) & "',"
			sSql = sSql & "eprIndDecisao5 =" & meprIndDecisao5 & ","
			
			If IsDate6(meprDtDecisao5) = False Then
				sSql = sSql & "eprDtDecisao5 = NULL,"
			Else
				sSql = sSql & "eprDtDecisao5 = " & CR77Lib.oLib.CR_FormatDataEdit(meprDtDecisao5, mvarTipoBanco, "") & ","
			End If
			
			sSql = sSql & "eprIndDeposito5 = " & meprIndDeposito5 & ","
			sSql = sSql & "eprCodSusp6 ='" & CR77Lib.oLib.CR_fCheckTexto(meprCodSusp6) & "',"
			sSql = sSql & "eprIndDecisao6 =" & meprIndDecisao6 & ","
			
			If IsDate6(meprDtDecisao6) = False Then
				sSql = sSql & "eprDtDecisao6 = NULL,"
			Else
				sSql = sSql & "eprDtDecisao6 = " & CR77Lib.oLib.CR_FormatDataEdit(meprDtDecisao6, mvarTipoBanco, "") & ","
			End If
			
			sSql = sSql & "eprIndDeposito6 = " & meprIndDeposito6 & ","
			sSql = sSql & "eprCodSusp7 ='" & CR77Lib.oLib.CR_fCheckTexto(meprCodSusp7) & "',"
			sSql = sSql & "eprIndDecisao7 =" & meprIndDecisao7 & ","
			
			If IsDate6(meprDtDecisao7) = False Then
				sSql = sSql & "eprDtDecisao7 = NULL,"
			Else
				sSql = sSql & "eprDtDecisao7 = " & CR77Lib.oLib.CR_FormatDataEdit(meprDtDecisao7, mvarTipoBanco, "") & ","
			End If
			
			sSql = sSql & "eprIndDeposito7 = " & meprIndDeposito7 & ","
			sSql = sSql & "eprCodSusp8 ='" & CR77Lib.oLib.CR_fCheckTexto(meprCodSusp8) & "',"
			sSql = sSql & "eprIndDecisao8 =" & meprIndDecisao8 & ","
			
			If IsDate6(meprDtDecisao8) = False Then
				sSql = sSql & "eprDtDecisao8 = NULL,"
			Else
				sSql = sSql & "eprDtDecisao8 = " & CR77Lib.oLib.CR_FormatDataEdit(meprDtDecisao8, mvarTipoBanco, "") & ","
			End If
			
			sSql = sSql & "eprIndDeposito8 = " & meprIndDeposito8 & ","
			sSql = sSql & "eprCodSusp9 ='" & CR77Lib.oLib.CR_fCheckTexto(meprCodSusp9) & "',"
			sSql = sSql & "eprIndDecisao9 =" & meprIndDecisao9 & ","
			
			If IsDate6(meprDtDecisao9) = False Then
				sSql = sSql & "eprDtDecisao9 = NULL,"
			Else
				sSql = sSql & "eprDtDecisao9 = " & CR77Lib.oLib.CR_FormatDataEdit(meprDtDecisao9, mvarTipoBanco, "") & ","
			End If
			
			sSql = sSql & "eprIndDeposito9 = " & meprIndDeposito9 & ","
			sSql = sSql & "eprCodSusp10 ='" & CR77Lib.oLib.CR_fCheckTexto(meprCodSusp10) & "',"
			sSql = sSql & "eprIndDecisao10 =" & meprIndDecisao10 & ","
			
			If IsDate6(meprDtDecisao10) = False Then
				sSql = sSql & "eprDtDecisao10 = NULL,"
			Else
				sSql = sSql & "eprDtDecisao10 = " & CR77Lib.oLib.CR_FormatDataEdit(meprDtDecisao10, mvarTipoBanco, "") & ","
			End If
			
			sSql = sSql & "eprIndDeposito10 = " & meprIndDeposito10 & ","
			sSql = sSql & "eprCodSusp11 ='" & CR77Lib.oLib.CR_fCheckTexto(meprCodSusp11) & "',"
			sSql = sSql & "eprIndDecisao11 =" & meprIndDecisao11 & ","
			
			If IsDate6(meprDtDecisao11) = False Then
				sSql = sSql & "eprDtDecisao11 = NULL,"
			Else
				sSql = sSql & "eprDtDecisao11 = " & CR77Lib.oLib.CR_FormatDataEdit(meprDtDecisao11, mvarTipoBanco, "") & ","
			End If
			
			sSql = sSql & "eprIndDeposito11 = " & meprIndDeposito11 & ","
			sSql = sSql & "eprCodSusp12 ='" & CR77Lib.oLib.CR_fCheckTexto(meprCodSusp12) & "',"
			sSql = sSql & "eprIndDecisao12 =" & meprIndDecisao12 & ","
			
			If IsDate6(meprDtDecisao12) = False Then
				sSql = sSql & "eprDtDecisao12 = NULL,"
			Else
				sSql = sSql & "eprDtDecisao12 = " & CR77Lib.oLib.CR_FormatDataEdit(meprDtDecisao12, mvarTipoBanco, "") & ","
			End If
			
			sSql = sSql & "eprIndDeposito12 = " & meprIndDeposito12 & ","
			sSql = sSql & "eprCodSusp13 ='" & CR77Lib.oLib.CR_fCheckTexto(meprCodSusp13) & "',"
			sSql = sSql & "eprIndDecisao13 =" & meprIndDecisao13 & ","
			
			If IsDate6(meprDtDecisao13) = False Then
				sSql = sSql & "eprDtDecisao13 = NULL,"
			Else
				sSql = sSql & "eprDtDecisao13 = " & CR77Lib.oLib.CR_FormatDataEdit(meprDtDecisao13, mvarTipoBanco, "") & ","
			End If
			
			sSql = sSql & "eprIndDeposito13 = " & meprIndDeposito13 & ","
			sSql = sSql & "eprCodSusp14 ='" & CR77Lib.oLib.CR_fCheckTexto(meprCodSusp14) & "',"
			sSql = sSql & "eprIndDecisao14 =" & meprIndDecisao14 & ","
			
			If IsDate6(meprDtDecisao14) = False Then
				sSql = sSql & "eprDtDecisao14 = NULL,"
			Else
				sSql = sSql & "eprDtDecisao14 = " & CR77Lib.oLib.CR_FormatDataEdit(meprDtDecisao14, mvarTipoBanco, "") & ","
			End If
			
			sSql = sSql & "eprIndDeposito14 = " & meprIndDeposito14 & ","
			sSql = sSql & "eprCodSusp15 ='" & CR77Lib.oLib.CR_fCheckTexto(meprCodSusp15) & "',"
			sSql = sSql & "eprIndDecisao15 =" & meprIndDecisao15 & ","
			
			If IsDate6(meprDtDecisao15) = False Then
				sSql = sSql & "eprDtDecisao15 = NULL,"
			Else
				sSql = sSql & "eprDtDecisao15 = " & CR77Lib.oLib.CR_FormatDataEdit(meprDtDecisao15, mvarTipoBanco, "") & ","
			End If
			
			sSql = sSql & "eprIndDeposito15 = " & meprIndDeposito15 & ","
			sSql = sSql & "eprCodSusp16 ='" & CR77Lib.oLib.CR_fCheckTexto(meprCodSusp16) & "',"
			sSql = sSql & "eprIndDecisao16 =" & meprIndDecisao16 & ","
			
			If IsDate6(meprDtDecisao16) = False Then
				sSql = sSql & "eprDtDecisao16 = NULL,"
			Else
				sSql = sSql & "eprDtDecisao16 = " & CR77Lib.oLib.CR_FormatDataEdit(meprDtDecisao16, mvarTipoBanco, "") & ","
			End If
			
			sSql = sSql & "eprIndDeposito16 = " & meprIndDeposito16 & ","
			sSql = sSql & "eprCodSusp17 ='" & CR77Lib.oLib.CR_fCheckTexto(meprCodSusp17) & "',"
			sSql = sSql & "eprIndDecisao17 =" & meprIndDecisao17 & ","
			
			If IsDate6(meprDtDecisao17) = False Then
				sSql = sSql & "eprDtDecisao17 = NULL,"
			Else
				sSql = sSql & "eprDtDecisao17 = " & CR77Lib.oLib.CR_FormatDataEdit(meprDtDecisao17, mvarTipoBanco, "") & ","
			End If
			
			sSql = sSql & "eprIndDeposito17 = " & meprIndDeposito17 & ","
			sSql = sSql & "eprCodSusp18 ='" & CR77Lib.oLib.CR_fCheckTexto(meprCodSusp18) & "',"
			sSql = sSql & "eprIndDecisao18 =" & meprIndDecisao18 & ","
			
			If IsDate6(meprDtDecisao18) = False Then
				sSql = sSql & "eprDtDecisao18 = NULL,"
			Else
				sSql = sSql & "eprDtDecisao18 = " & CR77Lib.oLib.CR_FormatDataEdit(meprDtDecisao18, mvarTipoBanco, "") & ","
			End If
			
			sSql = sSql & "eprIndDeposito18 = " & meprIndDeposito18 & ","
			sSql = sSql & "eprCodSusp19 ='" & CR77Lib.oLib.CR_fCheckTexto(meprCodSusp19) & "',"
			sSql = sSql & "eprIndDecisao19 =" & meprIndDecisao19 & ","
			
			If IsDate6(meprDtDecisao19) = False Then
				sSql = sSql & "eprDtDecisao19 = NULL,"
			Else
				sSql = sSql & "eprDtDecisao19 = " & CR77Lib.oLib.CR_FormatDataEdit(meprDtDecisao19, mvarTipoBanco, "") & ","
			End If
			
			sSql = sSql & "eprIndDeposito19 = " & meprIndDeposito19 & ","
			sSql = sSql & "eprCodSusp20 ='" & CR77Lib.oLib.CR_fCheckTexto(meprCodSusp20) & "',"
			sSql = sSql & "eprIndDecisao20 =" & meprIndDecisao20 & ","
			
			If IsDate6(meprDtDecisao20) = False Then
				sSql = sSql & "eprDtDecisao20 = NULL,"
			Else
				sSql = sSql & "eprDtDecisao20 = " & CR77Lib.oLib.CR_FormatDataEdit(meprDtDecisao20, mvarTipoBanco, "") & ","
			End If
			
			' The last SET item has no trailing comma, so the WHERE clause follows directly.
			sSql = sSql & "eprIndDeposito20 = " & meprIndDeposito20
			' The WHERE clause uses the same three key fields as BuscaChave, so the update reaches
			' the row that lookup found, provided the key properties were not changed in between.
			sSql = sSql & " WHERE "
			sSql = sSql & " eprCodEmpresa ='" & fTextoSql(meprCodEmpresa) & "'"
			sSql = sSql & " AND eprNroFilial = " & meprNroFilial
			sSql = sSql & " AND eprNrProcesso = '" & fTextoSql(meprNrProcesso) & "'"
			
		End If
		
		' The row count is not read, so Retorno 0 only means the statement raised no error.
		mvarCn.Execute(sSql)
		
		' The existence flags are left as they were, so calling Salva again with pModo 1 after a
		' successful insert still sees the key as missing until BuscaChave runs again.
		mvarRetorno = 0
		
SALVA_FIM: 
		Exit Sub
		
' Database errors are reported through CR_TrataErros and turned into Retorno 2; mvarChaveExiste
' and mvarBuscaChave keep their values.
SALVA_ERR: 
		CR77Lib.oErr.CR_TrataErros(Err.Number, Err.Description, 0, "Método: Salva")
		mvarRetorno = 2
		Resume SALVA_FIM
		
	End Sub
	
	
	
	''' <summary>
	''' Copies the current row of mvarDset into the fields column by column, replacing NULL with an
	''' empty string for texts and dates and 0 for numbers. MontaSet and LeProximo call it after
	''' positioning the recordset, and it sets Retorno 0 once every column has been copied.
	''' </summary>
	Private Sub sMoveDados()

        On Error GoTo fim

        ' These guards let the method be called safely when MontaSet has not run or the recordset
        ' is already past its last row; both cases give Retorno 1 and leave the fields unchanged.
        If mvarDset Is Nothing Then
            mvarRetorno = 1
            Exit Sub
        End If

        If mvarDset.EOF Then
            mvarRetorno = 1
            Exit Sub
        End If

        ' Each IsDBNull test is needed because assigning DBNull to a String or Short field raises
        ' a conversion error.
        If IsDBNull(mvarDset.Fields("eprCodEmpresa").Value) Then
            meprCodEmpresa = ""
        Else
            meprCodEmpresa = mvarDset.Fields("eprCodEmpresa").Value
        End If

        If IsDBNull(mvarDset.Fields("eprNroFilial").Value) Then
            meprNroFilial = 0
        Else
            ' Numeric columns are converted implicitly to Short under Option Strict Off. A value
            ' outside -32768 to 32767 raises and ends the copy with Retorno 2.
            meprNroFilial = mvarDset.Fields("eprNroFilial").Value
        End If

        If IsDBNull(mvarDset.Fields("eprNrProcesso").Value) Then
            meprNrProcesso = ""
        Else
            meprNrProcesso = mvarDset.Fields("eprNrProcesso").Value
        End If

        If IsDBNull(mvarDset.Fields("eprTpProcesso").Value) Then
            meprTpProcesso = 0
        Else
            meprTpProcesso = mvarDset.Fields("eprTpProcesso").Value
        End If

        ' A date keeps whatever value type the provider returns. A NULL becomes an empty string,
        ' so Salva's blank or IsDate6 test writes NULL back.
        If IsDBNull(mvarDset.Fields("eprDtInicio").Value) Then
            meprDtInicio = ""
        Else
            meprDtInicio = mvarDset.Fields("eprDtInicio").Value
        End If

        If IsDBNull(mvarDset.Fields("eprDtEncerramento").Value) Then
            meprDtEncerramento = ""
        Else
            meprDtEncerramento = mvarDset.Fields("eprDtEncerramento").Value
        End If

        If IsDBNull(mvarDset.Fields("eprIndDecisao").Value) Then
            meprIndDecisao = 0
        Else
            meprIndDecisao = mvarDset.Fields("eprIndDecisao").Value
        End If

        If IsDBNull(mvarDset.Fields("eprDtDecisao").Value) Then
            meprDtDecisao = ""
        Else
            meprDtDecisao = mvarDset.Fields("eprDtDecisao").Value
        End If

        If IsDBNull(mvarDset.Fields("eprIndDeposito").Value) Then
            meprIndDeposito = 0
        Else
            meprIndDeposito = mvarDset.Fields("eprIndDeposito").Value
        End If

        If IsDBNull(mvarDset.Fields("eprUFVaraProcJud").Value) Then
            meprUFVaraProcJud = ""
        Else
            meprUFVaraProcJud = mvarDset.Fields("eprUFVaraProcJud").Value
        End If

        If IsDBNull(mvarDset.Fields("eprCodMunicProcJud").Value) Then
            meprCodMunicProcJud = ""
        Else
            meprCodMunicProcJud = mvarDset.Fields("eprCodMunicProcJud").Value
        End If

        If IsDBNull(mvarDset.Fields("eprIdVaraProcJud").Value) Then
            meprIdVaraProcJud = ""
        Else
            meprIdVaraProcJud = mvarDset.Fields("eprIdVaraProcJud").Value
        End If

        If IsDBNull(mvarDset.Fields("eprIndAutoriaProcJud").Value) Then
            meprIndAutoriaProcJud = 0
        Else
            meprIndAutoriaProcJud = mvarDset.Fields("eprIndAutoriaProcJud").Value
        End If

        ' Observation texts are copied as stored; Salva's CR_fCheckTexto call is applied only when
        ' they are written back.
        If IsDBNull(mvarDset.Fields("eprObservacao1").Value) Then
            meprObservacao1 = ""
        Else
            meprObservacao1 = mvarDset.Fields("eprObservacao1").Value
        End If

        If IsDBNull(mvarDset.Fields("eprObservacao2").Value) Then
            meprObservacao2 = ""
        Else
            meprObservacao2 = mvarDset.Fields("eprObservacao2").Value
        End If

        If IsDBNull(mvarDset.Fields("eprHabilitado").Value) Then
            meprHabilitado = 0
        Else
            meprHabilitado = mvarDset.Fields("eprHabilitado").Value
        End If

        If IsDBNull(mvarDset.Fields("eprCodSusp").Value) Then
            meprCodSusp = ""
        Else
            meprCodSusp = mvarDset.Fields("eprCodSusp").Value
        End If

        If IsDBNull(mvarDset.Fields("eprIndMatProc").Value) Then
            meprIndMatProc = 0
        Else
            meprIndMatProc = mvarDset.Fields("eprIndMatProc").Value
        End If

        ' The numbered columns are read grouped by kind: all codes first, then decision
        ' indicators, dates and deposits. The order only matters on failure, because a column that
        ' cannot be read stops the copy, leaving earlier fields from this row and later ones from
        ' the previous row.
        If IsDBNull(mvarDset.Fields("eprCodSusp1").Value) Then
            meprCodSusp1 = ""
        Else
            meprCodSusp1 = mvarDset.Fields("eprCodSusp1").Value
        End If

        If IsDBNull(mvarDset.Fields("eprCodSusp2").Value) Then
            meprCodSusp2 = ""
        Else
            meprCodSusp2 = mvarDset.Fields("eprCodSusp2").Value
        End If

        If IsDBNull(mvarDset.Fields("eprCodSusp3").Value) Then
            meprCodSusp3 = ""
        Else
            meprCodSusp3 = mvarDset.Fields("eprCodSusp3").Value
        End If

        If IsDBNull(mvarDset.Fields("eprCodSusp4").Value) Then
            meprCodSusp4 = ""
        Else
            meprCodSusp4 = mvarDset.Fields("eprCodSusp4").Value
        End If

        If IsDBNull(mvarDset.Fields("eprCodSusp5").Value) Then
            meprCodSusp5 = ""
        Else
            meprCodSusp5 = mvarDset.Fields("eprCodSusp5").Value
        End If

        If IsDBNull(mvarDset.Fields("eprCodSusp6").Value) Then
            meprCodSusp6 = ""
        Else
            meprCodSusp6 = mvarDset.Fields("eprCodSusp6").Value
        End If

        If IsDBNull(mvarDset.Fields("eprCodSusp7").Value) Then
            meprCodSusp7 = ""
        Else
            meprCodSusp7 = mvarDset.Fields("eprCodSusp7").Value
        End If

        If IsDBNull(mvarDset.Fields("eprCodSusp8").Value) Then
            meprCodSusp8 = ""
        Else
            meprCodSusp8 = mvarDset.Fields("eprCodSusp8").Value
        End If

        If IsDBNull(mvarDset.Fields("eprCodSusp9").Value) Then
            meprCodSusp9 = ""
        Else
            meprCodSusp9 = mvarDset.Fields("eprCodSusp9").Value
        End If

        If IsDBNull(mvarDset.Fields("eprCodSusp10").Value) Then
            meprCodSusp10 = ""
        Else
            meprCodSusp10 = mvarDset.Fields("eprCodSusp10").Value
        End If

        If IsDBNull(mvarDset.Fields("eprCodSusp11").Value) Then
            meprCodSusp11 = ""
        Else
            meprCodSusp11 = mvarDset.Fields("eprCodSusp11").Value
        End If

        If IsDBNull(mvarDset.Fields("eprCodSusp12").Value) Then
            meprCodSusp12 = ""
        Else
            meprCodSusp12 = mvarDset.Fields("eprCodSusp12").Value
        End If

        If IsDBNull(mvarDset.Fields("eprCodSusp13").Value) Then
            meprCodSusp13 = ""
        Else
            meprCodSusp13 = mvarDset.Fields("eprCodSusp13").Value
        End If

        If IsDBNull(mvarDset.Fields("eprCodSusp14").Value) Then
            meprCodSusp14 = ""
        Else
            meprCodSusp14 = mvarDset.Fields("eprCodSusp14").Value
        End If

        If IsDBNull(mvarDset.Fields("eprCodSusp15").Value) Then
            meprCodSusp15 = ""
        Else
            meprCodSusp15 = mvarDset.Fields("eprCodSusp15").Value
        End If

        If IsDBNull(mvarDset.Fields("eprCodSusp16").Value) Then
            meprCodSusp16 = ""
        Else
            meprCodSusp16 = mvarDset.Fields("eprCodSusp16").Value
        End If

        If IsDBNull(mvarDset.Fields("eprCodSusp17").Value) Then
            meprCodSusp17 = ""
        Else
            meprCodSusp17 = mvarDset.Fields("eprCodSusp17").Value
        End If

        If IsDBNull(mvarDset.Fields("eprCodSusp18").Value) Then
            meprCodSusp18 = ""
        Else
            meprCodSusp18 = mvarDset.Fields("eprCodSusp18").Value
        End If

        If IsDBNull(mvarDset.Fields("eprCodSusp19").Value) Then
            meprCodSusp19 = ""
        Else
            meprCodSusp19 = mvarDset.Fields("eprCodSusp19").Value
        End If

        If IsDBNull(mvarDset.Fields("eprCodSusp20").Value) Then
            meprCodSusp20 = ""
        Else
            meprCodSusp20 = mvarDset.Fields("eprCodSusp20").Value
        End If


        ' Decision indicators land in Short fields, so the String properties later return them as
        ' text, for example "0" for a NULL column.
        If IsDBNull(mvarDset.Fields("eprIndDecisao1").Value) Then
            meprIndDecisao1 = 0
        Else
            meprIndDecisao1 = mvarDset.Fields("eprIndDecisao1").Value
        End If

        If IsDBNull(mvarDset.Fields("eprIndDecisao2").Value) Then
            meprIndDecisao2 = 0
        Else
            meprIndDecisao2 = mvarDset.Fields("eprIndDecisao2").Value
        End If

        If IsDBNull(mvarDset.Fields("eprIndDecisao3").Value) Then
            meprIndDecisao3 = 0
        Else
            meprIndDecisao3 = mvarDset.Fields("eprIndDecisao3").Value
        End If

        If IsDBNull(mvarDset.Fields("eprIndDecisao4").Value) Then
            meprIndDecisao4 = 0
        Else
            meprIndDecisao4 = mvarDset.Fields("eprIndDecisao4").Value
        End If

        If IsDBNull(mvarDset.Fields("eprIndDecisao5").Value) Then
            meprIndDecisao5 = 0
        Else
            meprIndDecisao5 = mvarDset.Fields("eprIndDecisao5").Value
        End If

        If IsDBNull(mvarDset.Fields("eprIndDecisao6").Value) Then
            meprIndDecisao6 = 0
        Else
            meprIndDecisao6 = mvarDset.Fields("eprIndDecisao6").Value
        End If

        If IsDBNull(mvarDset.Fields("eprIndDecisao7").Value) Then
            meprIndDecisao7 = 0
        Else
            meprIndDecisao7 = mvarDset.Fields("eprIndDecisao7").Value
        End If

        If IsDBNull(mvarDset.Fields("eprIndDecisao8").Value) Then
            meprIndDecisao8 = 0
        Else
            meprIndDecisao8 = mvarDset.Fields("eprIndDecisao8").Value
        End If

        If IsDBNull(mvarDset.Fields("eprIndDecisao9").Value) Then
            meprIndDecisao9 = 0
        Else
            meprIndDecisao9 = mvarDset.Fields("eprIndDecisao9").Value
        End If

        If IsDBNull(mvarDset.Fields("eprIndDecisao10").Value) Then
            meprIndDecisao10 = 0
        Else
            meprIndDecisao10 = mvarDset.Fields("eprIndDecisao10").Value
        End If


        If IsDBNull(mvarDset.Fields("eprIndDecisao11").Value) Then
            meprIndDecisao11 = 0
        Else
            meprIndDecisao11 = mvarDset.Fields("eprIndDecisao11").Value
        End If

        If IsDBNull(mvarDset.Fields("eprIndDecisao12").Value) Then
            meprIndDecisao12 = 0
        Else
            meprIndDecisao12 = mvarDset.Fields("eprIndDecisao12").Value
        End If

        If IsDBNull(mvarDset.Fields("eprIndDecisao13").Value) Then
            meprIndDecisao13 = 0
        Else
            meprIndDecisao13 = mvarDset.Fields("eprIndDecisao13").Value
        End If

        If IsDBNull(mvarDset.Fields("eprIndDecisao14").Value) Then
            meprIndDecisao14 = 0
        Else
            meprIndDecisao14 = mvarDset.Fields("eprIndDecisao14").Value
        End If

        If IsDBNull(mvarDset.Fields("eprIndDecisao15").Value) Then
            meprIndDecisao15 = 0
        Else
            meprIndDecisao15 = mvarDset.Fields("eprIndDecisao15").Value
        End If

        If IsDBNull(mvarDset.Fields("eprIndDecisao16").Value) Then
            meprIndDecisao16 = 0
        Else
            meprIndDecisao16 = mvarDset.Fields("eprIndDecisao16").Value
        End If

        If IsDBNull(mvarDset.Fields("eprIndDecisao17").Value) Then
            meprIndDecisao17 = 0
        Else
            meprIndDecisao17 = mvarDset.Fields("eprIndDecisao17").Value
        End If

        If IsDBNull(mvarDset.Fields("eprIndDecisao18").Value) Then
            meprIndDecisao18 = 0
        Else
            meprIndDecisao18 = mvarDset.Fields("eprIndDecisao18").Value
        End If

        If IsDBNull(mvarDset.Fields("eprIndDecisao19").Value) Then
            meprIndDecisao19 = 0
        Else
            meprIndDecisao19 = mvarDset.Fields("eprIndDecisao19").Value
        End If

        If IsDBNull(mvarDset.Fields("eprIndDecisao20").Value) Then
            meprIndDecisao20 = 0
        Else
            meprIndDecisao20 = mvarDset.Fields("eprIndDecisao20").Value
        End If

        ' Numbered decision dates follow the same NULL-to-empty-string rule as eprDtDecisao.
        If IsDBNull(mvarDset.Fields("eprDtDecisao1").Value) Then
            meprDtDecisao1 = ""
        Else
            meprDtDecisao1 = mvarDset.Fields("eprDtDecisao1").Value
        End If

        If IsDBNull(mvarDset.Fields("eprDtDecisao2").Value) Then
            meprDtDecisao2 = ""
        Else
            meprDtDecisao2 = mvarDset.Fields("eprDtDecisao2").Value
        End If


        If IsDBNull(mvarDset.Fields("eprDtDecisao3").Value) Then
            meprDtDecisao3 = ""
        Else
            meprDtDecisao3 = mvarDset.Fields("eprDtDecisao3").Value
        End If


        If IsDBNull(mvarDset.Fields("eprDtDecisao4").Value) Then
            meprDtDecisao4 = ""
        Else
            meprDtDecisao4 = mvarDset.Fields("eprDtDecisao4").Value
        End If


        If IsDBNull(mvarDset.Fields("eprDtDecisao5").Value) Then
            meprDtDecisao5 = ""
        Else
            meprDtDecisao5 = mvarDset.Fields("eprDtDecisao5").Value
        End If


        If IsDBNull(mvarDset.Fields("eprDtDecisao6").Value) Then
            meprDtDecisao6 = ""
        Else
            meprDtDecisao6 = mvarDset.Fields("eprDtDecisao6").Value
        End If


        If IsDBNull(mvarDset.Fields("eprDtDecisao7").Value) Then
            meprDtDecisao7 = ""
        Else
            meprDtDecisao7 = mvarDset.Fields("eprDtDecisao7").Value
        End If


        If IsDBNull(mvarDset.Fields("eprDtDecisao8").Value) Then
            meprDtDecisao8 = ""
        Else
            meprDtDecisao8 = mvarDset.Fields("eprDtDecisao8").Value
        End If


        If IsDBNull(mvarDset.Fields("eprDtDecisao9").Value) Then
            meprDtDecisao9 = ""
        Else
            meprDtDecisao9 = mvarDset.Fields("eprDtDecisao9").Value
        End If


        If IsDBNull(mvarDset.Fields("eprDtDecisao10").Value) Then
            meprDtDecisao10 = ""
        Else
            meprDtDecisao10 = mvarDset.Fields("eprDtDecisao10").Value
        End If

        If IsDBNull(mvarDset.Fields("eprDtDecisao11").Value) Then
            meprDtDecisao11 = ""
        Else
            meprDtDecisao11 = mvarDset.Fields("eprDtDecisao11").Value
        End If

        If IsDBNull(mvarDset.Fields("eprDtDecisao12").Value) Then
            meprDtDecisao12 = ""
        Else
            meprDtDecisao12 = mvarDset.Fields("eprDtDecisao12").Value
        End If

        If IsDBNull(mvarDset.Fields("eprDtDecisao13").Value) Then
            meprDtDecisao13 = ""
        Else
            meprDtDecisao13 = mvarDset.Fields("eprDtDecisao13").Value
        End If

        If IsDBNull(mvarDset.Fields("eprDtDecisao14").Value) Then
            meprDtDecisao14 = ""
        Else
            meprDtDecisao14 = mvarDset.Fields("eprDtDecisao14").Value
        End If

        If IsDBNull(mvarDset.Fields("eprDtDecisao15").Value) Then
            meprDtDecisao15 = ""
        Else
            meprDtDecisao15 = mvarDset.Fields("eprDtDecisao15").Value
        End If

        If IsDBNull(mvarDset.Fields("eprDtDecisao16").Value) Then
            meprDtDecisao16 = ""
        Else
            meprDtDecisao16 = mvarDset.Fields("eprDtDecisao16").Value
        End If

        If IsDBNull(mvarDset.Fields("eprDtDecisao17").Value) Then
            meprDtDecisao17 = ""
        Else
            meprDtDecisao17 = mvarDset.Fields("eprDtDecisao17").Value
        End If

        If IsDBNull(mvarDset.Fields("eprDtDecisao18").Value) Then
            meprDtDecisao18 = ""
        Else
            meprDtDecisao18 = mvarDset.Fields("eprDtDecisao18").Value
        End If

        If IsDBNull(mvarDset.Fields("eprDtDecisao19").Value) Then
            meprDtDecisao19 = ""
        Else
            meprDtDecisao19 = mvarDset.Fields("eprDtDecisao19").Value
        End If

        If IsDBNull(mvarDset.Fields("eprDtDecisao20").Value) Then
            meprDtDecisao20 = ""
        Else
            meprDtDecisao20 = mvarDset.Fields("eprDtDecisao20").Value
        End If


        ' Numbered deposit indicators use 0 for NULL, like eprIndDeposito.
        If IsDBNull(mvarDset.Fields("eprIndDeposito1").Value) Then
            meprIndDeposito1 = 0
        Else
            meprIndDeposito1 = mvarDset.Fields("eprIndDeposito1").Value
        End If

        If IsDBNull(mvarDset.Fields("eprIndDeposito2").Value) Then
            meprIndDeposito2 = 0
        Else
            meprIndDeposito2 = mvarDset.Fields("eprIndDeposito2").Value
        End If

        If IsDBNull(mvarDset.Fields("eprIndDeposito3").Value) Then
            meprIndDeposito3 = 0
        Else
            meprIndDeposito3 = mvarDset.Fields("eprIndDeposito3").Value
        End If

        If IsDBNull(mvarDset.Fields("eprIndDeposito4").Value) Then
            meprIndDeposito4 = 0
        Else
            meprIndDeposito4 = mvarDset.Fields("eprIndDeposito4").Value
        End If

        If IsDBNull(mvarDset.Fields("eprIndDeposito5").Value) Then
            meprIndDeposito5 = 0
        Else
            meprIndDeposito5 = mvarDset.Fields("eprIndDeposito5").Value
        End If

        If IsDBNull(mvarDset.Fields("eprIndDeposito6").Value) Then
            meprIndDeposito6 = 0
        Else
            meprIndDeposito6 = mvarDset.Fields("eprIndDeposito6").Value
        End If

        If IsDBNull(mvarDset.Fields("eprIndDeposito7").Value) Then
            meprIndDeposito7 = 0
        Else
            meprIndDeposito7 = mvarDset.Fields("eprIndDeposito7").Value
        End If

        If IsDBNull(mvarDset.Fields("eprIndDeposito8").Value) Then
            meprIndDeposito8 = 0
        Else
            meprIndDeposito8 = mvarDset.Fields("eprIndDeposito8").Value
        End If


        If IsDBNull(mvarDset.Fields("eprIndDeposito9").Value) Then
            meprIndDeposito9 = 0
        Else
            meprIndDeposito9 = mvarDset.Fields("eprIndDeposito9").Value
        End If

        If IsDBNull(mvarDset.Fields("eprIndDeposito10").Value) Then
            meprIndDeposito10 = 0
        Else
            meprIndDeposito10 = mvarDset.Fields("eprIndDeposito10").Value
        End If


        If IsDBNull(mvarDset.Fields("eprIndDeposito11").Value) Then
            meprIndDeposito11 = 0
        Else
            meprIndDeposito11 = mvarDset.Fields("eprIndDeposito11").Value
        End If

        If IsDBNull(mvarDset.Fields("eprIndDeposito12").Value) Then
            meprIndDeposito12 = 0
        Else
            meprIndDeposito12 = mvarDset.Fields("eprIndDeposito12").Value
        End If

        If IsDBNull(mvarDset.Fields("eprIndDeposito13").Value) Then
            meprIndDeposito13 = 0
        Else
            meprIndDeposito13 = mvarDset.Fields("eprIndDeposito13").Value
        End If

        If IsDBNull(mvarDset.Fields("eprIndDeposito14").Value) Then
            meprIndDeposito14 = 0
        Else
            meprIndDeposito14 = mvarDset.Fields("eprIndDeposito14").Value
        End If

        If IsDBNull(mvarDset.Fields("eprIndDeposito15").Value) Then
            meprIndDeposito15 = 0
        Else
            meprIndDeposito15 = mvarDset.Fields("eprIndDeposito15").Value
        End If

        If IsDBNull(mvarDset.Fields("eprIndDeposito16").Value) Then
            meprIndDeposito16 = 0
        Else
            meprIndDeposito16 = mvarDset.Fields("eprIndDeposito16").Value
        End If

        If IsDBNull(mvarDset.Fields("eprIndDeposito17").Value) Then
            meprIndDeposito17 = 0
        Else
            meprIndDeposito17 = mvarDset.Fields("eprIndDeposito17").Value
        End If

        If IsDBNull(mvarDset.Fields("eprIndDeposito18").Value) Then
            meprIndDeposito18 = 0
        Else
            meprIndDeposito18 = mvarDset.Fields("eprIndDeposito18").Value
        End If

        If IsDBNull(mvarDset.Fields("eprIndDeposito19").Value) Then
            meprIndDeposito19 = 0
        Else
            meprIndDeposito19 = mvarDset.Fields("eprIndDeposito19").Value
        End If

        If IsDBNull(mvarDset.Fields("eprIndDeposito20").Value) Then
            meprIndDeposito20 = 0
        Else
            meprIndDeposito20 = mvarDset.Fields("eprIndDeposito20").Value
        End If
        ' Reached only when every column was copied without error.
        mvarRetorno = 0

        Exit Sub

' A missing column name or a failed conversion ends here. Fields assigned before the failure keep
' their new values.
fim:
        CR77Lib.oErr.CR_TrataErros(Err.Number, Err.Description, 0, "Método: MoveDados")
        mvarRetorno = 2
        Exit Sub

    End Sub

    ''' <summary>
    ''' Deletes the row matching the three key properties. It does not consult BuscaChave's flags,
    ''' and with no connection assigned, Execute raises and Retorno becomes 2.
    ''' </summary>
    Public Sub Exclui()
        Dim sSql As String
        sSql = ""

        On Error GoTo fim

        sSql = "DELETE FROM ESO_PROCESSO_ESOCIAL"
        sSql = sSql & " WHERE "
        ' Same key filter as BuscaChave and Salva's UPDATE. With the apostrophes doubled, a
        ' process number a'b matches the stored text a'b.
        sSql = sSql & " eprCodEmpresa ='" & fTextoSql(meprCodEmpresa) & "'"
        sSql = sSql & " AND eprNroFilial = " & meprNroFilial
        sSql = sSql & " AND eprNrProcesso = '" & fTextoSql(meprNrProcesso) & "'"

        mvarCn.Execute(sSql)

        ' Set once Execute returns, whether or not a row matched the key.
        mvarRetorno = 0

        Exit Sub

fim:
        CR77Lib.oErr.CR_TrataErros(Err.Number, Err.Description, 0, "Método: Exclui")
        mvarRetorno = 2
        Exit Sub
    End Sub

    ''' <summary>
    ''' Advances the recordset opened by MontaSet and loads the next row into the fields. Retorno is
    ''' 1 once no further row exists, and 0 after a row was loaded.
    ''' </summary>
    Public Sub LeProximo()

        ' Errors in MoveNext are ignored. For example, after MontaSet found no row, MoveNext fails
        ' at EOF, and the EOF test below still yields Retorno 1.
        On Error Resume Next

        If mvarDset Is Nothing Then
            mvarRetorno = 1
            Exit Sub
        End If

        ' Rows come in the order MontaSet's query returned them, which is by process number when
        ' TotalSet was True.
        mvarDset.MoveNext()

        ' At the end the fields still hold the last row loaded; only Retorno changes.
        If mvarDset.EOF Then
            mvarRetorno = 1
            Exit Sub
        End If

        ' sMoveDados installs its own handler, so a conversion error there still gives Retorno 2
        ' despite the Resume Next above.
        sMoveDados()

    End Sub

	''' <summary>
	''' Doubles each apostrophe so the text can sit inside a single-quoted SQL literal. For example,
	''' a'b becomes a''b, and an empty string stays empty.
	''' </summary>
	Private Function fTextoSql(ByVal pTexto As String) As String
		fTextoSql = Replace(pTexto, "'", "''")
	End Function
	
	Private Sub Class_Initialize_VB6()
	End Sub
	
	''' <summary>
	''' Releases only the recordset; the connection from BD is left open for its owner.
	''' </summary>
	Private Sub Class_Terminate_VB6()
		
		' Errors while closing, such as a recordset that is already closed, are ignored.
		On Error Resume Next
		
		If Not mvarDset Is Nothing Then
			mvarDset.Close()
		End If
		' Setting mvarDset to Nothing makes a second call skip the Close.
		mvarDset = Nothing
		
	End Sub
	
	''' <summary>
	''' Sets the defaults the methods rely on. TipoBanco is -1 until the caller supplies a type,
	''' both lookup flags are False so Salva cannot run before BuscaChave, and every text field is
	''' an empty string. Numeric fields stay 0, date fields stay Nothing, and TotalSet stays False
	''' until BD is assigned.
	''' </summary>
	Public Sub New()
		MyBase.New()
		
		mvarChaveExiste = False
		mvarBuscaChave = False
		mvarCn = Nothing
		mvarDset = Nothing
		' -1 is the not-supplied marker tested in MontaSet and BuscaChave.
		mvarTipoBanco = - 1
		
		' Empty texts let BuscaChave or MontaSet build valid quoted literals even before the
		' caller fills the key.
		meprCodEmpresa = ""
		meprNrProcesso = ""
		meprUFVaraProcJud = ""
		meprCodMunicProcJud = ""
		meprIdVaraProcJud = ""
		meprObservacao1 = ""
		meprObservacao2 = ""
		meprCodSusp = ""
		meprCodSusp1 = ""
		meprCodSusp2 = ""
		meprCodSusp3 = ""
		meprCodSusp4 = ""
		meprCodSusp5 = ""
		meprCodSusp6 = ""
		meprCodSusp7 = ""
		meprCodSusp8 = ""
		meprCodSusp9 = ""
		meprCodSusp10 = ""
		meprCodSusp11 = ""
		meprCodSusp12 = ""
		meprCodSusp13 = ""
		meprCodSusp14 = ""
		meprCodSusp15 = ""
		meprCodSusp16 = ""
		meprCodSusp17 = ""
		meprCodSusp18 = ""
		meprCodSusp19 = ""
		meprCodSusp20 = ""
		
		' Runs after the defaults, so anything it assigned would override them.
		Class_Initialize_VB6()
	End Sub
	
	''' <summary>
	''' Passes False to Dispose(Boolean), which closes the recordset regardless of that flag, then
	''' suppresses finalization.
	''' </summary>
	Public Sub Dispose() Implements IDisposable.Dispose
		Dispose(False)
		GC.SuppressFinalize(Me)
	End Sub
	
	''' <summary>
	''' Ignores disposing and always runs the recordset cleanup. Calling it twice does nothing more,
	''' because the cleanup skips a recordset already set to Nothing.
	''' </summary>
	Protected Overridable Sub Dispose(ByVal disposing As Boolean)
		Class_Terminate_VB6()
	End Sub
End Class
