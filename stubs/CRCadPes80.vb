' Stand-in for CRCadPes80, the maker's person register over the personnel tables: the program
' creates one CRCadastroDePessoal at its start and connects it to the database; the screens that
' read a person add the members they call.
Namespace CRCadPes80

    Public Class CRCadastroDePessoal
        Public CR_BDConexao As ADODB.Connection
        Public CR_BDClasse As Short
    End Class

End Namespace
