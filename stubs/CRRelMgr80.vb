' Stand-in for CRRelMgr80, the maker's report manager over a report engine, which is not rebuilt:
' Action writes the report's request (report file and selection formula) to a text file in the
' work folder and says where it is.
Imports VBLibrary

Namespace CRRelMgr80

    Public Class CRGerenciadorRelatorios
        Public SelectionFormula As String = ""
        Public ReportFileName As String = ""
        Public CodErro As Integer
        Public MsgErro As String = ""

        ''' <summary>The engine's log-on; the stand-in has no server.</summary>
        Public Sub LogOnServer(ByVal pFonteDados As String, ByVal pUsuario As String, ByVal pSenha As String)
        End Sub

        ''' <summary>1 prints: the request goes to Relatorio_&lt;report&gt;.txt in the work folder.</summary>
        Public Function Action(ByVal pAcao As Integer) As Boolean
            Dim arquivo As String = IO.Path.Combine(CR77LibLogin.HSIS.DiretorioTemp, "Relatorio_" & IO.Path.GetFileNameWithoutExtension(ReportFileName) & ".txt")
            IO.File.WriteAllLines(arquivo, {"Relatório: " & ReportFileName, "Seleção: " & SelectionFormula})
            VB6Methods.MsgBox6("Pedido do relatório gravado em " & arquivo, MsgBoxStyle.Information, "Impressão")
            Return True
        End Function
    End Class

End Namespace
