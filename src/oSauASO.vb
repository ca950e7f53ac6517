Option Strict Off
Option Explicit On

''' <summary>The occupational health exams (ASO); the screens only connect it.</summary>
Friend Class oSauASO
    Inherits oTabelaBD

    Public Sub New()
        MyBase.New("SAU_ASO")
    End Sub

End Class
