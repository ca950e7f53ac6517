Option Strict Off
Option Explicit On

''' <summary>
''' One global eSocial parameter (ESO_PARAMETRO_GLOBAL), by number: 1 the source of the eSocial
''' registration number, 2 the rule of the work environments. Retorno 0 found, 1 absent, 2 error.
''' </summary>
Friend Class o77ParametroGlobalESocial

    Private mCnx As ADODB.Connection
    Private mRetorno As Short

    Public GloNroSequencial As Integer
    Public GloConteudoParam As String = ""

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

    ''' <summary>Always one parameter by its number.</summary>
    Public WriteOnly Property TotalSet() As Boolean
        Set(ByVal Value As Boolean)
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
        oCmd.CommandText = "SELECT GloConteudoParam FROM ESO_PARAMETRO_GLOBAL WHERE GloNroSequencial = ?"
        oCmd.Parameters.Append(oCmd.CreateParameter("", ADODB.DataTypeEnum.adSmallInt, ADODB.ParameterDirectionEnum.adParamInput, 0, GloNroSequencial))
        Rst = oCmd.Execute()

        GloConteudoParam = ""
        If Rst.EOF Then
            mRetorno = 1
        Else
            GloConteudoParam = If(IsDBNull(Rst.Fields("GloConteudoParam").Value), "", Rst.Fields("GloConteudoParam").Value)
            mRetorno = 0
        End If
        Exit Sub

Erro_Renamed:
        Call CR77Lib.oErr.CR_ExibeErros(Err.Number, Err.Description, 16, "Método: MontaSet", 0)
        mRetorno = 2

    End Sub

End Class
