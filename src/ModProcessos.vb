Option Strict Off
Option Explicit On

''' <summary>The register of processes (PROCESSO) and their types (TIPO_PROCESSO).</summary>
Module ModProcessos

    ''' <summary>The code of the process type of the system, kind, sigla and sequence; 0 when there is none.</summary>
    Public Function LeituraCodProcesso(ByVal iSistema As Integer, ByVal iTipo As Integer, ByVal sSigla As String, ByVal iSequencia As Integer) As Integer
        Dim oCmd As New ADODB.Command With {.ActiveConnection = HSIS.BDConexao, .CommandText = "SELECT TpP_CodTpProcesso FROM TIPO_PROCESSO WHERE TpP_Sistema = ? AND TpP_Tipo = ? AND TpP_Sigla = ? AND TpP_Sequencia = ?"}
        For Each v As Object In New Object() {iSistema, iTipo, sSigla, iSequencia}
            oCmd.Parameters.Append(oCmd.CreateParameter("", ADODB.DataTypeEnum.adVarChar, ADODB.ParameterDirectionEnum.adParamInput, 20, v))
        Next
        Dim rs As ADODB.Recordset = oCmd.Execute()
        Return If(rs.EOF, 0, rs("TpP_CodTpProcesso").Value)
    End Function

    ''' <summary>Registers a process of the type and returns its number; sNome gets the type's report name.</summary>
    Public Function Processo_Cria(ByVal sDescricao As String, ByRef sNome As String, ByVal oParametros As Object, ByVal iCodTpProcesso As Integer) As Integer
        Dim oCmd As New ADODB.Command With {.ActiveConnection = HSIS.BDConexao, .CommandText = "SELECT TpP_NomeRel FROM TIPO_PROCESSO WHERE TpP_CodTpProcesso = ?"}
        oCmd.Parameters.Append(oCmd.CreateParameter("", ADODB.DataTypeEnum.adSmallInt, ADODB.ParameterDirectionEnum.adParamInput, 0, iCodTpProcesso))
        Dim rs As ADODB.Recordset = oCmd.Execute()
        sNome = If(rs.EOF, "", rs("TpP_NomeRel").Value & "")
        oCmd.CommandText = "INSERT INTO PROCESSO (TpP_CodTpProcesso, Proc_Descricao) VALUES (?, ?)"
        oCmd.Parameters.Append(oCmd.CreateParameter("", ADODB.DataTypeEnum.adVarChar, ADODB.ParameterDirectionEnum.adParamInput, 100, sDescricao))
        oCmd.Execute()
        Return HSIS.BDConexao.Execute("SELECT last_insert_rowid() AS n")("n").Value
    End Function

End Module
