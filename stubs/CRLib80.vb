' Stand-in for CRLib80, the maker's utility library (oLib): check digits and value formats.
Namespace CRLib80

    Public Class CRBiblioteca
        ''' <summary>A date as a SQLite date literal; NULL when it is not a date.</summary>
        Public Function CR_FormatDataEdit(ByVal pData As Object, ByVal pTipoBanco As Short, ByVal pFormato As String) As String
            If Not IsDate(pData) Then Return "NULL"
            Return CRSql80.CRSql.DataSql(CDate(pData))
        End Function

        ''' <summary>Text made safe inside a SQL literal: quotes doubled.</summary>
        Public Function CR_fCheckTexto(ByVal pTexto As String) As String
            Return Replace(pTexto, "'", "''")
        End Function

        ''' <summary>A stored amount as a Double.</summary>
        Public Function CR_fFormataValor(ByVal pValor As Object) As Double
            Return CDbl(pValor)
        End Function

        ''' <summary>True when the 11 digits of a CPF carry valid check digits.</summary>
        Public Function CR_fCalcDgCPF(ByVal pCPF As String) As Boolean
            Dim d As String = New String(pCPF.Where(AddressOf Char.IsDigit).ToArray())
            If d.Length <> 11 Then Return False
            For n As Integer = 9 To 10
                Dim soma As Integer = 0
                For i As Integer = 0 To n - 1
                    soma += (AscW(d(i)) - 48) * (n + 1 - i)
                Next
                Dim dv As Integer = (soma * 10) Mod 11 Mod 10
                If dv <> AscW(d(n)) - 48 Then Return False
            Next
            Return True
        End Function
    End Class

End Namespace
