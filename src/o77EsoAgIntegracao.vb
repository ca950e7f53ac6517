Option Strict Off
Option Explicit On

''' <summary>An integration agent of internships (ESO_AG_INTEGRACAO), read by CodAgenteIntegr.</summary>
Friend Class o77EsoAgIntegracao
    Inherits oTabelaBD

    Public CodAgenteIntegr, CNPJAgenteIntegr As String

    Public Sub New()
        MyBase.New("ESO_AG_INTEGRACAO")
    End Sub

    Public Sub MontaSet()
        sMontaSet("SELECT * FROM ESO_AG_INTEGRACAO WHERE CodAgenteIntegr = ?", CodAgenteIntegr)
    End Sub

End Class
