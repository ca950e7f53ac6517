Option Strict Off
Option Explicit On

''' <summary>A work schedule of the company (HORARIO), read by CodHorario.</summary>
Friend Class o76Horarios
    Inherits oTabelaBD

    Public CodEmpresa, CodHorario, CodGrupo, Descricao, TipoJornada As String
    Public ESTipoJornada, ESHorNoturno, ESHorDiaVariavel, ESperHorFlexivel As Short

    Public Sub New()
        MyBase.New("HORARIO")
    End Sub

    '------------------------------------------------------------------------------------
    'MontaSet: lê o horário
    '------------------------------------------------------------------------------------
    Public Sub MontaSet()
        sMontaSet("SELECT * FROM HORARIO WHERE CodEmpresa = ? AND CodHorario = ?", CodEmpresa, CodHorario)
    End Sub

End Class
