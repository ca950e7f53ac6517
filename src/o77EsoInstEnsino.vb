Option Strict Off
Option Explicit On

''' <summary>A teaching institution of internships (ESO_INST_ENSINO), read by CodInstEnsino.</summary>
Friend Class o77EsoInstEnsino
    Inherits oTabelaBD

    Public CodInstEnsino, CNPJInstEnsino, NomeInstEnsino, DescLogradouroInst, NrLogradouroInst, BairroInst, CEPInst, CodMunicipioInst, UFInst As String

    Public Sub New()
        MyBase.New("ESO_INST_ENSINO")
    End Sub

    Public Sub MontaSet()
        ' Loads the first matching row. When nothing matches, Retorno is 1 and every field except
        ' CodInstEnsino is emptied.
        sMontaSet("SELECT * FROM ESO_INST_ENSINO WHERE CodInstEnsino = ?", CodInstEnsino)
    End Sub

End Class
