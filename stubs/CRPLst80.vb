' Stand-in for CRPLst80, the maker's pick list: Ativa lists the rows of a code table (by its name)
' or of the query the screen gives, lets the user choose one and raises Change.
Imports CR77LibLogin
Imports VBLibrary

Namespace CRPLst80

    Public Enum crEnumTipoPickList
        prcTabelas = 0
        CrPickStatico = 0
        crTipoPLCod = 1
        crTipoPLDesc = 2
        CrPickDinamico = 2
    End Enum

    Public Class PL
        Inherits VB6UserControl

        Public Event Change(ByVal Indice As Short, ByVal Status As Boolean)
        Public Event TrapError(ByVal Tipo As Short, ByVal CodErro As Integer, ByVal Descricao As String, ByVal OndeOcorreu As String)

        ''' <summary>
        ''' Chooses the row in place of the user (-1 gives up). A test may set it; the program never does.
        ''' </summary>
        Public Shared Escolha As Func(Of List(Of String()), Integer)

        Public DBClasse As Short
        Public DBConexao As ADODB.Connection
        Public Indice As Short
        Public Tipo As crEnumTipoPickList
        Public Titulo As String = ""
        Public Sql As String = ""
        Public TituloCol1 As String = "Código"
        Public TituloCol2 As String = "Descrição"
        Public TituloCol3 As String = ""
        Public Campo1 As String = ""
        Public Campo2 As String = ""
        Public Campo3 As String = ""
        Public SqlOrdCod As String = ""
        Public SqlOrdAlfa As String = ""
        Public Retorno1 As String = ""
        Public Retorno2 As String = ""
        Public Retorno3 As String = ""

        ''' <summary>
        ''' Shows the list: the code table named by Sql, or for crTipoPLDesc the columns Campo1 to
        ''' Campo3 of the query "Sql SqlOrdCod" (by code, else SqlOrdAlfa). The chosen row's columns go to Retorno1 to Retorno3.
        ''' </summary>
        Public Sub Ativa()
            Dim linhas As New List(Of String())
            Try
                Dim rs As ADODB.Recordset
                If Tipo = crEnumTipoPickList.crTipoPLDesc Then
                    rs = DBConexao.Execute("SELECT " & Campo1 & ", " & Campo2 & If(Campo3 = "", "", ", " & Campo3) & " FROM " & Sql & " " & If(SqlOrdCod <> "", SqlOrdCod, SqlOrdAlfa))
                Else
                    rs = CR77Lib.Consulta(DBConexao, "SELECT carCodigo, carDescricao FROM CAD_CARACTERISTICA WHERE carTabela = ? ORDER BY carCodigo", Sql)
                End If
                Do While Not rs.EOF
                    Dim linha(rs.Fields.Count - 1) As String
                    For c As Integer = 0 To rs.Fields.Count - 1
                        linha(c) = If(IsDBNull(rs(c).Value), "", CStr(rs(c).Value))
                    Next
                    linhas.Add(linha)
                    rs.MoveNext()
                Loop
            Catch ex As Exception
                RaiseEvent TrapError(0, Err.Number, ex.Message, "Ativa")
                Exit Sub
            End Try
            Dim escolhida As Integer = If(Escolha IsNot Nothing, Escolha(linhas), MostraLista(linhas))
            If escolhida < 0 Then
                RaiseEvent Change(Indice, False)
            Else
                Retorno1 = linhas(escolhida)(0)
                Retorno2 = linhas(escolhida)(1)
                Retorno3 = If(linhas(escolhida).Length > 2, linhas(escolhida)(2), "")
                RaiseEvent Change(Indice, True)
            End If
        End Sub

        Private Function MostraLista(ByVal pLinhas As List(Of String())) As Integer
            Using f As New Form With {.Text = Titulo, .Size = New Size(500, 400), .StartPosition = FormStartPosition.CenterScreen}
                Dim lista As New ListView With {.View = View.Details, .FullRowSelect = True, .Dock = DockStyle.Fill, .MultiSelect = False}
                lista.Columns.Add(TituloCol1, 100)
                lista.Columns.Add(TituloCol2, 260)
                If TituloCol3 <> "" Then lista.Columns.Add(TituloCol3, 100)
                For Each l As String() In pLinhas
                    lista.Items.Add(New ListViewItem(l))
                Next
                Dim ok As New Button With {.Text = "OK", .Dock = DockStyle.Bottom, .DialogResult = DialogResult.OK}
                AddHandler lista.DoubleClick, Sub() f.DialogResult = DialogResult.OK
                f.Controls.Add(lista)
                f.Controls.Add(ok)
                f.AcceptButton = ok
                If f.ShowDialog() = DialogResult.OK AndAlso lista.SelectedIndices.Count > 0 Then Return lista.SelectedIndices(0)
                Return -1
            End Using
        End Function
    End Class

End Namespace
