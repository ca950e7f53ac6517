' Stand-in for CR77Lib, the maker's shared library of the eSocial programs: the global objects the
' start creates (oErr, oLib, oModObj, oSQL, oAudit), the selector settings MATRIC and the privilege
' check. The lookups read this program's database for real.
Imports CR77LibLogin
Imports VBLibrary

Namespace CR77Lib

    ''' <summary>The person selector's settings, read by CRLibMatric.CR_fStartMATRIC.</summary>
    Public Class ConfigMatric
        Public Cadastro As Short
        Public Pessoa As Short
        Public Situacao As Short
        Public PermiteSelecao As Boolean
    End Class

    Public Module modCR77
        Public oErr As CRErro80.CRErros
        Public oLib As CRLib80.CRBiblioteca
        Public oModObj As ModObj
        Public oSQL As CRSql80.CRSql
        Public oAudit As Auditoria
        Public oFAD As OpcoesModulo
        Public MATRIC As New ConfigMatric

        ''' <summary>The signed-in user holds every privilege.</summary>
        Public Function CR_f76ChecaUsrPriv(ByVal pChave As String, ByVal pPrivilegio As CRSegMgr80.crEnumPrivilegios, ByVal pExibe As Integer) As Boolean
            Return HSIS.Usuario <> ""
        End Function

        ''' <summary>There is no help file here; the screens keep their own HelpContextID.</summary>
        Public Sub setaHelpContextID(ByVal pForm As Form)
        End Sub

        ''' <summary>Runs one statement with ? parameters on the session's database.</summary>
        Friend Function Consulta(ByVal pSql As String, ByVal ParamArray pValores As Object()) As ADODB.Recordset
            Dim cmd As New ADODB.Command With {.ActiveConnection = HSIS.BDConexao, .CommandText = pSql}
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
    Public Class ModObj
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

        ''' <summary>Marks the event as having changed data since it was last generated.</summary>
        Public Sub CR_f77CtrGerEventoAlt(ByVal pEvento As String)
            Consulta("INSERT OR REPLACE INTO ESO_CTR_GER_EVENTO (CodEmpresa, Evento, Alterado) VALUES (?, ?, 1)", HSIS.CodEmpresa, pEvento)
        End Sub

        ''' <summary>Fills a combo with the company's branches (ItemData = branch); mode 3 starts with "TODAS".</summary>
        Public Sub CR_sCarregaFiliais(ByVal pCombo As VB6ComboBox, ByVal pModo As Integer)
            pCombo.Clear()
            If pModo = 3 Then pCombo.AddItem("TODAS")
            Dim rs As ADODB.Recordset = Consulta("SELECT filNroFilial, filNomeFilial FROM FILIAL WHERE filCodEmpresa = ? AND (filHabilitado = 0 OR filHabilitado IS NULL) ORDER BY filNroFilial", HSIS.CodEmpresa)
            Do While Not rs.EOF
                pCombo.AddItem(Format(CInt(rs("filNroFilial").Value), "0000") & " - " & CStr(rs("filNomeFilial").Value))
                pCombo.ItemData(pCombo.NewIndex) = CInt(rs("filNroFilial").Value)
                rs.MoveNext()
            Loop
        End Sub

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

        ''' <summary>The edit mask of a kind (4 CNPJ, 6 CPF, 12 IBGE municipality); 0 when it exists.</summary>
        Public Function CR_fGetMascEdicao(ByVal pTipo As Integer, ByVal pEscopo As String, ByRef pMascara As String, ByRef pFormato As String) As Integer
            Select Case pTipo
                Case 4 : pMascara = "00\.000\.000\/0000\-00" : pFormato = "00\.000\.000\/0000\-00"
                Case 6 : pMascara = "000\.000\.000\-00" : pFormato = "000\.000\.000\-00"
                Case 12 : pMascara = "0000000" : pFormato = "0000000"
                Case Else : Return 1
            End Select
            Return 0
        End Function
    End Class

End Namespace
