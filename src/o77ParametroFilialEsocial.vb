Option Strict Off
Option Explicit On

''' <summary>
''' One eSocial parameter of a branch (ESO_PARAMETRO_FILIAL), by company, branch and number:
''' 1 the first eSocial month, 20 the legal nature, 630 the environment. Retorno 0 found, 1 absent,
''' 2 error.
''' </summary>
Friend Class o77ParametroFilialEsocial

    Private mCnx As ADODB.Connection
    Private mRetorno As Short

    Public FilCodEmpresa As String = ""
    Public FilNroFilial As Short
    Public FilNroSequencial As Integer
    Public FilConteudoParam As String = ""

    Public WriteOnly Property BD() As ADODB.Connection
        Set(ByVal Value As ADODB.Connection)
            mCnx = Value
        End Set
    End Property

    ''' <summary>The database class; the command here has no dialect of its own.</summary>
    Public WriteOnly Property TipoBanco() As Short
        Set(ByVal Value As Short)
        End Set
    End Property

    Public ReadOnly Property Retorno() As Short
        Get
            Retorno = mRetorno
        End Get
    End Property

    '------------------------------------------------------------------------------------
    'MontaSet: Lê o parâmetro
    '------------------------------------------------------------------------------------
    Public Sub MontaSet()

        On Error GoTo Erro_Renamed

        Dim oCmd As New ADODB.Command
        Dim Rst As ADODB.Recordset
        oCmd.ActiveConnection = mCnx
        oCmd.CommandText = "SELECT FilConteudoParam FROM ESO_PARAMETRO_FILIAL WHERE FilCodEmpresa = ? AND FilNroFilial = ? AND FilNroSequencial = ?"
        oCmd.Parameters.Append(oCmd.CreateParameter("", ADODB.DataTypeEnum.adVarChar, ADODB.ParameterDirectionEnum.adParamInput, 10, FilCodEmpresa))
        oCmd.Parameters.Append(oCmd.CreateParameter("", ADODB.DataTypeEnum.adSmallInt, ADODB.ParameterDirectionEnum.adParamInput, 0, FilNroFilial))
        oCmd.Parameters.Append(oCmd.CreateParameter("", ADODB.DataTypeEnum.adSmallInt, ADODB.ParameterDirectionEnum.adParamInput, 0, FilNroSequencial))
        Rst = oCmd.Execute()

        FilConteudoParam = ""
        If Rst.EOF Then
            mRetorno = 1
        Else
            FilConteudoParam = If(IsDBNull(Rst.Fields("FilConteudoParam").Value), "", Rst.Fields("FilConteudoParam").Value)
            mRetorno = 0
        End If
        Exit Sub

Erro_Renamed:
        Call CR77Lib.oErr.CR_ExibeErros(Err.Number, Err.Description, 16, "Método: MontaSet", 0)
        mRetorno = 2

    End Sub

End Class
