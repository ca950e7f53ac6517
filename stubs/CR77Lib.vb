' Stand-in for CR77Lib, the maker's shared library of the eSocial programs: the global objects the
' start creates (oErr, oLib, oModObj, oSQL, oAudit), the selector settings MATRIC and the privilege
' check. The lookups read this program's database for real.
Imports CR77LibLogin
Imports VBLibrary

Namespace CR77Lib

    ''' <summary>The database log-on the reports use; the stand-in's database needs none.</summary>
    Public Class RegConexao
        Public FonteDados As String = ""
        Public UserID As String = ""
        Public UserPWD As String = ""
    End Class

    ''' <summary>The company eSocial parameters by name.</summary>
    Public Enum Parametro
        PESOFilialMatriz = 1
    End Enum

    ''' <summary>The person selector's settings, read by CRLibMatric.CR_fStartMATRIC.</summary>
    Public Class ConfigMatric
        Public Cadastro As Short
        Public Pessoa As Short
        Public Situacao As Short
        Public PermiteSelecao As Boolean
        Public TituloQuadro As String = ""
    End Class

    Public Module modCR77
        Public oErr As CRErro80.CRErros
        Public oLib As CRLib80.CRBiblioteca
        Public oModObj As ModObj
        Public oSQL As CRSql80.CRSql
        Public oAudit As Auditoria
        Public oFAD As OpcoesModulo
        Public oEmp As Empresa
        Public oProgresso As Progresso
        Public MATRIC As New ConfigMatric
        Public CR_oRegConexao As New RegConexao
        Public Const CR_Priv_Inclusao As CRSegMgr80.crEnumPrivilegios = CRSegMgr80.crEnumPrivilegios.PRIV_INSERE
        Public Const crPrivAlterar As CRSegMgr80.crEnumPrivilegios = CRSegMgr80.crEnumPrivilegios.CR_Alterar
        Public Const crPriMnt As CRSegMgr80.crEnumPrivilegios = CRSegMgr80.crEnumPrivilegios.PRIV_MONTA
        Public Const crChecaModeloAlterar As CRSegMgr80.crEnumPrivilegios = CRSegMgr80.crEnumPrivilegios.CR_Alterar
        ''' <summary>The kind of an error box's caller: the user's own operation.</summary>
        Public Const crOpUsuario As Short = 0

        ''' <summary>The company whose schedules (HORARIO) and courses the screens use: the session's.</summary>
        Public ReadOnly Property P_EmpHorar As String
            Get
                Return HSIS.CodEmpresa
            End Get
        End Property

        Public ReadOnly Property P_EmpCurso As String
            Get
                Return HSIS.CodEmpresa
            End Get
        End Property

        ''' <summary>A telephone for an XML field: its digits only.</summary>
        Public Function ESO_Valida_Fone(ByVal pFone As String) As String
            Return Text.RegularExpressions.Regex.Replace(pFone, "[^0-9]", "")
        End Function

        ''' <summary>The company whose jobs (CES_CARGO) the screens use: the session's.</summary>
        Public ReadOnly Property P_EmpCargo As String
            Get
                Return HSIS.CodEmpresa
            End Get
        End Property

        ''' <summary>The company whose lotações (LOTACAO) the screens use: the session's.</summary>
        Public ReadOnly Property P_EmpLotac As String
            Get
                Return HSIS.CodEmpresa
            End Get
        End Property

        ''' <summary>How eSocial registration numbers are made: global eSocial parameter 1 (1 generated, other typed).</summary>
        Public ReadOnly Property I_TpMatrESocial As Short
            Get
                Dim rs As ADODB.Recordset = Consulta("SELECT GloConteudoParam FROM ESO_PARAMETRO_GLOBAL WHERE GloNroSequencial = 1")
                Return If(rs.EOF, 0S, CShort(Val(rs("GloConteudoParam").Value & "")))
            End Get
        End Property

        ''' <summary>The report preview's size for a screen; the report stand-in has no preview.</summary>
        Public Sub CR_s77SetRPreviewDim(ByVal pRelatorio As CRRelMgr80.CRGerenciadorRelatorios, ByVal pTela As String)
        End Sub

        ''' <summary>The file name of a report of this program.</summary>
        Public Function CR_f76MontaNomeExterno(ByVal pNome As String, ByVal pCompleto As Boolean, ByVal pTipo As Integer) As String
            Return pNome & ".rpt"
        End Function

        ''' <summary>A value for an XML field, rounded to pDecimais places.</summary>
        Public Function ESO_Valida_Valor(ByVal pValor As Object, ByVal pDecimais As Integer) As Decimal
            Return Math.Round(CDec(pValor), pDecimais)
        End Function

        ''' <summary>The signed-in user holds every privilege.</summary>
        Public Function CR_f76ChecaUsrPriv(ByVal pChave As String, ByVal pPrivilegio As CRSegMgr80.crEnumPrivilegios, ByVal pExibe As Integer) As Boolean
            Return HSIS.Usuario <> ""
        End Function

        ''' <summary>The company's eSocial employer number: the CNPJ root (8 digits) unless the legal nature is public administration (1xxx).</summary>
        Public Function ESO_NrInsc_NatJur(ByVal pTpInsc As Short, ByVal pNatJur As Double, ByVal pNrInsc As String) As String
            If pTpInsc = 1 AndAlso Not (pNatJur >= 1000 AndAlso pNatJur < 2000) Then Return Strings.Left(pNrInsc, 8)
            Return pNrInsc
        End Function

        ''' <summary>The rows of an event table in one generation; pSomentePendentes "1" counts the ones not yet exported.</summary>
        Public Function ESO_ContaReg(ByVal pData As Object, ByVal pHora As String, ByVal pCodEmpresa As String, ByVal pTabela As String, ByVal pSomentePendentes As String) As Integer
            Return CInt(Consulta("SELECT count(*) AS n FROM " & pTabela & " WHERE DataGeracao = ? AND HoraGeracao = ? AND CodEmpresa = ?" & If(pSomentePendentes = "1", " AND (Exportado IS NULL OR Exportado <> 'S')", ""), CDate(pData), pHora, pCodEmpresa)("n").Value)
        End Function

        ''' <summary>A date for an XML field, as xs:date writes it (yyyy-MM-dd), or Empty when the value is not a date.</summary>
        Public Function ESO_Valida_Data(ByVal pValor As Object) As String
            If Not IsDate(pValor) Then Return Nothing
            Return CDate(pValor).ToString("yyyy-MM-dd", Globalization.CultureInfo.InvariantCulture)
        End Function

        ''' <summary>A text for an XML field: trimmed and cut to pTamanho characters.</summary>
        Public Function ESO_Valida_Texto(ByVal pValor As Object, ByVal pTamanho As Integer) As String
            Return Strings.Left(Trim(CStr(pValor)), pTamanho)
        End Function

        ''' <summary>A state as eSocial writes it: the two capital letters.</summary>
        Public Function CR_f77GetUFeSocial(ByVal pUF As String) As String
            Return UCase(Trim(pUF))
        End Function

        ''' <summary>True when the company has no S-1000 receipt (ESO_CTR_GER_EVENTO).</summary>
        Public Function ESO_Valida_Sem_Retorno_S1000() As Boolean
            Dim rs As ADODB.Recordset = Consulta("SELECT nrReciboRetorno FROM ESO_CTR_GER_EVENTO WHERE CodEmpresa = ? AND Evento = 'S-1000'", HSIS.CodEmpresa)
            Return rs.EOF OrElse IsDBNull(rs("nrReciboRetorno").Value) OrElse CStr(rs("nrReciboRetorno").Value) = ""
        End Function

        ''' <summary>
        ''' The grid as a spreadsheet: a CSV file (cells separated by ";") in the work folder, named
        ''' after pNome. Excel, which would open it, is not here.
        ''' </summary>
        Public Function GridToXcell(ByVal pGrade As VB6MSFlexGrid, ByVal pNome As String) As String
            Dim arquivo As String = HSIS.DiretorioTemp & pNome & ".csv"
            Dim linhas As New List(Of String)
            For r As Integer = 0 To pGrade.Rows - 1
                Dim celulas As New List(Of String)
                For c As Integer = 0 To pGrade.Cols - 1
                    celulas.Add(pGrade.TextMatrix(r, c).Replace(";", ","))
                Next
                linhas.Add(String.Join(";", celulas))
            Next
            IO.File.WriteAllLines(arquivo, linhas, Text.Encoding.UTF8)
            Return arquivo
        End Function

        ''' <summary>Marks row pLinha of the grid in bold, the other rows not, and leaves it the current row.</summary>
        Public Sub CR_77SelecionaLinhaGrid(ByVal pGrade As VB6MSFlexGrid, ByRef pLinha As Integer, ByVal pNegrito As Boolean)
            For r As Integer = 1 To pGrade.Rows - 1
                pGrade.Row = r
                For c As Integer = 0 To pGrade.Cols - 1
                    pGrade.Col = c
                    pGrade.CellFontBold = pNegrito AndAlso r = pLinha
                Next
            Next
            pGrade.Row = pLinha
            pGrade.Col = 0
        End Sub

        ''' <summary>There is no help file here; the screens keep their own HelpContextID.</summary>
        Public Sub setaHelpContextID(ByVal pForm As Form)
        End Sub

        ''' <summary>Runs one statement with ? parameters on the session's database.</summary>
        Friend Function Consulta(ByVal pSql As String, ByVal ParamArray pValores As Object()) As ADODB.Recordset
            Return Consulta(HSIS.BDConexao, pSql, pValores)
        End Function

        ''' <summary>Runs one statement with ? parameters on the connection given.</summary>
        Friend Function Consulta(ByVal pCnx As ADODB.Connection, ByVal pSql As String, ByVal ParamArray pValores As Object()) As ADODB.Recordset
            Dim cmd As New ADODB.Command With {.ActiveConnection = pCnx, .CommandText = pSql}
            For Each v As Object In pValores
                cmd.Parameters.Append(cmd.CreateParameter("", ADODB.DataTypeEnum.adVarChar, ADODB.ParameterDirectionEnum.adParamInput, 255, v))
            Next
            Return cmd.Execute()
        End Function
    End Module

    ''' <summary>The audit log: one AUDITORIA row per call.</summary>
    Public Class Auditoria
        Public Sub CR_Registra(ByVal pTexto As Object)
            Consulta("INSERT INTO AUDITORIA (audData, audUsuario, audCodEmpresa, audTexto) VALUES (?, ?, ?, ?)", Now, HSIS.Usuario, HSIS.CodEmpresa, CStr(pTexto))
        End Sub
    End Class

    ''' <summary>The company register (EMPRESA): CR_BuscaEmpresas loads CR_CodEmpresa; CR_Retorno 0 found.</summary>
    Public Class Empresa
        Public CR_CodEmpresa As String = ""
        Public CR_TotalSet As Boolean
        Public CR_Retorno As Short
        Public CR_TipoEmpresa As String = ""
        Public CR_BDClasse As Short
        Public CR_BDConexao As ADODB.Connection
        Public CR_TempPath As String = ""

        Public Sub CR_BuscaEmpresas()
            Dim rs As ADODB.Recordset = Consulta("SELECT empTipoEmpresa FROM EMPRESA WHERE empCodEmpresa = ?", CR_CodEmpresa)
            CR_Retorno = If(rs.EOF, 1S, 0S)
            CR_TipoEmpresa = If(rs.EOF, "", CStr(rs("empTipoEmpresa").Value))
        End Sub
    End Class

    ''' <summary>The progress window of a long run.</summary>
    Public Class Progresso
        Public CR_iAtivaGlobal As Boolean
        Public CR_iPermiteInterromper As Boolean
        Public CR_iTituloJanela As String = ""
        Public CR_iTituloProcesso As String = ""
        Private mJanela As Form
        Private mBarra As ProgressBar
        Private mTexto As Label

        ''' <summary>Shows the step and the percentage done; 0 (the run goes on).</summary>
        Public Function CR_SetProgresso(ByVal pTexto As String, ByVal pPercentual As Double) As Short
            If mJanela Is Nothing OrElse mJanela.IsDisposed Then
                mJanela = New Form With {.Size = New Size(420, 120), .FormBorderStyle = FormBorderStyle.FixedDialog, .StartPosition = FormStartPosition.CenterScreen}
                mBarra = New ProgressBar With {.Dock = DockStyle.Bottom}
                mTexto = New Label With {.Dock = DockStyle.Fill}
                mJanela.Controls.Add(mTexto)
                mJanela.Controls.Add(mBarra)
                mJanela.Show()
            End If
            mJanela.Text = CR_iTituloJanela
            mTexto.Text = CR_iTituloProcesso & vbNewLine & pTexto
            mBarra.Value = CInt(Math.Max(0, Math.Min(100, pPercentual)))
            Application.DoEvents()
            Return 0
        End Function

        Public Sub CR_Termina()
            If mJanela IsNot Nothing Then mJanela.Close()
            mJanela = Nothing
        End Sub
    End Class

    ''' <summary>The modules' options, from OPCAO_MODULO.</summary>
    Public Class OpcoesModulo
        ''' <summary>The option's value in pValor ("" when absent); 0 when it exists.</summary>
        Public Function CR_fGetOpcaoModulo(ByVal pModulo As Integer, ByVal pOpcao As Integer, ByRef pValor As String) As Short
            Dim rs As ADODB.Recordset = Consulta("SELECT opmConteudo FROM OPCAO_MODULO WHERE opmCodModulo = ? AND opmNroSequencial = ?", pModulo, pOpcao)
            pValor = If(rs.EOF, "", CStr(rs("opmConteudo").Value))
            Return If(rs.EOF, 1S, 0S)
        End Function
    End Class

    ''' <summary>Lookups over the register tables.</summary>
    ''' <summary>The styles of the error boxes by name.</summary>
    Public Enum CR_Erro
        CR_ERRO_CRITICA = 16
    End Enum

    Public Class ModObj
        ''' <summary>The person's name (MATRICULA_EXTERNA); "" when absent.</summary>
        Public Function CR_fGetNomePessoa(ByVal pCodPessoa As Integer) As String
            Dim rs As ADODB.Recordset = Consulta("SELECT mteNomeExtenso FROM MATRICULA_EXTERNA WHERE mteCodPessoa = ?", pCodPessoa)
            Return If(rs.EOF, "", rs("mteNomeExtenso").Value & "")
        End Function

        Public Function CR_fGetExisteTabela(ByVal pTabela As String, ByVal pDono As String) As Boolean
            Return CR_f77ExisteColunaTabela(pTabela, "*")
        End Function

        ''' <summary>Fills the combo with the distinct values of a table's column, in the order given.</summary>
        Public Sub CR_f77pCarregaCboGenerica30(ByVal pTabela As String, ByVal pCampo As String, ByVal pCampo2 As String, ByVal pCampo3 As String, ByVal pFiltro As String, ByVal pDistintos As Boolean, ByVal pOrdem As String, ByVal pCombo As VB6ComboBox, ByVal pBranco As Boolean)
            pCombo.Clear()
            Dim rs As ADODB.Recordset = Consulta("SELECT DISTINCT " & pCampo & " AS v FROM " & pTabela & " ORDER BY " & pOrdem)
            Do While Not rs.EOF
                pCombo.AddItem(rs("v").Value & "")
                rs.MoveNext()
            Loop
        End Sub

        ''' <summary>The description of a code in the code table pTabela; "" when absent.</summary>
        Public Function CR_fGetDescrCarac(ByVal pTabela As String, ByVal pCodigo As Object) As String
            Dim rs As ADODB.Recordset = Consulta("SELECT carDescricao FROM CAD_CARACTERISTICA WHERE carTabela = ? AND carCodigo = ?", pTabela, CStr(pCodigo))
            Return If(rs.EOF, "", CStr(rs("carDescricao").Value))
        End Function

        ''' <summary>The text typed in a masked box, without literals and prompts.</summary>
        Public Function GetTextBoxValue(ByVal pCaixa As VB6MaskEdBox) As String
            If pCaixa.MaskedTextProvider Is Nothing Then Return pCaixa.Text.Trim()
            Return pCaixa.MaskedTextProvider.ToString(False, False).Trim()
        End Function

        ''' <summary>The person's eSocial matrícula.</summary>
        Public Function CR_f77GetMatrESocial(ByVal pCodPessoa As Integer) As String
            Dim rs As ADODB.Recordset = Consulta("SELECT pffESMatrESocial, pffESMatrESocialTx FROM PESSOA_FIS_FUNC WHERE pffCodPessoa = ?", pCodPessoa)
            If rs.EOF Then Return ""
            If Not IsDBNull(rs("pffESMatrESocialTx").Value) AndAlso CStr(rs("pffESMatrESocialTx").Value) <> "" Then Return CStr(rs("pffESMatrESocialTx").Value)
            Return If(IsDBNull(rs("pffESMatrESocial").Value), "", CStr(rs("pffESMatrESocial").Value))
        End Function

        ''' <summary>The person's external matrícula; -1 when it is not filled.</summary>
        Public Function CR_fGetMatrExterna(ByVal pCodPessoa As Integer) As Integer
            Dim rs As ADODB.Recordset = Consulta("SELECT mteNroMatrExterno FROM MATRICULA_EXTERNA WHERE mteCodPessoa = ?", pCodPessoa)
            If rs.EOF OrElse IsDBNull(rs("mteNroMatrExterno").Value) Then Return -1
            Return CInt(rs("mteNroMatrExterno").Value)
        End Function

        ''' <summary>
        ''' An eSocial event Id: "ID", the kind of inscription, the number completed to 14 digits,
        ''' the date and time and a sequence within that second.
        ''' </summary>
        Public Function CR_f77GetIdEvento(ByVal pTpInsc As Short, ByVal pNrInsc As String, ByRef pEvento As String) As String
            Dim agora As String = Now.ToString("yyyyMMddHHmmss")
            If agora <> mSegundoId Then mSequenciaId = 0
            mSegundoId = agora
            mSequenciaId += 1
            Return "ID" & pTpInsc & Strings.Left(pNrInsc & "00000000000000", 14) & agora & Format(mSequenciaId, "00000")
        End Function
        Private mSegundoId As String = ""
        Private mSequenciaId As Integer

        ''' <summary>The branch's name.</summary>
        Public Function CR_f77GetNomeFilial(ByVal pCodEmpresa As String, ByVal pNroFilial As Short) As String
            Dim rs As ADODB.Recordset = Consulta("SELECT filNomeFilial FROM FILIAL WHERE filCodEmpresa = ? AND filNroFilial = ?", pCodEmpresa, pNroFilial)
            Return If(rs.EOF, "", CStr(rs("filNomeFilial").Value))
        End Function

        ''' <summary>
        ''' True (with a message) when the event may not be generated yet: every event but S-1000
        ''' needs the company's S-1000 generated first.
        ''' </summary>
        Public Function CR_f77CtrGerEventoPrevio(ByVal pEvento As String) As Boolean
            If pEvento = "S-1000" Then Return False
            If CInt(Consulta("SELECT count(*) AS n FROM ESO_CTR_GER_EVENTO WHERE CodEmpresa = ? AND Evento = 'S-1000' AND Gerado = 1", HSIS.CodEmpresa)("n").Value) > 0 Then Return False
            MsgBox6("O evento S-1000 da empresa deve ser gerado antes do evento " & pEvento & ".", MsgBoxStyle.Critical, "Crítica")
            Return True
        End Function

        ''' <summary>Marks the event as generated, with its data up to date.</summary>
        Public Sub CR_f77CtrGerEventoSet(ByVal pEvento As String)
            Consulta("INSERT OR REPLACE INTO ESO_CTR_GER_EVENTO (CodEmpresa, Evento, Alterado, Gerado, nrReciboRetorno) VALUES (?, ?, 0, 1, (SELECT nrReciboRetorno FROM ESO_CTR_GER_EVENTO WHERE CodEmpresa = ? AND Evento = ?))", HSIS.CodEmpresa, pEvento, HSIS.CodEmpresa, pEvento)
        End Sub

        ''' <summary>Marks the event as having changed data since it was last generated.</summary>
        Public Sub CR_f77CtrGerEventoAlt(ByVal pEvento As String)
            Consulta("INSERT OR IGNORE INTO ESO_CTR_GER_EVENTO (CodEmpresa, Evento) VALUES (?, ?)", HSIS.CodEmpresa, pEvento)
            Consulta("UPDATE ESO_CTR_GER_EVENTO SET Alterado = 1 WHERE CodEmpresa = ? AND Evento = ?", HSIS.CodEmpresa, pEvento)
        End Sub

        ''' <summary>Fills a combo with the company's branches (ItemData = branch); mode 3 starts with "TODAS".</summary>
        ''' <summary>The branches: mode 0 the numbers alone, 2 "0001 - name", 3 the same after "TODAS".</summary>
        Public Sub CR_sCarregaFiliais(ByVal pCombo As VB6ComboBox, ByVal pModo As Integer)
            pCombo.Clear()
            If pModo = 3 Then pCombo.AddItem("TODAS")
            Dim rs As ADODB.Recordset = Consulta("SELECT filNroFilial, filNomeFilial FROM FILIAL WHERE filCodEmpresa = ? AND (filHabilitado = 0 OR filHabilitado IS NULL) ORDER BY filNroFilial", HSIS.CodEmpresa)
            Do While Not rs.EOF
                pCombo.AddItem(If(pModo = 0, CStr(rs("filNroFilial").Value), Format(CInt(rs("filNroFilial").Value), "0000") & " - " & CStr(rs("filNomeFilial").Value)))
                pCombo.ItemData(pCombo.NewIndex) = CInt(rs("filNroFilial").Value)
                rs.MoveNext()
            Loop
        End Sub

        ''' <summary>The person's cargo (PESSOA_FIS_FUNC).</summary>
        Public Function CR_f76GetCodCargoPessoa(ByVal pCodPessoa As Integer) As String
            Dim rs As ADODB.Recordset = Consulta("SELECT pffCodCargo FROM PESSOA_FIS_FUNC WHERE pffCodPessoa = ?", pCodPessoa)
            Return If(rs.EOF, "", rs("pffCodCargo").Value & "")
        End Function

        ''' <summary>The person's branch in the session's company (MATRICULA_EXTERNA).</summary>
        Public Function CR_fGetFilialPessoa(ByVal pCodPessoa As Integer) As Short
            Dim rs As ADODB.Recordset = Consulta("SELECT mteNroFilial FROM MATRICULA_EXTERNA WHERE mteCodPessoa = ? AND mteCodEmpresa = ?", pCodPessoa, HSIS.CodEmpresa)
            Return If(rs.EOF, 0S, CShort(rs("mteNroFilial").Value))
        End Function

        ''' <summary>The person's lotação (PESSOA_FUNC).</summary>
        Public Function CR_fGetCodLotPessoa(ByVal pCodPessoa As Integer) As String
            Dim rs As ADODB.Recordset = Consulta("SELECT pfuCodLotacao FROM PESSOA_FUNC WHERE pfuCodPessoa = ?", pCodPessoa)
            Return If(rs.EOF, "", rs("pfuCodLotacao").Value & "")
        End Function

        ''' <summary>1 when an active collaborator of the company works in the branch, lotação and cargo; 0 otherwise.</summary>
        Public Function CR_f77SeExisteColabEmpFilLotCargo(ByVal pCodEmpresa As String, ByVal pNroFilial As Short, ByVal pCodLotacao As String, ByVal pCodCargo As String, ByVal pDataInicial As Object, ByVal pDataFinal As Object) As Integer
            Return If(CInt(Consulta("SELECT count(*) AS n FROM MATRICULA_EXTERNA, PESSOA_FIS_FUNC, PESSOA_FUNC WHERE mteCodEmpresa = ? AND mteNroFilial = ? AND pfuCodLotacao = ? AND pffCodCargo = ?" &
                " AND mteCodPessoa = pffCodPessoa AND mteCodPessoa = pfuCodPessoa AND mteCandidato = 0 AND mteUltSituacao <> '3'", pCodEmpresa, pNroFilial, pCodLotacao, pCodCargo)("n").Value) > 0, 1, 0)
        End Function

        ''' <summary>The lotação's name in LOTACAO; "" when absent.</summary>
        Public Function CR_f77GetNomeLotacao(ByVal pCodEmpresa As String, ByVal pCodLotacao As String) As String
            Dim rs As ADODB.Recordset = Consulta("SELECT lotDenominacao FROM LOTACAO WHERE lotCodEmpresa = ? AND lotCodLotacao = ?", pCodEmpresa, pCodLotacao)
            Return If(rs.EOF, "", rs("lotDenominacao").Value & "")
        End Function

        ''' <summary>A characteristic's eSocial code (carCodPonte of CAD_CARACTERISTICA); "" when absent.</summary>
        Public Function CR_fGetCodPteCarac(ByVal pTabela As String, ByVal pCodigo As Object, ByVal pTipo As Integer) As String
            Dim rs As ADODB.Recordset = Consulta("SELECT carCodPonte FROM CAD_CARACTERISTICA WHERE carTabela = ? AND carCodigo = ?", pTabela, CStr(pCodigo))
            Return If(rs.EOF, "", rs("carCodPonte").Value & "")
        End Function

        ''' <summary>The eSocial contract type of a contract type (TIPO_CONTRATO).</summary>
        Public Function CR_fGetTipoContrESocial(ByVal pTipoContrato As String) As String
            Dim rs As ADODB.Recordset = Consulta("SELECT tcoESTipoContrato FROM TIPO_CONTRATO WHERE tcoTipoContrato = ?", pTipoContrato)
            Return If(rs.EOF, "", rs("tcoESTipoContrato").Value & "")
        End Function

        ''' <summary>Whether a contract type has the early-termination clause, S or N (TIPO_CONTRATO).</summary>
        Public Function CR_fGetTipoContrClauAsseg(ByVal pTipoContrato As String) As String
            Dim rs As ADODB.Recordset = Consulta("SELECT tcoESClauAsseg FROM TIPO_CONTRATO WHERE tcoTipoContrato = ?", pTipoContrato)
            Return If(rs.EOF, "", rs("tcoESClauAsseg").Value & "")
        End Function

        ''' <summary>The eSocial pay unit of a salary type (TIPO_SALARIO); 0 when absent.</summary>
        Public Function CR_fGetTipoSalESocial(ByVal pTipoSalario As String) As Short
            Dim rs As ADODB.Recordset = Consulta("SELECT tsaESUnidSalFixo FROM TIPO_SALARIO WHERE tsaTipoSalario = ?", pTipoSalario)
            Return If(rs.EOF, 0S, CShort(Val(rs("tsaESUnidSalFixo").Value & "")))
        End Function

        Public Function CR_f77GetNomeCargo(ByVal pCodEmpresa As String, ByVal pCodCargo As String) As String
            Return CR_f76GetNomeCargo(pCodEmpresa, pCodCargo)
        End Function

        ''' <summary>Whether the cargo may be held with another (CES_CARGO.AcumCargo).</summary>
        Public Function CR_f76GetAcumCargo(ByVal pCodEmpresa As String, ByVal pCodCargo As String) As String
            Dim rs As ADODB.Recordset = Consulta("SELECT AcumCargo FROM CES_CARGO WHERE CodEmpresa = ? AND CodCargo = ?", pCodEmpresa, pCodCargo)
            Return If(rs.EOF, "", rs("AcumCargo").Value & "")
        End Function

        ''' <summary>When the person (by external number) began in the cargo: the contract's start (PESSOA_FUNC); "" when unknown.</summary>
        Public Function CR_f77GetDataIngressoCargo(ByVal pNroMatrExterno As Object, ByVal pCodCargo As String) As Object
            Dim rs As ADODB.Recordset = Consulta("SELECT pfuDtInicioContrato FROM MATRICULA_EXTERNA, PESSOA_FUNC, PESSOA_FIS_FUNC WHERE mteNroMatrExterno = ? AND pfuCodPessoa = mteCodPessoa AND pffCodPessoa = mteCodPessoa AND pffCodCargo = ?", pNroMatrExterno, pCodCargo)
            Return If(rs.EOF OrElse IsDBNull(rs("pfuDtInicioContrato").Value), "", rs("pfuDtInicioContrato").Value)
        End Function

        ''' <summary>Whether the person's disability quota is known (PESSOA_FISICA.pfiESCotaPNE); pCota gets it, "1" filling the quota.</summary>
        Public Function CR_f77CotaPNEBusca(ByVal pCodPessoa As Integer, ByRef pCota As String) As Boolean
            Dim rs As ADODB.Recordset = Consulta("SELECT pfiESCotaPNE FROM PESSOA_FISICA WHERE pfiCodPessoa = ?", pCodPessoa)
            pCota = If(rs.EOF, "", rs("pfiESCotaPNE").Value & "")
            Return pCota <> ""
        End Function

        ''' <summary>The union's base month (SINDICATO); 0 when absent.</summary>
        Public Function CR_f77GetMesDataBase(ByVal pCodSindicato As String) As Short
            Dim rs As ADODB.Recordset = Consulta("SELECT sinMesDataBase FROM SINDICATO WHERE sinCodSindicato = ?", pCodSindicato)
            Return If(rs.EOF, 0S, CShort(Val(rs("sinMesDataBase").Value & "")))
        End Function

        ''' <summary>The union's CNPJ (SINDICATO); "" when absent.</summary>
        Public Function CR_fGetCNPJSind(ByVal pCodSindicato As String) As String
            Dim rs As ADODB.Recordset = Consulta("SELECT sinCNPJ FROM SINDICATO WHERE sinCodSindicato = ?", pCodSindicato)
            Return If(rs.EOF, "", rs("sinCNPJ").Value & "")
        End Function

        ''' <summary>The group of a schedule (HORARIO.CodGrupo).</summary>
        Public Function CR_f76GetCodGrupoHorario(ByVal pCodEmpresa As String, ByVal pCodHorario As String) As String
            Dim rs As ADODB.Recordset = Consulta("SELECT CodGrupo FROM HORARIO WHERE CodEmpresa = ? AND CodHorario = ?", pCodEmpresa, pCodHorario)
            Return If(rs.EOF, "", rs("CodGrupo").Value & "")
        End Function

        ''' <summary>An item of a schedule group (GRUPO_HORARIO): 1 the weekly hours.</summary>
        Public Function CR_f76GetInfGrupoHorario(ByVal pCodEmpresa As String, ByVal pCodGrupo As String, ByVal pInformacao As Integer) As Double
            Dim rs As ADODB.Recordset = Consulta("SELECT QtdHorasSemanais FROM GRUPO_HORARIO WHERE CodEmpresa = ? AND CodGrupo = ?", pCodEmpresa, pCodGrupo)
            Return If(rs.EOF OrElse IsDBNull(rs("QtdHorasSemanais").Value), 0, CDbl(rs("QtdHorasSemanais").Value))
        End Function

        ''' <summary>The person's toxicological exams (SAU_EXAME_TOXICOLOGICO), as a line of text.</summary>
        Public Function CR_f77GetHistExamToxic(ByVal pCodPessoa As Integer) As String
            Dim rs As ADODB.Recordset = Consulta("SELECT DataExame, Resultado FROM SAU_EXAME_TOXICOLOGICO WHERE CodPessoa = ? ORDER BY DataExame", pCodPessoa)
            Dim linhas As New List(Of String)
            Do While Not rs.EOF
                linhas.Add("Exame toxicológico " & Format(rs("DataExame").Value, "dd/MM/yyyy") & " " & rs("Resultado").Value)
                rs.MoveNext()
            Loop
            Return String.Join("; ", linhas)
        End Function

        ''' <summary>
        ''' A person admitted by transfer (eSocial admission types 2 to 4) began the bond at
        ''' pInicioVinculo: pDataInicio gets it and 1 returns; otherwise pDataInicio is "" and 0 returns.
        ''' </summary>
        Public Function CR_f77BuscaTransfEntradaEmpresa(ByVal pCodEmpresa As String, ByVal pNroFilial As Short, ByVal pCodPessoa As Integer, ByVal pDataReferencia As Object, ByRef pDataInicio As Object, ByVal pTpAdmissao As Object, ByVal pInicioVinculo As Object) As Short
            Dim transferido As Boolean = Val(pTpAdmissao & "") >= 2 AndAlso Val(pTpAdmissao & "") <= 4 AndAlso IsDate(pInicioVinculo)
            pDataInicio = If(transferido, pInicioVinculo, "")
            Return If(transferido, 1S, 0S)
        End Function

        ''' <summary>The person's regulatory trainings (TREINAM_NR), as a line of text.</summary>
        Public Function CR_f77GetHistTreinaNR(ByVal pCodPessoa As Integer) As String
            Dim rs As ADODB.Recordset = Consulta("SELECT tnrcodTreiCap FROM TREINAM_NR WHERE tnrCodPessoa = ? ORDER BY tnrcodTreiCap", pCodPessoa)
            Dim codigos As New List(Of String)
            Do While Not rs.EOF
                codigos.Add(rs("tnrcodTreiCap").Value & "")
                rs.MoveNext()
            Loop
            Return If(codigos.Count = 0, "", "Treinamentos NR: " & String.Join(", ", codigos))
        End Function

        ''' <summary>The job's title in CES_CARGO; "" when absent.</summary>
        Public Function CR_f76GetNomeCargo(ByVal pCodEmpresa As String, ByVal pCodCargo As String) As String
            Dim rs As ADODB.Recordset = Consulta("SELECT Denominacao FROM CES_CARGO WHERE CodEmpresa = ? AND CodCargo = ?", pCodEmpresa, pCodCargo)
            Return If(rs.EOF, "", rs("Denominacao").Value & "")
        End Function

        ''' <summary>The job's CBO code in CES_CARGO; "" when absent.</summary>
        Public Function CR_f76GetCodCBO(ByVal pCodEmpresa As String, ByVal pCodCargo As String, ByVal pTipo As Integer) As String
            Dim rs As ADODB.Recordset = Consulta("SELECT CodCBO FROM CES_CARGO WHERE CodEmpresa = ? AND CodCargo = ?", pCodEmpresa, pCodCargo)
            Return If(rs.EOF, "", rs("CodCBO").Value & "")
        End Function

        ''' <summary>Whether every job code of the company is a number.</summary>
        Public Function CR_f76CodCargoNumerico() As Boolean
            Return CInt(Consulta("SELECT count(*) AS n FROM CES_CARGO WHERE CodEmpresa = ? AND CodCargo GLOB '*[^0-9]*'", P_EmpCargo)("n").Value) = 0
        End Function

        ''' <summary>The company's next eSocial registration number: one above the highest in use.</summary>
        Public Function CR_fGetProxMatrESocial(ByVal pCodEmpresa As String) As Long
            Return CLng(Consulta("SELECT coalesce(max(CAST(matriculaESocial AS INTEGER)), 0) + 1 AS n FROM ESO_REG_PRELIMINAR WHERE CodEmpresa = ?", pCodEmpresa)("n").Value)
        End Function

        ''' <summary>The workers with an event in the environment (pNroVinculos); True when there is none.</summary>
        Public Function CR_f77GetNroVinculos(ByVal pCodEmpresa As String, ByVal pAmbiente As Integer, ByRef pNroVinculos As Integer) As Boolean
            pNroVinculos = CInt(Consulta("SELECT count(DISTINCT cpfTrab) AS n FROM ESO_CAD_TRABALHADOR WHERE CodEmpresa = ? AND tpAmb = ?", pCodEmpresa, pAmbiente)("n").Value)
            Return pNroVinculos = 0
        End Function

        ''' <summary>The company's eSocial parameter n, from ESO_PARAMETRO_EMPRESA; "" when absent.</summary>
        Public Function CR_f77GetParamEmpESocial(ByVal pCodEmpresa As String, ByVal pNumero As Integer) As String
            Dim rs As ADODB.Recordset = Consulta("SELECT EmpConteudoParam FROM ESO_PARAMETRO_EMPRESA WHERE EmpCodEmpresa = ? AND EmpNroSequencial = ?", pCodEmpresa, pNumero)
            Return If(rs.EOF, "", CStr(rs("EmpConteudoParam").Value))
        End Function

        ''' <summary>Whether the table has the column; "*" asks whether the table exists.</summary>
        Public Function CR_f77ExisteColunaTabela(ByVal pTabela As String, ByVal pColuna As String) As Boolean
            Dim rs As ADODB.Recordset = Consulta("SELECT count(*) AS n FROM pragma_table_info(?) WHERE ? = '*' OR name = ?", pTabela, pColuna, pColuna)
            Return CInt(rs("n").Value) > 0
        End Function

        ''' <summary>The edit mask of a kind (4 CNPJ, 6 CPF, 12 IBGE municipality) from MASCARA_EDICAO; 0 when it exists.</summary>
        Public Function CR_fGetMascEdicao(ByVal pTipo As Integer, ByVal pEscopo As String, ByRef pMascara As String, ByRef pFormato As String) As Integer
            Dim rs As ADODB.Recordset = Consulta("SELECT mscMascara, mscFormato FROM MASCARA_EDICAO WHERE mscTipo = ? AND mscEscopo = ?", pTipo, pEscopo)
            If rs.EOF Then Return 1
            pMascara = CStr(rs("mscMascara").Value)
            pFormato = CStr(rs("mscFormato").Value)
            Return 0
        End Function
    End Class

End Namespace
