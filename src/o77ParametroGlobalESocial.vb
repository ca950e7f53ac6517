Option Strict Off
Option Explicit On

''' <summary>
''' One global eSocial parameter (ESO_PARAMETRO_GLOBAL), by number: 1 how the eSocial registration
''' number is made, 2 the rule of the work environments. Retorno 0 found, 1 absent, 2 error.
''' </summary>
Friend Class o77ParametroGlobalESocial
    Inherits oTabelaBD

    Public GloNroSequencial As Integer
    Public GloConteudoParam As String = ""

    Public Sub New()
        MyBase.New("ESO_PARAMETRO_GLOBAL")
    End Sub

    '------------------------------------------------------------------------------------
    'MontaSet: Lê o parâmetro
    '------------------------------------------------------------------------------------
    Public Sub MontaSet()
        GloConteudoParam = ""
        sMontaSet("SELECT * FROM ESO_PARAMETRO_GLOBAL WHERE GloNroSequencial = ?", GloNroSequencial)
    End Sub

End Class
