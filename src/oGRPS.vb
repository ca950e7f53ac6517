Option Strict Off
Option Explicit On

''' <summary>
''' A GPS (GRPS) of the company: how its contributions are collected (ESTipoRecolhimento) and the
''' registration numbers of the collection, read by CodGRPS.
''' </summary>
Friend Class oGRPS
    Inherits oTabelaBD

    Public CodEmpresa, CodCEIRecolhCEI, CodCAEPF, CodCgcTomador, ESTipoEmpresaTomador, ESCPFTomador As String
    Public CodTipoLogradouro, EndRuaCEI, EndNumeroCEI, EndComplemCEI, EndBairroCEI, EndCEPCEI, CodMunIBGE, EndEstadoCEI As String
    Public CodGRPS, ESTipoRecolhimento As Short

    ''' <summary>1: the GPS of CodGRPS.</summary>
    Public WriteOnly Property TpAcesso() As Short
        Set(ByVal Value As Short)
        End Set
    End Property

    Public Sub New()
        MyBase.New("GRPS")
    End Sub

    '------------------------------------------------------------------------------------
    'MontaSet: lê a GPS da empresa
    '------------------------------------------------------------------------------------
    Public Sub MontaSet()
        sMontaSet("SELECT * FROM GRPS WHERE CodEmpresa = ? AND CodGRPS = ?", CodEmpresa, CodGRPS)
    End Sub

End Class
