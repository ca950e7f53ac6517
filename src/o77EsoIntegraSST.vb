Option Strict Off
Option Explicit On

''' <summary>
''' The SST event files imported (ESO_INTEGRA_SST): one row per file, by the company and the
''' event's own id (idEventoTerc), so a file imported again is a duplicate.
''' </summary>
Friend Class o77EsoIntegraSST
    Inherits oTabelaBD

    Public DataGeracao As Object
    Public HoraGeracao, CodEmpresa, Evento, idEvento, tpAmb, procEmi, verProc, idEventoTerc, cpfTrab, matricula, nroRecibo As String
    Public NroFilial As Short
    Public CodPessoa As Integer

    Public Sub New()
        MyBase.New("ESO_INTEGRA_SST", "CodEmpresa", "idEventoTerc")
    End Sub

End Class

''' <summary>The log lines of an import run (ESO_INTEGRA_SST_LOG), in order (indexSeq).</summary>
Friend Class o77EsoIntegraSSTLog
    Inherits oTabelaBD

    Public DataGeracao As Object
    Public HoraGeracao, CodEmpresa, textoLog As String
    Public NroFilial As Short
    Public indexSeq As Integer

    Public Sub New()
        MyBase.New("ESO_INTEGRA_SST_LOG", "DataGeracao", "HoraGeracao", "CodEmpresa", "NroFilial", "indexSeq")
    End Sub

End Class
