Option Strict Off
Option Explicit On

''' <summary>An eSocial worker category: its code and name.</summary>
Friend Structure TD_ESTipoCategoria
    Public CodTipo As Short
    Public DenTipo As String
End Structure

''' <summary>An eSocial kind of bond: its code and name.</summary>
Friend Structure TD_ESTipoVinculo
    Public CodTipo As Short
    Public DenTipo As String
End Structure
