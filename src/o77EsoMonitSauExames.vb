Option Strict Off
Option Explicit On

''' <summary>The exams of an imported health exam (ESO_MONIT_SAU_EXAMES), by their order in the file.</summary>
Friend Class o77EsoMonitSauExames
    Inherits o77EsoSSTRegistro

    Public dtASO, dtExame As Object
    Public tpASO, codExame, descExame, procRealizado, ObsProc, ObsProc1, ObsProc2, ObsProc3, ordemExame, indResultado As String

    Public Sub New()
        MyBase.New("ESO_MONIT_SAU_EXAMES", "CodEmpresa", "NroFilial", "chvIdentificacao", "dtASO", "tpASO", "codExame")
    End Sub

End Class
