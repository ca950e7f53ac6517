Option Strict Off
Option Explicit On

''' <summary>
''' The company's branches (FILIAL). TotalSet True reads every branch of CodEmpresa, False only
''' NroFilial; Habilitado 0 keeps the enabled ones and 9 ignores the flag. Retorno: 0 a row is
''' loaded, 1 no more rows, 2 error.
''' </summary>
Friend Class o76Filial

    Private mCnx As ADODB.Connection
    Private mDset As ADODB.Recordset
    Private mRetorno As Short
    Private mTotalSet As Boolean
    Private mHabilitado As Short

    Public CodEmpresa As String = ""
    Public NroFilial As Short
    Public CGCCompleto As String = ""
    Public CPFNumero As String = ""
    Public CAEPFNumero As String = ""

    Public WriteOnly Property BDConexao() As ADODB.Connection
        Set(ByVal Value As ADODB.Connection)
            mCnx = Value
        End Set
    End Property

    ''' <summary>The database class; the commands here have no dialect of their own.</summary>
    Public WriteOnly Property BDClasse() As Short
        Set(ByVal Value As Short)
        End Set
    End Property

    Public WriteOnly Property TotalSet() As Boolean
        Set(ByVal Value As Boolean)
            mTotalSet = Value
        End Set
    End Property

    Public WriteOnly Property Habilitado() As Short
        Set(ByVal Value As Short)
            mHabilitado = Value
        End Set
    End Property

    Public ReadOnly Property Retorno() As Short
        Get
            Retorno = mRetorno
        End Get
    End Property

    '------------------------------------------------------------------------------------
    'MontaSet: Monta conjunto de dados
    '------------------------------------------------------------------------------------
    Public Sub MontaSet()

        On Error GoTo Erro_Renamed

        Dim oCmd As New ADODB.Command
        oCmd.ActiveConnection = mCnx
        oCmd.CommandText = "SELECT * FROM FILIAL WHERE filCodEmpresa = ?" & _
            If(mTotalSet, "", " AND filNroFilial = ?") & _
            If(mHabilitado = 0, " AND (filHabilitado = 0 OR filHabilitado IS NULL)", "") & _
            " ORDER BY filNroFilial"
        oCmd.Parameters.Append(oCmd.CreateParameter("", ADODB.DataTypeEnum.adVarChar, ADODB.ParameterDirectionEnum.adParamInput, 10, CodEmpresa))
        If Not mTotalSet Then oCmd.Parameters.Append(oCmd.CreateParameter("", ADODB.DataTypeEnum.adSmallInt, ADODB.ParameterDirectionEnum.adParamInput, 0, NroFilial))
        mDset = oCmd.Execute()

        Call sMoveDados()
        Exit Sub

Erro_Renamed:
        Call CR77Lib.oErr.CR_ExibeErros(Err.Number, Err.Description, 16, "Método: MontaSet", 0)
        mRetorno = 2

    End Sub

    '------------------------------------------------------------------------------------
    'LeProximo: Lê o próximo registro do conjunto
    '------------------------------------------------------------------------------------
    Public Sub LeProximo()
        mDset.MoveNext()
        Call sMoveDados()
    End Sub

    Private Sub sMoveDados()
        If mDset.EOF Then
            mRetorno = 1
            Exit Sub
        End If
        CodEmpresa = mDset.Fields("filCodEmpresa").Value
        NroFilial = mDset.Fields("filNroFilial").Value
        CGCCompleto = If(IsDBNull(mDset.Fields("filCGCCompleto").Value), "", mDset.Fields("filCGCCompleto").Value)
        CPFNumero = If(IsDBNull(mDset.Fields("filCPFNumero").Value), "", mDset.Fields("filCPFNumero").Value)
        CAEPFNumero = If(IsDBNull(mDset.Fields("filCAEPFNumero").Value), "", mDset.Fields("filCAEPFNumero").Value)
        mRetorno = 0
    End Sub

End Class
