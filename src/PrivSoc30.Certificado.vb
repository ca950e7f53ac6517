Option Strict Off
Option Explicit On

' The module globals and helpers that Rotina_Certificado_SS (PrivSoc30.vb) uses.
Partial Module PrivSoc30

    ''' <summary>The personnel database's sigla; here there is one database.</summary>
    Public sSiglaSPessoal As String = "SPessoal"
    ''' <summary>The reports' sigla, under which the process types are kept (TIPO_PROCESSO).</summary>
    Public sSiglaRelatorio As String = "SRelatorio"
    ''' <summary>The code of the work table WRK_NumProg_&lt;code&gt; (setting CgrCodigo).</summary>
    Public stCgrCodigo As String
    Public sSQL As String
    Public iRet As Integer
    Public sNumProg As String
    Public CodTpProcesso As Integer
    Public sAno As String
    Public sMes As String
    Public stMsgErro As String
    Public sDt_Limite As String
    Public stFormFile As String
    Public gDescFormula As String
    Public oSrvFile As Object
    Public oExecRptW81340 As New HExecRpt.ClsExecRpt("W81340")
    Public oExecRptW82904 As New HExecRpt.ClsExecRpt("W82904")

    ''' <summary>Runs sSQL on the database of the sigla.</summary>
    Public Sub ExecutarSQL(ByVal sSigla As String, ByVal sSQL As String)
        HSIS.BDConexao.Execute(sSQL)
    End Sub

    ''' <summary>Reads the sub-establishment of the kind iTipo of the establishment from CAD_SubEst; False when there is none.</summary>
    Public Function Verifica_Existencia_SubEst(ByVal iEst_CodEst As Integer, ByRef sRazaoSocial As String, ByRef sCNPJ As String, ByRef sUF As String, ByVal iTipo As Integer, ByRef sPensaoAliment As String) As Boolean
        Dim rs As ADODB.Recordset = oTabelaBD.Comando(HSIS.BDConexao, "SELECT * FROM CAD_SubEst WHERE Est_CodEst = ? AND SubEst_Tipo = ?", iEst_CodEst, iTipo).Execute()
        If rs.EOF Then Return False
        sRazaoSocial = rs("SubEst_RazaoSocial").Value & ""
        sCNPJ = rs("SubEst_CNPJ").Value & ""
        sUF = rs("SubEst_UF").Value & ""
        sPensaoAliment = rs("SubEst_PensaoAliment").Value & ""
        Return True
    End Function

    ''' <summary>The payroll's cutoff date for hires after it (CAD_Folha), as yyyy-mm-dd; "" when it has none.</summary>
    Public Sub Considera_Admitido_Posterior(ByVal iFolCodFol As Integer, ByRef sDt_Limite As String)
        Dim rs As ADODB.Recordset = oTabelaBD.Comando(HSIS.BDConexao, "SELECT Fol_DtLimite FROM CAD_Folha WHERE Fol_CodFol = ?", iFolCodFol).Execute()
        sDt_Limite = If(rs.EOF, "", Format6(rs("Fol_DtLimite").Value, "yyyy-mm-dd"))
    End Sub

End Module
