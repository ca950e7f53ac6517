Option Strict Off
Option Explicit On

''' <summary>
''' The days of a work schedule (HORARIO_DIA): its shifts (HHMM), length and the eight intervals;
''' DiaVariavel 0 the fixed week days (DiaSemana 1 Sunday to 7 Saturday), 1 the variable days.
''' </summary>
Friend Class o76HorarioDia
    Inherits oTabelaBD

    Public CodEmpresa, CodHorario, HoraInicioTurno1, HoraFimTurno1, HoraInicioTurno2, HoraFimTurno2 As String
    Public ESTpIntervFx1Ini, ESTpIntervFx1Fim, ESTpIntervFx2Ini, ESTpIntervFx2Fim, ESTpIntervFx3Ini, ESTpIntervFx3Fim, ESTpIntervFx4Ini, ESTpIntervFx4Fim As String
    Public ESTpIntervFx5Ini, ESTpIntervFx5Fim, ESTpIntervFx6Ini, ESTpIntervFx6Fim, ESTpIntervFx7Ini, ESTpIntervFx7Fim, ESTpIntervFx8Ini, ESTpIntervFx8Fim As String
    Public DiaSemana, ESdurJornada, ESTipoIntervalo0, ESTipoIntervalo1, ESTipoIntervalo2, ESTipoIntervalo3, ESTipoIntervalo4 As Short
    Public ESTipoIntervalo5, ESTipoIntervalo6, ESTipoIntervalo7, ESTipoIntervalo8 As Short
    Public ESdurInterv1, ESdurInterv2, ESdurInterv3, ESdurInterv4, ESdurInterv5, ESdurInterv6, ESdurInterv7, ESdurInterv8 As Short

    Public Sub New()
        MyBase.New("HORARIO_DIA")
    End Sub

    Public Sub MontaSetDiaFixo()
        sMontaSet("SELECT * FROM HORARIO_DIA WHERE CodEmpresa = ? AND CodHorario = ? AND DiaVariavel = 0 ORDER BY DiaSemana", CodEmpresa, CodHorario)
    End Sub

    Public Sub MontaSetDiaVariavel()
        sMontaSet("SELECT * FROM HORARIO_DIA WHERE CodEmpresa = ? AND CodHorario = ? AND DiaVariavel = 1 ORDER BY DiaSemana", CodEmpresa, CodHorario)
    End Sub

End Class
