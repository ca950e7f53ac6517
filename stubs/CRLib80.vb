' Stand-in for CRLib80, the maker's utility library (oLib): check digits and value formats.
Imports VBLibrary

Namespace CRLib80

    Public Enum crEnumValCompetencia
        crEnumValCompetenciaValida = 0
        crEnumValComptOK = 0
        crValCompOK = 0
        crvalidacompetencia_CompAbaixo = 1
        crValCompInvalida = 2
    End Enum

    Public Class CRBiblioteca
        ''' <summary>The text typed in a masked box, without literals and prompts.</summary>
        Public Shared Function GetTextBoxValue(ByVal pCaixa As VB6MaskEdBox) As String
            Return CR77Lib.oModObj.GetTextBoxValue(pCaixa)
        End Function

        ''' <summary>0 when pCompetencia is a month as yyyymm (from 1900 on).</summary>
        Public Function CR_fValidaCompetencia(ByVal pCompetencia As String) As crEnumValCompetencia
            If pCompetencia Like "######" AndAlso Val(Mid(pCompetencia, 5, 2)) >= 1 AndAlso Val(Mid(pCompetencia, 5, 2)) <= 12 AndAlso Val(Strings.Left(pCompetencia, 4)) >= 1900 Then Return crEnumValCompetencia.crValCompOK
            Return crEnumValCompetencia.crValCompInvalida
        End Function

        Public Function CR_fUltimoDiaMes(ByVal pMes As Short, ByVal pAno As Short) As Short
            Return CShort(Date.DaysInMonth(pAno, pMes))
        End Function

        ''' <summary>A date (or dd/mm/yyyy text) as a SQLite date literal.</summary>
        Public Function CR_FormatData(ByVal pData As Object, Optional ByVal pBDClasse As Short = 2) As String
            Return CR_FormatDataEdit(pData, pBDClasse, "")
        End Function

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
        ''' <summary>The value on the right of a field pTamanho long, filled on the left with pPreenche (a space when "").</summary>
        Public Function CR_fAjustaDireita(ByVal pValor As Object, ByVal pTamanho As Integer, ByVal pPreenche As String) As String
            Return CStr(pValor).PadLeft(pTamanho, If(pPreenche = "", " "c, pPreenche(0)))
        End Function

        ''' <summary>A typed amount ("1.234,50") as SQL writes a number ("1234.50").</summary>
        Public Function CR_DesformatVlr(ByVal pValor As String) As String
            Return CDec(pValor).ToString(Globalization.CultureInfo.InvariantCulture)
        End Function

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
