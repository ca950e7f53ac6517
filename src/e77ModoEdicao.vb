''' <summary>The edit mode a screen keeps in lfModoEdicao.</summary>
Public Enum e77ModoEdicao
    emConsultaNavegacao = 0
    emInclusao = 1
    emEdicao = 2
End Enum
