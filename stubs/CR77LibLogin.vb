' Stand-in for CR77LibLogin, the maker's sign-in service. It signs nobody in: the program's start
' fills HSIS (the session) from its settings, and the configured user holds the privileges.
Namespace CR77LibLogin

    ''' <summary>The session: open database, its dialect class, company, user and work folder.</summary>
    Public Class Sessao
        Public Property BDConexao As ADODB.Connection
        Public Property BDClasse As Short
        Public CodEmpresa As String = ""
        Public NomeEmpresa As String = ""
        Public Usuario As String = ""
        Public NroEstacao As Integer
        Public VERSAO As String = "3.0"
        Public MostraTituloTBar As Boolean = True
        Public DiretorioTemp As String = IO.Path.GetTempPath()
    End Class

    ''' <summary>The database classes HSIS.BDClasse tells apart.</summary>
    Public Enum ClasseADO
        prvAccess = 0
    End Enum

    Public Module modLogin
        Public HSIS As New Sessao

        ''' <summary>The session under the name some screens use; the same object as HSIS.</summary>
        Public ReadOnly Property ZENTATRA As Sessao
            Get
                Return HSIS
            End Get
        End Property
    End Module

End Namespace
