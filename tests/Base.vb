Imports System.IO

''' <summary>Each test starts from a fresh database file made from src/PrvSoc30.sql.</summary>
Public MustInherit Class TesteBase
    Implements IDisposable

    Protected ReadOnly Banco As String = Path.Combine(Path.GetTempPath(), "prvsoc30-" & Guid.NewGuid().ToString("N") & ".db")

    Protected Sub New()
        VBLibrary.VB6Methods.Responder = Nothing
        PrivSoc30.Inicia(Banco, "1", "ADMIN")
    End Sub

    ''' <summary>Runs SQL on the test's database, for its own rows.</summary>
    Protected Function Sql(ByVal texto As String) As ADODB.Recordset
        Return CR77LibLogin.HSIS.BDConexao.Execute(texto)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        CR77LibLogin.HSIS.BDConexao.Close()
        File.Delete(Banco)
    End Sub
End Class
