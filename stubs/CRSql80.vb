' Stand-in for CRSql80, the maker's SQL dialect translator: CR_Traduz turns the code's markers into
' SQLite SQL. %n a number, $[text] a quoted text ($[@@] the empty text, $text one word), @date a date, #n a
' decimal number; quoted literals and ? placeholders pass unchanged.
Imports System.Text
Imports System.Text.RegularExpressions

Namespace CRSql80

    Public Class CRSql
        Public CR_SQLGerado As String = ""
        Public CR_MsgErro As String = ""

        Private Shared ReadOnly DataMarcada As New Regex("^@\s*(\d{1,2})/(\d{1,2})/(\d{4})(\s+(\d{1,2}):(\d{2})(:(\d{2}))?)?|^@\s*(\d{4})-(\d{2})-(\d{2})( (\d{2}):(\d{2})(:(\d{2}))?)?")
        Private Shared ReadOnly Numero As New Regex("^[%#]\s*(-?\d+([.,]\d+)?)?")

        ''' <summary>Translates pSql into CR_SQLGerado; False, with CR_MsgErro, when a marker is malformed.</summary>
        Public Function CR_Traduz(ByVal pSql As String, Optional ByVal pSemTraducao As Boolean = False) As Boolean
            CR_MsgErro = ""
            If pSemTraducao Then
                CR_SQLGerado = pSql
                Return True
            End If
            Dim sb As New StringBuilder
            Dim i As Integer = 0
            While i < pSql.Length
                Dim c As Char = pSql(i)
                Dim resto As String = pSql.Substring(i)
                If c = "'"c Then
                    Dim fim As Integer = pSql.IndexOf("'"c, i + 1)
                    If fim < 0 Then fim = pSql.Length - 1
                    sb.Append(pSql, i, fim - i + 1)
                    i = fim + 1
                ElseIf resto.StartsWith("$[") Then
                    ' The text is everything up to the last "]" before the next marker, so a "]" typed in it stays text.
                    Dim proximo As Integer = pSql.IndexOf("$[", i + 2)
                    If proximo < 0 Then proximo = pSql.Length
                    Dim fim As Integer = If(proximo > i + 2, pSql.LastIndexOf("]"c, proximo - 1, proximo - i - 2), -1)
                    If fim < 0 Then Return Falha(pSql, "Texto sem ]")
                    Dim texto As String = pSql.Substring(i + 2, fim - i - 2)
                    If texto = "@@" Then texto = ""
                    sb.Append("'").Append(texto.Replace("'", "''")).Append("'")
                    i = fim + 1
                ElseIf c = "$"c Then
                    ' $text without brackets: a text up to the next space.
                    Dim fim As Integer = pSql.IndexOf(" "c, i)
                    If fim < 0 Then fim = pSql.Length
                    sb.Append("'").Append(pSql.Substring(i + 1, fim - i - 1).Replace("'", "''")).Append("'")
                    i = fim
                ElseIf c = "@"c Then
                    Dim m As Match = DataMarcada.Match(resto)
                    If Not m.Success Then Return Falha(pSql, "Data inválida")
                    Dim d As Date
                    If m.Groups(1).Success Then
                        d = New Date(CInt(m.Groups(3).Value), CInt(m.Groups(2).Value), CInt(m.Groups(1).Value))
                        If m.Groups(4).Success Then d = d.Add(New TimeSpan(CInt(m.Groups(5).Value), CInt(m.Groups(6).Value), If(m.Groups(8).Success, CInt(m.Groups(8).Value), 0)))
                    Else
                        d = New Date(CInt(m.Groups(9).Value), CInt(m.Groups(10).Value), CInt(m.Groups(11).Value))
                        If m.Groups(12).Success Then d = d.Add(New TimeSpan(CInt(m.Groups(13).Value), CInt(m.Groups(14).Value), If(m.Groups(16).Success, CInt(m.Groups(16).Value), 0)))
                    End If
                    sb.Append(DataSql(d))
                    i += m.Length
                ElseIf c = "%"c OrElse c = "#"c Then
                    Dim m As Match = Numero.Match(resto)
                    If m.Groups(1).Success Then
                        sb.Append(m.Groups(1).Value.Replace(","c, "."c))
                    Else
                        sb.Append("NULL")
                    End If
                    i += m.Length
                Else
                    sb.Append(c)
                    i += 1
                End If
            End While
            CR_SQLGerado = sb.ToString()
            Return True
        End Function

        ''' <summary>A SQLite date literal: 'yyyy-MM-dd', with the time when it has one.</summary>
        Public Shared Function DataSql(ByVal d As Date) As String
            Return "'" & d.ToString(If(d.TimeOfDay = TimeSpan.Zero, "yyyy-MM-dd", "yyyy-MM-dd HH:mm:ss"), Globalization.CultureInfo.InvariantCulture) & "'"
        End Function

        Private Function Falha(ByVal pSql As String, ByVal pMsg As String) As Boolean
            CR_MsgErro = pMsg
            CR_SQLGerado = pSql
            Return False
        End Function
    End Class

End Namespace
