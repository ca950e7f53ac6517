''' <summary>A suspension decision type of eSocial: its code and its description.</summary>
Public Structure TD_ESTipoDecisao
    Dim CodTipo As Short
    Dim DenTipo As String
End Structure
