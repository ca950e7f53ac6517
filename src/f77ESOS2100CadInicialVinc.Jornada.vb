' Builds a readable text description of a work schedule by appending to the form field
' descrJornada, one block per day row returned by oHorarDia. oHorar supplies the schedule code and
' schedule-wide flags. oHorarDia is given the company and schedule code, asked to build either a
' variable-day or a fixed-day set, and then walked row by row with LeProximo until Retorno becomes
' nonzero. Each block gives the weekday, entry and exit times, journey duration, flexibility, the
' main break between the two shifts, and up to eight additional breaks. Errors go to oErr for
' display, and the mouse pointer is reset on both exit paths.
Imports VBLibrary

Partial Class f77ESOS2100CadInicialVinc
    Inherits VBLibrary.VB6Form

    ''' <summary>
    ''' The method only appends to descrJornada and never clears it, so whatever text the caller
    ''' placed there becomes the prefix of the result. Calling it twice without resetting the field
    ''' repeats every day block.
    ''' </summary>
    Private Sub sMontaDescrJornada()
        ' Any runtime error jumps to L1. If it happens mid-loop, the blocks already appended stay
        ' in descrJornada.
        On Error GoTo L1

        ' The company and schedule code are assigned before the MontaSet call below because that
        ' call builds the day set from these properties. Reordering these lines would build the
        ' set from stale keys.
        oHorarDia.CodEmpresa = P_EmpHorar
        oHorarDia.CodHorario = oHorar.CodHorario
        oHorarDia.TotalSet = True
        ' An ESHorDiaVariavel value of 1 selects the variable-day set; any other value, including
        ' 0, falls through to the fixed-day set. Only the label in parentheses differs, and the
        ' per-row formatting below is shared by both.
        If oHorar.ESHorDiaVariavel = 1 Then
            oHorarDia.MontaSetDiaVariavel()
            descrJornada = descrJornada + " (Dia Variável)"
        Else
            oHorarDia.MontaSetDiaFixo()
            descrJornada = descrJornada + " (Dia Fixo)"
        End If
        ' Retorno equal to 0 means a current row is available. The loop depends on LeProximo at
        ' the end of the body to advance and eventually set Retorno to a nonzero value. An empty
        ' set produces no day blocks, only the label in parentheses.
        While oHorarDia.Retorno = 0
            ' DiaSemana runs from 1 for Sunday through 7 for Saturday. A value outside that range
            ' adds no day name, but the rest of the block is still appended.
            Select Case oHorarDia.DiaSemana
                Case 1 : descrJornada = descrJornada & " Domingo"
                Case 2 : descrJornada = descrJornada & " Segunda-feira"
                Case 3 : descrJornada = descrJornada & " Terça-feira"
                Case 4 : descrJornada = descrJornada & " Quarta-feira"
                Case 5 : descrJornada = descrJornada & " Quinta-feira"
                Case 6 : descrJornada = descrJornada & " Sexta-feira"
                Case 7 : descrJornada = descrJornada & " Sábado"
            End Select
            ' The entry time is always printed through the same mask, without any numeric check on
            ' HoraInicioTurno1.
            descrJornada = descrJornada & " Entrada: " & VB6Methods.Format6(oHorarDia.HoraInicioTurno1, "0#\:0#", 0, 0)
            ' When HoraFimTurno2 evaluates to 0, the day has a single shift, so the exit time is
            ' the end of the first shift. For example, HoraFimTurno1 1200 with HoraFimTurno2 0
            ' prints the 1200 value as the exit. IIf evaluates both Format6 calls whatever the
            ' condition is.
            descrJornada = descrJornada & " Saída: " & IIf(Val(oHorarDia.HoraFimTurno2) = 0, VB6Methods.Format6(oHorarDia.HoraFimTurno1, "0#\:0#", 0, 0), VB6Methods.Format6(oHorarDia.HoraFimTurno2, "0#\:0#", 0, 0))
            ' ESdurJornada is printed as stored, with no unit conversion or formatting mask.
            descrJornada = descrJornada & " Duração Jornada: " & CStr(oHorarDia.ESdurJornada)
            ' Flexibility is read from oHorar, the schedule, and not from the day row. Every day
            ' block of one schedule therefore carries the same flexibility text.
            If oHorar.ESperHorFlexivel = 0 Then
                descrJornada = descrJornada & " Não Permite Flexibilidade"
            Else
                descrJornada = descrJornada & " Permite Flexibilidade"
            End If
            ' These Short locals are declared inside the loop body, but the branches below assign
            ' them on every pass, so no value from a previous day carries into the next.
            Dim interv0fim As Short
            Dim interv0ini As Short
            Dim dur0interv As Short
            ' Converts an HHMM string to minutes after midnight: the first two characters are
            ' hours and the last two are minutes. For example, 1200 gives 12*60+0 = 720. A
            ' non-numeric value counts as 0, which the code treats as absent.
            If VB6Methods.IsNumeric6(oHorarDia.HoraFimTurno1) Then
                interv0fim = Val(Strings.Left(oHorarDia.HoraFimTurno1, 2)) * 60 + Val(Strings.Right(oHorarDia.HoraFimTurno1, 2))
            Else
                interv0fim = 0
            End If
            If VB6Methods.IsNumeric6(oHorarDia.HoraInicioTurno2) Then
                interv0ini = Val(Strings.Left(oHorarDia.HoraInicioTurno2, 2)) * 60 + Val(Strings.Right(oHorarDia.HoraInicioTurno2, 2))
            Else
                interv0ini = 0
            End If
            ' The main break runs from the end of shift 1 to the start of shift 2. With 1200 and
            ' 1300, the duration is 780-720 = 60 minutes. Because 0 marks a missing time, a time
            ' of exactly midnight (0000) is also treated as absent, and the duration becomes 0.
            If (interv0fim <> 0 And interv0ini <> 0) Then
                dur0interv = interv0ini - interv0fim
                ' A negative difference is clamped to 0 rather than wrapped past midnight. For
                ' example, a break from 2330 (1410) to 0030 (30) gives 30-1410, which becomes 0.
                If dur0interv < 0 Then dur0interv = 0
            Else
                dur0interv = 0
            End If
            ' Type 1 labels a fixed break and type 2 a variable one. Any other value adds no
            ' label, but the duration below is still printed when it is positive.
            If oHorarDia.ESTipoIntervalo0 = 1 Then
                descrJornada = descrJornada & " Intervalo Horário Fixo"
            ElseIf oHorarDia.ESTipoIntervalo0 = 2 Then
                descrJornada = descrJornada & " Intervalo Horário Variável"
            End If
            ' The main break's duration is printed only when it is greater than zero, unlike the
            ' additional breaks below.
            If (dur0interv) > 0 Then
                descrJornada = descrJornada & " Duração Intervalo: " & CStr(dur0interv)
            End If
            ' The start and end of the main break are printed only for a fixed break whose field
            ' is numeric. A variable break therefore shows at most its duration, with no clock
            ' times.
            If VB6Methods.IsNumeric6(oHorarDia.HoraFimTurno1) And oHorarDia.ESTipoIntervalo0 = 1 Then
                descrJornada = descrJornada & " Início Intervalo: " & VB6Methods.Format6(oHorarDia.HoraFimTurno1, "0#\:0#", 0, 0)
            End If
            If VB6Methods.IsNumeric6(oHorarDia.HoraInicioTurno2) And oHorarDia.ESTipoIntervalo0 = 1 Then
                descrJornada = descrJornada & " Término Intervalo: " & VB6Methods.Format6(oHorarDia.HoraInicioTurno2, "0#\:0#", 0, 0)
            End If

            Dim interv1fim As Short
            Dim interv1ini As Short
            Dim dur1interv As Short
            ' Additional breaks 1 through 8 all follow the same pattern. Type 1 (fixed) derives a
            ' duration in minutes from its two stored clock fields and prints the duration, start
            ' and end. Type 2 (variable) takes the stored ESdurInterv value directly and prints
            ' only the duration. Any other type appends nothing and zeroes the locals.
            If oHorarDia.ESTipoIntervalo1 = 1 Then
                If VB6Methods.IsNumeric6(oHorarDia.ESTpIntervFx1Fim) Then
                    interv1fim = Val(Strings.Left(oHorarDia.ESTpIntervFx1Ini, 2)) * 60 + Val(Strings.Right(oHorarDia.ESTpIntervFx1Ini, 2))
                Else
                    interv1fim = 0
                End If
                If VB6Methods.IsNumeric6(oHorarDia.ESTpIntervFx1Ini) Then
                    interv1ini = Val(Strings.Left(oHorarDia.ESTpIntervFx1Fim, 2)) * 60 + Val(Strings.Right(oHorarDia.ESTpIntervFx1Fim, 2))
                Else
                    interv1ini = 0
                End If
                ' As with the main break, both minute values must be nonzero for a duration to be
                ' computed, and a negative result is clamped to 0.
                If (interv1fim <> 0 And interv1ini <> 0) Then
                    dur1interv = interv1ini - interv1fim
                    If dur1interv < 0 Then dur1interv = 0
                Else
                    dur1interv = 0
                End If
                descrJornada = descrJornada & " Intervalo Ad1 Horário Fixo"
                ' For fixed additional breaks, the duration text is appended even when it is 0.
                descrJornada = descrJornada & " Duração Intervalo: " & CStr(dur1interv)
                descrJornada = descrJornada & " Início Intervalo Ad1: " & VB6Methods.Format6(oHorarDia.ESTpIntervFx1Ini, "0#\:0#", 0, 0)
                descrJornada = descrJornada & " Término Intervalo: " & VB6Methods.Format6(oHorarDia.ESTpIntervFx1Fim, "0#\:0#", 0, 0)
            ElseIf oHorarDia.ESTipoIntervalo1 = 2 Then
                ' Variable additional breaks carry no clock times, so the minute locals are zeroed
                ' and only the stored duration is shown.
                dur1interv = oHorarDia.ESdurInterv1
                interv1fim = 0
                interv1ini = 0
                descrJornada = descrJornada & " Intervalo Ad1 Horário Variável"
                descrJornada = descrJornada & " Duração Intervalo: " & CStr(dur1interv)
            Else
                dur1interv = 0
                interv1fim = 0
                interv1ini = 0
            End If

            Dim interv2fim As Short
            Dim interv2ini As Short
            Dim dur2interv As Short

            ' Additional break 2 uses the same fixed and variable handling as break 1, applied to
            ' the fields numbered 2.
            If oHorarDia.ESTipoIntervalo2 = 1 Then
                If VB6Methods.IsNumeric6(oHorarDia.ESTpIntervFx2Fim) Then
                    interv2fim = Val(Strings.Left(oHorarDia.ESTpIntervFx2Ini, 2)) * 60 + Val(Strings.Right(oHorarDia.ESTpIntervFx2Ini, 2))
                Else
                    interv2fim = 0
                End If
                If VB6Methods.IsNumeric6(oHorarDia.ESTpIntervFx2Ini) Then
                    interv2ini = Val(Strings.Left(oHorarDia.ESTpIntervFx2Fim, 2)) * 60 + Val(Strings.Right(oHorarDia.ESTpIntervFx2Fim, 2))
                Else
                    interv2ini = 0
                End If
                If (interv2fim <> 0 And interv2ini <> 0) Then
                    dur2interv = interv2ini - interv2fim
                    If dur2interv < 0 Then dur2interv = 0
                Else
                    dur2interv = 0
                End If
                descrJornada = descrJornada & " Intervalo Ad2 Horário Fixo"
                descrJornada = descrJornada & " Duração Intervalo: " & CStr(dur2interv)
                descrJornada = descrJornada & " Início Intervalo Ad2: " & VB6Methods.Format6(oHorarDia.ESTpIntervFx2Ini, "0#\:0#", 0, 0)
                descrJornada = descrJornada & " Término Intervalo: " & VB6Methods.Format6(oHorarDia.ESTpIntervFx2Fim, "0#\:0#", 0, 0)
            ElseIf oHorarDia.ESTipoIntervalo2 = 2 Then
                dur2interv = oHorarDia.ESdurInterv2
                interv2fim = 0
                interv2ini = 0
                descrJornada = descrJornada & " Intervalo Ad2 Horário Variável"
                descrJornada = descrJornada & " Duração Intervalo: " & CStr(dur2interv)
            Else
                dur2interv = 0
                interv2fim = 0
                interv2ini = 0
            End If

            Dim interv3fim As Short
            Dim interv3ini As Short
            Dim dur3interv As Short

            ' Additional break 3 uses the same fixed and variable handling, applied to the fields
            ' numbered 3.
            If oHorarDia.ESTipoIntervalo3 = 1 Then

                If VB6Methods.IsNumeric6(oHorarDia.ESTpIntervFx3Fim) Then
                    interv3fim = Val(Strings.Left(oHorarDia.ESTpIntervFx3Ini, 2)) * 60 + Val(Strings.Right(oHorarDia.ESTpIntervFx3Ini, 2))
                Else
                    interv3fim = 0
                End If

                If VB6Methods.IsNumeric6(oHorarDia.ESTpIntervFx3Ini) Then
                    interv3ini = Val(Strings.Left(oHorarDia.ESTpIntervFx3Fim, 2)) * 60 + Val(Strings.Right(oHorarDia.ESTpIntervFx3Fim, 2))
                Else
                    interv3ini = 0
                End If

                If (interv3fim <> 0 And interv3ini <> 0) Then
                    dur3interv = interv3ini - interv3fim
                    If dur3interv < 0 Then dur3interv = 0
                Else
                    dur3interv = 0
                End If
                descrJornada = descrJornada & " Intervalo Ad3 Horário Fixo"
                descrJornada = descrJornada & " Duração Intervalo: " & CStr(dur3interv)
                descrJornada = descrJornada & " Início Intervalo Ad3: " & VB6Methods.Format6(oHorarDia.ESTpIntervFx3Ini, "0#\:0#", 0, 0)
                descrJornada = descrJornada & " Término Intervalo: " & VB6Methods.Format6(oHorarDia.ESTpIntervFx3Fim, "0#\:0#", 0, 0)
            ElseIf oHorarDia.ESTipoIntervalo3 = 2 Then
                dur3interv = oHorarDia.ESdurInterv3
                interv3fim = 0
                interv3ini = 0
                descrJornada = descrJornada & " Intervalo Ad3 Horário Variável"
                descrJornada = descrJornada & " Duração Intervalo: " & CStr(dur3interv)
            Else
                dur3interv = 0
                interv3fim = 0
                interv3ini = 0
            End If

            Dim interv4fim As Short
            Dim interv4ini As Short
            Dim dur4interv As Short

            ' Additional break 4 uses the same handling; the negative clamp is written as a block
            ' If but behaves like the single-line form above.
            If oHorarDia.ESTipoIntervalo4 = 1 Then
                If VB6Methods.IsNumeric6(oHorarDia.ESTpIntervFx4Fim) Then
                    interv4fim = Val(Strings.Left(oHorarDia.ESTpIntervFx4Ini, 2)) * 60 + Val(Strings.Right(oHorarDia.ESTpIntervFx4Ini, 2))
                Else
                    interv4fim = 0
                End If
                If VB6Methods.IsNumeric6(oHorarDia.ESTpIntervFx4Ini) Then
                    interv4ini = Val(Strings.Left(oHorarDia.ESTpIntervFx4Fim, 2)) * 60 + Val(Strings.Right(oHorarDia.ESTpIntervFx4Fim, 2))
                Else
                    interv4ini = 0
                End If
                If (interv4fim <> 0 And interv4ini <> 0) Then
                    dur4interv = interv4ini - interv4fim
                    If dur4interv < 0 Then
                        dur4interv = 0
                    End If
                Else
                    dur4interv = 0
                End If
                descrJornada = descrJornada & " Intervalo Ad4 Horário Fixo"
                descrJornada = descrJornada & " Duração Intervalo: " & CStr(dur4interv)
                descrJornada = descrJornada & " Início Intervalo Ad4: " & VB6Methods.Format6(oHorarDia.ESTpIntervFx4Ini, "0#\:0#", 0, 0)
                descrJornada = descrJornada & " Término Intervalo: " & VB6Methods.Format6(oHorarDia.ESTpIntervFx4Fim, "0#\:0#", 0, 0)
            ElseIf oHorarDia.ESTipoIntervalo4 = 2 Then
                dur4interv = oHorarDia.ESdurInterv4
                interv4fim = 0
                interv4ini = 0
                descrJornada = descrJornada & " Intervalo Ad4 Horário Variável"
                descrJornada = descrJornada & " Duração Intervalo: " & CStr(dur4interv)
            Else
                dur4interv = 0
                interv4fim = 0
                interv4ini = 0
            End If

            Dim interv5fim As Short
            Dim interv5ini As Short
            Dim dur5interv As Short

            ' Additional break 5 uses the same fixed and variable handling, applied to the fields
            ' numbered 5.
            If oHorarDia.ESTipoIntervalo5 = 1 Then
                If VB6Methods.IsNumeric6(oHorarDia.ESTpIntervFx5Fim) Then
                    interv5fim = Val(Strings.Left(oHorarDia.ESTpIntervFx5Ini, 2)) * 60 + Val(Strings.Right(oHorarDia.ESTpIntervFx5Ini, 2))
                Else
                    interv5fim = 0
                End If
                If VB6Methods.IsNumeric6(oHorarDia.ESTpIntervFx5Ini) Then
                    interv5ini = Val(Strings.Left(oHorarDia.ESTpIntervFx5Fim, 2)) * 60 + Val(Strings.Right(oHorarDia.ESTpIntervFx5Fim, 2))
                Else
                    interv5ini = 0
                End If
                If (interv5fim <> 0 And interv5ini <> 0) Then
                    dur5interv = interv5ini - interv5fim
                    If dur5interv < 0 Then
                        dur5interv = 0
                    End If
                Else
                    dur5interv = 0
                End If
                descrJornada = descrJornada & " Intervalo Ad5 Horário Fixo"
                descrJornada = descrJornada & " Duração Intervalo: " & CStr(dur5interv)
                descrJornada = descrJornada & " Início Intervalo Ad5: " & VB6Methods.Format6(oHorarDia.ESTpIntervFx5Ini, "0#\:0#", 0, 0)
                descrJornada = descrJornada & " Término Intervalo: " & VB6Methods.Format6(oHorarDia.ESTpIntervFx5Fim, "0#\:0#", 0, 0)
            ElseIf oHorarDia.ESTipoIntervalo5 = 2 Then
                dur5interv = oHorarDia.ESdurInterv5
                interv5fim = 0
                interv5ini = 0
                descrJornada = descrJornada & " Intervalo Ad5 Horário Variável"
                descrJornada = descrJornada & " Duração Intervalo: " & CStr(dur5interv)
            Else
                dur5interv = 0
                interv5fim = 0
                interv5ini = 0
            End If

            Dim interv6fim As Short
            Dim interv6ini As Short
            Dim dur6interv As Short

            ' Additional break 6 uses the same fixed and variable handling, applied to the fields
            ' numbered 6.
            If oHorarDia.ESTipoIntervalo6 = 1 Then
                If VB6Methods.IsNumeric6(oHorarDia.ESTpIntervFx6Fim) Then
                    interv6fim = Val(Strings.Left(oHorarDia.ESTpIntervFx6Ini, 2)) * 60 + Val(Strings.Right(oHorarDia.ESTpIntervFx6Ini, 2))
                Else
                    interv6fim = 0
                End If
                If VB6Methods.IsNumeric6(oHorarDia.ESTpIntervFx6Ini) Then
                    interv6ini = Val(Strings.Left(oHorarDia.ESTpIntervFx6Fim, 2)) * 60 + Val(Strings.Right(oHorarDia.ESTpIntervFx6Fim, 2))
                Else
                    interv6ini = 0
                End If
                If (interv6fim <> 0 And interv6ini <> 0) Then
                    dur6interv = interv6ini - interv6fim
                    If dur6interv < 0 Then
                        dur6interv = 0
                    End If
                Else
                    dur6interv = 0
                End If
                descrJornada = descrJornada & " Intervalo Ad6 Horário Fixo"
                descrJornada = descrJornada & " Duração Intervalo: " & CStr(dur6interv)
                descrJornada = descrJornada & " Início Intervalo Ad6: " & VB6Methods.Format6(oHorarDia.ESTpIntervFx6Ini, "0#\:0#", 0, 0)
                descrJornada = descrJornada & " Término Intervalo: " & VB6Methods.Format6(oHorarDia.ESTpIntervFx6Fim, "0#\:0#", 0, 0)
            ElseIf oHorarDia.ESTipoIntervalo6 = 2 Then
                dur6interv = oHorarDia.ESdurInterv6
                interv6fim = 0
                interv6ini = 0
                descrJornada = descrJornada & " Intervalo Ad6 Horário Variável"
                descrJornada = descrJornada & " Duração Intervalo: " & CStr(dur6interv)
            Else
                dur6interv = 0
                interv6fim = 0
                interv6ini = 0
            End If

            Dim interv7fim As Short
            Dim interv7ini As Short
            Dim dur7interv As Short

            ' Additional break 7 uses the same fixed and variable handling, applied to the fields
            ' numbered 7.
            If oHorarDia.ESTipoIntervalo7 = 1 Then
                If VB6Methods.IsNumeric6(oHorarDia.ESTpIntervFx7Fim) Then
                    interv7fim = Val(Strings.Left(oHorarDia.ESTpIntervFx7Ini, 2)) * 60 + Val(Strings.Right(oHorarDia.ESTpIntervFx7Ini, 2))
                Else
                    interv7fim = 0
                End If
                If VB6Methods.IsNumeric6(oHorarDia.ESTpIntervFx7Ini) Then
                    interv7ini = Val(Strings.Left(oHorarDia.ESTpIntervFx7Fim, 2)) * 60 + Val(Strings.Right(oHorarDia.ESTpIntervFx7Fim, 2))
                Else
                    interv7ini = 0
                End If
                If (interv7fim <> 0 And interv7ini <> 0) Then
                    dur7interv = interv7ini - interv7fim
                    If dur7interv < 0 Then
                        dur7interv = 0
                    End If
                Else
                    dur7interv = 0
                End If
                descrJornada = descrJornada & " Intervalo Ad7 Horário Fixo"
                descrJornada = descrJornada & " Duração Intervalo: " & CStr(dur7interv)
                descrJornada = descrJornada & " Início Intervalo Ad7: " & VB6Methods.Format6(oHorarDia.ESTpIntervFx7Ini, "0#\:0#", 0, 0)
                descrJornada = descrJornada & " Término Intervalo: " & VB6Methods.Format6(oHorarDia.ESTpIntervFx7Fim, "0#\:0#", 0, 0)
            ElseIf oHorarDia.ESTipoIntervalo7 = 2 Then
                dur7interv = oHorarDia.ESdurInterv7
                interv7fim = 0
                interv7ini = 0
                descrJornada = descrJornada & " Intervalo Ad7 Horário Variável"
                descrJornada = descrJornada & " Duração Intervalo: " & CStr(dur7interv)
            Else
                dur7interv = 0
                interv7fim = 0
                interv7ini = 0
            End If

            Dim interv8fim As Short
            Dim interv8ini As Short
            Dim dur8interv As Short

            ' Additional break 8 is the last one described. The day block ends after it, with no
            ' separator, so the next day's text follows directly.
            If oHorarDia.ESTipoIntervalo8 = 1 Then
                If VB6Methods.IsNumeric6(oHorarDia.ESTpIntervFx8Fim) Then
                    interv8fim = Val(Strings.Left(oHorarDia.ESTpIntervFx8Ini, 2)) * 60 + Val(Strings.Right(oHorarDia.ESTpIntervFx8Ini, 2))
                Else
                    interv8fim = 0
                End If
                If VB6Methods.IsNumeric6(oHorarDia.ESTpIntervFx8Ini) Then
                    interv8ini = Val(Strings.Left(oHorarDia.ESTpIntervFx8Fim, 2)) * 60 + Val(Strings.Right(oHorarDia.ESTpIntervFx8Fim, 2))
                Else
                    interv8ini = 0
                End If
                If (interv8fim <> 0 And interv8ini <> 0) Then
                    dur8interv = interv8ini - interv8fim
                    If dur8interv < 0 Then
                        dur8interv = 0
                    End If
                Else
                    dur8interv = 0
                End If
                descrJornada = descrJornada & " Intervalo Ad8 Horário Fixo"
                descrJornada = descrJornada & " Duração Intervalo: " & CStr(dur8interv)
                descrJornada = descrJornada & " Início Intervalo Ad8: " & VB6Methods.Format6(oHorarDia.ESTpIntervFx8Ini, "0#\:0#", 0, 0)
                descrJornada = descrJornada & " Término Intervalo: " & VB6Methods.Format6(oHorarDia.ESTpIntervFx8Fim, "0#\:0#", 0, 0)
            ElseIf oHorarDia.ESTipoIntervalo8 = 2 Then
                dur8interv = oHorarDia.ESdurInterv8
                interv8fim = 0
                interv8ini = 0
                descrJornada = descrJornada & " Intervalo Ad8 Horário Variável"
                descrJornada = descrJornada & " Duração Intervalo: " & CStr(dur8interv)
            Else
                dur8interv = 0
                interv8fim = 0
                interv8ini = 0
            End If
            ' Advancing to the next row here is what ends the loop. Adding an early jump to the
            ' next iteration above this line would repeat the same row forever.
            oHorarDia.LeProximo()
        End While
' Both the normal end of the loop and the error handler arrive here, so the mouse pointer is reset
' to default on every exit path.
L0:
        Me.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        Exit Sub
L1:
        ' The error number and description are passed to oErr.CR_ExibeErros together with the
        ' routine name shown in its message, and the return value is stored in X.
        X = oErr.CR_ExibeErros(Err.Number, Err.Description, 16, "MontaDescricaoJornada", 0)
        ' Resume L0 clears the error state and continues at the cleanup label. The method then
        ' returns normally to its caller, leaving descrJornada with whatever was appended before
        ' the failure.
        Resume L0
    End Sub

End Class
