Option Strict Off
Option Explicit On

''' <summary>The work-environment conditions imported from S-2240 files (ESO_CN_AM_TR), one per worker and start date.</summary>
Friend Class o77EsoCnAmTr
    Inherits o77EsoSSTEvento

    Public dtIniCondicao As Object
    Public CodAmbiente As String

    Public Sub New()
        MyBase.New("ESO_CN_AM_TR", "CodEmpresa", "NroFilial", "chvIdentificacao", "dtIniCondicao")
    End Sub

End Class
