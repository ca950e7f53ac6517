Option Strict Off
Option Explicit On

Imports System.Reflection

''' <summary>
''' What the table classes share: the connection (BDConexao/BDClasse, or BD/TipoBanco), reading
''' rows into the fields (LeProximo), BuscaChave on the full key and Salva of every column. Each
''' public field of the derived class is the column of the same name; date fields are Object (a
''' Date, a dd/mm/yyyy text, or "" for none). Retorno: 0 done or a row loaded, 1 not found or no
''' more rows, 2 error.
''' </summary>
Friend MustInherit Class oTabelaBD

    Protected mCnx As ADODB.Connection
    Protected mTipoBanco As Short = -1
    Protected mRetorno As Short
    Protected mDset As ADODB.Recordset
    Protected mTotalSet As Boolean
    Private mBuscaChave As Boolean
    Private mChaveExiste As Boolean
    Private ReadOnly mTabela As String
    Private ReadOnly mChave() As String

    Protected Sub New(ByVal pTabela As String, ByVal ParamArray pChave() As String)
        mTabela = pTabela
        mChave = pChave
    End Sub

    Public WriteOnly Property BDConexao() As ADODB.Connection
        Set(ByVal Value As ADODB.Connection)
            mCnx = Value
        End Set
    End Property

    Public WriteOnly Property BDClasse() As Short
        Set(ByVal Value As Short)
            mTipoBanco = Value
        End Set
    End Property

    Public WriteOnly Property BD() As ADODB.Connection
        Set(ByVal Value As ADODB.Connection)
            mCnx = Value
        End Set
    End Property

    Public WriteOnly Property TipoBanco() As Short
        Set(ByVal Value As Short)
            mTipoBanco = Value
        End Set
    End Property

    ''' <summary>True: every row of the partial key; False: the row of the full key.</summary>
    Public WriteOnly Property TotalSet() As Boolean
        Set(ByVal Value As Boolean)
            mTotalSet = Value
        End Set
    End Property

    Public ReadOnly Property Retorno() As Short
        Get
            Retorno = mRetorno
        End Get
    End Property

    ''' <summary>A command on the class's connection with its ? values in order.</summary>
    Protected Function fComando(ByVal pSql As String, ByVal ParamArray pValores() As Object) As ADODB.Command
        Return Comando(mCnx, pSql, pValores)
    End Function

    ''' <summary>A command on the connection with its ? values in order; the program's other queries use it too.</summary>
    Friend Shared Function Comando(ByVal pCnx As ADODB.Connection, ByVal pSql As String, ByVal ParamArray pValores() As Object) As ADODB.Command
        Dim oCmd As New ADODB.Command
        oCmd.ActiveConnection = pCnx
        oCmd.CommandText = pSql
        For Each v As Object In pValores
            oCmd.Parameters.Append(oCmd.CreateParameter("", ADODB.DataTypeEnum.adVarChar, ADODB.ParameterDirectionEnum.adParamInput, 255, v))
        Next
        Return oCmd
    End Function

    Private Function fValor(ByVal pCampo As String) As Object
        Dim f As FieldInfo = Me.GetType().GetField(pCampo)
        Dim v As Object = f.GetValue(Me)
        If f.FieldType Is GetType(Object) Then Return If(IsDate(v), CObj(CDate(v)), Nothing)
        Return v
    End Function

    ''' <summary>Runs a query and loads its first row into the fields; Retorno 1 when it has none.</summary>
    Protected Sub sMontaSet(ByVal pSql As String, ByVal ParamArray pValores() As Object)

        On Error GoTo Erro_MontaSet

        mDset = fComando(pSql, pValores).Execute()
        If mDset.EOF Then sLimpa(pSql)
        sMoveDados()
        Exit Sub

Erro_MontaSet:
        Call CR77Lib.oErr.CR_ExibeErros(Err.Number, Err.Description, 16, "Método: MontaSet", 0)
        mRetorno = 2

    End Sub

    '------------------------------------------------------------------------------------
    'LeProximo: Lê o próximo registro do conjunto
    '------------------------------------------------------------------------------------
    Public Sub LeProximo()
        If mDset Is Nothing OrElse mDset.EOF Then
            mRetorno = 1
            Exit Sub
        End If
        mDset.MoveNext()
        sMoveDados()
    End Sub

    ''' <summary>The current row into the fields of the same name: NULL gives "", 0 or "" (dates).</summary>
    Private Sub sMoveDados()
        If mDset.EOF Then
            mRetorno = 1
            Exit Sub
        End If
        For i As Integer = 0 To mDset.Fields.Count - 1
            Dim f As FieldInfo = fCampo(mDset.Fields(i).Name)
            If f Is Nothing Then Continue For
            Dim v As Object = mDset.Fields(i).Value
            If IsDBNull(v) Then
                f.SetValue(Me, fVazio(f))
            ElseIf f.FieldType Is GetType(Object) Then
                f.SetValue(Me, v)
            Else
                f.SetValue(Me, Convert.ChangeType(v, f.FieldType))
            End If
        Next
        mRetorno = 0
    End Sub

    ''' <summary>The public field of the column's name, whatever its case; Nothing when there is none.</summary>
    Private Function fCampo(ByVal pColuna As String) As FieldInfo
        Return Me.GetType().GetField(pColuna, BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.IgnoreCase)
    End Function

    Private Shared Function fVazio(ByVal f As FieldInfo) As Object
        Return If(f.FieldType Is GetType(String) OrElse f.FieldType Is GetType(Object), CObj(""), Activator.CreateInstance(f.FieldType))
    End Function

    ''' <summary>A query that found nothing empties the fields of its columns, but for the ones it searched by.</summary>
    Private Sub sLimpa(ByVal pSql As String)
        For i As Integer = 0 To mDset.Fields.Count - 1
            Dim f As FieldInfo = fCampo(mDset.Fields(i).Name)
            If f IsNot Nothing AndAlso pSql.IndexOf(f.Name & " = ?", StringComparison.OrdinalIgnoreCase) < 0 Then f.SetValue(Me, fVazio(f))
        Next
    End Sub

    ''' <summary>The full key's condition and its values.</summary>
    Protected Function fChave(ByVal pValores As List(Of Object)) As String
        For Each c As String In mChave
            pValores.Add(fValor(c))
        Next
        Return " WHERE " & String.Join(" AND ", Array.ConvertAll(mChave, Function(c) c & " = ?"))
    End Function

    ''' <summary>Adds the column of a field; a derived class maps the fields whose column has another name.</summary>
    Protected Overridable Sub sColuna(ByVal pLista As List(Of KeyValuePair(Of String, Object)), ByVal pCampo As String, ByVal pValor As Object)
        pLista.Add(New KeyValuePair(Of String, Object)(pCampo, pValor))
    End Sub

    '------------------------------------------------------------------------------------
    'BuscaChave: verifica se a chave completa já existe; vem antes de Salva
    '------------------------------------------------------------------------------------
    Public Function BuscaChave() As Boolean

        On Error GoTo Erro_BuscaChave

        Dim valores As New List(Of Object)
        Dim lsSql As String = "SELECT 1 FROM " & mTabela & fChave(valores)
        mBuscaChave = True
        mChaveExiste = Not fComando(lsSql, valores.ToArray()).Execute().EOF
        mRetorno = If(mChaveExiste, 0S, 1S)
        Return mChaveExiste

Erro_BuscaChave:
        Call CR77Lib.oErr.CR_ExibeErros(Err.Number, Err.Description, 16, "Método: BuscaChave", 0)
        mRetorno = 2

    End Function

    '------------------------------------------------------------------------------------
    'Salva: pModo 1 inclui (erro 15 se a chave existe), outro altera (erro 45 se não existe)
    '------------------------------------------------------------------------------------
    Public Sub Salva(ByVal pModo As Short)

        On Error GoTo Erro_Salva

        If mCnx Is Nothing Then
            Call CR77Lib.oErr.CR_ExibeErros(1002, "", 16, "Método: Salva", 1)
            mRetorno = 2
            Exit Sub
        End If
        If mTipoBanco = -1 Then
            Call CR77Lib.oErr.CR_ExibeErros(1020, "", 16, "Método: Salva", 1)
            mRetorno = 2
            Exit Sub
        End If
        If mBuscaChave = False Then
            Call CR77Lib.oErr.CR_ExibeErros(1024, "", 16, "Método: Salva", 1)
            mRetorno = 2
            Exit Sub
        End If
        If pModo = 1 And mChaveExiste Then
            Call CR77Lib.oErr.CR_ExibeErros(15, "", 16, "Método: Salva", 0)
            mRetorno = 2
            Exit Sub
        End If
        If pModo <> 1 And Not mChaveExiste Then
            Call CR77Lib.oErr.CR_ExibeErros(45, "", 16, "Método: Salva", 0)
            mRetorno = 2
            Exit Sub
        End If

        Dim colunas As New List(Of KeyValuePair(Of String, Object))
        For Each f As FieldInfo In Me.GetType().GetFields(BindingFlags.Public Or BindingFlags.Instance)
            sColuna(colunas, f.Name, fValor(f.Name))
        Next
        Dim nomes As List(Of String) = colunas.ConvertAll(Function(c) c.Key)
        Dim valores As List(Of Object) = colunas.ConvertAll(Function(c) c.Value)
        If pModo = 1 Then
            fComando("INSERT INTO " & mTabela & " (" & String.Join(", ", nomes) & ") VALUES (" & String.Join(", ", nomes.ConvertAll(Function(n) "?")) & ")", valores.ToArray()).Execute()
        Else
            Dim lsSql As String = "UPDATE " & mTabela & " SET " & String.Join(", ", nomes.ConvertAll(Function(n) n & " = ?")) & fChave(valores)
            fComando(lsSql, valores.ToArray()).Execute()
        End If
        mBuscaChave = False
        mRetorno = 0
        Exit Sub

Erro_Salva:
        Call CR77Lib.oErr.CR_ExibeErros(Err.Number, Err.Description, 16, "Método: Salva", 0)
        mRetorno = 2

    End Sub

End Class
