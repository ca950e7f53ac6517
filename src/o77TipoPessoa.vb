Option Strict Off
Option Explicit On

''' <summary>A person type (TIPO_PESSOA) with its eSocial category and bond kind.</summary>
Friend Class o77TipoPessoa
    Inherits oTabelaBD

    Public CodTipoPessoa As String
    Public ESTipoCategoria, ESTipoVinculo As Short

    Public Sub New()
        MyBase.New("TIPO_PESSOA", "tppCodTipoPessoa")
    End Sub

    Public WriteOnly Property SetTotal() As Boolean
        Set(ByVal Value As Boolean)
            mTotalSet = Value
        End Set
    End Property

    Public Sub MontaSet()
        sMontaSet("SELECT tppESTipoCategoria AS ESTipoCategoria, tppESTipoVinculo AS ESTipoVinculo FROM TIPO_PESSOA WHERE tppCodTipoPessoa = ?", CodTipoPessoa)
    End Sub

End Class

''' <summary>The company eSocial parameters by number.</summary>
Friend Enum on_f77ParamEmpEsocial
    TRAB_EMPR_PRINCIPAL = 1
End Enum
