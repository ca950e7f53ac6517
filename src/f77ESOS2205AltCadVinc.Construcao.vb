' Builds a VB6-style form, composes a readable text description of a work schedule, and looks up a
' person's earliest absence date. The constructor creates the business objects and empty string
' fields, then InitializeComponents groups designer controls into indexed control arrays.
' sMontaDescrJornada reads the day rows of the schedule in oHorar through oHorarDia. For each day
' it appends the weekday, entry and exit times, flexibility and up to nine interval descriptions
' to the shared descrJornada field. fGetDtIniCessao queries HIST_AFASTAMENTO for a person's
' earliest absence start. Both routines send failures through oErr using On Error labels and
' finish at a cleanup label.
Imports VBLibrary

Partial Class f77ESOS2205AltCadVinc
    Inherits VB6Form

    ''' <summary>
    ''' The constructor fills every field before InitializeComponents runs, so each object field
    ''' holds an instance and each string field holds text by the time the controls exist.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        MyBase.New()
        ' The string fields start as empty strings rather than Nothing, so later concatenation
        ' such as descrJornada & "..." begins from empty text.
        midEvento = ""
        ' One instance of each business object is created per form and kept for its lifetime;
        ' sMontaDescrJornada relies on oHorar and oHorarDia already existing when it is called.
        oEsoS2100 = New o77ESOCadTrabalhador()
        oEsoS2100Dep = New o77ESOCadTrabDEP()
        oExclEventos = New o77EsoExclEventos()
        oParFil = New o77ParametroFilialEsocial()
        oParGlo = New o77ParametroGlobalESocial()
        oFilial = New o76Filial()
        Me.oGRPS = New oGRPS()
        oHorar = New o76Horarios()
        oHorarDia = New o76HorarioDia()
        oDep = New o76Dependente()
        Me.oSauASO = New oSauASO()
        oInstEns = New o77EsoInstEnsino()
        oAgInt = New o77EsoAgIntegracao()
        sTipoEmpresa = ""
        sNrInEmpresa = ""
        lsUsrPrivInd = ""
        HoraChave = ""
        sParam = ""
        iIdentifAmbiente = ""
        sNatJuridica = ""
        ' descrJornada is the accumulator that sMontaDescrJornada appends to; it is set to empty
        ' only here, so each further call to that method adds to the text already present.
        descrJornada = ""
        sListaTreinam = ""
        InitializeComponents()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        opAlter = New VB6ControlArray(Of VB6OptionButton)(New VB6OptionButton() {opAlter_002, opAlter_001, opAlter_000})
        opRet = New VB6ControlArray(Of VB6OptionButton)(New VB6OptionButton() {opRet_001, opRet_000})
        cmdTodDes = New VB6ControlArray(Of VB6CommandButton)(New VB6CommandButton() {cmdTodDes_003, cmdTodDes_002, cmdTodDes_001, cmdTodDes_000})
        cmdTodSel = New VB6ControlArray(Of VB6CommandButton)(New VB6CommandButton() {cmdTodSel_003, cmdTodSel_002, cmdTodSel_001, cmdTodSel_000})
        lstDados = New VB6ControlArray(Of VB6CheckedListBox)(New VB6CheckedListBox() {lstDados_003, lstDados_002, lstDados_001, lstDados_000})
        txCampo = New VB6ControlArray(Of VB6TextBox)(New VB6TextBox() {txcampo_002, txcampo_003, txcampo_001, txcampo_000, txcampo_004})
        MyBase.ObjectIsInitializing = False
    End Sub

    ''' <summary>
    ''' Designer components are released only when called with disposing True; the Finally makes
    ''' sure the base form is disposed even if releasing the components throws.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    ''' <summary>
    ''' Appends to descrJornada a description of every day row of the schedule identified by
    ''' oHorar.CodHorario under company CR77Lib.P_EmpHorar. The caller must set oHorar before
    ''' calling, and must clear descrJornada first if a fresh text is wanted, because this method
    ''' only appends. One day reads like " Segunda-feira Entrada: 08:00 Saída: 17:00 Duração
    ''' Jornada: ..." followed by the flexibility and interval phrases.
    ''' </summary>
    Private Sub sMontaDescrJornada()
        ' Any runtime error, including a value too large for the CShort conversions, jumps to L1,
        ' which reports it and resumes at L0.
        On Error GoTo L1

        ' ES_durInterv0 and the iMinutosIni_1 / iMinutosIni_2 pair hold minutes for the main break
        ' between turn 1 and turn 2.
        Dim ES_durInterv0 As Short
        Dim iMinutosIni_1 As Short
        Dim iMinutosIni_2 As Short

        ' Each numbered triple holds the start minute, end minute and duration of one additional
        ' interval, 1 to 8; every branch below assigns all three, so no value carries over from
        ' the previous day row.
        Dim iMinutosIni1 As Short
        Dim iMinutosFim1 As Short
        Dim ES_durInterv1 As Short

        Dim iMinutosIni2 As Short
        Dim iMinutosFim2 As Short
        Dim ES_durInterv2 As Short

        Dim iMinutosIni3 As Short
        Dim iMinutosFim3 As Short
        Dim ES_durInterv3 As Short

        Dim iMinutosIni4 As Short
        Dim iMinutosFim4 As Short
        Dim ES_durInterv4 As Short

        Dim iMinutosIni5 As Short
        Dim iMinutosFim5 As Short
        Dim ES_durInterv5 As Short

        Dim iMinutosIni6 As Short
        Dim iMinutosFim6 As Short
        Dim ES_durInterv6 As Short

        Dim iMinutosIni7 As Short
        Dim iMinutosFim7 As Short
        Dim ES_durInterv7 As Short

        Dim iMinutosIni8 As Short
        Dim iMinutosFim8 As Short
        Dim ES_durInterv8 As Short

        ' The day query is keyed by company and schedule code; both are set before
        ' MontaSetDiaVariavel or MontaSetDiaFixo builds the selection.
        oHorarDia.CodEmpresa = CR77Lib.P_EmpHorar
        oHorarDia.CodHorario = Me.oHorar.CodHorario

        ' Selecionar jornada enquanto retorno do Select
        oHorarDia.TotalSet = True
        ' Se dia variável
        If Me.oHorar.ESHorDiaVariavel = 1 Then ' Sim
            ' Horário variável
            oHorarDia.MontaSetDiaVariavel()
            ' The fixed or variable label is written once, before the per-day loop, so it appears
            ' only at the start of the text and not for each day.
            Me.descrJornada = Me.descrJornada & " (Dia Variável)"
        Else
            oHorarDia.MontaSetDiaFixo()
            Me.descrJornada = Me.descrJornada & " (Dia Fixo)"
        End If

        ' The loop runs while Retorno is 0 and calls LeProximo at its end to fetch the next row,
        ' so each day row is described once; if no row is selected, only the fixed or variable
        ' label has been appended.
        While oHorarDia.Retorno = 0
            ' Tipo de dia
            Select Case oHorarDia.DiaSemana
                ' ** domingo
                Case 1
                    ' DiaSemana runs from 1 for Sunday to 7 for Saturday; any other value adds no
                    ' weekday name, but the rest of the row is still described.
                    Me.descrJornada = Me.descrJornada & " Domingo"
                ' ** segunda
                Case 2
                    Me.descrJornada = Me.descrJornada & " Segunda-feira"
                ' ** terça
                Case 3
                    Me.descrJornada = Me.descrJornada & " Terça-feira"
                ' ** quarta
                Case 4
                    Me.descrJornada = Me.descrJornada & " Quarta-feira"
                ' ** quinta
                Case 5
                    Me.descrJornada = Me.descrJornada & " Quinta-feira"
                ' ** sexta
                Case 6
                    Me.descrJornada = Me.descrJornada & " Sexta-feira"
                ' ** sábado
                Case 7
                    Me.descrJornada = Me.descrJornada & " Sábado"
            End Select
            ' The mask 0#\:0# puts a literal colon between two-digit groups, so a stored 800 or
            ' 0800 is shown as 08:00.
            Me.descrJornada = Me.descrJornada & " Entrada: " & VB6Methods.Format6(oHorarDia.HoraInicioTurno1, "0#\:0#", 0, 0)

            ' The exit time is the end of turn 2 when present; when Val of HoraFimTurno2 is 0, for
            ' example empty or "0000", the day has one turn and the end of turn 1 is shown
            ' instead.
            Me.descrJornada = Me.descrJornada & " Saída: " & IIf(Val(oHorarDia.HoraFimTurno2) = 0, VB6Methods.Format6(oHorarDia.HoraFimTurno1, "0#\:0#", 0, 0), VB6Methods.Format6(oHorarDia.HoraFimTurno2, "0#\:0#", 0, 0))

            ' The working-day duration is appended exactly as stored, with no time formatting.
            Me.descrJornada = Me.descrJornada & " Duração Jornada: " & oHorarDia.ESdurJornada

            ' Se não permite flexibilidade de horário
            If Me.oHorar.ESperHorFlexivel = 0 Then
                ' Flexibility is a schedule-level setting read from oHorar, so the same phrase
                ' repeats on every day row.
                Me.descrJornada = Me.descrJornada & " Não Permite Flexibilidade"
            Else
                Me.descrJornada = Me.descrJornada & " Permite Flexibilidade"
            End If
            ' Duração intervalo
            If VB6Methods.IsNumeric6(oHorarDia.HoraFimTurno1) Then
                ' HHMM text becomes minutes from midnight: Left 2 gives the hours and Right 2 the
                ' minutes, so "1200" becomes 12*60+0 = 720. Non-numeric text yields 0, which the
                ' check below treats as not informed.
                iMinutosIni_1 = CShort((Val(Microsoft.VisualBasic.Left(oHorarDia.HoraFimTurno1, 2)) * 60) + Val(Microsoft.VisualBasic.Right(oHorarDia.HoraFimTurno1, 2)))
            Else
                iMinutosIni_1 = CShort(0)
            End If
            If VB6Methods.IsNumeric6(oHorarDia.HoraInicioTurno2) Then
                ' The start of turn 2 marks the end of the main break; "1300" becomes 13*60 = 780.
                iMinutosIni_2 = CShort((Val(Microsoft.VisualBasic.Left(oHorarDia.HoraInicioTurno2, 2)) * 60) + Val(Microsoft.VisualBasic.Right(oHorarDia.HoraInicioTurno2, 2)))
            Else
                iMinutosIni_2 = CShort(0)
            End If

            ' A zero on either side counts as a missing time, so no duration is derived; with 720
            ' and 780 the break is 780-720 = 60 minutes. A time of exactly "0000" also gives 0 and
            ' is treated as missing.
            If iMinutosIni_1 <> 0 And iMinutosIni_2 <> 0 Then
                ES_durInterv0 = iMinutosIni_2 - iMinutosIni_1
                ' A negative result, such as a break from 2330 (1410) to 0030 (30), gives 30-1410
                ' = -1380 and is clamped to 0.
                If ES_durInterv0 < 0 Then ES_durInterv0 = 0
            Else
                ES_durInterv0 = 0
            End If

            ' Tipo de intervalo
            If oHorarDia.ESTipoIntervalo0 = 1 Then
                ' Type 1 is a fixed-time break and type 2 a variable one; any other value appends
                ' no type label.
                Me.descrJornada = Me.descrJornada & " Intervalo Horário Fixo"
            ElseIf oHorarDia.ESTipoIntervalo0 = 2 Then
                Me.descrJornada = Me.descrJornada & " Intervalo Horário Variável"
            Else
                '  Não informou tipo de intervalo
            End If

            If ES_durInterv0 > 0 Then
                ' The main break duration is printed only when positive, so a missing or clamped
                ' break adds no duration phrase.
                Me.descrJornada = Me.descrJornada & " Duração Intervalo: " & ES_durInterv0
            End If
            If VB6Methods.IsNumeric6(oHorarDia.HoraFimTurno1) And oHorarDia.ESTipoIntervalo0 = 1 Then
                ' The start and end times of the main break are printed only for fixed-type breaks
                ' whose time text is numeric.
                Me.descrJornada = Me.descrJornada & " Início Intervalo: " & VB6Methods.Format6(oHorarDia.HoraFimTurno1, "0#\:0#", 0, 0)
            End If
            If VB6Methods.IsNumeric6(oHorarDia.HoraInicioTurno2) And oHorarDia.ESTipoIntervalo0 = 1 Then
                Me.descrJornada = Me.descrJornada & " Término Intervalo: " & VB6Methods.Format6(oHorarDia.HoraInicioTurno2, "0#\:0#", 0, 0)
            End If

            ' ** primeiro intervalo adicional
            ' Tipo de intervalo
            If oHorarDia.ESTipoIntervalo1 = 1 Then
                ' For a fixed additional interval, the duration is the end minus the start in
                ' minutes, derived as for the main break; "1000" and "1015" give 600 and 615, so
                ' the duration is 15.
                If VB6Methods.IsNumeric6(oHorarDia.ESTpIntervFx1Fim) Then
                    iMinutosIni1 = CShort((Val(Microsoft.VisualBasic.Left(oHorarDia.ESTpIntervFx1Ini, 2)) * 60) + Val(Microsoft.VisualBasic.Right(oHorarDia.ESTpIntervFx1Ini, 2)))
                Else
                    iMinutosIni1 = CShort(0)
                End If
                If VB6Methods.IsNumeric6(oHorarDia.ESTpIntervFx1Ini) Then
                    iMinutosFim1 = CShort((Val(Microsoft.VisualBasic.Left(oHorarDia.ESTpIntervFx1Fim, 2)) * 60) + Val(Microsoft.VisualBasic.Right(oHorarDia.ESTpIntervFx1Fim, 2)))
                Else
                    iMinutosFim1 = CShort(0)
                End If

                ' Both ends must be non-zero for a duration to be computed, and a negative
                ' difference is clamped to 0, as for the main break.
                If iMinutosIni1 <> 0 And iMinutosFim1 <> 0 Then
                    ES_durInterv1 = iMinutosFim1 - iMinutosIni1
                    If ES_durInterv1 < 0 Then ES_durInterv1 = 0
                Else
                    ES_durInterv1 = CShort(0)
                End If

                ' Unlike the main break, a fixed additional interval always prints its duration,
                ' even 0, and prints its start and end times without a numeric check.
                Me.descrJornada = Me.descrJornada & " Intervalo Ad1 Horário Fixo"
                Me.descrJornada = Me.descrJornada & " Duração Intervalo: " & ES_durInterv1
                Me.descrJornada = Me.descrJornada & " Início Intervalo Ad1: " & VB6Methods.Format6(oHorarDia.ESTpIntervFx1Ini, "0#\:0#", 0, 0)
                Me.descrJornada = Me.descrJornada & " Término Intervalo: " & VB6Methods.Format6(oHorarDia.ESTpIntervFx1Fim, "0#\:0#", 0, 0)
            ElseIf oHorarDia.ESTipoIntervalo1 = 2 Then
                ' For a variable interval, the stored ESdurInterv1 is used as the duration and the
                ' start and end minutes are zeroed, since a variable break has no fixed clock
                ' times.
                ES_durInterv1 = oHorarDia.ESdurInterv1
                iMinutosIni1 = 0
                iMinutosFim1 = 0
                Me.descrJornada = Me.descrJornada & " Intervalo Ad1 Horário Variável"
                Me.descrJornada = Me.descrJornada & " Duração Intervalo: " & ES_durInterv1
            Else
                ' Não informou tipo de intervalo
                ES_durInterv1 = CShort(0)
                ' When no interval type is given, nothing is appended and the whole triple is
                ' zeroed.
                iMinutosIni1 = CShort(0)
                iMinutosFim1 = CShort(0)
            End If

            ' ** segundo intervalo adicional
            ' Tipo de intervalo
            If oHorarDia.ESTipoIntervalo2 = 1 Then
                ' Intervals 2 to 8 repeat the logic of interval 1 with their own numbered fields
                ' and labels, so a change to one block has to be made in all eight.
                If VB6Methods.IsNumeric6(oHorarDia.ESTpIntervFx2Fim) Then
                    iMinutosIni2 = CShort((Val(Microsoft.VisualBasic.Left(oHorarDia.ESTpIntervFx2Ini, 2)) * 60) + Val(Microsoft.VisualBasic.Right(oHorarDia.ESTpIntervFx2Ini, 2)))
                Else
                    iMinutosIni2 = CShort(0)
                End If
                If VB6Methods.IsNumeric6(oHorarDia.ESTpIntervFx2Ini) Then
                    iMinutosFim2 = CShort((Val(Microsoft.VisualBasic.Left(oHorarDia.ESTpIntervFx2Fim, 2)) * 60) + Val(Microsoft.VisualBasic.Right(oHorarDia.ESTpIntervFx2Fim, 2)))
                Else
                    iMinutosFim2 = CShort(0)
                End If

                If iMinutosIni2 <> 0 And iMinutosFim2 <> 0 Then
                    ES_durInterv2 = iMinutosFim2 - iMinutosIni2
                    If ES_durInterv2 < 0 Then ES_durInterv2 = 0
                Else
                    ES_durInterv2 = CShort(0)
                End If

                Me.descrJornada = Me.descrJornada & " Intervalo Ad2 Horário Fixo"
                Me.descrJornada = Me.descrJornada & " Duração Intervalo: " & ES_durInterv2
                Me.descrJornada = Me.descrJornada & " Início Intervalo Ad2: " & VB6Methods.Format6(oHorarDia.ESTpIntervFx2Ini, "0#\:0#", 0, 0)
                Me.descrJornada = Me.descrJornada & " Término Intervalo: " & VB6Methods.Format6(oHorarDia.ESTpIntervFx2Fim, "0#\:0#", 0, 0)
            ElseIf oHorarDia.ESTipoIntervalo2 = 2 Then
                ES_durInterv2 = oHorarDia.ESdurInterv2
                iMinutosIni2 = 0
                iMinutosFim2 = 0
                Me.descrJornada = Me.descrJornada & " Intervalo Ad2 Horário Variável"
                Me.descrJornada = Me.descrJornada & " Duração Intervalo: " & ES_durInterv2
            Else
                ' Não informou tipo de intervalo
                ES_durInterv2 = CShort(0)
                iMinutosIni2 = CShort(0)
                iMinutosFim2 = CShort(0)
            End If

            ' ** terceiro intervalo adicional
            ' Tipo de intervalo
            If oHorarDia.ESTipoIntervalo3 = 1 Then
                If VB6Methods.IsNumeric6(oHorarDia.ESTpIntervFx3Fim) Then
                    iMinutosIni3 = CShort((Val(Microsoft.VisualBasic.Left(oHorarDia.ESTpIntervFx3Ini, 2)) * 60) + Val(Microsoft.VisualBasic.Right(oHorarDia.ESTpIntervFx3Ini, 2)))
                Else
                    iMinutosIni3 = CShort(0)
                End If
                If VB6Methods.IsNumeric6(oHorarDia.ESTpIntervFx3Ini) Then
                    iMinutosFim3 = CShort((Val(Microsoft.VisualBasic.Left(oHorarDia.ESTpIntervFx3Fim, 2)) * 60) + Val(Microsoft.VisualBasic.Right(oHorarDia.ESTpIntervFx3Fim, 2)))
                Else
                    iMinutosFim3 = CShort(0)
                End If

                If iMinutosIni3 <> 0 And iMinutosFim3 <> 0 Then
                    ES_durInterv3 = iMinutosFim3 - iMinutosIni3
                    If ES_durInterv3 < 0 Then ES_durInterv3 = 0
                Else
                    ES_durInterv3 = CShort(0)
                End If

                Me.descrJornada = Me.descrJornada & " Intervalo Ad3 Horário Fixo"
                Me.descrJornada = Me.descrJornada & " Duração Intervalo: " & ES_durInterv3
                Me.descrJornada = Me.descrJornada & " Início Intervalo Ad3: " & VB6Methods.Format6(oHorarDia.ESTpIntervFx3Ini, "0#\:0#", 0, 0)
                Me.descrJornada = Me.descrJornada & " Término Intervalo: " & VB6Methods.Format6(oHorarDia.ESTpIntervFx3Fim, "0#\:0#", 0, 0)
            ElseIf oHorarDia.ESTipoIntervalo3 = 2 Then
                ES_durInterv3 = oHorarDia.ESdurInterv3
                iMinutosIni3 = 0
                iMinutosFim3 = 0
                Me.descrJornada = Me.descrJornada & " Intervalo Ad3 Horário Variável"
                Me.descrJornada = Me.descrJornada & " Duração Intervalo: " & ES_durInterv3
            Else
                ' Não informou tipo de intervalo
                ES_durInterv3 = CShort(0)
                iMinutosIni3 = CShort(0)
                iMinutosFim3 = CShort(0)
            End If

            ' ** quarto intervalo adicional
            ' Tipo de intervalo
            If oHorarDia.ESTipoIntervalo4 = 1 Then
                If VB6Methods.IsNumeric6(oHorarDia.ESTpIntervFx4Fim) Then
                    iMinutosIni4 = CShort((Val(Microsoft.VisualBasic.Left(oHorarDia.ESTpIntervFx4Ini, 2)) * 60) + Val(Microsoft.VisualBasic.Right(oHorarDia.ESTpIntervFx4Ini, 2)))
                Else
                    iMinutosIni4 = CShort(0)
                End If
                If VB6Methods.IsNumeric6(oHorarDia.ESTpIntervFx4Ini) Then
                    iMinutosFim4 = CShort((Val(Microsoft.VisualBasic.Left(oHorarDia.ESTpIntervFx4Fim, 2)) * 60) + Val(Microsoft.VisualBasic.Right(oHorarDia.ESTpIntervFx4Fim, 2)))
                Else
                    iMinutosFim4 = CShort(0)
                End If

                If iMinutosIni4 <> 0 And iMinutosFim4 <> 0 Then
                    ES_durInterv4 = iMinutosFim4 - iMinutosIni4
                    If ES_durInterv4 < 0 Then ES_durInterv4 = 0
                Else
                    ES_durInterv4 = CShort(0)
                End If

                Me.descrJornada = Me.descrJornada & " Intervalo Ad4 Horário Fixo"
                Me.descrJornada = Me.descrJornada & " Duração Intervalo: " & ES_durInterv4
                Me.descrJornada = Me.descrJornada & " Início Intervalo Ad4: " & VB6Methods.Format6(oHorarDia.ESTpIntervFx4Ini, "0#\:0#", 0, 0)
                Me.descrJornada = Me.descrJornada & " Término Intervalo: " & VB6Methods.Format6(oHorarDia.ESTpIntervFx4Fim, "0#\:0#", 0, 0)
            ElseIf oHorarDia.ESTipoIntervalo4 = 2 Then
                ES_durInterv4 = oHorarDia.ESdurInterv4
                iMinutosIni4 = 0
                iMinutosFim4 = 0
                Me.descrJornada = Me.descrJornada & " Intervalo Ad4 Horário Variável"
                Me.descrJornada = Me.descrJornada & " Duração Intervalo: " & ES_durInterv4
            Else
                ' Não informou tipo de intervalo
                ES_durInterv4 = CShort(0)
                iMinutosIni4 = CShort(0)
                iMinutosFim4 = CShort(0)
            End If

            ' Intervals 5 to 8 have no heading comment but follow the same fixed, variable and
            ' none rules as intervals 1 to 4.
            If oHorarDia.ESTipoIntervalo5 = 1 Then
                If VB6Methods.IsNumeric6(oHorarDia.ESTpIntervFx5Fim) Then
                    iMinutosIni5 = CShort((Val(Microsoft.VisualBasic.Left(oHorarDia.ESTpIntervFx5Ini, 2)) * 60) + Val(Microsoft.VisualBasic.Right(oHorarDia.ESTpIntervFx5Ini, 2)))
                Else
                    iMinutosIni5 = CShort(0)
                End If
                If VB6Methods.IsNumeric6(oHorarDia.ESTpIntervFx5Ini) Then
                    iMinutosFim5 = CShort((Val(Microsoft.VisualBasic.Left(oHorarDia.ESTpIntervFx5Fim, 2)) * 60) + Val(Microsoft.VisualBasic.Right(oHorarDia.ESTpIntervFx5Fim, 2)))
                Else
                    iMinutosFim5 = CShort(0)
                End If

                If iMinutosIni5 <> 0 And iMinutosFim5 <> 0 Then
                    ES_durInterv5 = iMinutosFim5 - iMinutosIni5
                    If ES_durInterv5 < 0 Then ES_durInterv5 = 0
                Else
                    ES_durInterv5 = CShort(0)
                End If

                Me.descrJornada = Me.descrJornada & " Intervalo Ad5 Horário Fixo"
                Me.descrJornada = Me.descrJornada & " Duração Intervalo: " & ES_durInterv5
                Me.descrJornada = Me.descrJornada & " Início Intervalo Ad5: " & VB6Methods.Format6(oHorarDia.ESTpIntervFx5Ini, "0#\:0#", 0, 0)
                Me.descrJornada = Me.descrJornada & " Término Intervalo: " & VB6Methods.Format6(oHorarDia.ESTpIntervFx5Fim, "0#\:0#", 0, 0)
            ElseIf oHorarDia.ESTipoIntervalo5 = 2 Then
                ES_durInterv5 = oHorarDia.ESdurInterv5
                iMinutosIni5 = 0
                iMinutosFim5 = 0
                Me.descrJornada = Me.descrJornada & " Intervalo Ad5 Horário Variável"
                Me.descrJornada = Me.descrJornada & " Duração Intervalo: " & ES_durInterv5
            Else
                ' Não informou tipo de intervalo
                ES_durInterv5 = CShort(0)
                iMinutosIni5 = CShort(0)
                iMinutosFim5 = CShort(0)
            End If

            If oHorarDia.ESTipoIntervalo6 = 1 Then
                If VB6Methods.IsNumeric6(oHorarDia.ESTpIntervFx6Fim) Then
                    iMinutosIni6 = CShort((Val(Microsoft.VisualBasic.Left(oHorarDia.ESTpIntervFx6Ini, 2)) * 60) + Val(Microsoft.VisualBasic.Right(oHorarDia.ESTpIntervFx6Ini, 2)))
                Else
                    iMinutosIni6 = CShort(0)
                End If
                If VB6Methods.IsNumeric6(oHorarDia.ESTpIntervFx6Ini) Then
                    iMinutosFim6 = CShort((Val(Microsoft.VisualBasic.Left(oHorarDia.ESTpIntervFx6Fim, 2)) * 60) + Val(Microsoft.VisualBasic.Right(oHorarDia.ESTpIntervFx6Fim, 2)))
                Else
                    iMinutosFim6 = CShort(0)
                End If

                If iMinutosIni6 <> 0 And iMinutosFim6 <> 0 Then
                    ES_durInterv6 = iMinutosFim6 - iMinutosIni6
                    If ES_durInterv6 < 0 Then ES_durInterv6 = 0
                Else
                    ES_durInterv6 = CShort(0)
                End If

                Me.descrJornada = Me.descrJornada & " Intervalo Ad6 Horário Fixo"
                Me.descrJornada = Me.descrJornada & " Duração Intervalo: " & ES_durInterv6
                Me.descrJornada = Me.descrJornada & " Início Intervalo Ad6: " & VB6Methods.Format6(oHorarDia.ESTpIntervFx6Ini, "0#\:0#", 0, 0)
                Me.descrJornada = Me.descrJornada & " Término Intervalo: " & VB6Methods.Format6(oHorarDia.ESTpIntervFx6Fim, "0#\:0#", 0, 0)
            ElseIf oHorarDia.ESTipoIntervalo6 = 2 Then
                ES_durInterv6 = oHorarDia.ESdurInterv6
                iMinutosIni6 = 0
                iMinutosFim6 = 0
                Me.descrJornada = Me.descrJornada & " Intervalo Ad6 Horário Variável"
                Me.descrJornada = Me.descrJornada & " Duração Intervalo: " & ES_durInterv6
            Else
                ' Não informou tipo de intervalo
                ES_durInterv6 = CShort(0)
                iMinutosIni6 = CShort(0)
                iMinutosFim6 = CShort(0)
            End If

            If oHorarDia.ESTipoIntervalo7 = 1 Then
                If VB6Methods.IsNumeric6(oHorarDia.ESTpIntervFx7Fim) Then
                    iMinutosIni7 = CShort((Val(Microsoft.VisualBasic.Left(oHorarDia.ESTpIntervFx7Ini, 2)) * 60) + Val(Microsoft.VisualBasic.Right(oHorarDia.ESTpIntervFx7Ini, 2)))
                Else
                    iMinutosIni7 = CShort(0)
                End If
                If VB6Methods.IsNumeric6(oHorarDia.ESTpIntervFx7Ini) Then
                    iMinutosFim7 = CShort((Val(Microsoft.VisualBasic.Left(oHorarDia.ESTpIntervFx7Fim, 2)) * 60) + Val(Microsoft.VisualBasic.Right(oHorarDia.ESTpIntervFx7Fim, 2)))
                Else
                    iMinutosFim7 = CShort(0)
                End If

                If iMinutosIni7 <> 0 And iMinutosFim7 <> 0 Then
                    ES_durInterv7 = iMinutosFim7 - iMinutosIni7
                    If ES_durInterv7 < 0 Then ES_durInterv7 = 0
                Else
                    ES_durInterv7 = CShort(0)
                End If

                Me.descrJornada = Me.descrJornada & " Intervalo Ad7 Horário Fixo"
                Me.descrJornada = Me.descrJornada & " Duração Intervalo: " & ES_durInterv7
                Me.descrJornada = Me.descrJornada & " Início Intervalo Ad7: " & VB6Methods.Format6(oHorarDia.ESTpIntervFx7Ini, "0#\:0#", 0, 0)
                Me.descrJornada = Me.descrJornada & " Término Intervalo: " & VB6Methods.Format6(oHorarDia.ESTpIntervFx7Fim, "0#\:0#", 0, 0)
            ElseIf oHorarDia.ESTipoIntervalo7 = 2 Then
                ES_durInterv7 = oHorarDia.ESdurInterv7
                iMinutosIni7 = 0
                iMinutosFim7 = 0
                Me.descrJornada = Me.descrJornada & " Intervalo Ad7 Horário Variável"
                Me.descrJornada = Me.descrJornada & " Duração Intervalo: " & ES_durInterv7
            Else
                ' Não informou tipo de intervalo
                ES_durInterv7 = CShort(0)
                iMinutosIni7 = CShort(0)
                iMinutosFim7 = CShort(0)
            End If

            If oHorarDia.ESTipoIntervalo8 = 1 Then
                If VB6Methods.IsNumeric6(oHorarDia.ESTpIntervFx8Fim) Then
                    iMinutosIni8 = CShort((Val(Microsoft.VisualBasic.Left(oHorarDia.ESTpIntervFx8Ini, 2)) * 60) + Val(Microsoft.VisualBasic.Right(oHorarDia.ESTpIntervFx8Ini, 2)))
                Else
                    iMinutosIni8 = CShort(0)
                End If
                If VB6Methods.IsNumeric6(oHorarDia.ESTpIntervFx8Ini) Then
                    iMinutosFim8 = CShort((Val(Microsoft.VisualBasic.Left(oHorarDia.ESTpIntervFx8Fim, 2)) * 60) + Val(Microsoft.VisualBasic.Right(oHorarDia.ESTpIntervFx8Fim, 2)))
                Else
                    iMinutosFim8 = CShort(0)
                End If

                If iMinutosIni8 <> 0 And iMinutosFim8 <> 0 Then
                    ES_durInterv8 = iMinutosFim8 - iMinutosIni8
                    If ES_durInterv8 < 0 Then ES_durInterv8 = 0
                Else
                    ES_durInterv8 = CShort(0)
                End If

                Me.descrJornada = Me.descrJornada & " Intervalo Ad8 Horário Fixo"
                Me.descrJornada = Me.descrJornada & " Duração Intervalo: " & ES_durInterv8
                Me.descrJornada = Me.descrJornada & " Início Intervalo Ad8: " & VB6Methods.Format6(oHorarDia.ESTpIntervFx8Ini, "0#\:0#", 0, 0)
                Me.descrJornada = Me.descrJornada & " Término Intervalo: " & VB6Methods.Format6(oHorarDia.ESTpIntervFx8Fim, "0#\:0#", 0, 0)
            ElseIf oHorarDia.ESTipoIntervalo8 = 2 Then
                ES_durInterv8 = oHorarDia.ESdurInterv8
                iMinutosIni8 = 0
                iMinutosFim8 = 0
                Me.descrJornada = Me.descrJornada & " Intervalo Ad8 Horário Variável"
                Me.descrJornada = Me.descrJornada & " Duração Intervalo: " & ES_durInterv8
            Else
                ' Não informou tipo de intervalo
                ES_durInterv8 = CShort(0)
                iMinutosIni8 = CShort(0)
                iMinutosFim8 = CShort(0)
            End If

            ' Ler próximo registro
            oHorarDia.LeProximo()
        End While
' Both the normal end of the loop and the error path arrive here, so the mouse pointer is reset to
' the default on every exit.
L0:
        Me.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Exit Sub
L1:
        ' The error is shown under the routine name and its return value goes to X; the method
        ' then resumes at L0, so descrJornada keeps whatever text was appended before the failure.
        X = oErr.CR_ExibeErros(Err.Number, Err.Description, 16, "MontaDescricaoJornada", 0)
        Resume L0

    End Sub

    ''' <summary>
    ''' Returns the earliest hafDataInicioAfast for the person. The result is the field's value when
    ''' the first row holds a date, an empty string when there is no row or the field is not a date,
    ''' and -1 when an error occurs. The return type is Object, so callers have to test which kind
    ''' of value came back.
    ''' </summary>
    Private Function fGetDtIniCessao(ByVal pCodPessoa As Integer) As Object
        On Error GoTo L1

        Dim Sql As String = ""

        ' The default result is an empty string, which is what the caller receives when the query
        ' finds no rows.
        fGetDtIniCessao = ""

        ' Every HIST_AFASTAMENTO row for the person is selected, and the ascending order on the
        ' start date makes the first row the earliest absence.
        Sql = "SELECT * FROM HIST_AFASTAMENTO WHERE"
        Sql = Sql & " hafCodPessoa=" & pCodPessoa
        Sql = Sql & " ORDER BY hafDataInicioAfast ASC"

        Dim R As ADODB.Recordset
        ' The query runs on the HSIS.BDConexao connection; if Execute fails, control jumps to L1
        ' before R is assigned.
        R = HSIS.BDConexao.Execute(Sql)

        ' Only the first row is read; EOF being True means the person has no absence history, and
        ' the empty default stands.
        If Not R.EOF Then
            fGetDtIniCessao = If(VB6Methods.IsDate6(R.Fields("hafDataInicioAfast").Value), R.Fields("hafDataInicioAfast").Value, "")
        End If
L0:
        ' Both paths reach this point, and R is still Nothing when the failure came before Execute
        ' returned, hence the check before Close.
        If Not (R Is Nothing) Then
            R.Close()
        End If
        R = Nothing
        Sql = ""

        Exit Function
L1:
        ' The error goes to oErr with a fixed context label; -1 then marks the failure for the
        ' caller, and cleanup runs at L0.
        oErr.CR_TrataErros(Err.Number, ErrorToString, 0, "Verifica Afastamento")
        fGetDtIniCessao = CInt(-1)
        Resume L0

        'fim do tratamento de erros
    End Function

    ''' <summary>
    ''' When the form is first shown, it is resized to fit its controls; GrowAndShrink lets AutoSize
    ''' make the form smaller as well as larger.
    ''' </summary>
    Private Sub Me_Shown(sender As Object, e As System.EventArgs) Handles MyBase.Shown
        ' AutoSize is set through a cast to Form, so the Windows Forms property on the base form
        ' is the one that changes.
        DirectCast(Me, Form).AutoSize = True
        Me.AutoSizeMode = Windows.Forms.AutoSizeMode.GrowAndShrink

    End Sub

    ''' <summary>
    ''' Drops onto CmdBusca reach this handler, which takes no action, so a drop changes nothing on
    ''' the form.
    ''' </summary>
    Private Sub CmdBusca_OLEDragDrop(ByRef data As VB6DataObject, ByRef effect As Integer, ByRef button As Short, ByRef shift As Short, ByRef x As Single, ByRef y As Single) Handles CmdBusca.OLEDragDrop

    End Sub
End Class
