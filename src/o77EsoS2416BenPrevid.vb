Option Strict Off
Option Explicit On

''' <summary>S-2416 benefit changes (ESO_S2416_BENEF_PREVID).</summary>
Friend Class o77EsoS2416BenPrevid
    Inherits o77EsoBenPrevidEvento

    Public dscSit, indDecJud, indHomologTC, indSuspensao, nrAtoLegal, mtvSuspensao, dscSuspensao As String
    Public tpPlanRP, tpPenMorte As Short

    Public Sub New()
        ' The base builds its MontaSet, Exclui, ExcluiVinc and VerifExistenciaRecAnterior queries
        ' on this table name.
        MyBase.New("ESO_S2416_BENEF_PREVID")
    End Sub

End Class
