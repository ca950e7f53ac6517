' Stand-in for the maker's report runner behind oExecRptW81340 and oExecRptW82904: a stored
' procedure fills the report's cursor and a report engine prints it; neither is rebuilt.
' Executar_Formula writes the request, with its stored-procedure values and arguments, to
' Relatorio_<report>.txt in the work folder and says where it is.
Imports VBLibrary

Namespace HExecRpt

    Public Class ClsExecRpt
        Private ReadOnly mRelatorio As String
        Private ReadOnly mValores As New SortedDictionary(Of Integer, Object)

        Public Sub New(ByVal pRelatorio As String)
            mRelatorio = pRelatorio
        End Sub

        ''' <summary>The value of the stored procedure's parameter pIndice, for the next request.</summary>
        Public Sub SetStoredProcValue(ByVal pIndice As Integer, ByVal pValor As Object, ByVal pTamanho As Integer)
            mValores(pIndice) = pValor
        End Sub

        ''' <summary>Writes the request with the values set since the last one; returns 0.</summary>
        Public Function Executar_Formula(ByVal pCodigo As Integer, ByVal pOrdem As Integer, ByVal pFolha As Integer, ByVal pPensao As Object, ByVal pDtLimite As Object, ByVal pNomePrograma As String) As Integer
            Dim arquivo As String = IO.Path.Combine(CR77LibLogin.HSIS.DiretorioTemp, "Relatorio_" & mRelatorio & ".txt")
            Dim linhas As New List(Of String) From {"Relatório: " & mRelatorio}
            For Each v As KeyValuePair(Of Integer, Object) In mValores
                linhas.Add("Parâmetro " & v.Key & ": " & v.Value)
            Next
            linhas.Add("Fórmula: " & pCodigo & ", ordem " & pOrdem & ", folha " & pFolha & ", pensão " & pPensao & ", data limite " & pDtLimite & ", programa " & pNomePrograma)
            IO.File.WriteAllLines(arquivo, linhas)
            mValores.Clear()
            VB6Methods.MsgBox6("Pedido do relatório gravado em " & arquivo, MsgBoxStyle.Information, "Impressão")
            Return 0
        End Function
    End Class

End Namespace
