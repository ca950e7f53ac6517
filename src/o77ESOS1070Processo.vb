Imports CR_IntegraSoc_S.CR_IntegraSoc_S
Partial Friend Class o77ESOS1070Processo
	Implements IDisposable

#Region "Constantes Internas"

	Const ctObj As String = "o77ESOS1020Processo"

#End Region

#Region "Variáveis Internas"

    ''' <summary>
    ''' Set only by BuscaChave: True when its key query returned at least one row, False when it
    ''' returned none. It keeps its previous value if the query never ran.
    ''' </summary>
    Private mChaveExiste As Boolean
    ''' <summary>
    ''' Set to False at the start of BuscaChave and again in its error handler. It becomes True only
    ''' after the key query has executed and its result has been stored in mChaveExiste, so it tells
    ''' whether mChaveExiste is current.
    ''' </summary>
    Private mBuscaChave As Boolean
    ''' <summary>
    ''' Both MontaSet and BuscaChave refuse to run while this is Nothing. fExecutaConsulta attaches
    ''' every command it builds to this connection, so all queries of the instance share it.
    ''' </summary>
    Private mCnx As ADODB.Connection
    ''' <summary>
    ''' Holds the recordset from the most recent MontaSet call. Each call replaces it with a new
    ''' Recordset, and the result is left open afterwards.
    ''' </summary>
    Private mDset As ADODB.Recordset
    ''' <summary>
    ''' Exposed through Retorno. MontaSet sets 1 when its query returns no rows and 2 on any error
    ''' or rejected precondition; BuscaChave does not touch it.
    ''' </summary>
    Private mRetorno As Short
  ''' <summary>
  ''' Selects how MontaSet filters. When False, it narrows to one Operacao, IdentProcesso and
  ''' idChvProcesso. When True, it returns every row of the generation date, time, company and
  ''' branch, sorted. Both the BDConexao setter and TotalSet write it.
  ''' </summary>
  Private mTotalSet As Boolean
  Private mOrdemSet As Short
  ''' <summary>
  ''' Written through BDClasse. MontaSet and BuscaChave reject only the value -1; any other value,
  ''' including the default 0 of an unassigned Short, lets them proceed.
  ''' </summary>
  Private mTipoBanco As Short

#End Region

#Region "Variáveis das Propriedades"

  ''' <summary>
  ''' Declared as Object rather than Date. Both queries concatenate its text form directly after an
  ''' @ in the SQL instead of binding it as a ? parameter, so its string conversion decides what the
  ''' filter text looks like.
  ''' </summary>
  Private mDataGeracao As Object
  Public Property DataGeracao() As Object
    Get
      DataGeracao = mDataGeracao
    End Get
    Set(ByVal Value As Object)
      mDataGeracao = Value
    End Set
  End Property

  ''' <summary>
  ''' Bound as the first ? parameter in both MontaSet and BuscaChave, so it must stay first in every
  ''' value list.
  ''' </summary>
  Private mHoraGeracao As String
  Public Property HoraGeracao() As String
    Get
      HoraGeracao = mHoraGeracao
    End Get
    Set(ByVal Value As String)
      mHoraGeracao = Value
    End Set
  End Property

  ''' <summary>
  ''' Bound as the second ? parameter in both queries, right after HoraGeracao.
  ''' </summary>
  Private mCodEmpresa As String
  Public Property CodEmpresa() As String
    Get
      CodEmpresa = mCodEmpresa
    End Get
    Set(ByVal Value As String)
      mCodEmpresa = Value
    End Set
  End Property

  ''' <summary>
  ''' Appended to the SQL as number text after a % prefix, not bound. A branch of 3 yields the
  ''' fragment "NroFilial = %3" before oSQL.CR_Traduz processes the text.
  ''' </summary>
  Private mNroFilial As Short
  Public Property NroFilial() As Short
    Get
      NroFilial = mNroFilial
    End Get
    Set(ByVal Value As Short)
      mNroFilial = Value
    End Set
  End Property

    Private mindMatProc As Short
    Public Property IndMatProc() As Short
        Get
            IndMatProc = mindMatProc
        End Get
        Set(value As Short)
            mindMatProc = Value
        End Set
    End Property

    ''' <summary>
    ''' The unnumbered CodSusp sits beside a numbered series CodSusp1 to CodSusp20 below. The same
    ''' pattern of one unnumbered plus twenty numbered members repeats for IndSusp, dtDecisao and
    ''' indDeposito.
    ''' </summary>
    Private mcodSusp As String
    Public Property CodSusp() As String
        Get
            CodSusp = mcodSusp
        End Get
        Set(value As String)
            mcodSusp = Value
        End Set
    End Property

    ''' <summary>
    ''' First of twenty numbered CodSusp slots. Matching IndSusp, dtDecisao and indDeposito members
    ''' carry the same index, and the Hm fields further down are declared in groups of four by that
    ''' index.
    ''' </summary>
    Private mCodSusp1 As String
    Public Property CodSusp1() As String
        Get
            CodSusp1 = mCodSusp1
        End Get
        Set(value As String)
            mCodSusp1 = Value
        End Set
    End Property
    Private mCodSusp2 As String
    Public Property CodSusp2() As String
        Get
            CodSusp2 = mCodSusp2
        End Get
        Set(value As String)
            mCodSusp2 = Value
        End Set
    End Property
    Private mCodSusp3 As String
    Public Property CodSusp3() As String
        Get
            CodSusp3 = mCodSusp3
        End Get
        Set(value As String)
            mCodSusp3 = Value
        End Set
    End Property
    Private mCodSusp4 As String
    Public Property CodSusp4() As String
        Get
            CodSusp4 = mCodSusp4
        End Get
        Set(value As String)
            mCodSusp4 = Value
        End Set
    End Property
    Private mCodSusp5 As String
    Public Property CodSusp5() As String
        Get
            CodSusp5 = mCodSusp5
        End Get
        Set(value As String)
            mCodSusp5 = Value
        End Set
    End Property
    Private mCodSusp6 As String
    Public Property CodSusp6() As String
        Get
            CodSusp6 = mCodSusp6
        End Get
        Set(value As String)
            mCodSusp6 = Value
        End Set
    End Property
    Private mCodSusp7 As String
    Public Property CodSusp7() As String
        Get
            CodSusp7 = mCodSusp7
        End Get
        Set(value As String)
            mCodSusp7 = Value
        End Set
    End Property
    Private mCodSusp8 As String
    Public Property CodSusp8() As String
        Get
            CodSusp8 = mCodSusp8
        End Get
        Set(value As String)
            mCodSusp8 = Value
        End Set
    End Property
    Private mCodSusp9 As String
    Public Property CodSusp9() As String
        Get
            CodSusp9 = mCodSusp9
        End Get
        Set(value As String)
            mCodSusp9 = Value
        End Set
    End Property
    Private mCodSusp10 As String
    Public Property CodSusp10() As String
        Get
            CodSusp10 = mCodSusp10
        End Get
        Set(value As String)
            mCodSusp10 = Value
        End Set
    End Property
    Private mCodSusp11 As String
    Public Property CodSusp11() As String
        Get
            CodSusp11 = mCodSusp11
        End Get
        Set(value As String)
            mCodSusp11 = Value
        End Set
    End Property
    Private mCodSusp12 As String
    Public Property CodSusp12() As String
        Get
            CodSusp12 = mCodSusp12
        End Get
        Set(value As String)
            mCodSusp12 = Value
        End Set
    End Property
    Private mCodSusp13 As String
    Public Property CodSusp13() As String
        Get
            CodSusp13 = mCodSusp13
        End Get
        Set(value As String)
            mCodSusp13 = Value
        End Set
    End Property
    Private mCodSusp14 As String
    Public Property CodSusp14() As String
        Get
            CodSusp14 = mCodSusp14
        End Get
        Set(value As String)
            mCodSusp14 = Value
        End Set
    End Property
    Private mCodSusp15 As String
    Public Property CodSusp15() As String
        Get
            CodSusp15 = mCodSusp15
        End Get
        Set(value As String)
            mCodSusp15 = Value
        End Set
    End Property
    Private mCodSusp16 As String
    Public Property CodSusp16() As String
        Get
            CodSusp16 = mCodSusp16
        End Get
        Set(value As String)
            mCodSusp16 = Value
        End Set
    End Property
    Private mCodSusp17 As String
    Public Property CodSusp17() As String
        Get
            CodSusp17 = mCodSusp17
        End Get
        Set(value As String)
            mCodSusp17 = Value
        End Set
    End Property
    Private mCodSusp18 As String
    Public Property CodSusp18() As String
        Get
            CodSusp18 = mCodSusp18
        End Get
        Set(value As String)
            mCodSusp18 = Value
        End Set
    End Property
    Private mCodSusp19 As String
    Public Property CodSusp19() As String
        Get
            CodSusp19 = mCodSusp19
        End Get
        Set(value As String)
            mCodSusp19 = Value
        End Set
    End Property
    Private mCodSusp20 As String
    Public Property CodSusp20() As String
        Get
            CodSusp20 = mCodSusp20
        End Get
        Set(value As String)
            mCodSusp20 = Value
        End Set
    End Property


    ''' <summary>
    ''' Part of the key in both queries. MontaSet filters on it only when mTotalSet is False;
    ''' otherwise it becomes the first sort column.
    ''' </summary>
    Private mIdentProcesso As String
    Public Property IdentProcesso() As String
        Get
            IdentProcesso = mIdentProcesso
        End Get
        Set(value As String)
            mIdentProcesso = Value
        End Set
    End Property

    ''' <summary>
    ''' Used only by MontaSet: as a filter in key mode and as the second sort column in whole-period
    ''' mode. BuscaChave does not include it, so its existence check covers every row that shares
    ''' IdentProcesso and Operacao.
    ''' </summary>
    Private midChvProcesso As String
    Public Property idChvProcesso() As String
        Get
            idChvProcesso = midChvProcesso
        End Get
        Set(value As String)
            midChvProcesso = Value
        End Set
    End Property
    ''' <summary>
    ''' Filter column in BuscaChave always, and in MontaSet only when mTotalSet is False.
    ''' </summary>
    Private mOperacao As String
    Public Property Operacao() As String
        Get
            Operacao = mOperacao
        End Get
        Set(value As String)
            mOperacao = Value
        End Set
    End Property

    Private mIndExportacao As String
    Public Property IndExportacao() As String
        Get
            IndExportacao = mIndExportacao
        End Get
        Set(value As String)
            mIndExportacao = Value
        End Set
    End Property

    Private mExportado As String
    Public Property Exportado() As String
        Get
            Exportado = mExportado
        End Get
        Set(value As String)
            mExportado = Value
        End Set
    End Property
    Private mEvento As String
        Public Property Evento() As String
            Get
                Evento = mEvento
            End Get
            Set(value As string)
                mEvento = Value
            End Set
        End Property

        Private mversao As String
        Public Property versao() As String
            Get
                versao = mversao
            End Get
            Set(value As String)
                mversao = Value
            End Set
        End Property


        ''' <summary>
        ''' MontaSet adds it as an extra filter only when gAbrirSomenteEvento is set and this value
        ''' is not empty. It is also the last sort column in whole-period mode.
        ''' </summary>
        Private midEvento As String
        Public Property idEvento() As String
            Get
                idEvento = midEvento
            End Get
            Set(value As String)
                midEvento = Value
            End Set
        End Property

        Private mtpAmb As Short
        Public Property tpAmb() As Short
            Get
                tpAmb = mtpAmb
            End Get
            Set(value As Short)
                mtpAmb = Value
            End Set
        End Property

        Private mprocEmi As Short
        Public Property procEmi() As Short
            Get
                procEmi = mprocEmi
            End Get
            Set(value As Short)
                mprocEmi = Value
            End Set
        End Property

        Private mindSegmento As Short
        Public Property indSegmento() As Short
            Get
                indSegmento = mindSegmento
            End Get
            Set(value As Short)
                mindSegmento = Value
            End Set
        End Property

        Private mverProc As String
        Public Property verProc() As String
            Get
                verProc = mverProc
            End Get
            Set(value As String)
                mverProc = Value
            End Set
        End Property

        Private mtpInscricao As Short
        Public Property tpInscricao() As Short
            Get
                tpInscricao = mtpInscricao
            End Get
            Set(value As Short)
                mtpInscricao = Value
            End Set
        End Property

    Private mnrInscricao As String
    Public Property nrInscricao() As String
        Get
            nrInscricao = mnrInscricao
        End Get
        Set(value As String)
            mnrInscricao = Value
        End Set
    End Property

    ''' <summary>
    ''' Object so it can hold either a date or text. The setter turns a lone dash into an empty
    ''' string, so a caller writing "-" stores "" instead.
    ''' </summary>
    Private mdtIniValidade As Object
    Public Property dtIniValidade() As Object
        Get
            dtIniValidade = mdtIniValidade
        End Get
        Set(value As Object)
            mdtIniValidade = Value
            ' The comparison trims first. " - " becomes "", while "--" or a Date value is stored
            ' unchanged; a non-String value never reaches the Trim call because AndAlso
            ' short-circuits.
            If TypeOf mdtIniValidade Is String AndAlso CStr(mdtIniValidade).Trim = "-" Then
                mdtIniValidade = ""
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same dash-to-empty rule as dtIniValidade. " -" is stored as "", and any other text or a Date
    ''' is kept as given.
    ''' </summary>
    Private mdtFimValidade As Object
    Public Property dtFimValidade() As Object
        Get
            dtFimValidade = mdtFimValidade
        End Get
        Set(value As Object)
            mdtFimValidade = Value
            If TypeOf mdtFimValidade Is String AndAlso CStr(mdtFimValidade).Trim = "-" Then
                mdtFimValidade = ""
            End If
        End Set
    End Property

    Private mtpProcesso As String
    Public Property tpProcesso() As String
        Get
            tpProcesso = mtpProcesso
        End Get
        Set(value As String)
            mtpProcesso = Value
        End Set
    End Property

    Private mnrProcesso As String
    Public Property nrProcesso() As String
        Get
            nrProcesso = mnrProcesso
        End Get
        Set(value As String)
            mnrProcesso = Value
        End Set
    End Property

    ''' <summary>
    ''' Unnumbered member of the IndSusp group, declared separately from the twenty numbered IndSusp
    ''' slots that follow.
    ''' </summary>
    Private mindSusp As String
    Public Property indSusp() As String
        Get
            indSusp = mindSusp
        End Get
        Set(value As String)
            mindSusp = Value
        End Set
    End Property

    ''' <summary>
    ''' First of twenty numbered IndSusp slots, indexed in step with CodSuspN, dtDecisaoN and
    ''' indDepositoN.
    ''' </summary>
    Private mIndSusp1 As String
    Public Property IndSusp1() As String
        Get
            IndSusp1 = mIndSusp1
        End Get
        Set(value As String)
            mIndSusp1 = Value
        End Set
    End Property

    Private mIndSusp2 As String
    Public Property IndSusp2() As String
        Get
            IndSusp2 = mIndSusp2
        End Get
        Set(value As String)
            mIndSusp2 = Value
        End Set
    End Property

    Private mIndSusp3 As String
    Public Property IndSusp3() As String
        Get
            IndSusp3 = mIndSusp3
        End Get
        Set(value As String)
            mIndSusp3 = Value
        End Set
    End Property

    Private mIndSusp4 As String
    Public Property IndSusp4() As String
        Get
            IndSusp4 = mIndSusp4
        End Get
        Set(value As String)
            mIndSusp4 = Value
        End Set
    End Property

    Private mIndSusp5 As String
    Public Property IndSusp5() As String
        Get
            IndSusp5 = mIndSusp5
        End Get
        Set(value As String)
            mIndSusp5 = Value
        End Set
    End Property

    Private mIndSusp6 As String
    Public Property IndSusp6() As String
        Get
            IndSusp6 = mIndSusp6
        End Get
        Set(value As String)
            mIndSusp6 = Value
        End Set
    End Property

    Private mIndSusp7 As String
    Public Property IndSusp7() As String
        Get
            IndSusp7 = mIndSusp7
        End Get
        Set(value As String)
            mIndSusp7 = Value
        End Set
    End Property

    Private mIndSusp8 As String
    Public Property IndSusp8() As String
        Get
            IndSusp8 = mIndSusp8
        End Get
        Set(value As String)
            mIndSusp8 = Value
        End Set
    End Property

    Private mIndSusp9 As String
    Public Property IndSusp9() As String
        Get
            IndSusp9 = mIndSusp9
        End Get
        Set(value As String)
            mIndSusp9 = Value
        End Set
    End Property

    Private mIndSusp10 As String
    Public Property IndSusp10() As String
        Get
            IndSusp10 = mIndSusp10
        End Get
        Set(value As String)
            mIndSusp10 = Value
        End Set
    End Property

    Private mIndSusp11 As String
    Public Property IndSusp11() As String
        Get
            IndSusp11 = mIndSusp11
        End Get
        Set(value As String)
            mIndSusp11 = Value
        End Set
    End Property

    Private mIndSusp12 As String
    Public Property IndSusp12() As String
        Get
            IndSusp12 = mIndSusp12
        End Get
        Set(value As String)
            mIndSusp12 = Value
        End Set
    End Property

    Private mIndSusp13 As String
    Public Property IndSusp13() As String
        Get
            IndSusp13 = mIndSusp13
        End Get
        Set(value As String)
            mIndSusp13 = Value
        End Set
    End Property

    Private mIndSusp14 As String
    Public Property IndSusp14() As String
        Get
            IndSusp14 = mIndSusp14
        End Get
        Set(value As String)
            mIndSusp14 = Value
        End Set
    End Property

    Private mIndSusp15 As String
    Public Property IndSusp15() As String
        Get
            IndSusp15 = mIndSusp15
        End Get
        Set(value As String)
            mIndSusp15 = Value
        End Set
    End Property

    Private mIndSusp16 As String
    Public Property IndSusp16() As String
        Get
            IndSusp16 = mIndSusp16
        End Get
        Set(value As String)
            mIndSusp16 = Value
        End Set
    End Property

    Private mIndSusp17 As String
    Public Property IndSusp17() As String
        Get
            IndSusp17 = mIndSusp17
        End Get
        Set(value As String)
            mIndSusp17 = Value
        End Set
    End Property

    Private mIndSusp18 As String
    Public Property IndSusp18() As String
        Get
            IndSusp18 = mIndSusp18
        End Get
        Set(value As String)
            mIndSusp18 = Value
        End Set
    End Property

    Private mIndSusp19 As String
    Public Property IndSusp19() As String
        Get
            IndSusp19 = mIndSusp19
        End Get
        Set(value As String)
            mIndSusp19 = Value
        End Set
    End Property

    Private mIndSusp20 As String
    Public Property IndSusp20() As String
        Get
            IndSusp20 = mIndSusp20
        End Get
        Set(value As String)
            mIndSusp20 = Value
        End Set
    End Property

    ''' <summary>
    ''' Object like the other date members, but unlike the validity dates, its setter stores the
    ''' value exactly as given, with no dash handling. The same holds for dtDecisao1 to dtDecisao20.
    ''' </summary>
    Private mdtDecisao As Object
    Public Property dtDecisao() As Object
        Get
            dtDecisao = mdtDecisao
        End Get
        Set(value As Object)
            mdtDecisao = Value
        End Set
    End Property

    Private mDtDecisao1 As Object
    Public Property dtDecisao1() As Object
        Get
            dtDecisao1 = mDtDecisao1
        End Get
        Set(value As Object)
            mDtDecisao1 = Value
        End Set
    End Property

    Private mDtDecisao2 As Object
    Public Property dtDecisao2() As Object
        Get
            dtDecisao2 = mDtDecisao2
        End Get
        Set(value As Object)
            mDtDecisao2 = Value
        End Set
    End Property

    Private mDtDecisao3 As Object
    Public Property dtDecisao3() As Object
        Get
            dtDecisao3 = mDtDecisao3
        End Get
        Set(value As Object)
            mDtDecisao3 = Value
        End Set
    End Property
    Private mDtDecisao4 As Object
    Public Property dtDecisao4() As Object
        Get
            dtDecisao4 = mDtDecisao4
        End Get
        Set(value As Object)
            mDtDecisao4 = Value
        End Set
    End Property
    Private mDtDecisao5 As Object
    Public Property dtDecisao5() As Object
        Get
            dtDecisao5 = mDtDecisao5
        End Get
        Set(value As Object)
            mDtDecisao5 = Value
        End Set
    End Property
    Private mDtDecisao6 As Object
    Public Property dtDecisao6() As Object
        Get
            dtDecisao6 = mDtDecisao6
        End Get
        Set(value As Object)
            mDtDecisao6 = Value
        End Set
    End Property
    Private mDtDecisao7 As Object
    Public Property dtDecisao7() As Object
        Get
            dtDecisao7 = mDtDecisao7
        End Get
        Set(value As Object)
            mDtDecisao7 = Value
        End Set
    End Property

    Private mDtDecisao8 As Object
    Public Property dtDecisao8() As Object
        Get
            dtDecisao8 = mDtDecisao8
        End Get
        Set(value As Object)
            mDtDecisao8 = Value
        End Set
    End Property
    Private mDtDecisao9 As Object
    Public Property dtDecisao9() As Object
        Get
            dtDecisao9 = mDtDecisao9
        End Get
        Set(value As Object)
            mDtDecisao9 = Value
        End Set
    End Property
    Private mDtDecisao10 As Object
    Public Property dtDecisao10() As Object
        Get
            dtDecisao10 = mDtDecisao10
        End Get
        Set(value As Object)
            mDtDecisao10 = Value
        End Set
    End Property
    Private mDtDecisao11 As Object
    Public Property dtDecisao11() As Object
        Get
            dtDecisao11 = mDtDecisao11
        End Get
        Set(value As Object)
            mDtDecisao11 = Value
        End Set
    End Property
    Private mDtDecisao12 As Object
    Public Property dtDecisao12() As Object
        Get
            dtDecisao12 = mDtDecisao12
        End Get
        Set(value As Object)
            mDtDecisao12 = Value
        End Set
    End Property
    Private mDtDecisao13 As Object
    Public Property dtDecisao13() As Object
        Get
            dtDecisao13 = mDtDecisao13
        End Get
        Set(value As Object)
            mDtDecisao13 = Value
        End Set
    End Property
    Private mDtDecisao14 As Object
    Public Property dtDecisao14() As Object
        Get
            dtDecisao14 = mDtDecisao14
        End Get
        Set(value As Object)
            mDtDecisao14 = Value
        End Set
    End Property
    Private mDtDecisao15 As Object
    Public Property dtDecisao15() As Object
        Get
            dtDecisao15 = mDtDecisao15
        End Get
        Set(value As Object)
            mDtDecisao15 = Value
        End Set
    End Property
    Private mDtDecisao16 As Object
    Public Property dtDecisao16() As Object
        Get
            dtDecisao16 = mDtDecisao16
        End Get
        Set(value As Object)
            mDtDecisao16 = Value
        End Set
    End Property
    Private mDtDecisao17 As Object
    Public Property dtDecisao17() As Object
        Get
            dtDecisao17 = mDtDecisao17
        End Get
        Set(value As Object)
            mDtDecisao17 = Value
        End Set
    End Property
    Private mDtDecisao18 As Object
    Public Property dtDecisao18() As Object
        Get
            dtDecisao18 = mDtDecisao18
        End Get
        Set(value As Object)
            mDtDecisao18 = Value
        End Set
    End Property
    Private mDtDecisao19 As Object
    Public Property dtDecisao19() As Object
        Get
            dtDecisao19 = mDtDecisao19
        End Get
        Set(value As Object)
            mDtDecisao19 = Value
        End Set
    End Property
    Private mDtDecisao20 As Object
    Public Property dtDecisao20() As Object
        Get
            dtDecisao20 = mDtDecisao20
        End Get
        Set(value As Object)
            mDtDecisao20 = Value
        End Set
    End Property

    ''' <summary>
    ''' Short-typed, so it defaults to 0 until set. The same holds for indDeposito1 to
    ''' indDeposito20.
    ''' </summary>
    Private mindDeposito As Short
    Public Property indDeposito() As Short
        Get
            indDeposito = mindDeposito
        End Get
        Set(value As Short)
            mindDeposito = Value
        End Set
    End Property

    Private mIndDeposito1 As Short
    Public Property indDeposito1() As Short
        Get
            indDeposito1 = mIndDeposito1
        End Get
        Set(value As Short)
            mIndDeposito1 = Value
        End Set
    End Property
    Private mIndDeposito2 As Short
    Public Property indDeposito2() As Short
        Get
            indDeposito2 = mIndDeposito2
        End Get
        Set(value As Short)
            mIndDeposito2 = Value
        End Set
    End Property
    Private mIndDeposito3 As Short
    Public Property indDeposito3() As Short
        Get
            indDeposito3 = mIndDeposito3
        End Get
        Set(value As Short)
            mIndDeposito3 = Value
        End Set
    End Property
    Private mIndDeposito4 As Short
    Public Property indDeposito4() As Short
        Get
            indDeposito4 = mIndDeposito4
        End Get
        Set(value As Short)
            mIndDeposito4 = Value
        End Set
    End Property
    Private mIndDeposito5 As Short
    Public Property indDeposito5() As Short
        Get
            indDeposito5 = mIndDeposito5
        End Get
        Set(value As Short)
            mIndDeposito5 = Value
        End Set
    End Property
    Private mIndDeposito6 As Short
    Public Property indDeposito6() As Short
        Get
            indDeposito6 = mIndDeposito6
        End Get
        Set(value As Short)
            mIndDeposito6 = Value
        End Set
    End Property
    Private mIndDeposito7 As Short
    Public Property indDeposito7() As Short
        Get
            indDeposito7 = mIndDeposito7
        End Get
        Set(value As Short)
            mIndDeposito7 = Value
        End Set
    End Property
    Private mIndDeposito8 As Short
    Public Property indDeposito8() As Short
        Get
            indDeposito8 = mIndDeposito8
        End Get
        Set(value As Short)
            mIndDeposito8 = Value
        End Set
    End Property
    Private mIndDeposito9 As Short
    Public Property indDeposito9() As Short
        Get
            indDeposito9 = mIndDeposito9
        End Get
        Set(value As Short)
            mIndDeposito9 = Value
        End Set
    End Property
    Private mIndDeposito10 As Short
    Public Property indDeposito10() As Short
        Get
            indDeposito10 = mIndDeposito10
        End Get
        Set(value As Short)
            mIndDeposito10 = Value
        End Set
    End Property
    Private mIndDeposito11 As Short
    Public Property indDeposito11() As Short
        Get
            indDeposito11 = mIndDeposito11
        End Get
        Set(value As Short)
            mIndDeposito11 = Value
        End Set
    End Property
    Private mIndDeposito12 As Short
    Public Property indDeposito12() As Short
        Get
            indDeposito12 = mIndDeposito12
        End Get
        Set(value As Short)
            mIndDeposito12 = Value
        End Set
    End Property
    Private mIndDeposito13 As Short
    Public Property indDeposito13() As Short
        Get
            indDeposito13 = mIndDeposito13
        End Get
        Set(value As Short)
            mIndDeposito13 = Value
        End Set
    End Property
    Private mIndDeposito14 As Short
    Public Property indDeposito14() As Short
        Get
            indDeposito14 = mIndDeposito14
        End Get
        Set(value As Short)
            mIndDeposito14 = Value
        End Set
    End Property
    Private mIndDeposito15 As Short
    Public Property indDeposito15() As Short
        Get
            indDeposito15 = mIndDeposito15
        End Get
        Set(value As Short)
            mIndDeposito15 = Value
        End Set
    End Property
    Private mIndDeposito16 As Short
    Public Property indDeposito16() As Short
        Get
            indDeposito16 = mIndDeposito16
        End Get
        Set(value As Short)
            mIndDeposito16 = Value
        End Set
    End Property
    Private mIndDeposito17 As Short
    Public Property indDeposito17() As Short
        Get
            indDeposito17 = mIndDeposito17
        End Get
        Set(value As Short)
            mIndDeposito17 = Value
        End Set
    End Property
    Private mIndDeposito18 As Short
    Public Property indDeposito18() As Short
        Get
            indDeposito18 = mIndDeposito18
        End Get
        Set(value As Short)
            mIndDeposito18 = Value
        End Set
    End Property
    Private mIndDeposito19 As Short
    Public Property indDeposito19() As Short
        Get
            indDeposito19 = mIndDeposito19
        End Get
        Set(value As Short)
            mIndDeposito19 = Value
        End Set
    End Property
    Private mIndDeposito20 As Short
    Public Property indDeposito20() As Short
        Get
            indDeposito20 = mIndDeposito20
        End Get
        Set(value As Short)
            mIndDeposito20 = Value
        End Set
    End Property

    Private mufVara As String
    Public Property ufVara() As String
        Get
            ufVara = mufVara
        End Get
        Set(value As String)
            mufVara = Value
        End Set
    End Property

    Private mcodMunicipio As String
    Public Property CodMunicipio() As String
        Get
            CodMunicipio = mcodMunicipio
        End Get
        Set(value As String)
            mcodMunicipio = Value
        End Set
    End Property

    Private midVara As String
    Public Property idVara() As String
        Get
            idVara = midVara
        End Get
        Set(value As String)
            midVara = Value
        End Set
    End Property

    Private mindAuditoria As Short
    Public Property indAuditoria() As Short
        Get
            indAuditoria = mindAuditoria
        End Get
        Set(value As Short)
            mindAuditoria = Value
        End Set
    End Property
    Private mObservacao As String
    Public Property Observacao() As String
        Get
            Observacao = mObservacao
        End Get
        Set(value As String)
            mObservacao = Value
        End Set
    End Property

    ''' <summary>
    ''' Applies the same rule as the other validity dates: text that trims to "-" is stored as "".
    ''' For example, "-" gives "" and a Date passes through unchanged.
    ''' </summary>
    Private mdtIniNovaValidadeAlt As Object
    Public Property dtIniNovaValidadeAlt() As Object
        Get
            dtIniNovaValidadeAlt = mdtIniNovaValidadeAlt
        End Get
        Set(value As Object)
            mdtIniNovaValidadeAlt = Value
            If TypeOf mdtIniNovaValidadeAlt Is String AndAlso CStr(mdtIniNovaValidadeAlt).Trim = "-" Then
                mdtIniNovaValidadeAlt = ""
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same dash-to-empty normalisation as dtIniNovaValidadeAlt; only a String value can be
    ''' rewritten.
    ''' </summary>
    Private mdtFimNovaValidadeAlt As Object
    Public Property dtFimNovaValidadeAlt() As Object
        Get
            dtFimNovaValidadeAlt = mdtFimNovaValidadeAlt
        End Get
        Set(value As Object)
            mdtFimNovaValidadeAlt = Value
            If TypeOf mdtFimNovaValidadeAlt Is String AndAlso CStr(mdtFimNovaValidadeAlt).Trim = "-" Then
                mdtFimNovaValidadeAlt = ""
            End If
        End Set
    End Property

    Private mChaveAlteracao As String
    Public Property ChaveAlteracao() As String
        Get
            ChaveAlteracao = mChaveAlteracao
        End Get
        Set(value As String)
            mChaveAlteracao = Value
        End Set
    End Property

    Private mnroRecibo As String
    Public Property nroRecibo() As String
        Get
            nroRecibo = mnroRecibo
        End Get
        Set(value As String)
            mnroRecibo = Value
        End Set
    End Property


    ''' <summary>
    ''' Each Hm field carries the base name of one of the properties above. Their types do not
    ''' always match: HmDataGeracao is String while DataGeracao is Object, and HmdtDecisao is String
    ''' while HmDtDecisao1 to 20 are Object.
    ''' </summary>
    Private HmdtIniValidade As String
    Private HmdtFimValidade As String
  Private HmtpProcesso As String
  Private HmnrProcesso As String
    Private HMindSusp As String
    Private HmdtDecisao As String
    Private HmindDeposito As Short
    Private HmufVara As String
    Private HmcodMunicipio As String
    Private HmidVara As String
    Private HmindAuditoria As Short
    Private HmDataGeracao As String
    Private HmHoraGeracao As String
    Private HmCodEmpresa As String
    Private HmNroFilial As Short
    Private HmOperacao As String
    Private HmIdentProcesso As String
    Private HmidChvProcesso As String
    Private HmcodSusp As String
    Private HmindMatProc As Short
    Private Hmobservacao As String

    ''' <summary>
    ''' Declared in groups of four per index, CodSusp, IndSusp, DtDecisao and IndDeposito, for
    ''' indexes 1 through 20.
    ''' </summary>
    Private HmCodSusp1 As String
    Private HmIndSusp1 As String
    Private HmDtDecisao1 As Object
    Private HmIndDeposito1 As Short
    Private HmCodSusp2 As String
    Private HmIndSusp2 As String
    Private HmDtDecisao2 As Object
    Private HmIndDeposito2 As Short
    Private HmCodSusp3 As String
    Private HmIndSusp3 As String
    Private HmDtDecisao3 As Object
    Private HmIndDeposito3 As Short
    Private HmCodSusp4 As String
    Private HmIndSusp4 As String
    Private HmDtDecisao4 As Object
    Private HmIndDeposito4 As Short
    Private HmCodSusp5 As String
    Private HmIndSusp5 As String
    Private HmDtDecisao5 As Object
    Private HmIndDeposito5 As Short
    Private HmCodSusp6 As String
    Private HmIndSusp6 As String
    Private HmDtDecisao6 As Object
    Private HmIndDeposito6 As Short
    Private HmCodSusp7 As String
    Private HmIndSusp7 As String
    Private HmDtDecisao7 As Object
    Private HmIndDeposito7 As Short
    Private HmCodSusp8 As String
    Private HmIndSusp8 As String
    Private HmDtDecisao8 As Object
    Private HmIndDeposito8 As Short
    Private HmCodSusp9 As String
    Private HmIndSusp9 As String
    Private HmDtDecisao9 As Object
    Private HmIndDeposito9 As Short
    Private HmCodSusp10 As String
    Private HmIndSusp10 As String
    Private HmDtDecisao10 As Object
    Private HmIndDeposito10 As Short
    Private HmCodSusp11 As String
    Private HmIndSusp11 As String
    Private HmDtDecisao11 As Object
    Private HmIndDeposito11 As Short
    Private HmCodSusp12 As String
    Private HmIndSusp12 As String
    Private HmDtDecisao12 As Object
    Private HmIndDeposito12 As Short
    Private HmCodSusp13 As String
    Private HmIndSusp13 As String
    Private HmDtDecisao13 As Object
    Private HmIndDeposito13 As Short
    Private HmCodSusp14 As String
    Private HmIndSusp14 As String
    Private HmDtDecisao14 As Object
    Private HmIndDeposito14 As Short
    Private HmCodSusp15 As String
    Private HmIndSusp15 As String
    Private HmDtDecisao15 As Object
    Private HmIndDeposito15 As Short
    Private HmCodSusp16 As String
    Private HmIndSusp16 As String
    Private HmDtDecisao16 As Object
    Private HmIndDeposito16 As Short
    Private HmCodSusp17 As String
    Private HmIndSusp17 As String
    Private HmDtDecisao17 As Object
    Private HmIndDeposito17 As Short
    Private HmCodSusp18 As String
    Private HmIndSusp18 As String
    Private HmDtDecisao18 As Object
    Private HmIndDeposito18 As Short
    Private HmCodSusp19 As String
    Private HmIndSusp19 As String
    Private HmDtDecisao19 As Object
    Private HmIndDeposito19 As Short
    Private HmCodSusp20 As String
    Private HmIndSusp20 As String
    Private HmDtDecisao20 As Object
    Private HmIndDeposito20 As Short

#End Region

#Region "Métodos Públicos"

    ''' <summary>
    ''' Write-only. It stores into mTipoBanco, which the two query methods check against -1 before
    ''' doing anything.
    ''' </summary>
    Public WriteOnly Property BDClasse() As Short
    Set(ByVal Value As Short)
      mTipoBanco = Value
    End Set
  End Property

    ''' <summary>
    ''' Reading returns the stored connection. Writing replaces it and also forces whole-period
    ''' mode, which shapes the next MontaSet call.
    ''' </summary>
    Public Property BDConexao() As ADODB.Connection
    Get
      BDConexao = mCnx
    End Get
    Set(ByVal Value As ADODB.Connection)
      mCnx = New ADODB.Connection
      mCnx = Value
      ' Because of this line, assigning BDConexao after TotalSet undoes a False setting. To query
      ' a single key, set the connection first and TotalSet = False afterwards.
      mTotalSet = True
    End Set
  End Property

    ''' <summary>
    ''' Write-only switch between key mode (False) and whole-period mode (True) for MontaSet. It is
    ''' overridden to True whenever BDConexao is assigned.
    ''' </summary>
    Public WriteOnly Property TotalSet() As Boolean
        Set(value As Boolean)
            mTotalSet = value
        End Set
    End Property

    ''' <summary>
    ''' Write-only. It only stores the value into mOrdemSet.
    ''' </summary>
    Public WriteOnly Property OrdemSet() As Short
        Set(value As Short)
            mOrdemSet = Value
        End Set
    End Property

    ''' <summary>
    ''' Reports the outcome code MontaSet left in mRetorno: 1 for no rows, 2 for an error. The
    ''' branch that finds rows does not assign it in MontaSet itself.
    ''' </summary>
    Public ReadOnly Property Retorno() As Short
        Get
            Retorno = mRetorno
        End Get
    End Property

    ''' <summary>
    ''' Loads rows of ESO_S1070_TAB_PROCESSO for the current generation date, time, company and
    ''' branch into mDset. It either narrows to one process key or takes all rows in order,
    ''' depending on mTotalSet. On success it hands off to sMoveDados; on empty or error it only
    ''' sets mRetorno.
    ''' </summary>
    Public Sub MontaSet()
        On Error GoTo MontaSet_Err

        Dim sSQL As String = ""

        ' Without a connection there is nothing to attach the command to, so it reports and
        ' returns code 2 before building any SQL.
        If mCnx Is Nothing Then
            Call oErr.CR_ExibeErros(1002, "", vbCritical, "Método: MontaSet", 1)
            mRetorno = 2
            Exit Sub
        End If

        ' The -1 check runs before any query work. Returning here leaves mDset as it was from the
        ' previous call.
        If mTipoBanco = -1 Then
            Call oErr.CR_ExibeErros(1020, "", vbCritical, "Método: MontaSet", 1)
            mRetorno = 2
            Exit Sub
        End If

        ' The old recordset reference is dropped and a fresh one created, although the assignment
        ' further down replaces it again with what fExecutaConsulta returns.
        mDset = Nothing
        mDset = New ADODB.Recordset

        ' Values are bound by position, so every ? added to sSQL must be followed by exactly one
        ' Add, in the same order. With mTotalSet False and no event filter, the list is
        ' HoraGeracao, CodEmpresa, Operacao, IdentProcesso, idChvProcesso: five parameters for
        ' five markers.
        Dim lValores As New System.Collections.Generic.List(Of String)

        sSQL = "SELECT * FROM ESO_S1070_TAB_PROCESSO"
        sSQL = sSQL & " WHERE "
        ' The generation date goes into the SQL text after an @ rather than into lValores. Adding
        ' a ? here would shift every bound value by one.
        sSQL = sSQL & " DataGeracao = @" & mDataGeracao
        sSQL = sSQL & " AND HoraGeracao = ?"
        lValores.Add(mHoraGeracao)
        sSQL = sSQL & " AND CodEmpresa = ?"
        lValores.Add(mCodEmpresa)
        ' The branch number is inlined after a % and contributes no entry to lValores.
        sSQL = sSQL & " AND NroFilial = %" & mNroFilial

        ' Event filter. When active, the event id becomes the third bound value, making six
        ' parameters in key mode. It uses And, not AndAlso, so both operands are always evaluated.
        If gAbrirSomenteEvento And midEvento <> "" Then
            sSQL = sSQL & " AND Idevento = ?"
            lValores.Add(midEvento)
            ' One-shot: the flag is cleared as soon as it is used. A following MontaSet call will
            ' not filter by event unless gAbrirSomenteEvento is set again.
            gAbrirSomenteEvento = False
        End If

        ' Key mode appends three more ? markers. Their Add calls must keep the order Operacao,
        ' IdentProcesso, idChvProcesso to match the markers.
        If Not mTotalSet Then
            sSQL = sSQL & " AND Operacao = ?"
            lValores.Add(mOperacao)
            sSQL = sSQL & " AND IdentProcesso = ?"
            lValores.Add(mIdentProcesso)
            sSQL = sSQL & " AND idChvProcesso = ?"
            lValores.Add(midChvProcesso)
        Else
            ' Whole-period mode adds no parameters, only ordering by IdentProcesso, then
            ' idChvProcesso, then idevento. Key mode applies no ORDER BY at all.
            sSQL = sSQL & " Order By IdentProcesso, idChvProcesso ASC, idevento Asc"
        End If

        With oSQL
            ' The text sent to the database is CR_SQLGerado, the output of oSQL.CR_Traduz, not
            ' sSQL itself. When CR_Traduz returns False, nothing is executed.
            If .CR_Traduz(sSQL) Then

                ' lValores still lines up with the ? markers only if CR_Traduz keeps them in the
                ' same order in CR_SQLGerado.
                mDset = fExecutaConsulta(.CR_SQLGerado, lValores)

                ' An empty result yields code 1 without calling sMoveDados. Any row present
                ' triggers sMoveDados, which works from the open mDset.
                If mDset.EOF Then
                    mRetorno = 1
                Else
                    Call sMoveDados()
                End If
            Else
                ' Reports CR_MsgErro followed by the generated SQL on a new line, then sets code
                ' 2; mDset keeps the fresh empty Recordset created above.
                Call oErr.CR_ExibeErros(1019, .CR_MsgErro & vbNewLine & .CR_SQLGerado, vbCritical, "Método: MontaSet", 0)
                mRetorno = 2
            End If
        End With

        Exit Sub

' Any runtime error in the method, including one from fExecutaConsulta or sMoveDados, lands here,
' is reported with its number and description, and leaves code 2.
MontaSet_Err:

        Call oErr.CR_ExibeErros(Err.Number, Err.Description, vbCritical, "Método: MontaSet", 0)
        mRetorno = 2
        Exit Sub

    End Sub

    ''' <summary>
    ''' Checks whether at least one row exists for the generation date, time, company, branch,
    ''' IdentProcesso and Operacao. Returns True when found and records the answer in mChaveExiste,
    ''' with mBuscaChave marking that the check completed. It does not change mRetorno or mDset.
    ''' </summary>
    Public Function BuscaChave() As Boolean
        On Error GoTo BuscaChave_Err

        Dim sSQL As String = ""
        Dim lRec As ADODB.Recordset

        ' Both flags start False, so every early exit below returns False with mBuscaChave False,
        ' which distinguishes "not checked" from "checked and absent".
        mBuscaChave = False
        BuscaChave = False

        If mCnx Is Nothing Then
            Call oErr.CR_ExibeErros(1002, "", vbCritical, "Método: BuscaChave", 1)
            Exit Function
        End If

        If mTipoBanco = -1 Then
            Call oErr.CR_ExibeErros(1020, "", vbCritical, "Método: BuscaChave", 1)
            Exit Function
        End If

        Dim lValores As New System.Collections.Generic.List(Of String)

        ' The bound values here are HoraGeracao, CodEmpresa, IdentProcesso, Operacao, in that
        ' order. Unlike MontaSet, IdentProcesso comes before Operacao, and the list must follow
        ' the marker order of this query.
        sSQL = "SELECT * FROM ESO_S1070_TAB_PROCESSO"
        sSQL = sSQL & " WHERE "
        sSQL = sSQL & " DataGeracao = @" & mDataGeracao
        sSQL = sSQL & " AND HoraGeracao = ?"
        lValores.Add(mHoraGeracao)
        sSQL = sSQL & " AND CodEmpresa = ?"
        lValores.Add(mCodEmpresa)
        sSQL = sSQL & " AND NroFilial = %" & mNroFilial
        ' The key ends at Operacao: no idChvProcesso and no event filter, so any matching row of
        ' that process and operation makes the result True.
        sSQL = sSQL & " AND IdentProcesso = ?"
        lValores.Add(mIdentProcesso)
        sSQL = sSQL & " AND Operacao = ?"
        lValores.Add(mOperacao)

        With oSQL
            ' Only CR_SQLGerado runs, with the four bound values. If translation fails, lRec stays
            ' Nothing.
            If .CR_Traduz(sSQL) Then
                lRec = fExecutaConsulta(.CR_SQLGerado, lValores)
            Else
                Call oErr.CR_ExibeErros(1019, .CR_MsgErro & vbNewLine & .CR_SQLGerado, vbCritical, "Método: BuscaChave", 0)
                ' Jumps past the EOF test because lRec was never assigned; the cleanup at Fim
                ' tolerates Nothing.
                GoTo Fim
            End If
        End With

        ' EOF on a freshly opened recordset means zero rows. For example, two matching rows still
        ' give just True; the count is not kept.
        If lRec.EOF Then
            mChaveExiste = False
            BuscaChave = False
        Else
            mChaveExiste = True
            BuscaChave = True
        End If

        ' Reached only after the query ran and the result was read, so this is the single place
        ' where mBuscaChave becomes True.
        mBuscaChave = True

Fim:
        ' The recordset is local to this method, so it is closed here. The state check avoids
        ' closing one that is already closed or never opened.
        If lRec IsNot Nothing AndAlso lRec.State <> ADODB.ObjectStateEnum.adStateClosed Then lRec.Close()
        lRec = Nothing

        Exit Function

' Reports the runtime error, forces both result flags to False, then resumes at Fim so the
' recordset is still closed.
BuscaChave_Err:
        Call oErr.CR_ExibeErros(Err.Number, Err.Description, vbCritical, "Método: BuscaChave", 0)
        mBuscaChave = False
        BuscaChave = False
        Resume Fim

    End Function

    ''' <summary>
    ''' Builds an ADODB text command on mCnx and appends one input parameter per list entry, in list
    ''' order, then executes it. It returns whatever recordset Execute produces; the callers rely on
    ''' positional binding matching their ? markers.
    ''' </summary>
    Private Function fExecutaConsulta(ByVal pSQL As String, ByVal pValores As System.Collections.Generic.List(Of String)) As ADODB.Recordset
        Dim lCmd As New ADODB.Command
        Dim lTexto As String
        lCmd.ActiveConnection = mCnx
        lCmd.CommandType = ADODB.CommandTypeEnum.adCmdText
        lCmd.CommandText = pSQL
        For Each lValor As String In pValores
            ' A Nothing entry is bound as an empty string, so it matches an empty column value
            ' rather than SQL NULL.
            lTexto = If(lValor, "")
            ' Each parameter is an unnamed adVarChar whose size is the text length but at least 1.
            ' For example, "" gets size 1 and "0001" gets size 4, so an empty value still gets a
            ' valid size.
            lCmd.Parameters.Append(lCmd.CreateParameter("", ADODB.DataTypeEnum.adVarChar, ADODB.ParameterDirectionEnum.adParamInput, Math.Max(1, lTexto.Length), lTexto))
        Next
        ' Execute returns the resulting recordset directly. The command object itself is not kept
        ' after this function returns.
        fExecutaConsulta = lCmd.Execute()
    End Function


#End Region

End Class
