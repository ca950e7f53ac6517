Option Strict Off
Option Explicit On

''' <summary>
''' The leaves imported from S-2230 files (ESO_AF_TEMPORARIO): TpOcrAfast 1 start, 2 start by
''' rectification, 3 end (return, codMotAfastamento "RT"), one per worker, date and kind.
''' </summary>
Friend Class o77EsoAfTemporario23
    Inherits o77EsoSSTEvento

    Public dtAfastamento, DtOcorrencia, PerAqsDtInicio, PerAqsDtFim, dtRetorno As Object
    Public codMotAfastamento, CodMotivo, infoMesmoMtv, observacaoAf1, observacaoAf2, observacaoAf3, observacaoAf4 As String
    Public cnpjCessionario, cnpjSindicato, MEcnpjMandElet, MEindRemunCargo, RetifNrProc As String
    Public TpOcrAfast, tpAcidenteTransito, infoOnus, infoOnusRemuneracao, RetifOrigRetif, RetifTpProc As Short

    Public Sub New()
        MyBase.New("ESO_AF_TEMPORARIO", "CodEmpresa", "NroFilial", "chvIdentificacao", "DtOcorrencia", "TpOcrAfast")
    End Sub

End Class
