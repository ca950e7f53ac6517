Option Strict Off
Option Explicit On

''' <summary>The causing agents of an imported work accident (ESO_ACID_TRAB_AGCAUS).</summary>
Friend Class o77EsoAcidTrabAgCaus
    Inherits o77EsoSSTRegistro

    Public DtOcorrencia As Object
    Public codAgenteCausador, nomeAgenteCausador As String

    Public Sub New()
        MyBase.New("ESO_ACID_TRAB_AGCAUS", "CodEmpresa", "NroFilial", "chvIdentificacao", "DtOcorrencia", "codAgenteCausador")
    End Sub

End Class
