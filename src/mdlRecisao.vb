Option Strict Off
Option Explicit On

''' <summary>The payroll's rescission documents.</summary>
Module mdlRecisao

    ''' <summary>The emission type of a complementary rescission.</summary>
    Public Const nRC_RecisaoComplementar As Integer = 2

    ''' <summary>Reads the payroll's rescission document of the type (DOC_RESCISORIO): pension sent, dismissal date (yyyy-mm-dd) and reason; False when there is none.</summary>
    Public Function Verifica_Existencia_Documento_Rescisorio(ByVal iFolCodFol As Integer, ByVal iTipoDoc As Integer, ByRef sPensaoEnv As String, ByRef sDtDemissao As String, ByRef sMotivo As String) As Boolean
        Dim rs As ADODB.Recordset = oTabelaBD.Comando(HSIS.BDConexao, "SELECT * FROM DOC_RESCISORIO WHERE Fol_CodFol = ? AND Doc_Tipo = ?", iFolCodFol, iTipoDoc).Execute()
        If rs.EOF Then Return False
        sPensaoEnv = rs("Doc_PensaoEnv").Value & ""
        sDtDemissao = Format6(rs("Doc_DtDemissao").Value, "yyyy-mm-dd")
        sMotivo = rs("Doc_Motivo").Value & ""
        Return True
    End Function

End Module
