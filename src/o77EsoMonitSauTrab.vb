Option Strict Off
Option Explicit On

''' <summary>The occupational health exams (ASO) imported from S-2220 files (ESO_MONIT_SAU_TRAB), one per worker, date and kind.</summary>
Friend Class o77EsoMonitSauTrab
    Inherits o77EsoSSTEvento

    Public dtASO As Object
    Public tpASO, resultadoASO, nomeMedico, nrCRM, ufCRM, cpfResponsavelMonit, nomeResponsavelMonit, nrCRMRespMonit, ufCRMRespMonit As String

    Public Sub New()
        MyBase.New("ESO_MONIT_SAU_TRAB", "CodEmpresa", "NroFilial", "chvIdentificacao", "dtASO", "tpASO")
    End Sub

End Class
