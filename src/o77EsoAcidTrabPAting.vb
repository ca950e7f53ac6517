Option Strict Off
Option Explicit On

''' <summary>The body parts hit in an imported work accident (ESO_ACID_TRAB_PATING).</summary>
Friend Class o77EsoAcidTrabPAting
    Inherits o77EsoSSTRegistro

    Public DtOcorrencia As Object
    Public codParteAtingida, nomeParteAtingida, lateralidade As String

    Public Sub New()
        MyBase.New("ESO_ACID_TRAB_PATING", "CodEmpresa", "NroFilial", "chvIdentificacao", "DtOcorrencia", "codParteAtingida")
    End Sub

End Class
