Option Strict Off
Option Explicit On

''' <summary>
''' One eSocial parameter of a branch (ESO_PARAMETRO_FILIAL), by company, branch and number:
''' 1 the first eSocial month, 20 the legal nature, 630 the environment. Retorno 0 found, 1 absent,
''' 2 error.
''' </summary>
Friend Class o77ParametroFilialEsocial
    Inherits oTabelaBD

    Public FilCodEmpresa As String = ""
    Public FilNroFilial As Short
    Public FilNroSequencial As Integer
    Public FilConteudoParam As String = ""

    Public Sub New()
        MyBase.New("ESO_PARAMETRO_FILIAL", "FilCodEmpresa", "FilNroFilial", "FilNroSequencial")
    End Sub

    '------------------------------------------------------------------------------------
    'MontaSet: Lê o parâmetro
    '------------------------------------------------------------------------------------
    Public Sub MontaSet()
        FilConteudoParam = ""
        sMontaSet("SELECT FilConteudoParam FROM ESO_PARAMETRO_FILIAL WHERE FilCodEmpresa = ? AND FilNroFilial = ? AND FilNroSequencial = ?", FilCodEmpresa, FilNroFilial, FilNroSequencial)
    End Sub

End Class
