Option Strict Off
Option Explicit On

''' <summary>
''' The S-3000 exclusions (ESO_EXCL_EVENTOS): one row per excluded event of a generation, with the
''' excluded event's name and receipt. Each public field is a column.
''' </summary>
Friend Class o77EsoExclEventos
    Inherits oTabelaBD

    Public DataGeracao As Object
    Public HoraGeracao, CodEmpresa, IndExportacao, Exportado, Evento, versao, verProc, nrInscricao, nrReciboEvento As String
    Public cpfTrab, nisTrab, perApuracao, idEvento, nrReciboRetorno As String
    Public NroFilial, tpAmb, procEmi, tpInscricao, indApuracao As Short

    Public Sub New()
        MyBase.New("ESO_EXCL_EVENTOS", "DataGeracao", "HoraGeracao", "CodEmpresa", "NroFilial", "Evento", "nrReciboEvento")
    End Sub

End Class
