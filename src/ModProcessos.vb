Option Strict Off
Option Explicit On

''' <summary>The register of processes (PROCESSO) and their types (TIPO_PROCESSO).</summary>
Module ModProcessos

    ''' <summary>The code of the process type of the system, kind, sigla and sequence; 0 when there is none.</summary>
    Public Function LeituraCodProcesso(ByVal iSistema As Integer, ByVal iTipo As Integer, ByVal sSigla As String, ByVal iSequencia As Integer) As Integer
        Dim rs As ADODB.Recordset = oTabelaBD.Comando(HSIS.BDConexao, "SELECT TpP_CodTpProcesso FROM TIPO_PROCESSO WHERE TpP_Sistema = ? AND TpP_Tipo = ? AND TpP_Sigla = ? AND TpP_Sequencia = ?", iSistema, iTipo, sSigla, iSequencia).Execute()
        Return If(rs.EOF, 0, rs("TpP_CodTpProcesso").Value)
    End Function

    ''' <summary>Registers a process of the type and returns its number; sNome gets the type's report name.</summary>
    Public Function Processo_Cria(ByVal sDescricao As String, ByRef sNome As String, ByVal oParametros As Object, ByVal iCodTpProcesso As Integer) As Integer
        Dim rs As ADODB.Recordset = oTabelaBD.Comando(HSIS.BDConexao, "SELECT TpP_NomeRel FROM TIPO_PROCESSO WHERE TpP_CodTpProcesso = ?", iCodTpProcesso).Execute()
        sNome = If(rs.EOF, "", rs("TpP_NomeRel").Value & "")
        oTabelaBD.Comando(HSIS.BDConexao, "INSERT INTO PROCESSO (TpP_CodTpProcesso, Proc_Descricao) VALUES (?, ?)", iCodTpProcesso, sDescricao).Execute()
        Return HSIS.BDConexao.Execute("SELECT last_insert_rowid() AS n")("n").Value
    End Function

End Module
