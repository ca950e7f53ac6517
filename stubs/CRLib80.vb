' Stand-in for CRLib80, the maker's utility library (oLib): check digits and value formats.
Namespace CRLib80

    Public Class CRBiblioteca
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
