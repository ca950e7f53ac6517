Option Strict Off
Option Explicit On

''' <summary>
''' The company's branches (FILIAL). TotalSet True reads every branch of CodEmpresa, False only
''' NroFilial; Habilitado 0 keeps the enabled ones and 9 ignores the flag. Retorno: 0 a row is
''' loaded, 1 no more rows, 2 error.
''' </summary>
Friend Class o76Filial
    Inherits oTabelaBD

    Private mHabilitado As Short

    Public CodEmpresa As String = ""
    Public NroFilial As Short
    Public CGCCompleto As String = ""
    Public CPFNumero As String = ""
    Public CAEPFNumero As String = ""

    Public Sub New()
        MyBase.New("FILIAL")
    End Sub

    Public WriteOnly Property Habilitado() As Short
        Set(ByVal Value As Short)
            mHabilitado = Value
        End Set
    End Property

    '------------------------------------------------------------------------------------
    'MontaSet: Monta conjunto de dados
    '------------------------------------------------------------------------------------
    Public Sub MontaSet()
        sMontaSet("SELECT filCodEmpresa AS CodEmpresa, filNroFilial AS NroFilial, filCGCCompleto AS CGCCompleto, filCPFNumero AS CPFNumero, filCAEPFNumero AS CAEPFNumero" & _
            " FROM FILIAL WHERE filCodEmpresa = ?" & _
            If(mTotalSet, "", " AND filNroFilial = ?") & _
            If(mHabilitado = 0, " AND (filHabilitado = 0 OR filHabilitado IS NULL)", "") & _
            " ORDER BY filNroFilial", If(mTotalSet, New Object() {CodEmpresa}, New Object() {CodEmpresa, NroFilial}))
    End Sub

End Class
