' Maps one row of CAD_BENEF_PREVIDENCIA onto private fields exposed as properties, and reads,
' inserts, updates or deletes that row through an ADODB connection handed in by the caller. Each
' statement is first built as text with typed markers (%, $[ ], @, #), then turned into the final
' SQL by CR77Lib.oSQL.CR_Traduz before mCnx.Execute runs it. Callers set BDConexao and BDClasse
' first. MontaSet followed by LeProximo walks a joined result set, while Salva needs a prior
' BuscaChave on the same key. Outcomes land in Retorno: 0 done, 1 no row (or no more rows) to
' read, 2 failed.
Option Strict Off
Option Explicit On
Imports VBLibrary
Friend Class o77CadBenefPrevid

    Implements IDisposable

    ''' <summary>
    ''' Prefix placed in front of the message text that ProximoRegistro shows when no database type
    ''' was given.
    ''' </summary>
    Private Const ctObj As String = "o77CadBenefPrevid"

    ''' <summary>
    ''' Set by BuscaChave to True when a row with the current CodPessoa and NroSeqlBenef was found.
    ''' Salva uses it to choose between INSERT and UPDATE.
    ''' </summary>
    Private mChaveExiste As Boolean = False
    ''' <summary>
    ''' True only after BuscaChave has run its query without error. Salva refuses to run (error
    ''' 1024, Retorno 2) while it is False. It is not cleared when CodPessoa or NroSeqlBenef change,
    ''' so Salva acts on the result of the last lookup.
    ''' </summary>
    Private mBuscaChave As Boolean = False
    ''' <summary>
    ''' Connection supplied through BDConexao. Every query and command in the class runs on it.
    ''' </summary>
    Private mCnx As ADODB.Connection = Nothing
    ''' <summary>
    ''' Result set opened by MontaSet and advanced by LeProximo. sMoveDados copies its current row
    ''' into the fields.
    ''' </summary>
    Private mDset As ADODB.Recordset = Nothing
    ''' <summary>
    ''' Status of the last MontaSet, LeProximo, sMoveDados, Salva or Exclui call: 0 success, 1 no
    ''' row available, 2 error. BuscaChave and ProximoRegistro do not touch it.
    ''' </summary>
    Private mRetorno As Short
    ''' <summary>
    ''' When True, MontaSet reads the whole filtered set for the company. When False, it reads only
    ''' the row with the current key. Assigning BDConexao turns it on, so key mode needs TotalSet =
    ''' False after the connection is set.
    ''' </summary>
    Private mTotalSet As Boolean
    ''' <summary>
    ''' With OrdemSet = 1, MontaSet sorts the full set by name. Any other value sorts it by external
    ''' registration number. Key-mode reads are not ordered.
    ''' </summary>
    Private mOrdemSet As Short
    ''' <summary>
    ''' A value of -1 means BDClasse was never assigned. ProximoRegistro, MontaSet and BuscaChave
    ''' stop at that check before building any SQL.
    ''' </summary>
    Private mTipoBanco As Short = -1
    ''' <summary>
    ''' Together with mcbpNroSeqlBenef this forms the key used by BuscaChave, the UPDATE in Salva,
    ''' Exclui and MontaSet in key mode. ProximoRegistro uses it alone.
    ''' </summary>
    Private mcbpCodPessoa As Integer
    ''' <summary>
    ''' Sequence number of the benefit within one person. ProximoRegistro proposes the next free
    ''' value, but nothing assigns it here automatically.
    ''' </summary>
    Private mcbpNroSeqlBenef As Short
    Private mcbpMatrESocial As String = ""
    Private mcbpCnpjOrigem As String = ""
    Private mcbpNroBenef As String = ""
    Private mcbpTipoBenef As String = ""
    ''' <summary>
    ''' Date columns are held as Object so that they can carry either the value read from the
    ''' database or an empty string standing for NULL. Salva turns such empty values back into SQL
    ''' NULL.
    ''' </summary>
    Private mcbpDataInicio As Object
    ''' <summary>
    ''' Written with the # marker in Salva, and read back through CR_fFormataValor in sMoveDados.
    ''' </summary>
    Private mcbpVlrBenef As Double
    Private mcbpTpPlanRP As Short
    Private mcbpDescrSitOrigem As String = ""
    Private mcbpIndDecJud As Short
    Private mcbpIndHomologTC As Short
    Private mcbpDtHomologTC As Object
    Private mcbpNrAtoLegal As String = ""
    Private mcbpTpPenMorte As Short
    Private mcbpPenMorteCpfInst As String = ""
    Private mcbpPenMorteDtObito As Object
    Private mcbpPenMorteAposentado As Short
    Private mcbpIndSuspensao As Short
    Private mcbpMtvSuspensao As Short
    Private mcbpDescrSuspensao As String = ""
    Private mcbpDataAlteracao As Object
    Private mcbpDataFim As Object
    Private mcbpMotivoFim As String = ""
    Private mcbpDtTermBenefIn As Object
    Private mcbpMtvTermBenefIn As String = ""
    Private mcbpDtEfetivReativ As Object
    Private mcbpDtEfeitoReativ As Object
    Private mcbpIndSitBenef As Short
    Private mcbpDtPublic As Object
    Private mcbpSACnpjOrgaoAnt As String = ""
    Private mcbpSANrBeneficioAnt As String = ""
    Private mcbpSADtTransf As Object
    Private mcbpSAObservacao As String = ""
    Private mcbpMDCpfAnt As String = ""
    Private mcbpMDNrBeneficioAnt As String = ""
    Private mcbpMDDtAltCpf As Object
    Private mcbpMDObservacao As String = ""
    Private mcbpSUCnpjOrgaoSuc As String = ""
    Private mcbpSUNovoCpf As String = ""
    ''' <summary>
    ''' Company code that MontaSet matches against mteCodEmpresa in both key mode and full-set mode.
    ''' </summary>
    Private mCodEmpresa As String = ""
    ''' <summary>
    ''' Branch filter for full-set reads. A value of 0 means no branch condition is added.
    ''' </summary>
    Private mNroFilial As Short
    ''' <summary>
    ''' Lower bound of MontaSet's date filter. The filter is applied only when this value is not
    ''' empty, and mDataSelFinal is then used as given for the upper bound.
    ''' </summary>
    Private mDataSelInicio As Object
    Private mDataSelFinal As Object
    ''' <summary>
    ''' Filled only from the MATRICULA_EXTERNA columns that MontaSet's join brings. ProximoRegistro
    ''' and BuscaChave results never set it or NomeExtenso.
    ''' </summary>
    Private mNroMatrExterno As Integer
    Private mNomeExtenso As String = ""
    ''' <summary>
    ''' Picks which date column the selection range filters: 1 start date, 2 change date, 3 end
    ''' date, 4 reactivation effective date. Any other value adds no date condition even when a
    ''' range is set.
    ''' </summary>
    Private mTipoEnquadramento As Short


    Public Property IndSitBenef() As Short
        Get
            IndSitBenef = mcbpIndSitBenef
        End Get
        Set(ByVal Value As Short)
            mcbpIndSitBenef = Value
        End Set
    End Property

    Public Property DtPublic() As Object
        Get
            DtPublic = mcbpDtPublic
        End Get
        Set(ByVal Value As Object)
            mcbpDtPublic = Value
        End Set
    End Property


    Public Property SADtTransf() As Object
        Get
            SADtTransf = mcbpSADtTransf
        End Get
        Set(ByVal Value As Object)
            mcbpSADtTransf = Value
        End Set
    End Property

    Public Property MDDtAltCpf() As Object
        Get
            MDDtAltCpf = mcbpMDDtAltCpf
        End Get
        Set(ByVal Value As Object)
            mcbpMDDtAltCpf = Value
        End Set
    End Property


    Public Property SACnpjOrgaoAnt() As String
        Get
            SACnpjOrgaoAnt = mcbpSACnpjOrgaoAnt
        End Get
        Set(ByVal Value As String)
            mcbpSACnpjOrgaoAnt = Value
        End Set
    End Property
    Public Property SANrBeneficioAnt() As String
        Get
            SANrBeneficioAnt = mcbpSANrBeneficioAnt
        End Get
        Set(ByVal Value As String)
            mcbpSANrBeneficioAnt = Value
        End Set
    End Property
    Public Property SAObservacao() As String
        Get
            SAObservacao = mcbpSAObservacao
        End Get
        Set(ByVal Value As String)
            mcbpSAObservacao = Value
        End Set
    End Property

    Public Property MDCpfAnt() As String
        Get
            MDCpfAnt = mcbpMDCpfAnt
        End Get
        Set(ByVal Value As String)
            mcbpMDCpfAnt = Value
        End Set
    End Property

    Public Property MDNrBeneficioAnt() As String
        Get
            MDNrBeneficioAnt = mcbpMDNrBeneficioAnt
        End Get
        Set(ByVal Value As String)
            mcbpMDNrBeneficioAnt = Value
        End Set
    End Property

    Public Property MDObservacao() As String
        Get
            MDObservacao = mcbpMDObservacao
        End Get
        Set(ByVal Value As String)
            mcbpMDObservacao = Value
        End Set
    End Property

    Public Property SUCnpjOrgaoSuc() As String
        Get
            SUCnpjOrgaoSuc = mcbpSUCnpjOrgaoSuc
        End Get
        Set(ByVal Value As String)
            mcbpSUCnpjOrgaoSuc = Value
        End Set
    End Property

    Public Property SUNovoCpf() As String
        Get
            SUNovoCpf = mcbpSUNovoCpf
        End Get
        Set(ByVal Value As String)
            mcbpSUNovoCpf = Value
        End Set
    End Property

    Public Property MtvTermBenefIn() As String
        Get
            MtvTermBenefIn = mcbpMtvTermBenefIn
        End Get
        Set(ByVal Value As String)
            mcbpMtvTermBenefIn = Value
        End Set
    End Property

    Public Property DtTermBenefIn() As Object
        Get
            DtTermBenefIn = mcbpDtTermBenefIn
        End Get
        Set(ByVal Value As Object)
            mcbpDtTermBenefIn = Value
        End Set
    End Property

    Public Property DtEfetivReativ() As Object
        Get
            DtEfetivReativ = mcbpDtEfetivReativ
        End Get
        Set(ByVal Value As Object)
            mcbpDtEfetivReativ = Value
        End Set
    End Property

    Public Property DtEfeitoReativ() As Object
        Get
            DtEfeitoReativ = mcbpDtEfeitoReativ
        End Get
        Set(ByVal Value As Object)
            mcbpDtEfeitoReativ = Value
        End Set
    End Property

    ''' <summary>
    ''' Start of the selection range. It is used only when TotalSet is on, and only together with
    ''' TipoEnquadramento 1 to 4.
    ''' </summary>
    Public WriteOnly Property DataSelInicio() As Object
        Set(ByVal Value As Object)
            mDataSelInicio = Value
        End Set
    End Property

    '------------------------------------------------------------------------------------
    'DataSelFinal: Data Final para seleção
    '------------------------------------------------------------------------------------
    Public WriteOnly Property DataSelFinal() As Object
        Set(ByVal Value As Object)
            mDataSelFinal = Value
        End Set
    End Property

    '------------------------------------------------------------------------------------
    'CodEmpresa: Código da Empresa
    '------------------------------------------------------------------------------------
    Public WriteOnly Property CodEmpresa() As String
        Set(ByVal Value As String)
            mCodEmpresa = Value
        End Set
    End Property

    ''' <summary>
    ''' Chooses the date column for the range filter in MontaSet. See mTipoEnquadramento for the
    ''' mapping.
    ''' </summary>
    Public WriteOnly Property TipoEnquadramento() As Short
        Set(ByVal Value As Short)
            mTipoEnquadramento = Value
        End Set
    End Property

    ''' <summary>
    ''' Key part used by every query. It also scopes the maximum taken in ProximoRegistro.
    ''' </summary>
    Public Property CodPessoa() As Integer
        Get
            CodPessoa = mcbpCodPessoa
        End Get
        Set(ByVal Value As Integer)
            mcbpCodPessoa = Value
        End Set
    End Property

    '------------------------------------------------------------------------------------
    'ProximoRegistro: Próximo número de registro
    '------------------------------------------------------------------------------------
    Public Function ProximoRegistro() As Integer

        ' Any runtime error is shown and then ends at the shared exit below, which returns
        ' whatever was assigned so far (0 if nothing was).
        On Error GoTo Err_Renamed
        Dim Condic As String = ""
        Dim Rst As ADODB.Recordset
        Dim oSQL As CRSql80.CRSql

        'Verifica tipo de BD
        If mTipoBanco = -1 Then
            ' Unlike MontaSet and BuscaChave, this check shows a plain message box and leaves the
            ' function result at 0.
            VB6Methods.MsgBox6((ctObj & ":Tipo do Banco de Dados não informado!"), MsgBoxStyle.Critical, "Método: ProximoRegistro")
            Exit Function
        End If

        'Cria filtro
        Condic = "SELECT Max(cbpNroSeqlBenef) as M FROM CAD_BENEF_PREVIDENCIA"

        'Chave
        Condic = Condic & " WHERE "
        ' Only the person code filters the maximum, so numbering restarts for each person. For
        ' example, rows with sequences 1, 2 and 5 give 6.
        Condic = Condic & " cbpCodPessoa =%" & mcbpCodPessoa

        'Monta SQL Traduzindo Variaves %, $, ...
        oSQL = CR77Lib.oSQL
        ' Translation may fail on a malformed condition. The message then shows both the
        ' translator error and the SQL text it produced.
        If oSQL.CR_Traduz(Condic, False) Then
            ' Runs the query on the caller's connection. The connection is not checked for Nothing
            ' here, so a missing connection surfaces as a runtime error.
            Rst = mCnx.Execute(oSQL.CR_SQLGerado, , 0)
        Else
            Call CR77Lib.oErr.CR_ExibeErros(1019, oSQL.CR_MsgErro & vbNewLine & oSQL.CR_SQLGerado, 16, "Método: ProximoRegistro", 0)
            GoTo Erro_RenamedR
        End If
        oSQL = Nothing

        'Avalia Registros
        If Rst.EOF Then
            ' No row at all also starts the numbering at 1.
            ProximoRegistro = 1
        Else
            ' MAX over no matching rows yields a single NULL row, which is the usual case for a
            ' person without benefits. That case starts at 1 too.
            If IsDBNull(Rst.Fields("m").Value) Then
                ProximoRegistro = 1
            Else
                ' Example: a stored maximum of 3 returns 4.
                ProximoRegistro = Rst.Fields("m").Value + 1
            End If
        End If

' Common exit for both success and failure. It releases the recordset reference before leaving.
Erro_RenamedR:
        Rst = Nothing
        Exit Function
Err_Renamed:
        ' Shows the runtime error and then returns through the common exit, so the caller gets 0
        ' unless a value had already been assigned.
        Call CR77Lib.oErr.CR_ExibeErros(Err.Number, Err.Description, 16, "Método: ProximoRegistro", 0)
        Resume Erro_RenamedR

    End Function

    Public Property NroSeqlBenef() As Short
        Get
            NroSeqlBenef = mcbpNroSeqlBenef
        End Get
        Set(ByVal Value As Short)
            mcbpNroSeqlBenef = Value
        End Set
    End Property

    Public Property MatrESocial() As String
        Get
            MatrESocial = mcbpMatrESocial
        End Get
        Set(ByVal Value As String)
            mcbpMatrESocial = Value
        End Set
    End Property

    Public Property CnpjOrigem() As String
        Get
            CnpjOrigem = mcbpCnpjOrigem
        End Get
        Set(ByVal Value As String)
            mcbpCnpjOrigem = Value
        End Set
    End Property

    Public ReadOnly Property NroMatrExterno() As String
        Get
            NroMatrExterno = mNroMatrExterno
        End Get
    End Property

    Public ReadOnly Property NomeExtenso() As String
        Get
            NomeExtenso = mNomeExtenso
        End Get
    End Property

    Public Property NroBenef() As String
        Get
            NroBenef = mcbpNroBenef
        End Get
        Set(ByVal Value As String)
            mcbpNroBenef = Value
        End Set
    End Property

    Public Property TipoBenef() As String
        Get
            TipoBenef = mcbpTipoBenef
        End Get
        Set(ByVal Value As String)
            mcbpTipoBenef = Value
        End Set
    End Property

    Public Property DataInicio() As Object
        Get
            DataInicio = mcbpDataInicio
        End Get
        Set(ByVal Value As Object)
            mcbpDataInicio = Value
        End Set
    End Property

    Public Property VlrBenef() As Double
        Get
            VlrBenef = mcbpVlrBenef
        End Get
        Set(ByVal Value As Double)
            mcbpVlrBenef = Value
        End Set
    End Property

    Public Property TpPlanRP() As Short
        Get
            TpPlanRP = mcbpTpPlanRP
        End Get
        Set(ByVal Value As Short)
            mcbpTpPlanRP = Value
        End Set
    End Property

    Public Property DescrSitOrigem() As String
        Get
            DescrSitOrigem = mcbpDescrSitOrigem
        End Get
        Set(ByVal Value As String)
            mcbpDescrSitOrigem = Value
        End Set
    End Property

    Public Property IndDecJud() As Short
        Get
            IndDecJud = mcbpIndDecJud
        End Get
        Set(ByVal Value As Short)
            mcbpIndDecJud = Value
        End Set
    End Property

    Public Property IndHomologTC() As Short
        Get
            IndHomologTC = mcbpIndHomologTC
        End Get
        Set(ByVal Value As Short)
            mcbpIndHomologTC = Value
        End Set
    End Property

    Public Property DtHomologTC() As Object
        Get
            DtHomologTC = mcbpDtHomologTC
        End Get
        Set(ByVal Value As Object)
            mcbpDtHomologTC = Value
        End Set
    End Property

    Public Property NrAtoLegal() As String
        Get
            NrAtoLegal = mcbpNrAtoLegal
        End Get
        Set(ByVal Value As String)
            mcbpNrAtoLegal = Value
        End Set
    End Property

    Public Property TpPenMorte() As Short
        Get
            TpPenMorte = mcbpTpPenMorte
        End Get
        Set(ByVal Value As Short)
            mcbpTpPenMorte = Value
        End Set
    End Property

    Public Property PenMorteCpfInst() As String
        Get
            PenMorteCpfInst = mcbpPenMorteCpfInst
        End Get
        Set(ByVal Value As String)
            mcbpPenMorteCpfInst = Value
        End Set
    End Property

    Public Property PenMorteDtObito() As Object
        Get
            PenMorteDtObito = mcbpPenMorteDtObito
        End Get
        Set(ByVal Value As Object)
            mcbpPenMorteDtObito = Value
        End Set
    End Property

    Public Property PenMorteAposentado() As Short
        Get
            PenMorteAposentado = mcbpPenMorteAposentado
        End Get
        Set(ByVal Value As Short)
            mcbpPenMorteAposentado = Value
        End Set
    End Property

    Public Property IndSuspensao() As Short
        Get
            IndSuspensao = mcbpIndSuspensao
        End Get
        Set(ByVal Value As Short)
            mcbpIndSuspensao = Value
        End Set
    End Property

    Public Property MtvSuspensao() As Short
        Get
            MtvSuspensao = mcbpMtvSuspensao
        End Get
        Set(ByVal Value As Short)
            mcbpMtvSuspensao = Value
        End Set
    End Property

    Public Property DescrSuspensao() As String
        Get
            DescrSuspensao = mcbpDescrSuspensao
        End Get
        Set(ByVal Value As String)
            mcbpDescrSuspensao = Value
        End Set
    End Property

    Public Property DataAlteracao() As Object
        Get
            DataAlteracao = mcbpDataAlteracao
        End Get
        Set(ByVal Value As Object)
            mcbpDataAlteracao = Value
        End Set
    End Property

    Public Property DataFim() As Object
        Get
            DataFim = mcbpDataFim
        End Get
        Set(ByVal Value As Object)
            mcbpDataFim = Value
        End Set
    End Property

    Public Property MotivoFim() As String
        Get
            MotivoFim = mcbpMotivoFim
        End Get
        Set(ByVal Value As String)
            mcbpMotivoFim = Value
        End Set
    End Property


    Public Property BDConexao() As ADODB.Connection
        Get
            BDConexao = mCnx
        End Get
        Set(ByVal Value As ADODB.Connection)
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

    Public WriteOnly Property TotalSet() As Boolean
        Set(ByVal Value As Boolean)
            mTotalSet = Value
        End Set
    End Property

    Public WriteOnly Property BDClasse() As Short
        Set(ByVal Value As Short)
            mTipoBanco = Value
        End Set
    End Property


    '------------------------------------------------------------------------------------
    'Ordem de Montagem
    '------------------------------------------------------------------------------------
    Public WriteOnly Property OrdemSet() As Short
        Set(ByVal Value As Short)
            mOrdemSet = Value
        End Set
    End Property

    '------------------------------------------------------------------------------------
    'MontaSet: Monta conjunto de dados
    '------------------------------------------------------------------------------------
    Public Sub MontaSet()

        On Error GoTo Erro_Renamed
        Dim Condic As String = ""
        Dim oSQL As CRSql80.CRSql

        'Verifica se objeto Conexão está ativo
        If mCnx Is Nothing Then
            ' Error 1002 means no connection was given. Retorno 2 tells the caller nothing was
            ' read.
            Call CR77Lib.oErr.CR_ExibeErros(1002, "", 16, "Método: MontaSet", 1)
            mRetorno = 2
            Exit Sub
        End If

        'Verifica tipo de BD
        If mTipoBanco = -1 Then
            ' Error 1020 means BDClasse was never assigned.
            Call CR77Lib.oErr.CR_ExibeErros(1020, "", 16, "Método: MontaSet", 1)
            mRetorno = 2
            Exit Sub
        End If

        'Prepara objeto recordset
        mDset = Nothing
        ' A fresh recordset is created on every call, dropping any earlier set, so a LeProximo
        ' loop in progress continues on the new result.
        mDset = New ADODB.Recordset

        'CUIDADOOOO FILTRO RELACIONAL PARA EXT

        'Abre pelo menos uma tabela
        Condic = "SELECT * FROM CAD_BENEF_PREVIDENCIA, MATRICULA_EXTERNA"
        ' Inner join to MATRICULA_EXTERNA by person. A benefit whose person has no external
        ' registration row for the company is left out in both modes, and sMoveDados relies on the
        ' mte columns this join adds.
        Condic = Condic & " WHERE cbpCodPessoa = mteCodPessoa"
        ' The company filter applies in key mode as well. A key that exists only under another
        ' company reads as empty (Retorno 1).
        Condic = Condic & " AND mteCodEmpresa = $[" & mCodEmpresa & "]"

        'Avalia se é um conjunto inteiro ou chave
        If Not mTotalSet Then
            ' Key mode returns at most one benefit of one person and applies no ordering.
            Condic = Condic & " AND cbpCodPessoa = %" & mcbpCodPessoa
            Condic = Condic & " AND cbpNroSeqlBenef = %" & mcbpNroSeqlBenef
        Else
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            'Aqui adicionar os filtros de seleção
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            If mNroFilial <> 0 Then
                ' A branch filter is added only for a non-zero branch.
                Condic = Condic & " AND mteNroFilial = %" & mNroFilial
            End If

            'Filtro de Data para Seleção
            If mDataSelInicio <> "" Then
                ' Exactly one date column is filtered, chosen by TipoEnquadramento. BETWEEN
                ' includes both ends of the range.
                If mTipoEnquadramento = 1 Then
                    Condic = Condic & " AND cbpDataInicio BETWEEN @" & mDataSelInicio
                    Condic = Condic & " AND @" & mDataSelFinal
                ElseIf mTipoEnquadramento = 2 Then
                    Condic = Condic & " AND cbpDataAlteracao BETWEEN @" & mDataSelInicio
                    Condic = Condic & " AND @" & mDataSelFinal
                ElseIf mTipoEnquadramento = 3 Then
                    Condic = Condic & " AND cbpDataFim BETWEEN @" & mDataSelInicio
                    Condic = Condic & " AND @" & mDataSelFinal
                ElseIf mTipoEnquadramento = 4 Then
                    Condic = Condic & " AND cbpDtEfetivReativ BETWEEN @" & mDataSelInicio
                    Condic = Condic & " AND @" & mDataSelFinal
                End If
            End If

            'Define Ordenação
            If mOrdemSet = 1 Then
                ' Name order, with person and sequence as tie-breakers so that the benefits of one
                ' person stay together and in sequence.
                Condic = Condic & " ORDER BY mteNomeExtenso ASC, mteCodPessoa ASC, cbpNroSeqlBenef ASC"
            Else
                ' Default order for every OrdemSet value other than 1.
                Condic = Condic & " ORDER BY mteNroMatrExterno ASC, mteCodPessoa ASC, cbpNroSeqlBenef ASC"
            End If

        End If

        'Monta SQL Traduzindo Variaves %, $, ...
        oSQL = CR77Lib.oSQL
        If oSQL.CR_Traduz(Condic, False) Then
            ' The Execute result replaces the recordset created above, so mDset becomes whatever
            ' the connection returns.
            mDset = mCnx.Execute(oSQL.CR_SQLGerado, , 0)
        Else
            Call CR77Lib.oErr.CR_ExibeErros(1019, oSQL.CR_MsgErro & vbNewLine & oSQL.CR_SQLGerado, 16, "Método: MontaSet", 0)
            mRetorno = 2
            Exit Sub
        End If
        oSQL = Nothing

        'Verifica Vazio no retorno
        If mDset.EOF Then
            ' An empty result is status 1, not an error. The fields keep the values they held
            ' before the call.
            mRetorno = 1
            Exit Sub
        End If

        'Move dados para as propriedades
        Call sMoveDados()

        Exit Sub
Erro_Renamed:
        ' Runtime errors during query or translation are shown, and MontaSet reports Retorno 2.
        Call CR77Lib.oErr.CR_ExibeErros(Err.Number, Err.Description, 16, "Método: MontaSet", 0)
        mRetorno = 2


    End Sub

    ''' <summary>
    ''' Branch number for the full-set filter in MontaSet. A value of 0 disables it.
    ''' </summary>
    Public WriteOnly Property NroFilial() As Short
        Set(ByVal Value As Short)
            mNroFilial = Value
        End Set
    End Property

    '------------------------------------------------------------------------------------
    'BuscaChave: Busca se chave existe
    '------------------------------------------------------------------------------------
    Public Function BuscaChave() As Boolean

        On Error GoTo Erro_Renamed
        Dim Condic As String = ""
        Dim Rst As ADODB.Recordset
        Dim oSQL As CRSql80.CRSql

        'Zera retorno
        mBuscaChave = False

        'Inicializa retorno
        BuscaChave = False

        'Verifica se objeto Conexão está ativo
        If mCnx Is Nothing Then
            ' Without a connection the lookup does not run. mBuscaChave stays False, so a
            ' following Salva is rejected.
            Call CR77Lib.oErr.CR_ExibeErros(1002, "", 16, "Método: BuscaChave", 1)
            Exit Function
        End If

        'Verifica tipo de BD
        If mTipoBanco = -1 Then
            Call CR77Lib.oErr.CR_ExibeErros(1020, "", 16, "Método: BuscaChave", 1)
            Exit Function
        End If

        'Cria filtro 
        Condic = "SELECT * FROM CAD_BENEF_PREVIDENCIA"

        'CHAVE
        Condic = Condic & " WHERE "
        ' This lookup has no company join, unlike MontaSet, so it can find a row that MontaSet in
        ' key mode would not return.
        Condic = Condic & " cbpCodPessoa = %" & mcbpCodPessoa
        Condic = Condic & " AND cbpNroSeqlBenef = %" & mcbpNroSeqlBenef

        'Monta SQL Traduzindo Variaves %, $, ...
        oSQL = CR77Lib.oSQL
        If oSQL.CR_Traduz(Condic, False) Then
            Rst = mCnx.Execute(oSQL.CR_SQLGerado, , 0)
        Else
            ' A translation failure skips the flags below, leaving mBuscaChave False.
            Call CR77Lib.oErr.CR_ExibeErros(1019, oSQL.CR_MsgErro & vbNewLine & oSQL.CR_SQLGerado, 16, "Método: BuscaChave", 0)
            GoTo Erro_RenamedR
        End If
        oSQL = Nothing

        'Testa retorno
        If Rst.EOF Then
            ' An empty result means Salva will only accept an insert (pModo 1).
            mChaveExiste = False
            BuscaChave = False
        Else
            ' An existing row means Salva will only accept an update (any pModo other than 1).
            mChaveExiste = True
            BuscaChave = True
        End If

        'Altera variáveis de retorno
        mBuscaChave = True
        BuscaChave = True

Erro_RenamedR:
        Rst = Nothing
        Exit Function
Erro_Renamed:
        Call CR77Lib.oErr.CR_ExibeErros(Err.Number, Err.Description, 16, "Método: BuscaChave", 0)
        ' On a runtime error both flags end False, so Salva refuses to run until a lookup
        ' succeeds.
        mBuscaChave = False
        BuscaChave = False
        Resume Erro_RenamedR

    End Function

    ''' <summary>
    ''' pModo 1 asks for an insert and any other value asks for an update. The request is checked
    ''' against the last BuscaChave result, and the statement is built from the current field
    ''' values. Retorno ends at 0 after a successful execute and at 2 otherwise.
    ''' </summary>
    Public Sub Salva(ByVal pModo As Short)

        On Error GoTo Erro_Renamed
        Dim Condic As String = ""
        Dim Incluir As Short
        Dim oSQL As CRSql80.CRSql

        'Verifica Chave
        If mBuscaChave = False Then
            ' Error 1024 blocks any save until BuscaChave has completed at least once on this
            ' object.
            Call CR77Lib.oErr.CR_ExibeErros(1024, "", 16, "Método: Salva", 1)
            mRetorno = 2
            Exit Sub
        End If

        'Se chave não existe, verifica se deve manter ou incluir
        If mChaveExiste = False Then
            ' Only an insert request is allowed for a key that was not found.
            If pModo = 1 Then
                Incluir = 1
            Else
                ' An update was requested for a key that does not exist. Error 45 is shown.
                Call CR77Lib.oErr.CR_ExibeErros(45, "", 16, "Método: Salva", 0)
                mRetorno = 2
                Exit Sub
            End If
        Else
            If pModo = 1 Then
                ' An insert was requested for a key that already exists. Error 15 is shown instead
                ' of attempting a duplicate row.
                Call CR77Lib.oErr.CR_ExibeErros(15, "", 16, "Método: Salva", 0)
                mRetorno = 2
                Exit Sub
            Else
                Incluir = 0
            End If
        End If

' Retry target for the error handler. Each retry rebuilds the statement from the current fields.
Inicio_Gravacao:
        'Se Incluir
        If Incluir = 1 Then
            'Sql para Insert
            Condic = "INSERT INTO CAD_BENEF_PREVIDENCIA("
            ' The insert writes the key columns supplied by the caller. NroSeqlBenef is not
            ' generated here, so ProximoRegistro or the caller must provide a free value.
            Condic = Condic & "cbpCodPessoa,"
            Condic = Condic & "cbpNroSeqlBenef,"
            Condic = Condic & "cbpMatrESocial,"
            Condic = Condic & "cbpCnpjOrigem,"
            Condic = Condic & "cbpNroBenef,"
            Condic = Condic & "cbpTipoBenef,"
            Condic = Condic & "cbpDataInicio,"
            Condic = Condic & "cbpVlrBenef,"
            Condic = Condic & "cbpTpPlanRP,"
            Condic = Condic & "cbpDescrSitOrigem,"
            Condic = Condic & "cbpIndDecJud,"
            Condic = Condic & "cbpIndHomologTC,"
            Condic = Condic & "cbpDtHomologTC,"
            Condic = Condic & "cbpNrAtoLegal,"
            Condic = Condic & "cbpTpPenMorte,"
            Condic = Condic & "cbpPenMorteCpfInst,"
            Condic = Condic & "cbpPenMorteDtObito,"
            Condic = Condic & "cbpPenMorteAposentado,"
            Condic = Condic & "cbpIndSuspensao,"
            Condic = Condic & "cbpMtvSuspensao,"
            Condic = Condic & "cbpDescrSuspensao,"
            Condic = Condic & "cbpDataAlteracao,"
            Condic = Condic & "cbpDataFim,"
            Condic = Condic & "cbpMotivoFim,"
            Condic = Condic & "cbpDtTermBenefIn,"
            Condic = Condic & "cbpMtvTermBenefIn,"
            Condic = Condic & "cbpDtEfetivReativ,"
            Condic = Condic & "cbpDtEfeitoReativ,"
            Condic = Condic & "cbpIndSitBenef,"
            Condic = Condic & "cbpDtPublic,"
            Condic = Condic & "cbpSACnpjOrgaoAnt,"
            Condic = Condic & "cbpSANrBeneficioAnt,"
            Condic = Condic & "cbpSADtTransf,"
            Condic = Condic & "cbpSAObservacao,"
            Condic = Condic & "cbpMDCpfAnt,"
            Condic = Condic & "cbpMDNrBeneficioAnt,"
            Condic = Condic & "cbpMDDtAltCpf,"
            Condic = Condic & "cbpMDObservacao,"
            Condic = Condic & "cbpSUCnpjOrgaoSuc,"
            Condic = Condic & "cbpSUNovoCpf)"

            Condic = Condic & " VALUES ("

            ' Values follow the same order as the column list above. One missing or extra entry
            ' shifts every later column.
            Condic = Condic & "%" & mcbpCodPessoa & ","
            Condic = Condic & "%" & mcbpNroSeqlBenef & ","
            Condic = Condic & "$[" & mcbpMatrESocial & "],"
            Condic = Condic & "$[" & mcbpCnpjOrigem & "],"
            Condic = Condic & "$[" & mcbpNroBenef & "],"
            Condic = Condic & "$[" & mcbpTipoBenef & "],"
            ' For inserts, a date becomes NULL only when its trimmed text is blank. Any other
            ' content goes through the @ marker as given.
            If Trim(mcbpDataInicio) = "" Then
                Condic = Condic & "NULL,"
            Else
                Condic = Condic & "@" & mcbpDataInicio & ","
            End If
            ' The # marker carries the Double value, matching the way sMoveDados reads it back.
            Condic = Condic & "#" & mcbpVlrBenef & ","
            Condic = Condic & "%" & mcbpTpPlanRP & ","
            Condic = Condic & "$[" & mcbpDescrSitOrigem & "],"
            Condic = Condic & "%" & mcbpIndDecJud & ","
            Condic = Condic & "%" & mcbpIndHomologTC & ","
            If Trim(mcbpDtHomologTC) = "" Then
                Condic = Condic & "NULL,"
            Else
                Condic = Condic & "@" & mcbpDtHomologTC & ","
            End If
            Condic = Condic & "$[" & mcbpNrAtoLegal & "],"
            Condic = Condic & "%" & mcbpTpPenMorte & ","
            Condic = Condic & "$[" & mcbpPenMorteCpfInst & "],"

            If Trim(mcbpPenMorteDtObito) = "" Then
                Condic = Condic & "NULL,"
            Else
                Condic = Condic & "@" & mcbpPenMorteDtObito & ","
            End If

            Condic = Condic & "%" & mcbpPenMorteAposentado & ","
            Condic = Condic & "%" & mcbpIndSuspensao & ","
            Condic = Condic & "%" & mcbpMtvSuspensao & ","
            Condic = Condic & "$[" & mcbpDescrSuspensao & "],"

            If Trim(mcbpDataAlteracao) = "" Then
                Condic = Condic & "NULL,"
            Else
                Condic = Condic & "@" & mcbpDataAlteracao & ","
            End If

            If Trim(mcbpDataFim) = "" Then
                Condic = Condic & "NULL,"
            Else
                Condic = Condic & "@" & mcbpDataFim & ","
            End If

            Condic = Condic & "$[" & mcbpMotivoFim & "],"

            If Trim(mcbpDtTermBenefIn) = "" Then
                Condic = Condic & "NULL,"
            Else
                Condic = Condic & "@" & mcbpDtTermBenefIn & ","
            End If

            Condic = Condic & "$[" & mcbpMtvTermBenefIn & "],"

            If Trim(mcbpDtEfetivReativ) = "" Then
                Condic = Condic & "NULL,"
            Else
                Condic = Condic & "@" & mcbpDtEfetivReativ & ","
            End If

            If Trim(mcbpDtEfeitoReativ) = "" Then
                Condic = Condic & "NULL,"
            Else
                Condic = Condic & "@" & mcbpDtEfeitoReativ & ","
            End If

            Condic = Condic & "%" & mcbpIndSitBenef & ","

            If Trim(mcbpDtPublic) = "" Then
                Condic = Condic & "NULL,"
            Else
                Condic = Condic & "@" & mcbpDtPublic & ","
            End If

            Condic = Condic & "$[" & mcbpSACnpjOrgaoAnt & "],"
            Condic = Condic & "$[" & mcbpSANrBeneficioAnt & "],"

            If Trim(mcbpSADtTransf) = "" Then
                Condic = Condic & "NULL,"
            Else
                Condic = Condic & "@" & mcbpSADtTransf & ","
            End If

            Condic = Condic & "$[" & mcbpSAObservacao & "],"
            Condic = Condic & "$[" & mcbpMDCpfAnt & "],"
            Condic = Condic & "$[" & mcbpMDNrBeneficioAnt & "],"

            If Trim(mcbpMDDtAltCpf) = "" Then
                Condic = Condic & "NULL,"
            Else
                Condic = Condic & "@" & mcbpMDDtAltCpf & ","
            End If

            Condic = Condic & "$[" & mcbpMDObservacao & "],"
            Condic = Condic & "$[" & mcbpSUCnpjOrgaoSuc & "],"
            ' Last value closes the parenthesis opened by VALUES, matching cbpSUNovoCpf at the end
            ' of the column list.
            Condic = Condic & "$[" & mcbpSUNovoCpf & "])"

        Else
            'Sql para Update
            Condic = "UPDATE CAD_BENEF_PREVIDENCIA SET "

            ' Key columns are left out of SET. They appear only in the WHERE clause below, so an
            ' update never moves a row to another key.
            Condic = Condic & "cbpMatrESocial =$[" & mcbpMatrESocial & "],"
            Condic = Condic & "cbpCnpjOrigem =$[" & mcbpCnpjOrigem & "],"
            Condic = Condic & "cbpNroBenef =$[" & mcbpNroBenef & "],"
            Condic = Condic & "cbpTipoBenef =$[" & mcbpTipoBenef & "],"

            ' For updates the test is IsDate6 instead of a blank check, so a blank value, or
            ' anything it does not accept as a date, is written as NULL.
            If Not VB6Methods.IsDate6(mcbpDataInicio) Then
                Condic = Condic & "cbpDataInicio = NULL,"
            Else
                Condic = Condic & "cbpDataInicio = @" & mcbpDataInicio & ","
            End If

            ' Value column written with the same # marker as in the insert.
            Condic = Condic & "cbpVlrBenef = #" & mcbpVlrBenef & ","

            Condic = Condic & "cbpTpPlanRP = %" & mcbpTpPlanRP & ","

            Condic = Condic & "cbpDescrSitOrigem =$[" & mcbpDescrSitOrigem & "],"
            Condic = Condic & "cbpIndDecJud = %" & mcbpIndDecJud & ","
            Condic = Condic & "cbpIndHomologTC = %" & mcbpIndHomologTC & ","

            If Not VB6Methods.IsDate6(mcbpDtHomologTC) Then
                Condic = Condic & "cbpDtHomologTC = NULL,"
            Else
                Condic = Condic & "cbpDtHomologTC = @" & mcbpDtHomologTC & ","
            End If

            Condic = Condic & "cbpNrAtoLegal =$[" & mcbpNrAtoLegal & "],"
            Condic = Condic & "cbpTpPenMorte = %" & mcbpTpPenMorte & ","
            Condic = Condic & "cbpPenMorteCpfInst =$[" & mcbpPenMorteCpfInst & "],"

            If Not VB6Methods.IsDate6(mcbpPenMorteDtObito) Then
                Condic = Condic & "cbpPenMorteDtObito = NULL,"
            Else
                Condic = Condic & "cbpPenMorteDtObito = @" & mcbpPenMorteDtObito & ","
            End If

            Condic = Condic & "cbpPenMorteAposentado = %" & mcbpPenMorteAposentado & ","
            Condic = Condic & "cbpIndSuspensao = %" & mcbpIndSuspensao & ","
            Condic = Condic & "cbpMtvSuspensao = %" & mcbpMtvSuspensao & ","
            Condic = Condic & "cbpDescrSuspensao =$[" & mcbpDescrSuspensao & "],"

            If Not VB6Methods.IsDate6(mcbpDataAlteracao) Then
                Condic = Condic & "cbpDataAlteracao = NULL,"
            Else
                Condic = Condic & "cbpDataAlteracao = @" & mcbpDataAlteracao & ","
            End If

            If Not VB6Methods.IsDate6(mcbpDataFim) Then
                Condic = Condic & "cbpDataFim = NULL,"
            Else
                Condic = Condic & "cbpDataFim = @" & mcbpDataFim & ","
            End If

            Condic = Condic & "cbpMotivoFim =$[" & mcbpMotivoFim & "],"

            If Not VB6Methods.IsDate6(mcbpDtTermBenefIn) Then
                Condic = Condic & "cbpDtTermBenefIn = NULL,"
            Else
                Condic = Condic & "cbpDtTermBenefIn = @" & mcbpDtTermBenefIn & ","
            End If

            Condic = Condic & "cbpMtvTermBenefIn =$[" & mcbpMtvTermBenefIn & "],"

            If Not VB6Methods.IsDate6(mcbpDtEfetivReativ) Then
                Condic = Condic & "cbpDtEfetivReativ = NULL,"
            Else
                Condic = Condic & "cbpDtEfetivReativ = @" & mcbpDtEfetivReativ & ","
            End If

            If Not VB6Methods.IsDate6(mcbpDtEfeitoReativ) Then
                Condic = Condic & "cbpDtEfeitoReativ = NULL,"
            Else
                Condic = Condic & "cbpDtEfeitoReativ = @" & mcbpDtEfeitoReativ & ","
            End If

            Condic = Condic & "cbpIndSitBenef = %" & mcbpIndSitBenef & ","

            If Not VB6Methods.IsDate6(mcbpDtPublic) Then
                Condic = Condic & "cbpDtPublic	 = NULL,"
            Else
                Condic = Condic & "cbpDtPublic	 = @" & mcbpDtPublic & ","
            End If

            Condic = Condic & "cbpSACnpjOrgaoAnt =$[" & mcbpSACnpjOrgaoAnt & "],"
            Condic = Condic & "cbpSANrBeneficioAnt =$[" & mcbpSANrBeneficioAnt & "],"

            If Not VB6Methods.IsDate6(mcbpSADtTransf) Then
                Condic = Condic & "cbpSADtTransf = NULL,"
            Else
                Condic = Condic & "cbpSADtTransf = @" & mcbpSADtTransf & ","
            End If

            Condic = Condic & "cbpSAObservacao =$[" & mcbpSAObservacao & "],"
            Condic = Condic & "cbpMDCpfAnt =$[" & mcbpMDCpfAnt & "],"
            Condic = Condic & "cbpMDNrBeneficioAnt =$[" & mcbpMDNrBeneficioAnt & "],"

            If Not VB6Methods.IsDate6(mcbpMDDtAltCpf) Then
                Condic = Condic & "cbpMDDtAltCpf = NULL,"
            Else
                Condic = Condic & "cbpMDDtAltCpf = @" & mcbpMDDtAltCpf & ","
            End If

            Condic = Condic & "cbpMDObservacao =$[" & mcbpMDObservacao & "],"
            Condic = Condic & "cbpSUCnpjOrgaoSuc =$[" & mcbpSUCnpjOrgaoSuc & "],"
            ' The last SET item has no trailing comma, since the WHERE clause follows directly.
            Condic = Condic & "cbpSUNovoCpf =$[" & mcbpSUNovoCpf & "]"

            'Exclusive WHERE
            Condic = Condic & " WHERE "
            ' Limits the update to the single row found by BuscaChave.
            Condic = Condic & " cbpCodPessoa = %" & mcbpCodPessoa
            Condic = Condic & " AND cbpNroSeqlBenef = %" & mcbpNroSeqlBenef
        End If

        'Traduz e grava instruções
        oSQL = CR77Lib.oSQL
        If oSQL.CR_Traduz(Condic, False) Then
            ' Executes the insert or update on the caller's connection. No result set is read
            ' back.
            mCnx.Execute(oSQL.CR_SQLGerado, , -1)
        Else
            Call CR77Lib.oErr.CR_ExibeErros(1019, oSQL.CR_MsgErro & vbNewLine & oSQL.CR_SQLGerado, 16, "Método: Salva", 0)
            mRetorno = 2
            Exit Sub
        End If
        oSQL = Nothing


        ' Success is reported only after the execute returned without raising an error.
        mRetorno = 0

Erro_RenamedR:
        Exit Sub
Erro_Renamed:
        ' When the error dialog returns 4, the whole statement is rebuilt and executed again from
        ' Inicio_Gravacao. Any other answer ends with Retorno 2.
        If CR77Lib.oErr.CR_ExibeErros(Err.Number, Err.Description, 16, "Método: Salva", 0) = 4 Then
            Resume Inicio_Gravacao
        End If
        mRetorno = 2
        Resume Erro_RenamedR

    End Sub

    ''' <summary>
    ''' Copies the current row of mDset into the fields, turning NULL into 0 for numbers and into an
    ''' empty string for text and dates. Used by MontaSet and LeProximo.
    ''' </summary>
    Private Sub sMoveDados()

        On Error GoTo Erro_Renamed

        'Verifica se recordset está na memória
        If mDset Is Nothing Then
            ' Status 1 for a missing recordset, so a LeProximo loop ends cleanly.
            mRetorno = 1 'Vazio
            Exit Sub
        End If

        'Verifica EOF
        If mDset.EOF Then
            mRetorno = 1
            Exit Sub
        End If


        ' ======================================================
        'Agora preenche os dados com o que vier da tabela CAD_BENEF_PREVIDENCIA
        ' ======================================================
        If IsDBNull(mDset.Fields("cbpCodPessoa").Value) Then
            ' NULL numeric columns read as 0, so a blank key cannot be told apart from a stored
            ' zero.
            mcbpCodPessoa = 0
        Else
            mcbpCodPessoa = mDset.Fields("cbpCodPessoa").Value
        End If

        If IsDBNull(mDset.Fields("cbpNroSeqlBenef").Value) Then
            mcbpNroSeqlBenef = 0
        Else
            mcbpNroSeqlBenef = mDset.Fields("cbpNroSeqlBenef").Value
        End If

        If IsDBNull(mDset.Fields("cbpMatrESocial").Value) Then
            mcbpMatrESocial = ""
        Else
            mcbpMatrESocial = mDset.Fields("cbpMatrESocial").Value
        End If

        If IsDBNull(mDset.Fields("cbpCnpjOrigem").Value) Then
            mcbpCnpjOrigem = ""
        Else
            mcbpCnpjOrigem = mDset.Fields("cbpCnpjOrigem").Value
        End If

        If IsDBNull(mDset.Fields("CBPNROBENEF").Value) Then
            mcbpNroBenef = ""
        Else
            mcbpNroBenef = mDset.Fields("CBPNROBENEF").Value
        End If

        If IsDBNull(mDset.Fields("cbpTipoBenef").Value) Then
            mcbpTipoBenef = ""
        Else
            mcbpTipoBenef = mDset.Fields("cbpTipoBenef").Value
        End If

        If IsDBNull(mDset.Fields("cbpDataInicio").Value) Then
            ' A NULL date is held as an empty string, which Salva writes back as NULL on both
            ' insert and update.
            mcbpDataInicio = ""
        Else
            mcbpDataInicio = mDset.Fields("cbpDataInicio").Value
        End If

        If IsDBNull(mDset.Fields("cbpVlrBenef").Value) Then
            mcbpVlrBenef = 0
        Else
            ' The stored amount passes through CR_fFormataValor before being kept as a Double.
            mcbpVlrBenef = CR77Lib.oLib.CR_fFormataValor(mDset.Fields("cbpVlrBenef").Value)
        End If

        If IsDBNull(mDset.Fields("cbpTpPlanRP").Value) Then
            mcbpTpPlanRP = 0
        Else
            mcbpTpPlanRP = mDset.Fields("cbpTpPlanRP").Value
        End If

        If IsDBNull(mDset.Fields("cbpDescrSitOrigem").Value) Then
            mcbpDescrSitOrigem = ""
        Else
            mcbpDescrSitOrigem = mDset.Fields("cbpDescrSitOrigem").Value
        End If

        If IsDBNull(mDset.Fields("cbpIndDecJud").Value) Then
            mcbpIndDecJud = 0
        Else
            mcbpIndDecJud = mDset.Fields("cbpIndDecJud").Value
        End If

        If IsDBNull(mDset.Fields("cbpIndHomologTC").Value) Then
            mcbpIndHomologTC = 0
        Else
            mcbpIndHomologTC = mDset.Fields("cbpIndHomologTC").Value
        End If

        If IsDBNull(mDset.Fields("cbpDtHomologTC").Value) Then
            mcbpDtHomologTC = ""
        Else
            mcbpDtHomologTC = mDset.Fields("cbpDtHomologTC").Value
        End If

        If IsDBNull(mDset.Fields("cbpNrAtoLegal").Value) Then
            mcbpNrAtoLegal = ""
        Else
            mcbpNrAtoLegal = mDset.Fields("cbpNrAtoLegal").Value
        End If

        If IsDBNull(mDset.Fields("cbpTpPenMorte").Value) Then
            mcbpTpPenMorte = 0
        Else
            mcbpTpPenMorte = mDset.Fields("cbpTpPenMorte").Value
        End If

        If IsDBNull(mDset.Fields("cbpPenMorteCpfInst").Value) Then
            mcbpPenMorteCpfInst = ""
        Else
            mcbpPenMorteCpfInst = mDset.Fields("cbpPenMorteCpfInst").Value
        End If

        If IsDBNull(mDset.Fields("cbpPenMorteDtObito").Value) Then
            mcbpPenMorteDtObito = ""
        Else
            mcbpPenMorteDtObito = mDset.Fields("cbpPenMorteDtObito").Value
        End If

        If IsDBNull(mDset.Fields("cbpPenMorteAposentado").Value) Then
            mcbpPenMorteAposentado = 0
        Else
            mcbpPenMorteAposentado = mDset.Fields("cbpPenMorteAposentado").Value
        End If

        If IsDBNull(mDset.Fields("cbpIndSuspensao").Value) Then
            mcbpIndSuspensao = 0
        Else
            mcbpIndSuspensao = mDset.Fields("cbpIndSuspensao").Value
        End If

        If IsDBNull(mDset.Fields("cbpMtvSuspensao").Value) Then
            mcbpMtvSuspensao = 0
        Else
            mcbpMtvSuspensao = mDset.Fields("cbpMtvSuspensao").Value
        End If

        If IsDBNull(mDset.Fields("cbpDescrSuspensao").Value) Then
            mcbpDescrSuspensao = ""
        Else
            mcbpDescrSuspensao = mDset.Fields("cbpDescrSuspensao").Value
        End If

        If IsDBNull(mDset.Fields("cbpDataAlteracao").Value) Then
            mcbpDataAlteracao = ""
        Else
            mcbpDataAlteracao = mDset.Fields("cbpDataAlteracao").Value
        End If

        If IsDBNull(mDset.Fields("cbpDataFim").Value) Then
            mcbpDataFim = ""
        Else
            mcbpDataFim = mDset.Fields("cbpDataFim").Value
        End If

        If IsDBNull(mDset.Fields("cbpMotivoFim").Value) Then
            mcbpMotivoFim = ""
        Else
            mcbpMotivoFim = mDset.Fields("cbpMotivoFim").Value
        End If

        ' These two columns come from MATRICULA_EXTERNA. A recordset without that join fails here
        ' with Retorno 2, while the fields read before this point already hold the new row's
        ' values.
        If IsDBNull(mDset.Fields("mteNomeExtenso").Value) Then
            mNomeExtenso = ""
        Else
            mNomeExtenso = mDset.Fields("mteNomeExtenso").Value
        End If

        If IsDBNull(mDset.Fields("mteNroMatrExterno").Value) Then
            mNroMatrExterno = 0
        Else
            mNroMatrExterno = mDset.Fields("mteNroMatrExterno").Value
        End If

        If IsDBNull(mDset.Fields("cbpDtTermBenefIn").Value) Then
            mcbpDtTermBenefIn = ""
        Else
            mcbpDtTermBenefIn = mDset.Fields("cbpDtTermBenefIn").Value
        End If

        If IsDBNull(mDset.Fields("cbpMtvTermBenefIn").Value) Then
            mcbpMtvTermBenefIn = ""
        Else
            mcbpMtvTermBenefIn = mDset.Fields("cbpMtvTermBenefIn").Value
        End If

        If IsDBNull(mDset.Fields("cbpDtEfetivReativ").Value) Then
            mcbpDtEfetivReativ = ""
        Else
            mcbpDtEfetivReativ = mDset.Fields("cbpDtEfetivReativ").Value
        End If

        If IsDBNull(mDset.Fields("cbpDtEfeitoReativ").Value) Then
            mcbpDtEfeitoReativ = ""
        Else
            mcbpDtEfeitoReativ = mDset.Fields("cbpDtEfeitoReativ").Value
        End If

        If IsDBNull(mDset.Fields("cbpIndSitBenef").Value) Then
            mcbpIndSitBenef = 0
        Else
            mcbpIndSitBenef = mDset.Fields("cbpIndSitBenef").Value
        End If

        If IsDBNull(mDset.Fields("cbpDtPublic").Value) Then
            mcbpDtPublic = ""
        Else
            mcbpDtPublic = mDset.Fields("cbpDtPublic").Value
        End If

        If IsDBNull(mDset.Fields("cbpSACnpjOrgaoAnt").Value) Then
            mcbpSACnpjOrgaoAnt = ""
        Else
            mcbpSACnpjOrgaoAnt = mDset.Fields("cbpSACnpjOrgaoAnt").Value
        End If

        If IsDBNull(mDset.Fields("cbpSANrBeneficioAnt").Value) Then
            mcbpSANrBeneficioAnt = ""
        Else
            mcbpSANrBeneficioAnt = mDset.Fields("cbpSANrBeneficioAnt").Value
        End If

        If IsDBNull(mDset.Fields("cbpSADtTransf").Value) Then
            mcbpSADtTransf = ""
        Else
            mcbpSADtTransf = mDset.Fields("cbpSADtTransf").Value
        End If

        If IsDBNull(mDset.Fields("cbpSAObservacao").Value) Then
            mcbpSAObservacao = ""
        Else
            mcbpSAObservacao = mDset.Fields("cbpSAObservacao").Value
        End If

        If IsDBNull(mDset.Fields("cbpMDCpfAnt").Value) Then
            mcbpMDCpfAnt = ""
        Else
            mcbpMDCpfAnt = mDset.Fields("cbpMDCpfAnt").Value
        End If

        If IsDBNull(mDset.Fields("cbpMDNrBeneficioAnt").Value) Then
            mcbpMDNrBeneficioAnt = ""
        Else
            mcbpMDNrBeneficioAnt = mDset.Fields("cbpMDNrBeneficioAnt").Value
        End If

        If IsDBNull(mDset.Fields("cbpMDDtAltCpf").Value) Then
            mcbpMDDtAltCpf = ""
        Else
            mcbpMDDtAltCpf = mDset.Fields("cbpMDDtAltCpf").Value
        End If

        If IsDBNull(mDset.Fields("cbpMDObservacao").Value) Then
            mcbpMDObservacao = ""
        Else
            mcbpMDObservacao = mDset.Fields("cbpMDObservacao").Value
        End If

        If IsDBNull(mDset.Fields("cbpSUCnpjOrgaoSuc").Value) Then
            mcbpSUCnpjOrgaoSuc = ""
        Else
            mcbpSUCnpjOrgaoSuc = mDset.Fields("cbpSUCnpjOrgaoSuc").Value
        End If

        If IsDBNull(mDset.Fields("cbpSUNovoCpf").Value) Then
            mcbpSUNovoCpf = ""
        Else
            mcbpSUNovoCpf = mDset.Fields("cbpSUNovoCpf").Value
        End If

        ' Status 0 only after every column was copied.
        mRetorno = 0
        Exit Sub
Erro_Renamed:
        ' Any failed read, such as a missing column, is shown and reported as Retorno 2.
        Call CR77Lib.oErr.CR_ExibeErros(Err.Number, Err.Description, 16, "Método: MoveDados", 0)
        mRetorno = 2

    End Sub

    ''' <summary>
    ''' Deletes the row with the current key on the caller's connection without needing BuscaChave.
    ''' Deleting a key that has no row still ends with Retorno 0, since the statement runs without
    ''' error.
    ''' </summary>
    Public Sub Exclui()

        On Error GoTo Erro_Renamed
        Dim oSQL As CRSql80.CRSql
        Dim Condic As String = "DELETE FROM CAD_BENEF_PREVIDENCIA"

        'Chave
        Condic = Condic & " WHERE "
        ' Same two-column key as BuscaChave and the UPDATE in Salva. No company filter is applied.
        Condic = Condic & " cbpCodPessoa = %" & mcbpCodPessoa
        Condic = Condic & " AND cbpNroSeqlBenef = %" & mcbpNroSeqlBenef
        oSQL = CR77Lib.oSQL
        If oSQL.CR_Traduz(Condic, False) Then
            ' Runs the delete without reading any result.
            mCnx.Execute(oSQL.CR_SQLGerado, , -1)
        Else
            Call CR77Lib.oErr.CR_ExibeErros(1019, oSQL.CR_MsgErro & vbNewLine & oSQL.CR_SQLGerado, 16, "Método: Exclui", 0)
            mRetorno = 2
            Exit Sub
        End If
        oSQL = Nothing

        mRetorno = 0

        Exit Sub
Erro_Renamed:
        ' A runtime error, including a missing connection, is shown and reported as Retorno 2.
        Call CR77Lib.oErr.CR_ExibeErros(Err.Number, Err.Description, 16, "Método: Exclui", 0)
        mRetorno = 2

    End Sub

    ''' <summary>
    ''' Moves the result opened by MontaSet forward by one row and loads it into the fields. A
    ''' typical loop calls MontaSet, reads the properties, then calls LeProximo until Retorno is 1.
    ''' </summary>
    Public Sub LeProximo()

        ' Errors in this method are skipped instead of shown. sMoveDados still reports its own
        ' errors through Retorno 2.
        On Error Resume Next

        'Verifica se recordset está na memória
        If mDset Is Nothing Then
            ' Without a prior MontaSet there is nothing to advance, so the status is 1.
            mRetorno = 1
            Exit Sub
        End If

        'Testa EOF
        mDset.MoveNext()
        ' Moving past the last row gives status 1, and the fields keep the last row's values.
        If mDset.EOF Then
            mRetorno = 1
            Exit Sub
        End If

        'Move dados para as propriedades
        Call sMoveDados()

    End Sub


#Region "Member variables for VB6 class"


    ' ************************************************
    '      Initialize
    ' ************************************************

    Private Sub Class_Initialize_VB6()

    End Sub

    ' ************************************************
    '      Terminate
    ' ************************************************

    Private Sub Class_Terminate_VB6()
        ' Releasing references must never raise during disposal.
        On Error Resume Next

        ' Drops this object's references to the result set and the connection. The connection
        ' object belongs to the caller, who set it through BDConexao.
        mDset = Nothing
        mCnx = Nothing

    End Sub
#End Region


    Public Sub New()
        MyBase.New()
        ' The VB6-style initialise routine is empty, so a new object starts with the field
        ' defaults only, including mTipoBanco -1.
        Class_Initialize_VB6()
    End Sub

    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        ' The public Dispose releases the references through Class_Terminate_VB6 and then stops
        ' finalisation for this object.
        Dispose(False)
        GC.SuppressFinalize(Me)
    End Sub

    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        ' Runs the same release whatever value the flag has.
        Class_Terminate_VB6()
    End Sub


End Class
