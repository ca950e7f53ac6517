' Reads and writes rows of the ESO_S2410_BENEF_PREVID table through an ADODB connection that the
' caller hands in. A row is identified by generation date and hour, company, competence,
' identification key, benefit type and benefit number. The caller sets BDConexao and BDClasse and
' fills the key properties. It then calls MontaSet and LeProximo to walk a result, BuscaChave and
' then Salva to insert or update, or Exclui and ExcluiVinc to delete rows not yet exported. The
' SQL is built as text with markers around values and goes through oSQL.CR_Traduz before ADODB
' runs it. Each public method reports problems through oErr.CR_ExibeErros and the Retorno code
' instead of raising them.
Imports VBLibrary.VB6Methods

Friend Class o77EsoS2410BenPrevid
   Implements System.IDisposable

   Private Const ctObj As String = "o77EsoS2410BenPrevid"

   '-- Variáveis Locais

   Private mChaveExiste As Boolean = False        'True --> Chave ja existe no banco
   ''' <summary>
   ''' Set to True only when BuscaChave finishes its query without error. Salva refuses to run while
   ''' this is False, so BuscaChave must be called before Salva.
   ''' </summary>
   Private mBuscaChave  As Boolean = False
   ''' <summary>
   ''' Holds the caller's connection, assigned through BDConexao. Every query and statement in this
   ''' class runs on it.
   ''' </summary>
   Private mCnx         As ADODB.Connection = Nothing       'Conexao com o Banco
   ''' <summary>
   ''' The cursor opened by MontaSet. LeProximo advances it and sMoveDados copies its current row
   ''' into the fields, so the public properties show that row.
   ''' </summary>
   Private mDset        As ADODB.Recordset = Nothing        'Resultado de uma consulta
   Private mRetorno     As Short                  '0 = ok / 1 = Eof or Bof / 2 = erro
   ''' <summary>
   ''' Chooses the shape of MontaSet's query. True returns every row of the generation ordered for
   ''' listing, and False narrows it to one identification key, benefit type and benefit number.
   ''' </summary>
   Private mTotalSet    As Boolean
   Private mOrdemSet    As Short
   ''' <summary>
   ''' The value -1 means the database class was never set through BDClasse. MontaSet,
   ''' VerifExistenciaRecAnterior and BuscaChave show an error and stop while it is -1.
   ''' </summary>
   Private mTipoBanco   As Short = -1             '1-SQL 2-Oracle

   '-------------------------
   '-- Propriedades da classe
   '-------------------------
   Private mDataGeracao      As Object
   Private mHoraGeracao      As String = ""
   Private mCodEmpresa       As String = ""
   Private mCompetencia      As Integer
   Private mNroFilial        As Short
   Private mcpfTrab          As String = ""
   Private mnisTrab          As String = ""
   Private mCodPessoa        As Integer
   ''' <summary>
   ''' Part of the row key together with tpBenef and nrBenef. Exclui uses an empty value here to
   ''' widen its delete to the whole generation.
   ''' </summary>
   Private mchvIdentificacao As String = ""
   Private mmatricula        As String = ""
   Private mESTipoCategoria  As Short
   Private mESTipoVinculo    As Short
   Private mIndExportacao    As String = ""
   ''' <summary>
   ''' Rows whose Exportado is S or E are the only ones VerifExistenciaRecAnterior considers. They
   ''' are also the ones Exclui and ExcluiVinc never delete.
   ''' </summary>
   Private mExportado        As String = ""
   Private mEvento           As String = ""
   ''' <summary>
   ''' MontaSet uses this as a filter only when the global gAbrirSomenteEvento is on and this value
   ''' is not empty.
   ''' </summary>
   Private midEvento         As String = ""
   Private mindRetificacao   As Short
   Private mnrRecibo         As String = ""
   ''' <summary>
   ''' Stored and loaded with the row, but VerifExistenciaRecAnterior and ExcluiVinc filter tpAmb on
   ''' the global gTipoAmbAtualeSocial, not on this field.
   ''' </summary>
   Private mtpAmb            As Short
   Private mprocEmi          As Short
   Private mverProc          As String = ""
   Private mtpInscricao      As Short
   Private mnrInscricao      As String = ""
   Private mnomeTrab         As String = ""
   Private mcpfBenef         As String = ""
   Private mmatrOrigem       As String = ""
   Private mcnpjOrigem       As String = ""
   Private mcadIni           As String = ""
   Private mnrBenef          As String = ""
   Private mdtBenef          As Object
   Private mtpBenef          As String = ""
   ''' <summary>
   ''' Loaded through oLib.CR_fFormataValor rather than taken straight from the column, and written
   ''' with the # marker in Salva.
   ''' </summary>
   Private mvrBenef          As Double
   Private mtpPlanRP         As Short
   Private mdscSit           As String = ""
   Private mindDecJud        As String = ""
   Private mindHomologTC     As String = ""
   Private mtpPenMorte       As Short
   Private mcpfInst          As String = ""
   Private mdtInst           As Object
   Private mindAposentado    As String = ""
   Private mdtHomol          As Object
   Private mnrAtoLegal       As String = ""
   ''' <summary>
   ''' VerifExistenciaRecAnterior reads this column from earlier exported rows with the same key and
   ''' returns it to the caller.
   ''' </summary>
   Private mnrReciboRetorno  As String = ""
   Private mdtTermBeneficio  As Object
   Private mmtvBeneficio     As String = ""

   ''' <summary>
   ''' Situation and publication data plus the SA and MD groups. Salva writes and sMoveDados loads
   ''' them like the other columns, and their dates get the same NULL handling.
   ''' </summary>
   Private mIndSitBenef     As Short
   Private mDtPublic        As Object
   Private mSACnpjOrgaoAnt  As String = ""
   Private mSANrBeneficioAnt As String = ""
   Private mSADtTransf      As Object
   Private mSAObservacao    As String = ""

   Private mMDCpfAnt        As String = ""
   Private mMDNrBeneficioAnt As String = ""
   Private mMDDtAltCpf      As Object
   Private mMDObservacao    As String = ""

   Public Property IndSitBenef() As Short
      Get
         IndSitBenef = mIndSitBenef
      End Get
      Set(ByVal value As Short)
         mIndSitBenef = value
      End Set
   End Property
   ''' <summary>
   ''' Typed Object so that an empty string can stand for no date. Salva then writes NULL for the
   ''' column.
   ''' </summary>
   Public Property DtPublic() As Object
      Get
         DtPublic = mDtPublic
      End Get
      Set(ByVal value As Object)
         mDtPublic = value
      End Set
   End Property
   Public Property SADtTransf() As Object
      Get
         SADtTransf = mSADtTransf
      End Get
      Set(ByVal value As Object)
         mSADtTransf = value
      End Set
   End Property
   Public Property MDDtAltCpf() As Object
      Get
         MDDtAltCpf = mMDDtAltCpf
      End Get
      Set(ByVal value As Object)
         mMDDtAltCpf = value
      End Set
   End Property
   Public Property SACnpjOrgaoAnt() As String
      Get
         SACnpjOrgaoAnt = mSACnpjOrgaoAnt
      End Get
      Set(ByVal value As String)
         mSACnpjOrgaoAnt = value
      End Set
   End Property
   Public Property SANrBeneficioAnt() As String
      Get
         SANrBeneficioAnt = mSANrBeneficioAnt
      End Get
      Set(ByVal value As String)
         mSANrBeneficioAnt = value
      End Set
   End Property
   Public Property SAObservacao() As String
      Get
         SAObservacao = mSAObservacao
      End Get
      Set(ByVal value As String)
         mSAObservacao = value
      End Set
   End Property
   Public Property MDCpfAnt() As String
      Get
         MDCpfAnt = mMDCpfAnt
      End Get
      Set(ByVal value As String)
         mMDCpfAnt = value
      End Set
   End Property
   Public Property MDNrBeneficioAnt() As String
      Get
         MDNrBeneficioAnt = mMDNrBeneficioAnt
      End Get
      Set(ByVal value As String)
         mMDNrBeneficioAnt = value
      End Set
   End Property
   Public Property MDObservacao() As String
      Get
         MDObservacao = mMDObservacao
      End Get
      Set(ByVal value As String)
         mMDObservacao = value
      End Set
   End Property
   'Read/Write
   Public Property dtTermBeneficio() As Object
      Get
         dtTermBeneficio = mdtTermBeneficio
      End Get
      Set(ByVal value As Object)
         mdtTermBeneficio = value
      End Set
   End Property
   Public Property mtvBeneficio() As String
      Get
         mtvBeneficio = mmtvBeneficio
      End Get
      Set(ByVal value As String)
         mmtvBeneficio = value
      End Set
   End Property
   ''' <summary>
   ''' First column of the key in every WHERE clause this class builds. It is put after the @ marker
   ''' without an emptiness check, except in the INSERT.
   ''' </summary>
   Public Property DataGeracao() As Object
      Get
         DataGeracao = mDataGeracao
      End Get
      Set(ByVal value As Object)
         mDataGeracao = value
      End Set
   End Property
   Public Property HoraGeracao() As String
      Get
         HoraGeracao = mHoraGeracao
      End Get
      Set(ByVal value As String)
         mHoraGeracao = value
      End Set
   End Property
   Public Property CodEmpresa() As String
      Get
         CodEmpresa = mCodEmpresa
      End Get
      Set(ByVal value As String)
         mCodEmpresa = value
      End Set
   End Property
   Public Property Competencia() As Integer
      Get
         Competencia = mCompetencia
      End Get
      Set(ByVal value As Integer)
         mCompetencia = value
      End Set
   End Property
   Public Property NroFilial() As Short
      Get
         NroFilial = mNroFilial
      End Get
      Set(ByVal value As Short)
         mNroFilial = value
      End Set
   End Property
   Public Property cpfTrab() As String
      Get
         cpfTrab = mcpfTrab
      End Get
      Set(ByVal value As String)
         mcpfTrab = value
      End Set
   End Property
   Public Property nisTrab() As String
      Get
         nisTrab = mnisTrab
      End Get
      Set(ByVal value As String)
         mnisTrab = value
      End Set
   End Property
   Public Property CodPessoa() As Integer
      Get
         CodPessoa = mCodPessoa
      End Get
      Set(ByVal value As Integer)
         mCodPessoa = value
      End Set
   End Property
   ''' <summary>
   ''' When empty, Exclui drops the key, benefit type and benefit number conditions and deletes
   ''' every unexported row of the generation.
   ''' </summary>
   Public Property chvIdentificacao() As String
      Get
         chvIdentificacao = mchvIdentificacao
      End Get
      Set(ByVal value As String)
         mchvIdentificacao = value
      End Set
   End Property
   Public Property matricula() As String
      Get
         matricula = mmatricula
      End Get
      Set(ByVal value As String)
         mmatricula = value
      End Set
   End Property
   Public Property ESTipoCategoria() As Short
      Get
         ESTipoCategoria = mESTipoCategoria
      End Get
      Set(ByVal value As Short)
         mESTipoCategoria = value
      End Set
   End Property
   Public Property ESTipoVinculo() As Short
      Get
         ESTipoVinculo = mESTipoVinculo
      End Get
      Set(ByVal value As Short)
         mESTipoVinculo = value
      End Set
   End Property
   Public Property IndExportacao() As String
      Get
         IndExportacao = mIndExportacao
      End Get
      Set(ByVal value As String)
         mIndExportacao = value
      End Set
   End Property
   Public Property Exportado() As String
      Get
         Exportado = mExportado
      End Get
      Set(ByVal value As String)
         mExportado = value
      End Set
   End Property
   Public Property Evento() As String
      Get
         Evento = mEvento
      End Get
      Set(ByVal value As String)
         mEvento = value
      End Set
   End Property
   ''' <summary>
   ''' Only affects MontaSet, and only on a call where the global gAbrirSomenteEvento is set.
   ''' </summary>
   Public Property idEvento() As String
      Get
         idEvento = midEvento
      End Get
      Set(ByVal value As String)
         midEvento = value
      End Set
   End Property
   Public Property indRetificacao() As Short
      Get
         indRetificacao = mindRetificacao
      End Get
      Set(ByVal value As Short)
         mindRetificacao = value
      End Set
   End Property
   Public Property nrRecibo() As String
      Get
         nrRecibo = mnrRecibo
      End Get
      Set(ByVal value As String)
         mnrRecibo = value
      End Set
   End Property
   Public Property tpAmb() As Short
      Get
         tpAmb = mtpAmb
      End Get
      Set(ByVal value As Short)
         mtpAmb = value
      End Set
   End Property
   Public Property procEmi() As Short
      Get
         procEmi = mprocEmi
      End Get
      Set(ByVal value As Short)
         mprocEmi = value
      End Set
   End Property
   Public Property verProc() As String
      Get
         verProc = mverProc
      End Get
      Set(ByVal value As String)
         mverProc = value
      End Set
   End Property
   Public Property tpInscricao() As Short
      Get
         tpInscricao = mtpInscricao
      End Get
      Set(ByVal value As Short)
         mtpInscricao = value
      End Set
   End Property
   Public Property nrInscricao() As String
      Get
         nrInscricao = mnrInscricao
      End Get
      Set(ByVal value As String)
         mnrInscricao = value
      End Set
   End Property
   Public Property nomeTrab() As String
      Get
         nomeTrab = mnomeTrab
      End Get
      Set(ByVal value As String)
         mnomeTrab = value
      End Set
   End Property
   Public Property cpfBenef() As String
      Get
         cpfBenef = mcpfBenef
      End Get
      Set(ByVal value As String)
         mcpfBenef = value
      End Set
   End Property
   Public Property matrOrigem() As String
      Get
         matrOrigem = mmatrOrigem
      End Get
      Set(ByVal value As String)
         mmatrOrigem = value
      End Set
   End Property
   Public Property CnpjOrigem() As String
      Get
         CnpjOrigem = mcnpjOrigem
      End Get
      Set(ByVal value As String)
         mcnpjOrigem = value
      End Set
   End Property
   Public Property cadIni() As String
      Get
         cadIni = mcadIni
      End Get
      Set(ByVal value As String)
         mcadIni = value
      End Set
   End Property
   Public Property nrBenef() As String
      Get
         nrBenef = mnrBenef
      End Get
      Set(ByVal value As String)
         mnrBenef = value
      End Set
   End Property
   Public Property dtBenef() As Object
      Get
         dtBenef = mdtBenef
      End Get
      Set(ByVal value As Object)
         mdtBenef = value
      End Set
   End Property
   Public Property tpBenef() As String
      Get
         tpBenef = mtpBenef
      End Get
      Set(ByVal value As String)
         mtpBenef = value
      End Set
   End Property
   ''' <summary>
   ''' Rows loaded by sMoveDados hold this value after oLib.CR_fFormataValor has processed the
   ''' column.
   ''' </summary>
   Public Property vrBenef() As Double
      Get
         vrBenef = mvrBenef
      End Get
      Set(ByVal value As Double)
         mvrBenef = value
      End Set
   End Property
   Public Property tpPlanRP() As Short
      Get
         tpPlanRP = mtpPlanRP
      End Get
      Set(ByVal value As Short)
         mtpPlanRP = value
      End Set
   End Property
   Public Property dscSit() As String
      Get
         dscSit = mdscSit
      End Get
      Set(ByVal value As String)
         mdscSit = value
      End Set
   End Property
   Public Property indDecJud() As String
      Get
         indDecJud = mindDecJud
      End Get
      Set(ByVal value As String)
         mindDecJud = value
      End Set
   End Property
   Public Property indHomologTC() As String
      Get
         indHomologTC = mindHomologTC
      End Get
      Set(ByVal value As String)
         mindHomologTC = value
      End Set
   End Property
   Public Property tpPenMorte() As Short
      Get
         tpPenMorte = mtpPenMorte
      End Get
      Set(ByVal value As Short)
         mtpPenMorte = value
      End Set
   End Property
   Public Property cpfInst() As String
      Get
         cpfInst = mcpfInst
      End Get
      Set(ByVal value As String)
         mcpfInst = value
      End Set
   End Property
   Public Property dtInst() As Object
      Get
         dtInst = mdtInst
      End Get
      Set(ByVal value As Object)
         mdtInst = value
      End Set
   End Property
   Public Property indAposentado() As String
      Get
         indAposentado = mindAposentado
      End Get
      Set(ByVal value As String)
         mindAposentado = value
      End Set
   End Property
   Public Property dtHomol() As Object
      Get
         dtHomol = mdtHomol
      End Get
      Set(ByVal value As Object)
         mdtHomol = value
      End Set
   End Property
   Public Property nrAtoLegal() As String
      Get
         nrAtoLegal = mnrAtoLegal
      End Get
      Set(ByVal value As String)
         mnrAtoLegal = value
      End Set
   End Property
   ''' <summary>
   ''' Salva writes this value as it stands. VerifExistenciaRecAnterior looks it up in other rows
   ''' instead of using this field.
   ''' </summary>
   Public Property nrReciboRetorno() As String
      Get
         nrReciboRetorno = mnrReciboRetorno
      End Get
      Set(ByVal value As String)
         mnrReciboRetorno = value
      End Set
   End Property
   'Objetos
   Public WriteOnly Property BDConexao() As ADODB.Connection

      Set(ByVal Value As ADODB.Connection)
         mCnx = New ADODB.Connection
         mCnx = Value
         ' Handing in a connection also switches MontaSet to the full ordered set. A caller who
         ' wants a single-key MontaSet must set TotalSet to False after BDConexao, not before.
         mTotalSet = True
      End Set
   End Property
   ''' <summary>
   ''' Read after MontaSet, LeProximo, Salva, Exclui or ExcluiVinc. BuscaChave and
   ''' VerifExistenciaRecAnterior report through their Boolean result instead and leave this value
   ''' unchanged.
   ''' </summary>
   Public ReadOnly Property Retorno() As Short

      Get
         Retorno = mRetorno
      End Get
   End Property
   ''' <summary>
   ''' Overrides the True that BDConexao sets. Only MontaSet reads it.
   ''' </summary>
   Public WriteOnly Property TotalSet() As Boolean

      Set(ByVal Value As Boolean)
         mTotalSet = Value
      End Set
   End Property
   ''' <summary>
   ''' Must be set before MontaSet, BuscaChave or VerifExistenciaRecAnterior, which refuse to run
   ''' while the stored value is still -1.
   ''' </summary>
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
   ''' Opens the rows of one generation (DataGeracao, HoraGeracao, CodEmpresa, Competencia),
   ''' narrowed or ordered according to mTotalSet. When a row is found it loads the first one into
   ''' the fields. Retorno becomes 1 when nothing matches and 2 on any failure.
   ''' </summary>
   Public Sub MontaSet()
      On Error GoTo GerErro
      Dim pSQLTrad As String = ""

      ' Checked before anything else, so without a connection the earlier recordset stays as it
      ' was.
      If mCnx Is Nothing Then                                         'CONTROLE---
         oErr.CR_ExibeErros(1002, "", 16, "Método: MontaSet", 1)     'Connection
         mRetorno = 2
         Exit Sub
      End If

      If mTipoBanco = -1 Then
         oErr.CR_ExibeErros(1020, "", 16, "Método: MontaSet", 1)
         mRetorno = 2
         Exit Sub
      End If

      ' The previous recordset is closed and dropped before the new query, so a failed translation
      ' leaves nothing of the earlier result to step through.
      If Not mDset Is Nothing AndAlso mDset.State = ADODB.ObjectStateEnum.adStateOpen Then mDset.Close()
      mDset = Nothing
      mDset = New ADODB.Recordset

      ' The markers follow the field types in this file: $[...] wraps text, @ comes before dates
      ' and % before integers. oSQL.CR_Traduz turns the text into the statement that is actually
      ' run.
      pSQLTrad = "SELECT * FROM ESO_S2410_BENEF_PREVID"
      pSQLTrad = pSQLTrad & " WHERE "
      pSQLTrad = pSQLTrad & " DataGeracao = @" & mDataGeracao
      pSQLTrad = pSQLTrad & " AND HoraGeracao =$[" & mHoraGeracao & "]"
      pSQLTrad = pSQLTrad & " AND CodEmpresa =$[" & mCodEmpresa & "]"
      pSQLTrad = pSQLTrad & " AND Competencia = %" & mCompetencia

      ' The global flag is cleared after one use. Only this call is narrowed to the event, and the
      ' next MontaSet from any code sees it off.
      If gAbrirSomenteEvento And midEvento <> "" Then                                                                      'Somente Eventos Criticados
         pSQLTrad = pSQLTrad & " AND Idevento =$[" & midEvento & "]"

         gAbrirSomenteEvento = False
      End If

      ' Example: with TotalSet False and key 123, type 01 and number 9, three equality clauses are
      ' added and at most the matching rows come back. With TotalSet True no key is added and the
      ' rows are sorted by branch, worker name, type and number.
      If Not mTotalSet Then
         pSQLTrad = pSQLTrad & " AND chvIdentificacao =$[" & mchvIdentificacao & "]"
         pSQLTrad = pSQLTrad & " AND tpBenef =$[" & mtpBenef & "]"
         pSQLTrad = pSQLTrad & " AND nrBenef =$[" & mnrBenef & "]"
      Else
         pSQLTrad = pSQLTrad & " Order By NroFilial, nomeTrab, tpBenef, nrBenef ASC"
      End If

      ' CR_Traduz gets False here. When translation fails, the message shows the generated SQL and
      ' Retorno is 2, leaving mDset as the new empty recordset.
      With oSQL
         If .CR_Traduz(pSQLTrad, False) Then
            ' Execute returns the recordset that replaces the empty one created above.
            mDset = mCnx.Execute(.CR_SQLGerado, , 0)
         Else
            oErr.CR_ExibeErros(1019, .CR_MsgErro & vbNewLine & .CR_SQLGerado, 16, "Método: MontaSet", 0)
            mRetorno = 2
            Exit Sub
         End If
      End With

      ' An empty result leaves every field with its previous values and sets Retorno to 1.
      If mDset.EOF Then
         mRetorno = 1
         Exit Sub
      End If

      ' sMoveDados sets Retorno to 0 on success or 2 if a column cannot be read.
      Call sMoveDados()

      Exit Sub

' Any runtime error in the query or the load ends here with Retorno 2.
GerErro:
      Call oErr.CR_ExibeErros(Err.Number, Err.Description, 16, "Método: MontaSet", 0)

      mRetorno = 2

   End Sub
   ''' <summary>
   ''' Returns True, and passes back through pnrReciboRetorno the receipt of the most recent
   ''' exported row with the same company, key, benefit type and benefit number in the current
   ''' environment. It returns False when no such row exists or on error.
   ''' </summary>
   Public Function VerifExistenciaRecAnterior(ByRef pnrReciboRetorno As String) As Boolean
      On Error GoTo GerErro
      Dim pSQLTrad As String = ""
      Dim pSet As ADODB.Recordset

      ' These early exits return False without touching pnrReciboRetorno, which is only cleared on
      ' the line after the checks.
      If mCnx Is Nothing Then                                         'CONTROLE---
         oErr.CR_ExibeErros(1002, "", 16, "Método: VerifExistenciaRecAnteerior", 1)     'Connection
         Exit Function
      End If

      If mTipoBanco = -1 Then
         oErr.CR_ExibeErros(1020, "", 16, "Método: VerifExistenciaRecAnteerior", 1)
         Exit Function
      End If

      pnrReciboRetorno = ""

      pSQLTrad = "SELECT * FROM ESO_S2410_BENEF_PREVID"
      pSQLTrad = pSQLTrad & " WHERE "
      ' Unlike the other queries, this one writes plain quoted literals and doubles embedded
      ' quotes itself. For example, A'B becomes 'A''B'. It passes True to CR_Traduz.
      pSQLTrad = pSQLTrad & " CodEmpresa ='" & Replace(mCodEmpresa, "'", "''") & "'"
      ' A competence of 0 adds no condition, so the search then covers every competence of the
      ' company.
      If mCompetencia <> 0 Then
         pSQLTrad = pSQLTrad & " AND Competencia = " & mCompetencia
      End If
      pSQLTrad = pSQLTrad & " AND chvIdentificacao ='" & Replace(mchvIdentificacao, "'", "''") & "'"
      pSQLTrad = pSQLTrad & " AND tpBenef ='" & Replace(mtpBenef, "'", "''") & "'"
      pSQLTrad = pSQLTrad & " AND nrBenef ='" & Replace(mnrBenef, "'", "''") & "'"
      ' Only rows with Exportado S or E count as having a previous receipt.
      pSQLTrad = pSQLTrad & " AND (Exportado = 'S' OR Exportado = 'E')"
      ' The environment comes from the global gTipoAmbAtualeSocial, not from this record's tpAmb.
      pSQLTrad = pSQLTrad & " AND tpAmb = " & gTipoAmbAtualeSocial
      pSQLTrad = pSQLTrad & " AND nrReciboRetorno Is not Null"
      ' When mTipoBanco is 1, only the IS NOT NULL test applies. Otherwise an empty receipt is
      ' excluded too.
      If mTipoBanco <> 1 Then              'DIFERENTE DE ACESS
         pSQLTrad = pSQLTrad & " AND nrReciboRetorno <> ''"
      End If

      ' The sort puts the newest generation first. Two rows on the same date with hours 10:00 and
      ' 09:00 yield the 10:00 row's receipt; ties on hour fall to the highest receipt text.
      pSQLTrad = pSQLTrad & " ORDER BY DataGeracao DESC, HoraGeracao DESC, nrReciboRetorno DESC"

      With oSQL
         If .CR_Traduz(pSQLTrad, True) Then
            pSet = mCnx.Execute(.CR_SQLGerado, , 0)
         Else
            oErr.CR_ExibeErros(1019, .CR_MsgErro & vbNewLine & .CR_SQLGerado, 16, "Método: VerifExistenciaRecAnteerior", 0)
            GoTo sai
         End If
      End With

      ' Only the first row is read. Prefixing the empty string turns the value into a string.
      If Not pSet.EOF Then
         pnrReciboRetorno = "" & pSet.Fields.Item("nrReciboRetorno").Value
         VerifExistenciaRecAnterior = True
      Else
         pnrReciboRetorno = ""
         VerifExistenciaRecAnterior = False
      End If

sai:
      pSet = Nothing

      Exit Function

' Errors return False and go through sai to drop the recordset reference.
GerErro:
      Call oErr.CR_ExibeErros(Err.Number, Err.Description, 16, "Método: VerifExistenciaRecAnteerior", 0)

      VerifExistenciaRecAnterior = False
      Resume sai

   End Function
   ''' <summary>
   ''' Checks whether a row with the full key (generation, company, competence, identification key,
   ''' benefit number and type) exists, and records the answer in mChaveExiste for Salva. It returns
   ''' the same answer.
   ''' </summary>
   Public Function BuscaChave() As Boolean
      On Error GoTo GerErro
      Dim pSQLTrad As String = ""
      Dim pSet As ADODB.Recordset

      ' Both flags are cleared first, so a failed check, an early exit or an error leaves Salva
      ' blocked until a successful call.
      mBuscaChave = False
      BuscaChave = False

      If mCnx Is Nothing Then
         oErr.CR_ExibeErros(1002, "", 16, "Método: BuscaChave", 1)
         Exit Function
      End If

      If mTipoBanco = -1 Then
         oErr.CR_ExibeErros(1020, "", 16, "Método: BuscaChave", 1)
         Exit Function
      End If

      pSQLTrad = "SELECT * FROM ESO_S2410_BENEF_PREVID"
      pSQLTrad = pSQLTrad & " WHERE "
      pSQLTrad = pSQLTrad & " DataGeracao = @" & mDataGeracao
      pSQLTrad = pSQLTrad & " AND HoraGeracao =$[" & mHoraGeracao & "]"
      pSQLTrad = pSQLTrad & " AND CodEmpresa =$[" & mCodEmpresa & "]"
      pSQLTrad = pSQLTrad & " AND Competencia = %" & mCompetencia
      ' These conditions match the WHERE clause of Salva's UPDATE, so the existence answer covers
      ' the very row an update would change.
      pSQLTrad = pSQLTrad & " AND chvIdentificacao =$[" & mchvIdentificacao & "]"
      pSQLTrad = pSQLTrad & " AND nrBenef =$[" & mnrBenef & "]"
      pSQLTrad = pSQLTrad & " AND tpBenef =$[" & mtpBenef & "]"

      With oSQL
         If .CR_Traduz(pSQLTrad, False) Then
            pSet = mCnx.Execute(.CR_SQLGerado, , 0)
         Else
            oErr.CR_ExibeErros(1019, .CR_MsgErro & vbNewLine & .CR_SQLGerado, 16, "Método: BuscaChave", 0)
            GoTo sai
         End If
      End With

      ' An empty result means an insert is allowed, and any row means only an update is.
      If pSet.EOF Then
         mChaveExiste = False
         BuscaChave = False
      Else
         mChaveExiste = True
         BuscaChave = True
      End If

      ' Reached only when the query ran, whether or not a row was found.
      mBuscaChave = True

sai:
      ' Cleanup shared by the normal path, the translation failure and the error handler.
      If Not pSet Is Nothing AndAlso pSet.State = ADODB.ObjectStateEnum.adStateOpen Then pSet.Close()
      pSet = Nothing

      Exit Function

' An error leaves mBuscaChave False, so Salva will refuse until BuscaChave succeeds.
GerErro:
      Call oErr.CR_ExibeErros(Err.Number, Err.Description, 16, "Método: BuscaChave", 0)

      mBuscaChave = False
      BuscaChave = False
      Resume sai

   End Function
   ''' <summary>
   ''' Inserts or updates the current field values according to pModo and the last BuscaChave
   ''' result. Salva does not change mBuscaChave or mChaveExiste, so they keep describing the last
   ''' BuscaChave call. Retorno is 0 after the statement runs and 2 on refusal or failure.
   ''' </summary>
   Public Sub Salva(ByVal pModo As Short)
      On Error GoTo GerErro
      Dim pSQLTrad As String = ""
      Dim pOperac As Short

      ' Without a completed BuscaChave, nothing is written.
      If Not mBuscaChave Then
         oErr.CR_ExibeErros(1024, "", 16, "Método: Salva", 1)
         mRetorno = 2
         Exit Sub
      End If

      ' Mode 1 with no existing key gives an INSERT, and any other mode with an existing key gives
      ' an UPDATE. Mode 1 with an existing key, or another mode with no key, is refused with an
      ' error message and Retorno 2.
      If Not mChaveExiste Then
         If pModo = 1 Then        'INCLUSAO
            pOperac = 1
         Else
            oErr.CR_ExibeErros(45, "", 16, "Método: Salva", 0)
            mRetorno = 2
            Exit Sub
         End If
      Else
         If pModo = 1 Then        'INCLUSAO
            oErr.CR_ExibeErros(15, "", 16, "Método: Salva", 0)
            mRetorno = 2
            Exit Sub
         Else
            pOperac = 0
         End If
      End If

' The error handler resumes here, so the statement text is rebuilt from the current fields before
' it is retried.
MontaSQL:
      If pOperac = 1 Then
         ' The column list and the VALUES list below must stay in the same order. A column added
         ' to one needs its value at the same position in the other.
         pSQLTrad = "INSERT INTO ESO_S2410_BENEF_PREVID("
         pSQLTrad = pSQLTrad & "DataGeracao,"
         pSQLTrad = pSQLTrad & "HoraGeracao,"
         pSQLTrad = pSQLTrad & "CodEmpresa,"
         pSQLTrad = pSQLTrad & "Competencia,"
         pSQLTrad = pSQLTrad & "NroFilial,"
         pSQLTrad = pSQLTrad & "cpfTrab,"
         pSQLTrad = pSQLTrad & "nisTrab,"
         pSQLTrad = pSQLTrad & "CodPessoa,"
         pSQLTrad = pSQLTrad & "chvIdentificacao,"
         pSQLTrad = pSQLTrad & "matricula,"
         pSQLTrad = pSQLTrad & "ESTipoCategoria,"
         pSQLTrad = pSQLTrad & "ESTipoVinculo,"
         pSQLTrad = pSQLTrad & "IndExportacao,"
         pSQLTrad = pSQLTrad & "Exportado,"
         pSQLTrad = pSQLTrad & "Evento,"
         pSQLTrad = pSQLTrad & "idEvento,"
         pSQLTrad = pSQLTrad & "indRetificacao,"
         pSQLTrad = pSQLTrad & "nrRecibo,"
         pSQLTrad = pSQLTrad & "tpAmb,"
         pSQLTrad = pSQLTrad & "procEmi,"
         pSQLTrad = pSQLTrad & "verProc,"
         pSQLTrad = pSQLTrad & "tpInscricao,"
         pSQLTrad = pSQLTrad & "nrInscricao,"
         pSQLTrad = pSQLTrad & "nomeTrab,"
         pSQLTrad = pSQLTrad & "cpfBenef,"
         pSQLTrad = pSQLTrad & "matrOrigem,"
         pSQLTrad = pSQLTrad & "cnpjOrigem,"
         pSQLTrad = pSQLTrad & "cadIni,"
         pSQLTrad = pSQLTrad & "nrBenef,"
         pSQLTrad = pSQLTrad & "dtBenef,"
         pSQLTrad = pSQLTrad & "tpBenef,"
         pSQLTrad = pSQLTrad & "vrBenef,"
         pSQLTrad = pSQLTrad & "tpPlanRP,"
         pSQLTrad = pSQLTrad & "dscSit,"
         pSQLTrad = pSQLTrad & "indDecJud,"
         pSQLTrad = pSQLTrad & "indHomologTC,"
         pSQLTrad = pSQLTrad & "tpPenMorte,"
         pSQLTrad = pSQLTrad & "cpfInst,"
         pSQLTrad = pSQLTrad & "dtInst,"
         pSQLTrad = pSQLTrad & "indAposentado,"
         pSQLTrad = pSQLTrad & "dtHomol,"
         pSQLTrad = pSQLTrad & "nrAtoLegal,"
         pSQLTrad = pSQLTrad & "nrReciboRetorno, dtTermBeneficio, mtvBeneficio,"

         pSQLTrad = pSQLTrad & "IndSitBenef,"
         pSQLTrad = pSQLTrad & "DtPublic,"
         pSQLTrad = pSQLTrad & "SACnpjOrgaoAnt,"
         pSQLTrad = pSQLTrad & "SANrBeneficioAnt,"
         pSQLTrad = pSQLTrad & "SADtTransf,"
         pSQLTrad = pSQLTrad & "SAObservacao,"

         pSQLTrad = pSQLTrad & "MDCpfAnt,"
         pSQLTrad = pSQLTrad & "MDNrBeneficioAnt,"
         pSQLTrad = pSQLTrad & "MDDtAltCpf,"
         pSQLTrad = pSQLTrad & "MDObservacao)"
         pSQLTrad = pSQLTrad & " VALUES ("
         ' Trim on the Object value. An empty string, as stored by sMoveDados for a NULL column,
         ' writes NULL; anything else goes after the @ marker as it converts to text.
         If Trim(mDataGeracao) = "" Then
            pSQLTrad = pSQLTrad & "NULL,"
         Else
            pSQLTrad = pSQLTrad & "@" & mDataGeracao & ","
         End If
         pSQLTrad = pSQLTrad & "$[" & mHoraGeracao & "],"
         pSQLTrad = pSQLTrad & "$[" & mCodEmpresa & "],"
         pSQLTrad = pSQLTrad & "%" & mCompetencia & ","
         pSQLTrad = pSQLTrad & "%" & mNroFilial & ","
         pSQLTrad = pSQLTrad & "$[" & mcpfTrab & "],"
         pSQLTrad = pSQLTrad & "$[" & mnisTrab & "],"
         pSQLTrad = pSQLTrad & "%" & mCodPessoa & ","
         pSQLTrad = pSQLTrad & "$[" & mchvIdentificacao & "],"
         pSQLTrad = pSQLTrad & "$[" & mmatricula & "],"
         pSQLTrad = pSQLTrad & "%" & mESTipoCategoria & ","
         pSQLTrad = pSQLTrad & "%" & mESTipoVinculo & ","
         pSQLTrad = pSQLTrad & "$[" & mIndExportacao & "],"
         pSQLTrad = pSQLTrad & "$[" & mExportado & "],"
         pSQLTrad = pSQLTrad & "$[" & mEvento & "],"
         pSQLTrad = pSQLTrad & "$[" & midEvento & "],"
         pSQLTrad = pSQLTrad & "%" & mindRetificacao & ","
         pSQLTrad = pSQLTrad & "$[" & mnrRecibo & "],"
         pSQLTrad = pSQLTrad & "%" & mtpAmb & ","
         pSQLTrad = pSQLTrad & "%" & mprocEmi & ","
         pSQLTrad = pSQLTrad & "$[" & mverProc & "],"
         pSQLTrad = pSQLTrad & "%" & mtpInscricao & ","
         pSQLTrad = pSQLTrad & "$[" & mnrInscricao & "],"
         pSQLTrad = pSQLTrad & "$[" & mnomeTrab & "],"
         pSQLTrad = pSQLTrad & "$[" & mcpfBenef & "],"
         pSQLTrad = pSQLTrad & "$[" & mmatrOrigem & "],"
         pSQLTrad = pSQLTrad & "$[" & mcnpjOrigem & "],"
         pSQLTrad = pSQLTrad & "$[" & mcadIni & "],"
         pSQLTrad = pSQLTrad & "$[" & mnrBenef & "],"
         If Trim(mdtBenef) = "" Then
            pSQLTrad = pSQLTrad & "NULL,"
         Else
            pSQLTrad = pSQLTrad & "@" & mdtBenef & ","
         End If
         pSQLTrad = pSQLTrad & "$[" & mtpBenef & "],"
         ' The only value using the # marker, matching the Double type of vrBenef.
         pSQLTrad = pSQLTrad & "#" & mvrBenef & ","
         pSQLTrad = pSQLTrad & "%" & mtpPlanRP & ","
         pSQLTrad = pSQLTrad & "$[" & mdscSit & "],"
         pSQLTrad = pSQLTrad & "$[" & mindDecJud & "],"
         pSQLTrad = pSQLTrad & "$[" & mindHomologTC & "],"
         pSQLTrad = pSQLTrad & "%" & mtpPenMorte & ","
         pSQLTrad = pSQLTrad & "$[" & mcpfInst & "],"
         If Trim(mdtInst) = "" Then
            pSQLTrad = pSQLTrad & "NULL,"
         Else
            pSQLTrad = pSQLTrad & "@" & mdtInst & ","
         End If
         pSQLTrad = pSQLTrad & "$[" & mindAposentado & "],"
         If Trim(mdtHomol) = "" Then
            pSQLTrad = pSQLTrad & "NULL,"
         Else
            pSQLTrad = pSQLTrad & "@" & mdtHomol & ","
         End If
         pSQLTrad = pSQLTrad & "$[" & mnrAtoLegal & "],"
         pSQLTrad = pSQLTrad & "$[" & mnrReciboRetorno & "],"
         If Trim(mdtTermBeneficio) = "" Then
            pSQLTrad = pSQLTrad & "NULL,"
         Else
            pSQLTrad = pSQLTrad & "@" & mdtTermBeneficio & ","
         End If
         pSQLTrad = pSQLTrad & "$[" & mmtvBeneficio & "],"

         pSQLTrad = pSQLTrad & "%" & mIndSitBenef & ","
         If Trim(mDtPublic) = "" Then
            pSQLTrad = pSQLTrad & "NULL,"
         Else
            pSQLTrad = pSQLTrad & "@" & mDtPublic & ","
         End If
         pSQLTrad = pSQLTrad & "$[" & mSACnpjOrgaoAnt & "],"
         pSQLTrad = pSQLTrad & "$[" & mSANrBeneficioAnt & "],"
         If Trim(mSADtTransf) = "" Then
            pSQLTrad = pSQLTrad & "NULL,"
         Else
            pSQLTrad = pSQLTrad & "@" & mSADtTransf & ","
         End If
         pSQLTrad = pSQLTrad & "$[" & mSAObservacao & "],"

         pSQLTrad = pSQLTrad & "$[" & mMDCpfAnt & "],"
         pSQLTrad = pSQLTrad & "$[" & mMDNrBeneficioAnt & "],"
         If Trim(mMDDtAltCpf) = "" Then
            pSQLTrad = pSQLTrad & "NULL,"
         Else
            pSQLTrad = pSQLTrad & "@" & mMDDtAltCpf & ","
         End If
         pSQLTrad = pSQLTrad & "$[" & mMDObservacao & "])"

      Else

         ' The key columns (DataGeracao, HoraGeracao, CodEmpresa, Competencia, chvIdentificacao,
         ' nrBenef, tpBenef) are not in the SET list. An update never moves a row to another key.
         pSQLTrad = "UPDATE ESO_S2410_BENEF_PREVID SET "
         pSQLTrad = pSQLTrad & "NroFilial = %" & mNroFilial & ","
         pSQLTrad = pSQLTrad & "cpfTrab =$[" & mcpfTrab & "],"
         pSQLTrad = pSQLTrad & "nisTrab =$[" & mnisTrab & "],"
         pSQLTrad = pSQLTrad & "CodPessoa = %" & mCodPessoa & ","
         pSQLTrad = pSQLTrad & "matricula =$[" & mmatricula & "],"
         pSQLTrad = pSQLTrad & "ESTipoCategoria = %" & mESTipoCategoria & ","
         pSQLTrad = pSQLTrad & "ESTipoVinculo = %" & mESTipoVinculo & ","
         pSQLTrad = pSQLTrad & "IndExportacao =$[" & mIndExportacao & "],"
         pSQLTrad = pSQLTrad & "Exportado =$[" & mExportado & "],"
         pSQLTrad = pSQLTrad & "Evento =$[" & mEvento & "],"
         pSQLTrad = pSQLTrad & "idEvento =$[" & midEvento & "],"
         pSQLTrad = pSQLTrad & "indRetificacao = %" & mindRetificacao & ","
         pSQLTrad = pSQLTrad & "nrRecibo =$[" & mnrRecibo & "],"
         pSQLTrad = pSQLTrad & "tpAmb = %" & mtpAmb & ","
         pSQLTrad = pSQLTrad & "procEmi = %" & mprocEmi & ","
         pSQLTrad = pSQLTrad & "verProc =$[" & mverProc & "],"
         pSQLTrad = pSQLTrad & "tpInscricao = %" & mtpInscricao & ","
         pSQLTrad = pSQLTrad & "nrInscricao =$[" & mnrInscricao & "],"
         pSQLTrad = pSQLTrad & "nomeTrab =$[" & mnomeTrab & "],"
         pSQLTrad = pSQLTrad & "cpfBenef =$[" & mcpfBenef & "],"
         pSQLTrad = pSQLTrad & "matrOrigem =$[" & mmatrOrigem & "],"
         pSQLTrad = pSQLTrad & "cnpjOrigem =$[" & mcnpjOrigem & "],"
         pSQLTrad = pSQLTrad & "cadIni =$[" & mcadIni & "],"
         ' The UPDATE decides NULL with IsDate6 while the INSERT tests for an empty string, so a
         ' value that is not empty but fails IsDate6 is kept on insert and nulled on update.
         If Not IsDate6(mdtBenef) Then
            pSQLTrad = pSQLTrad & "dtBenef = NULL,"
         Else
            pSQLTrad = pSQLTrad & "dtBenef = @" & mdtBenef & ","
         End If
         pSQLTrad = pSQLTrad & "vrBenef = #" & mvrBenef & ","
         pSQLTrad = pSQLTrad & "tpPlanRP = %" & mtpPlanRP & ","
         pSQLTrad = pSQLTrad & "dscSit =$[" & mdscSit & "],"
         pSQLTrad = pSQLTrad & "indDecJud =$[" & mindDecJud & "],"
         pSQLTrad = pSQLTrad & "indHomologTC =$[" & mindHomologTC & "],"
         pSQLTrad = pSQLTrad & "tpPenMorte = %" & mtpPenMorte & ","
         pSQLTrad = pSQLTrad & "cpfInst =$[" & mcpfInst & "],"
         If Not IsDate6(mdtInst) Then
            pSQLTrad = pSQLTrad & "dtInst = NULL,"
         Else
            pSQLTrad = pSQLTrad & "dtInst = @" & mdtInst & ","
         End If
         pSQLTrad = pSQLTrad & "indAposentado =$[" & mindAposentado & "],"
         If Not IsDate6(mdtHomol) Then
            pSQLTrad = pSQLTrad & "dtHomol = NULL,"
         Else
            pSQLTrad = pSQLTrad & "dtHomol = @" & mdtHomol & ","
         End If
         pSQLTrad = pSQLTrad & "nrAtoLegal =$[" & mnrAtoLegal & "],"
         pSQLTrad = pSQLTrad & "nrReciboRetorno =$[" & mnrReciboRetorno & "],"
         If Not IsDate6(mdtTermBeneficio) Then
            pSQLTrad = pSQLTrad & "dtTermBeneficio = NULL,"
         Else
            pSQLTrad = pSQLTrad & "dtTermBeneficio = @" & mdtTermBeneficio & ","
         End If
         pSQLTrad = pSQLTrad & "mtvBeneficio =$[" & mmtvBeneficio & "],"

         pSQLTrad = pSQLTrad & "IndSitBenef = %" & mIndSitBenef & ","
         If Not IsDate6(mDtPublic) Then
            pSQLTrad = pSQLTrad & "DtPublic = NULL,"
         Else
            pSQLTrad = pSQLTrad & "DtPublic = @" & mDtPublic & ","
         End If
         pSQLTrad = pSQLTrad & "SACnpjOrgaoAnt =$[" & mSACnpjOrgaoAnt & "],"
         pSQLTrad = pSQLTrad & "SANrBeneficioAnt =$[" & mSANrBeneficioAnt & "],"
         If Not IsDate6(mSADtTransf) Then
            pSQLTrad = pSQLTrad & "SADtTransf = NULL,"
         Else
            pSQLTrad = pSQLTrad & "SADtTransf = @" & mSADtTransf & ","
         End If
         pSQLTrad = pSQLTrad & "SAObservacao =$[" & mSAObservacao & "],"

         pSQLTrad = pSQLTrad & "MDCpfAnt =$[" & mMDCpfAnt & "],"
         pSQLTrad = pSQLTrad & "MDNrBeneficioAnt =$[" & mMDNrBeneficioAnt & "],"
         If Not IsDate6(mMDDtAltCpf) Then
            pSQLTrad = pSQLTrad & "MDDtAltCpf = NULL,"
         Else
            pSQLTrad = pSQLTrad & "MDDtAltCpf = @" & mMDDtAltCpf & ","
         End If
         pSQLTrad = pSQLTrad & "MDObservacao =$[" & mMDObservacao & "]"

         ' Same key conditions as BuscaChave, so the UPDATE changes the row whose existence was
         ' confirmed there.
         pSQLTrad = pSQLTrad & " WHERE "
         pSQLTrad = pSQLTrad & " DataGeracao = @" & mDataGeracao
         pSQLTrad = pSQLTrad & " AND HoraGeracao =$[" & mHoraGeracao & "]"
         pSQLTrad = pSQLTrad & " AND CodEmpresa =$[" & mCodEmpresa & "]"
         pSQLTrad = pSQLTrad & " AND Competencia = %" & mCompetencia
         pSQLTrad = pSQLTrad & " AND chvIdentificacao =$[" & mchvIdentificacao & "]"
         pSQLTrad = pSQLTrad & " AND nrBenef =$[" & mnrBenef & "]"
         pSQLTrad = pSQLTrad & " AND tpBenef =$[" & mtpBenef & "]"
      End If

      ' Both the INSERT and the UPDATE run with no returned recordset.
      With oSQL
         If .CR_Traduz(pSQLTrad, False) Then
            mCnx.Execute(.CR_SQLGerado, , ADODB.ExecuteOptionEnum.adOptionUnspecified)
         Else
            oErr.CR_ExibeErros(1019, .CR_MsgErro & vbNewLine & .CR_SQLGerado, 16, "Método: Salva", 0)
            mRetorno = 2
            Exit Sub
         End If
      End With

      ' Retorno 0 is set only after Execute returns.
      mRetorno = 0

Sai:
      Exit Sub

' When CR_ExibeErros returns 4, the statement is built and run again from MontaSQL. Any other
' answer ends with Retorno 2. A retry that fails again comes back here and asks once more.
GerErro:
      If oErr.CR_ExibeErros(Err.Number, Err.Description, 16, "Método: Salva", 0) = 4 Then
         Resume MontaSQL
      End If

      mRetorno = 2
      Resume Sai
   End Sub
   ''' <summary>
   ''' Copies every column of mDset's current row into the matching field. NULL becomes an empty
   ''' string for text and date fields and 0 for numeric fields. Retorno is 0 after a full copy, 1
   ''' with no recordset or at the end, and 2 on error.
   ''' </summary>
   Private Sub sMoveDados()

      On Error GoTo GerErro

      ' Guards calls that happen before any MontaSet.
      If mDset Is Nothing Then
         mRetorno = 1
         Exit Sub
      End If

      If mDset.EOF Then
         mRetorno = 1
         Exit Sub
      End If


      ' The empty string stored for a NULL date is what Salva's INSERT later writes back as NULL.
      If IsDBNull(mDset.Fields.Item("DataGeracao").Value) Then
         mDataGeracao = ""
      Else
         mDataGeracao = mDset.Fields.Item("DataGeracao").Value
      End If


      If IsDBNull(mDset.Fields.Item("HoraGeracao").Value) Then
         mHoraGeracao = ""
      Else
         mHoraGeracao = mDset.Fields.Item("HoraGeracao").Value
      End If


      If IsDBNull(mDset.Fields.Item("CodEmpresa").Value) Then
         mCodEmpresa = ""
      Else
         mCodEmpresa = mDset.Fields.Item("CodEmpresa").Value
      End If


      If IsDBNull(mDset.Fields.Item("Competencia").Value) Then
         mCompetencia = 0
      Else
         mCompetencia = mDset.Fields.Item("Competencia").Value
      End If


      If IsDBNull(mDset.Fields.Item("NroFilial").Value) Then
         mNroFilial = 0
      Else
         mNroFilial = mDset.Fields.Item("NroFilial").Value
      End If


      If IsDBNull(mDset.Fields.Item("cpfTrab").Value) Then
         mcpfTrab = ""
      Else
         mcpfTrab = mDset.Fields.Item("cpfTrab").Value
      End If


      If IsDBNull(mDset.Fields.Item("nisTrab").Value) Then
         mnisTrab = ""
      Else
         mnisTrab = mDset.Fields.Item("nisTrab").Value
      End If


      If IsDBNull(mDset.Fields.Item("CodPessoa").Value) Then
         mCodPessoa = 0
      Else
         mCodPessoa = mDset.Fields.Item("CodPessoa").Value
      End If


      If IsDBNull(mDset.Fields.Item("chvIdentificacao").Value) Then
         mchvIdentificacao = ""
      Else
         mchvIdentificacao = mDset.Fields.Item("chvIdentificacao").Value
      End If


      If IsDBNull(mDset.Fields.Item("matricula").Value) Then
         mmatricula = ""
      Else
         mmatricula = mDset.Fields.Item("matricula").Value
      End If


      If IsDBNull(mDset.Fields.Item("ESTipoCategoria").Value) Then
         mESTipoCategoria = 0
      Else
         mESTipoCategoria = mDset.Fields.Item("ESTipoCategoria").Value
      End If


      If IsDBNull(mDset.Fields.Item("ESTipoVinculo").Value) Then
         mESTipoVinculo = 0
      Else
         mESTipoVinculo = mDset.Fields.Item("ESTipoVinculo").Value
      End If


      If IsDBNull(mDset.Fields.Item("IndExportacao").Value) Then
         mIndExportacao = ""
      Else
         mIndExportacao = mDset.Fields.Item("IndExportacao").Value
      End If


      If IsDBNull(mDset.Fields.Item("Exportado").Value) Then
         mExportado = ""
      Else
         mExportado = mDset.Fields.Item("Exportado").Value
      End If


      If IsDBNull(mDset.Fields.Item("Evento").Value) Then
         mEvento = ""
      Else
         mEvento = mDset.Fields.Item("Evento").Value
      End If


      If IsDBNull(mDset.Fields.Item("idEvento").Value) Then
         midEvento = ""
      Else
         midEvento = mDset.Fields.Item("idEvento").Value
      End If


      If IsDBNull(mDset.Fields.Item("indRetificacao").Value) Then
         mindRetificacao = 0
      Else
         mindRetificacao = mDset.Fields.Item("indRetificacao").Value
      End If


      If IsDBNull(mDset.Fields.Item("nrRecibo").Value) Then
         mnrRecibo = ""
      Else
         mnrRecibo = mDset.Fields.Item("nrRecibo").Value
      End If


      If IsDBNull(mDset.Fields.Item("tpAmb").Value) Then
         mtpAmb = 0
      Else
         mtpAmb = mDset.Fields.Item("tpAmb").Value
      End If


      If IsDBNull(mDset.Fields.Item("procEmi").Value) Then
         mprocEmi = 0
      Else
         mprocEmi = mDset.Fields.Item("procEmi").Value
      End If


      If IsDBNull(mDset.Fields.Item("verProc").Value) Then
         mverProc = ""
      Else
         mverProc = mDset.Fields.Item("verProc").Value
      End If


      If IsDBNull(mDset.Fields.Item("tpInscricao").Value) Then
         mtpInscricao = 0
      Else
         mtpInscricao = mDset.Fields.Item("tpInscricao").Value
      End If


      If IsDBNull(mDset.Fields.Item("nrInscricao").Value) Then
         mnrInscricao = ""
      Else
         mnrInscricao = mDset.Fields.Item("nrInscricao").Value
      End If


      If IsDBNull(mDset.Fields.Item("nomeTrab").Value) Then
         mnomeTrab = ""
      Else
         mnomeTrab = mDset.Fields.Item("nomeTrab").Value
      End If


      If IsDBNull(mDset.Fields.Item("cpfBenef").Value) Then
         mcpfBenef = ""
      Else
         mcpfBenef = mDset.Fields.Item("cpfBenef").Value
      End If


      If IsDBNull(mDset.Fields.Item("matrOrigem").Value) Then
         mmatrOrigem = ""
      Else
         mmatrOrigem = mDset.Fields.Item("matrOrigem").Value
      End If


      If IsDBNull(mDset.Fields.Item("CnpjOrigem").Value) Then
         mcnpjOrigem = ""
      Else
         mcnpjOrigem = mDset.Fields.Item("CnpjOrigem").Value
      End If


      If IsDBNull(mDset.Fields.Item("cadIni").Value) Then
         mcadIni = ""
      Else
         mcadIni = mDset.Fields.Item("cadIni").Value
      End If


      If IsDBNull(mDset.Fields.Item("nrBenef").Value) Then
         mnrBenef = ""
      Else
         mnrBenef = mDset.Fields.Item("nrBenef").Value
      End If


      If IsDBNull(mDset.Fields.Item("dtBenef").Value) Then
         mdtBenef = ""
      Else
         mdtBenef = mDset.Fields.Item("dtBenef").Value
      End If


      If IsDBNull(mDset.Fields.Item("tpBenef").Value) Then
         mtpBenef = ""
      Else
         mtpBenef = mDset.Fields.Item("tpBenef").Value
      End If


      If IsDBNull(mDset.Fields.Item("vrBenef").Value) Then
         mvrBenef = 0
      Else
         ' The numeric value goes through oLib.CR_fFormataValor before being stored in the Double
         ' field.
         mvrBenef = oLib.CR_fFormataValor(mDset.Fields.Item("vrBenef").Value)
      End If


      If IsDBNull(mDset.Fields.Item("tpPlanRP").Value) Then
         mtpPlanRP = 0
      Else
         mtpPlanRP = mDset.Fields.Item("tpPlanRP").Value
      End If


      If IsDBNull(mDset.Fields.Item("dscSit").Value) Then
         mdscSit = ""
      Else
         mdscSit = mDset.Fields.Item("dscSit").Value
      End If


      If IsDBNull(mDset.Fields.Item("indDecJud").Value) Then
         mindDecJud = ""
      Else
         mindDecJud = mDset.Fields.Item("indDecJud").Value
      End If


      If IsDBNull(mDset.Fields.Item("indHomologTC").Value) Then
         mindHomologTC = ""
      Else
         mindHomologTC = mDset.Fields.Item("indHomologTC").Value
      End If


      If IsDBNull(mDset.Fields.Item("tpPenMorte").Value) Then
         mtpPenMorte = 0
      Else
         mtpPenMorte = mDset.Fields.Item("tpPenMorte").Value
      End If


      If IsDBNull(mDset.Fields.Item("cpfInst").Value) Then
         mcpfInst = ""
      Else
         mcpfInst = mDset.Fields.Item("cpfInst").Value
      End If


      If IsDBNull(mDset.Fields.Item("dtInst").Value) Then
         mdtInst = ""
      Else
         mdtInst = mDset.Fields.Item("dtInst").Value
      End If


      If IsDBNull(mDset.Fields.Item("indAposentado").Value) Then
         mindAposentado = ""
      Else
         mindAposentado = mDset.Fields.Item("indAposentado").Value
      End If


      If IsDBNull(mDset.Fields.Item("dtHomol").Value) Then
         mdtHomol = ""
      Else
         mdtHomol = mDset.Fields.Item("dtHomol").Value
      End If


      If IsDBNull(mDset.Fields.Item("nrAtoLegal").Value) Then
         mnrAtoLegal = ""
      Else
         mnrAtoLegal = mDset.Fields.Item("nrAtoLegal").Value
      End If


      If IsDBNull(mDset.Fields.Item("nrReciboRetorno").Value) Then
         mnrReciboRetorno = ""
      Else
         mnrReciboRetorno = mDset.Fields.Item("nrReciboRetorno").Value
      End If
      If IsDBNull(mDset.Fields.Item("dtTermBeneficio").Value) Then
         mdtTermBeneficio = ""
      Else
         mdtTermBeneficio = mDset.Fields.Item("dtTermBeneficio").Value
      End If

      If IsDBNull(mDset.Fields.Item("mtvBeneficio").Value) Then
         mmtvBeneficio = ""
      Else
         mmtvBeneficio = mDset.Fields.Item("mtvBeneficio").Value
      End If

      If IsDBNull(mDset.Fields.Item("IndSitBenef").Value) Then
         mIndSitBenef = 0
      Else
         mIndSitBenef = mDset.Fields.Item("IndSitBenef").Value
      End If
      If IsDBNull(mDset.Fields.Item("DtPublic").Value) Then
         mDtPublic = ""
      Else
         mDtPublic = mDset.Fields.Item("DtPublic").Value
      End If

      If IsDBNull(mDset.Fields.Item("SACnpjOrgaoAnt").Value) Then
         mSACnpjOrgaoAnt = ""
      Else
         mSACnpjOrgaoAnt = mDset.Fields.Item("SACnpjOrgaoAnt").Value
      End If

      If IsDBNull(mDset.Fields.Item("SANrBeneficioAnt").Value) Then
         mSANrBeneficioAnt = ""
      Else
         mSANrBeneficioAnt = mDset.Fields.Item("SANrBeneficioAnt").Value
      End If

      If IsDBNull(mDset.Fields.Item("SADtTransf").Value) Then
         mSADtTransf = ""
      Else
         mSADtTransf = mDset.Fields.Item("SADtTransf").Value
      End If
      If IsDBNull(mDset.Fields.Item("SAObservacao").Value) Then
         mSAObservacao = ""
      Else
         mSAObservacao = mDset.Fields.Item("SAObservacao").Value
      End If

      If IsDBNull(mDset.Fields.Item("MDCpfAnt").Value) Then
         mMDCpfAnt = ""
      Else
         mMDCpfAnt = mDset.Fields.Item("MDCpfAnt").Value
      End If

      If IsDBNull(mDset.Fields.Item("MDNrBeneficioAnt").Value) Then
         mMDNrBeneficioAnt = ""
      Else
         mMDNrBeneficioAnt = mDset.Fields.Item("MDNrBeneficioAnt").Value
      End If

      If IsDBNull(mDset.Fields.Item("MDDtAltCpf").Value) Then
         mMDDtAltCpf = ""
      Else
         mMDDtAltCpf = mDset.Fields.Item("MDDtAltCpf").Value
      End If
      If IsDBNull(mDset.Fields.Item("MDObservacao").Value) Then
         mMDObservacao = ""
      Else
         mMDObservacao = mDset.Fields.Item("MDObservacao").Value
      End If


      ' Reached only after every column was read.
      mRetorno = 0

      Exit Sub

' A missing column or a failed conversion stops the copy partway. Fields before that column
' already hold the new row and the rest keep the old row's values.
GerErro:
      Call oErr.CR_ExibeErros(Err.Number, Err.Description, 16, "Método: MoveDados", 0)

      mRetorno = 2

   End Sub
   ''' <summary>
   ''' Deletes rows of one generation (date, hour, company, competence) whose Exportado is NULL or
   ''' neither S nor E. With a non-empty identification key, the delete is limited to that key,
   ''' benefit type and number. Retorno is 0 on success and 2 on failure.
   ''' </summary>
   Public Sub Exclui()

      On Error GoTo GerErro

      Dim pSQLTrad As String = "DELETE FROM ESO_S2410_BENEF_PREVID"


      pSQLTrad = pSQLTrad & " WHERE "
      pSQLTrad = pSQLTrad & " DataGeracao = @" & mDataGeracao
      pSQLTrad = pSQLTrad & " AND HoraGeracao =$[" & mHoraGeracao & "]"
      pSQLTrad = pSQLTrad & " AND CodEmpresa =$[" & mCodEmpresa & "]"
      pSQLTrad = pSQLTrad & " AND Competencia = %" & mCompetencia
      ' Rows marked S or E are left untouched, whatever the key.
      pSQLTrad = pSQLTrad & " AND (Exportado Is Null OR (Exportado <> $[S] AND Exportado <> $[E]))"


      ' An empty key means every unexported row of the generation is deleted.
      If mchvIdentificacao <> "" Then
         pSQLTrad = pSQLTrad & " AND chvIdentificacao =$[" & mchvIdentificacao & "]"
         pSQLTrad = pSQLTrad & " AND tpBenef =$[" & mtpBenef & "]"
         pSQLTrad = pSQLTrad & " AND nrBenef =$[" & mnrBenef & "]"

      End If

      With oSQL
         If .CR_Traduz(pSQLTrad, False) Then
            mCnx.Execute(.CR_SQLGerado, , ADODB.ExecuteOptionEnum.adOptionUnspecified)
         Else
            oErr.CR_ExibeErros(1019, .CR_MsgErro & vbNewLine & .CR_SQLGerado, 16, "Método: Exclui", 0)
            mRetorno = 2
            Exit Sub
         End If
      End With

      mRetorno = 0

      Exit Sub

GerErro:
      Call oErr.CR_ExibeErros(Err.Number, Err.Description, 16, "Método: Exclui", 0)

      mRetorno = 2

   End Sub
   ''' <summary>
   ''' Deletes the unexported rows for a company, branch, competence, identification key, benefit
   ''' type and benefit number in the current environment, across all generation dates and hours.
   ''' Retorno is 0 after the statement runs and 2 on failure.
   ''' </summary>
   Public Sub ExcluiVinc()

      On Error GoTo GerErro

      Dim pSQLTrad As String = "DELETE FROM ESO_S2410_BENEF_PREVID"


      pSQLTrad = pSQLTrad & " WHERE "
      pSQLTrad = pSQLTrad & " CodEmpresa =$[" & mCodEmpresa & "]"
      ' The branch is part of the filter here but not in Exclui, while the generation date and
      ' hour are left out.
      pSQLTrad = pSQLTrad & " AND NroFilial = %" & mNroFilial
      pSQLTrad = pSQLTrad & " AND Competencia = %" & mCompetencia
      pSQLTrad = pSQLTrad & " AND chvIdentificacao =$[" & mchvIdentificacao & "]"
      pSQLTrad = pSQLTrad & " AND tpBenef =$[" & mtpBenef & "]"
      pSQLTrad = pSQLTrad & " AND nrBenef =$[" & mnrBenef & "]"
      pSQLTrad = pSQLTrad & " AND (Exportado Is Null OR (Exportado <> $[S] AND Exportado <> $[E]))"
      ' The environment comes from the global gTipoAmbAtualeSocial, so rows of another environment
      ' are not deleted.
      pSQLTrad = pSQLTrad & " AND tpAmb = %" & gTipoAmbAtualeSocial

      With oSQL
         If .CR_Traduz(pSQLTrad, False) Then
            mCnx.Execute(.CR_SQLGerado, , 0)
         Else
            oErr.CR_ExibeErros(1019, .CR_MsgErro & vbNewLine & .CR_SQLGerado, 16, "Método: ExcluiVinc", 0)
            mRetorno = 2
            Exit Sub
         End If
      End With

Sai:

      mRetorno = 0

      Exit Sub

GerErro:
      Call oErr.CR_ExibeErros(Err.Number, Err.Description, 16, "Método: ExcluiVinc", 0)

      mRetorno = 2

   End Sub
   ''' <summary>
   ''' Moves to the next row of MontaSet's result and loads it. Callers loop while Retorno is 0.
   ''' Retorno becomes 1 when there is no recordset or the end is reached.
   ''' </summary>
   Public Sub LeProximo()

      ' Errors here skip to the next line instead of setting Retorno to 2. A failing MoveNext is
      ' followed by the EOF check, and Retorno is left as it was unless a later step sets it.
      On Error Resume Next

      If mDset Is Nothing Then
         mRetorno = 1
         Exit Sub
      End If

      mDset.MoveNext()

      If mDset.EOF Then
         mRetorno = 1
         Exit Sub
      End If

      ' sMoveDados sets Retorno to 0, or to 2 if the new row cannot be copied.
      Call sMoveDados()

   End Sub
   Private Sub Class_Initialize_VB6()

   End Sub
   ''' <summary>
   ''' Closes the open recordset and drops the references. The connection belongs to the caller and
   ''' stays open.
   ''' </summary>
   Private Sub Class_Terminate_VB6()

      On Error Resume Next

      If Not mDset Is Nothing AndAlso mDset.State = ADODB.ObjectStateEnum.adStateOpen Then mDset.Close()
      mDset = Nothing
      mCnx = Nothing
   End Sub
   ''' <summary>
   ''' The constructor runs the empty Class_Initialize_VB6, so a new instance has mTipoBanco -1 and
   ''' no connection.
   ''' </summary>
   Public Sub New()
      MyBase.New()
      Class_Initialize_VB6()
   End Sub
   ''' <summary>
   ''' Runs the cleanup and tells the garbage collector that no finalizer is needed. Because the
   ''' cleanup tests for Nothing and ignores errors, calling it more than once has no further
   ''' effect.
   ''' </summary>
   Public Sub Dispose() Implements System.IDisposable.Dispose
      Dispose(True)
      GC.SuppressFinalize(Me)

   End Sub
   ''' <summary>
   ''' Runs Class_Terminate_VB6 whatever the value of disposing.
   ''' </summary>
   Protected Overridable Sub Dispose(ByVal disposing As Boolean)
      Class_Terminate_VB6()
   End Sub
End Class
