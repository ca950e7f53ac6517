Option Strict Off
Option Explicit On

''' <summary>S-2420 benefit terminations (ESO_S2420_BENEF_PREVID).</summary>
Friend Class o77EsoS2420BenPrevid
    Inherits o77EsoBenPrevidEvento

    Public mtvTermino, SUCnpjOrgaoSuc, SUNovoCpf As String

    Public Sub New()
        ' The base keys these rows by generation, company, competence, person, tpBenef and
        ' nrBenef.
        MyBase.New("ESO_S2420_BENEF_PREVID")
    End Sub

End Class
