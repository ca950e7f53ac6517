Option Strict Off
Option Explicit On

''' <summary>A person's dependants (DEPENDENTE), in their order.</summary>
Friend Class o76Dependente
    Inherits oTabelaBD

    ''' <summary>
    ''' These public fields are named after DEPENDENTE columns, and CodPessoa must be set before
    ''' MontaSet because it is the only filter the query uses.
    ''' </summary>
    Public ESTpDepESocial, NomeDepend, CPFNumeroDigito, SexoDepend As String
    Public DataNascDep As Object
    Public CodPessoa As Integer
    Public NroDepend, IdadeLimiteIRRF, IdadeLimiteSF, ESIncapFisicaMental As Short
    Public ValidoIRRF, ValidoSalFam As Boolean

    Public Sub New()
        ' The base class receives only the table name, unlike the eSocial tables, which also pass
        ' their key columns.
        MyBase.New("DEPENDENTE")
    End Sub

    '------------------------------------------------------------------------------------
    'MontaSet: dependentes da pessoa
    '------------------------------------------------------------------------------------
    Public Sub MontaSet()
        ' Only the rows of CodPessoa are read, ordered by NroDepend, so dependants come in their
        ' number order.
        sMontaSet("SELECT * FROM DEPENDENTE WHERE CodPessoa = ? ORDER BY NroDepend", CodPessoa)
    End Sub

End Class
