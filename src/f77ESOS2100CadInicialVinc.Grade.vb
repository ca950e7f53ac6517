' Builds the header row of the GridHeader grid so that its columns match the kind of event held in
' mTipoEvento. sMontaGrid turns off redraw, clears the grid, sizes the row count from the control
' height, fixes 216 columns and hides all of them by zeroing their widths. It then walks the
' columns in turn, writing each label into row 0 and giving a non-zero width and an alignment only
' to the columns that apply to the current mTipoEvento; every other column keeps width zero.
' mTipoEvento must already hold its value when the method runs, and calling the method again after
' that value changes rebuilds the whole header.
Imports VB = Microsoft.VisualBasic
Imports System.Data.OleDb
Imports System.Math
Imports System.Xml.Serialization

Partial Friend Class f77ESOS2100CadInicialVinc
    Inherits VBLibrary.VB6Form

    ''' <summary>
    ''' Each column index is fixed whatever event is shown. The event only decides which indexes get
    ''' a non-zero width and a label, so columns are hidden rather than removed: index 203, for
    ''' example, is "Nr.Recibo" for every event. A new column must take an index below 216 that
    ''' nothing labels yet, such as 168 or 169, or Cols and both loops have to grow together.
    ''' </summary>
    Public Sub sMontaGrid()

        ' Short is wide enough because both loops only run from 0 to 215.
        Dim iCol As Short

        ' Tracing event 4 through the tests below, the visible columns are 1 to 29 except 19 and
        ' 25, then 35, 99, 104, 129, 131, 132, 134, 135 and 203; every other index is either
        ' labeled with width zero or never labeled.
        With Me.GridHeader
            ' Painting stays off while the 216 columns are reset one by one. It is turned back on
            ' only by the last statement of the method, so the header is shown once, in its
            ' finished form.
            .Redraw = False
            ' The branches below write only the columns their event uses and never reset the
            ' others. Whatever an earlier call left in the remaining cells is handled only by this
            ' call.
            .Clear()

            ' The row count follows the current height of the control in steps of 230 units; for
            ' example, a height of 4600 gives 20 rows. If the height changes later, the old row
            ' count stays until this method runs again.
            .Rows = .Height / 230
            ' Every .Text assignment below writes into the cell at the current Row and Col. Fixing
            ' Row at 0 here makes all labels land in the header row.
            .Row = 0

            ' The 216 columns cover indexes 0 to 215, which is the range both loops walk and the
            ' highest index labeled (215).
            .Cols = 216

            ' Zeroing every width first makes zero the default. Any column a branch skips, and
            ' indexes 168 and 169, which nothing labels, therefore stay hidden.
            For iCol = 0 To 215
                .ColWidth(iCol) = 0
            Next

            ' Each label follows the same steps: select the column, set its width and alignment by
            ' index, then write .Text into the selected cell. Writing Text before moving Col would
            ' overwrite the previous column's label.
            .Col = 0
            .ColWidth(0) = 0 : .ColAlignment(0) = 5
            ' Column 0 gets the "Sel." label but width zero, so it has a header yet is never
            ' visible.
            .Text = "Sel."

            .Col = 1
            .ColWidth(1) = 1000 : .ColAlignment(1) = 5
            .Text = "Data"

            .Col = 2
            .ColWidth(2) = 1000 : .ColAlignment(2) = 5
            .Text = "Hora"

            .Col = 3
            .ColWidth(3) = 1000 : .ColAlignment(3) = 5
            .Text = "Cód.Emp."

            .Col = 4
            .ColWidth(4) = 1000 : .ColAlignment(4) = 5
            .Text = "Nro.Filial"

            .Col = 5
            .ColWidth(5) = 2500 : .ColAlignment(5) = 2
            .Text = "Nome Filial"

            .Col = 6
            .ColWidth(6) = 1300 : .ColAlignment(6) = 5
            .Text = "CPF"

            .Col = 7
            .ColWidth(7) = 1300 : .ColAlignment(7) = 5
            .Text = "NIS"

            .Col = 8
            .ColWidth(8) = 1300 : .ColAlignment(8) = 5
            .Text = "Matr.Humanus"

            .Col = 9
            .ColWidth(9) = 1800 : .ColAlignment(9) = 5
            .Text = "Identificação Pessoa"

            .Col = 10
            .ColWidth(10) = 1800 : .ColAlignment(10) = 5
            .Text = "Matr.eSocial"

            .Col = 11
            .ColWidth(11) = 2000 : .ColAlignment(11) = 2
            .Text = "Tipo Categoria"

            .Col = 12
            .ColWidth(12) = 4000 : .ColAlignment(12) = 2
            .Text = "Tipo Vínculo"

            ' For events 1 and 8 the two generation-interval columns are labeled but kept at width
            ' zero, while every other event, including 4, shows them at 1800. Event 8 therefore
            ' differs from event 3 only in these two columns.
            If mTipoEvento = 1 Or mTipoEvento = 8 Then
                .Col = 13
                .ColWidth(13) = 0 : .ColAlignment(13) = 5
                .Text = "Início Intervalo Geração"

                .Col = 14
                .ColWidth(14) = 0 : .ColAlignment(14) = 5
                .Text = "Final Intervalo Geração"
            Else
                .Col = 13
                .ColWidth(13) = 1800 : .ColAlignment(13) = 5
                .Text = "Início Intervalo Geração"

                .Col = 14
                .ColWidth(14) = 1800 : .ColAlignment(14) = 5
                .Text = "Final Intervalo Geração"
            End If

            .Col = 15
            .ColWidth(15) = 1200 : .ColAlignment(15) = 5
            .Text = "Data Geração"

            .Col = 16
            .ColWidth(16) = 1300 : .ColAlignment(16) = 5
            .Text = "Selecionado"

            .Col = 17
            .ColWidth(17) = 1300 : .ColAlignment(17) = 5
            .Text = "Exportado"

            .Col = 18
            .ColWidth(18) = 1000 : .ColAlignment(18) = 5
            .Text = "Evento"

            .Col = 19
            .ColWidth(19) = 0 : .ColAlignment(19) = 5
            .Text = ""

            .Col = 20
            .ColWidth(20) = 3700 : .ColAlignment(20) = 5
            .Text = "Id.Evento"

            .Col = 21
            .ColWidth(21) = 1400 : .ColAlignment(21) = 5
            .Text = "Retificação"

            .Col = 22
            .ColWidth(22) = 4000 : .ColAlignment(22) = 2
            .Text = "Nro. Recibo"

            .Col = 23
            .ColWidth(23) = 1400 : .ColAlignment(23) = 5
            .Text = "Id.Ambiente"

            .Col = 24
            .ColWidth(24) = 1400 : .ColAlignment(24) = 5
            .Text = "Proc.Emissão"

            .Col = 25
            .ColWidth(25) = 0 : .ColAlignment(25) = 5
            .Text = ""

            .Col = 26
            .ColWidth(26) = 2500 : .ColAlignment(26) = 2
            .Text = "Versão Proc.Emissão"

            .Col = 27
            .ColWidth(27) = 1200 : .ColAlignment(27) = 5
            .Text = "Tp.Inscr."

            .Col = 28
            .ColWidth(28) = 1500 : .ColAlignment(28) = 5
            .Text = "Nr.Inscrição"

            .Col = 29
            .ColWidth(29) = 3000 : .ColAlignment(29) = 2
            .Text = "Nome Trabalhador"


            ' Columns 30 to 34 are labeled only when mTipoEvento is not 4. For 4 they are skipped
            ' and keep the zero width from the opening loop.
            If mTipoEvento <> 4 Then
                .Col = 30
                .ColWidth(30) = 1000 : .ColAlignment(30) = 5
                .Text = "Sexo"

                .Col = 31
                .ColWidth(31) = 2000 : .ColAlignment(31) = 2
                .Text = "Raça/Cor"

                .Col = 32
                .ColWidth(32) = 1500 : .ColAlignment(32) = 2
                .Text = "Estado Civil"

                .Col = 33
                .ColWidth(33) = 6000 : .ColAlignment(33) = 2
                .Text = "Grau Instrução"

                .Col = 34
                .ColWidth(34) = 3000 : .ColAlignment(34) = 2
                .Text = "Nome Social"
            End If

            ' Birth date sits outside every event test, so it is visible for each mTipoEvento,
            ' including 4.
            .Col = 35
            .ColWidth(35) = 1200 : .ColAlignment(35) = 5
            .Text = "Dt.Nascto."

            ' This block, up to column 95, is skipped for event 4, so for 4 every column from 36
            ' to 95 stays hidden. For other events it still hides 36, 37, 40 to 64 and several
            ' later indexes explicitly.
            If mTipoEvento <> 4 Then

                ' Blank labels with zero width keep these indexes in the layout without showing
                ' them.
                .Col = 36
                .ColWidth(36) = 0 : .ColAlignment(36) = 5
                .Text = ""

                .Col = 37
                .ColWidth(37) = 0 : .ColAlignment(37) = 5
                .Text = ""


                .Col = 38
                .ColWidth(38) = 1300 : .ColAlignment(38) = 5
                .Text = "País Nascto."

                .Col = 39
                .ColWidth(39) = 1800 : .ColAlignment(39) = 5
                .Text = "País Nacionalidade"

                .Col = 40
                .ColWidth(40) = 0 : .ColAlignment(40) = 2
                .Text = ""

                .Col = 41
                .ColWidth(41) = 0 : .ColAlignment(41) = 2
                .Text = ""


                .Col = 42
                .ColWidth(42) = 0 : .ColAlignment(42) = 5
                .Text = ""

                .Col = 43
                .ColWidth(43) = 0 : .ColAlignment(43) = 5
                .Text = ""

                .Col = 44
                .ColWidth(44) = 0 : .ColAlignment(44) = 5
                .Text = ""

                .Col = 45
                .ColWidth(45) = 0 : .ColAlignment(45) = 5
                .Text = ""


                .Col = 46
                .ColWidth(46) = 0 : .ColAlignment(46) = 5
                .Text = ""

                .Col = 47
                .ColWidth(47) = 0 : .ColAlignment(47) = 5
                .Text = ""

                .Col = 48
                .ColWidth(48) = 0 : .ColAlignment(48) = 5
                .Text = ""

                .Col = 49
                .ColWidth(49) = 0 : .ColAlignment(49) = 5
                .Text = ""


                .Col = 50
                .ColWidth(50) = 0 : .ColAlignment(50) = 5
                .Text = ""

                .Col = 51
                .ColWidth(51) = 0 : .ColAlignment(51) = 5
                .Text = ""

                .Col = 52
                .ColWidth(52) = 0 : .ColAlignment(52) = 5
                .Text = ""

                .Col = 53
                .ColWidth(53) = 0 : .ColAlignment(53) = 5
                .Text = ""

                .Col = 54
                .ColWidth(54) = 0 : .ColAlignment(54) = 5
                .Text = ""

                .Col = 55
                .ColWidth(55) = 0 : .ColAlignment(55) = 5
                .Text = ""

                .Col = 56
                .ColWidth(56) = 0 : .ColAlignment(56) = 5
                .Text = ""

                .Col = 57
                .ColWidth(57) = 0 : .ColAlignment(57) = 5
                .Text = ""

                .Col = 58
                .ColWidth(58) = 0 : .ColAlignment(58) = 5
                .Text = ""

                .Col = 59
                .ColWidth(59) = 0 : .ColAlignment(59) = 5
                .Text = ""

                .Col = 60
                .ColWidth(60) = 0 : .ColAlignment(60) = 5
                .Text = ""

                .Col = 61
                .ColWidth(61) = 0 : .ColAlignment(61) = 5
                .Text = ""

                .Col = 62
                .ColWidth(62) = 0 : .ColAlignment(62) = 5
                .Text = ""

                .Col = 63
                .ColWidth(63) = 0 : .ColAlignment(63) = 5
                .Text = ""

                .Col = 64
                .ColWidth(64) = 0 : .ColAlignment(64) = 5
                .Text = ""

                .Col = 65
                .ColWidth(65) = 1800 : .ColAlignment(65) = 5
                .Text = "Tp.Logr.End.Brasil"

                .Col = 66
                .ColWidth(66) = 4000 : .ColAlignment(66) = 2
                .Text = "Descr.Logradouro Endereço"

                .Col = 67
                .ColWidth(67) = 1200 : .ColAlignment(67) = 5
                .Text = "Nro.Logradouro"

                .Col = 68
                .ColWidth(68) = 1500 : .ColAlignment(68) = 2
                .Text = "Complemento"

                .Col = 69
                .ColWidth(69) = 2500 : .ColAlignment(69) = 2
                .Text = "Bairro"

                .Col = 70
                .ColWidth(70) = 1200 : .ColAlignment(70) = 5
                .Text = "CEP"

                .Col = 71
                .ColWidth(71) = 1200 : .ColAlignment(71) = 5
                .Text = "Cód.Município"

                .Col = 72
                .ColWidth(72) = 1200 : .ColAlignment(72) = 5
                .Text = "Estado"

                .Col = 73
                .ColWidth(73) = 1800 : .ColAlignment(73) = 5
                .Text = "Cód.País End.Exterior"

                .Col = 74
                .ColWidth(74) = 4000 : .ColAlignment(74) = 2
                .Text = "Descr.Logradouro Endereço Ext."

                .Col = 75
                .ColWidth(75) = 1600 : .ColAlignment(75) = 5
                .Text = "Nro.Logradouro Ext."

                .Col = 76
                .ColWidth(76) = 1500 : .ColAlignment(76) = 2
                .Text = "Complemento Ext."

                .Col = 77
                .ColWidth(77) = 3000 : .ColAlignment(77) = 2
                .Text = "Baixo Ext."

                .Col = 78
                .ColWidth(78) = 3000 : .ColAlignment(78) = 2
                .Text = "Cidade Ext."


                .Col = 79
                .ColWidth(79) = 1200 : .ColAlignment(79) = 5
                .Text = "Cód. Postal"


                .Col = 80
                .ColWidth(80) = 3000 : .ColAlignment(80) = 5
                .Text = "Tempo Residência Trab.Migrante"

                .Col = 81
                .ColWidth(81) = 3500 : .ColAlignment(81) = 2
                .Text = "Classificação Condição"

                .Col = 82
                .ColWidth(82) = 0 : .ColAlignment(82) = 5
                .Text = ""

                .Col = 83
                .ColWidth(83) = 0 : .ColAlignment(83) = 5
                .Text = ""

                .Col = 84
                .ColWidth(84) = 1400 : .ColAlignment(84) = 5
                .Text = "Defic.Motora"

                .Col = 85
                .ColWidth(85) = 1400 : .ColAlignment(85) = 5
                .Text = "Defic.Visual"

                .Col = 86
                .ColWidth(86) = 1400 : .ColAlignment(86) = 5
                .Text = "Defic.Auditiva"

                .Col = 87
                .ColWidth(87) = 1400 : .ColAlignment(87) = 5
                .Text = "Defic.Mental"

                .Col = 88
                .ColWidth(88) = 1500 : .ColAlignment(88) = 5
                .Text = "Def.Intelectual"

                .Col = 89
                .ColWidth(89) = 1500 : .ColAlignment(89) = 5
                .Text = "Reabilitado"

                .Col = 90
                .ColWidth(90) = 6000 : .ColAlignment(90) = 2
                .Text = "Observação"

                ' Inside the block that excludes 4, "Preenche Cota" is shown only for events 1 and
                ' 2. Any other event that reaches this point gets column 91 blanked and hidden
                ' instead.
                If mTipoEvento = 1 Or mTipoEvento = 2 Then
                    .Col = 91
                    .ColWidth(91) = 1800 : .ColAlignment(91) = 5
                    .Text = "Preenche Cota"
                Else
                    .Col = 91
                    .ColWidth(91) = 0 : .ColAlignment(91) = 5
                    .Text = ""
                End If

                .Col = 92
                .ColWidth(92) = 1500 : .ColAlignment(92) = 5
                .Text = "Telefone Principal"

                .Col = 93
                .ColWidth(93) = 0 : .ColAlignment(93) = 5
                .Text = ""

                .Col = 94
                .ColWidth(94) = 3000 : .ColAlignment(94) = 2
                .Text = "E-mail Principal"

                ' Column 95 is the only one given alignment 3, and it is kept hidden.
                .Col = 95
                .ColWidth(95) = 0 : .ColAlignment(95) = 3
                .Text = ""
            End If


            ' For every event but 4 the two regime columns are shown. Column 98 is touched only
            ' for event 2, and then only to set width zero again, which is the width the opening
            ' loop already gives it for every other event.
            If mTipoEvento <> 4 Then
                .Col = 96
                .ColWidth(96) = 1400 : .ColAlignment(96) = 5
                .Text = "Tp.Regime Trab."

                .Col = 97
                .ColWidth(97) = 1400 : .ColAlignment(97) = 5
                .Text = "Tp.Regime Prev."

                If mTipoEvento = 2 Then
                    .Col = 98
                    .ColWidth(98) = 0 : .ColAlignment(98) = 5
                    .Text = ""
                End If
            End If

            ' Admission date is labeled for every event, while the columns on either side of it
            ' depend on mTipoEvento.
            .Col = 99
            .ColWidth(99) = 1400 : .ColAlignment(99) = 5
            .Text = "Dt.Admissão"

            ' Because of the nested tests, columns 100, 101 and 103 appear only for events 1 and
            ' 2; for 3, 4 and 8 they stay hidden. Column 102 is treated like 98: it is zeroed
            ' again only for event 2.
            If mTipoEvento <> 4 Then
                If mTipoEvento = 1 Or mTipoEvento = 2 Then

                    .Col = 100
                    .ColWidth(100) = 1400 : .ColAlignment(100) = 5
                    .Text = "Tp.Admissão"

                    .Col = 101
                    .ColWidth(101) = 1400 : .ColAlignment(101) = 5
                    .Text = "Ind.Admissão"

                    If mTipoEvento = 2 Then

                        .Col = 102
                        .ColWidth(102) = 0 : .ColAlignment(102) = 5
                        .Text = ""

                    End If

                    .Col = 103
                    .ColWidth(103) = 1500 : .ColAlignment(103) = 5
                    .Text = "Tp.Reg.Jornada"

                End If

            End If

            ' "Nat.Atividade" at 104 has no condition and is visible for all events.
            .Col = 104
            .ColWidth(104) = 1400 : .ColAlignment(104) = 5
            .Text = "Nat.Atividade"

            ' Within this block, 105, 106 and 109 to 126 need event 1 or 2. Columns 107 (hidden),
            ' 108, 127 and 128 apply to every event except 4. For event 3, for instance, "Dt.Opção
            ' FGTS", "Cargo" and "Função" are visible, but the temporary-hire and statutory
            ' columns are not.
            If mTipoEvento <> 4 Then
                If mTipoEvento = 1 Or mTipoEvento = 2 Then

                    .Col = 105
                    .ColWidth(105) = 1000 : .ColAlignment(105) = 5
                    .Text = "Mês Dt.Base"

                    .Col = 106
                    .ColWidth(106) = 1800 : .ColAlignment(106) = 5
                    .Text = "CNPJ Sind.Categ.Prof."

                End If

                ' Column 107 ends at width zero for every event: it is blanked here for events
                ' other than 4 and never touched for 4.
                .Col = 107
                .ColWidth(107) = 0 : .ColAlignment(107) = 5
                .Text = ""

                .Col = 108
                .ColWidth(108) = 1400 : .ColAlignment(108) = 5
                .Text = "Dt.Opção FGTS"

                If mTipoEvento = 1 Or mTipoEvento = 2 Then

                    .Col = 109
                    .ColWidth(109) = 4000 : .ColAlignment(109) = 5
                    .Text = "Hípotese Contratação Temporário"

                    .Col = 110
                    .ColWidth(110) = 6000 : .ColAlignment(110) = 2
                    .Text = "Justificativa Contratação Temporário"

                    .Col = 111
                    .ColWidth(111) = 0 : .ColAlignment(111) = 5
                    .Text = ""

                    .Col = 112
                    .ColWidth(112) = 0 : .ColAlignment(112) = 5
                    .Text = ""

                    .Col = 113
                    .ColWidth(113) = 0 : .ColAlignment(113) = 5
                    .Text = ""

                    .Col = 114
                    .ColWidth(114) = 1800 : .ColAlignment(114) = 5
                    .Text = "Tp.Inscr.Tomador"

                    .Col = 115
                    .ColWidth(115) = 1800 : .ColAlignment(115) = 5
                    .Text = "Nr.Inscr.Tomador"

                    .Col = 116
                    .ColWidth(116) = 1800 : .ColAlignment(116) = 5
                    .Text = "CPF Trab.Substituido"

                    .Col = 117
                    .ColWidth(117) = 1800 : .ColAlignment(117) = 5
                    .Text = "Matric.Trab.Substituido"

                    .Col = 118
                    .ColWidth(118) = 1800 : .ColAlignment(118) = 5
                    .Text = "Tp.Inscr.Aprend."

                    .Col = 119
                    .ColWidth(119) = 1800 : .ColAlignment(119) = 5
                    .Text = "Nr.Inscr.Aprend."

                    .Col = 120
                    .ColWidth(120) = 0 : .ColAlignment(120) = 5
                    .Text = ""

                    .Col = 121
                    .ColWidth(121) = 1800 : .ColAlignment(121) = 5
                    .Text = "Tp.Prov.Estat."

                    .Col = 122
                    .ColWidth(122) = 0 : .ColAlignment(122) = 5
                    .Text = ""

                    .Col = 123
                    .ColWidth(123) = 0 : .ColAlignment(123) = 5
                    .Text = ""

                    .Col = 124
                    .ColWidth(124) = 1800 : .ColAlignment(124) = 5
                    .Text = "Dt.Exercicio Estat."

                    .Col = 125
                    .ColWidth(125) = 3500 : .ColAlignment(125) = 5
                    .Text = "Tipo Plano Segregação Massa"

                    .Col = 126
                    .ColWidth(126) = 3000 : .ColAlignment(126) = 5
                    .Text = "Processo Judicial"

                End If

                .Col = 127
                .ColWidth(127) = 3000 : .ColAlignment(127) = 5
                .Text = "Cargo"

                .Col = 128
                .ColWidth(128) = 3000 : .ColAlignment(128) = 5
                .Text = "Função"
            End If

            ' Column 129 is shown for all events, while 130 right after it is limited to events 1
            ' and 2.
            .Col = 129
            .ColWidth(129) = 1400 : .ColAlignment(129) = 5
            .Text = "Cod.Categoria"

            If mTipoEvento = 1 Or mTipoEvento = 2 Then

                .Col = 130
                .ColWidth(130) = 2000 : .ColAlignment(130) = 5
                .Text = "Cargo/Função Acumulável"

            End If


            ' Columns 131 and 204 are the only ones given alignment 7. Columns 131 and 132 are
            ' shown for every event.
            .Col = 131
            .ColWidth(131) = 1400 : .ColAlignment(131) = 7
            .Text = "Vlr.Sal.Fixo"

            .Col = 132
            .ColWidth(132) = 1400 : .ColAlignment(132) = 5
            .Text = "Unid.Sal.Fixo"

            ' Columns 134 and 135 are set before 133, but the order does not matter because each
            ' step selects its own column. They appear for events 1, 2 and 4, while 133 is never
            ' shown for 4.
            If mTipoEvento = 1 Or mTipoEvento = 2 Or mTipoEvento = 4 Then
                .Col = 134
                .ColWidth(134) = 2400 : .ColAlignment(134) = 5
                .Text = "Tipo de Contrato"


                .Col = 135
                .ColWidth(135) = 1400 : .ColAlignment(135) = 5
                .Text = "Dt.Término "


            End If

            ' Everything in this block needs mTipoEvento other than 4, and everything except 133
            ' also needs 1 or 2. Events such as 3 and 8 therefore show only "Descr.Sal.Variável"
            ' from this range.
            If mTipoEvento <> 4 Then
                .Col = 133
                .ColWidth(133) = 2500 : .ColAlignment(133) = 2
                .Text = "Descr.Sal.Variável"


                If mTipoEvento = 1 Or mTipoEvento = 2 Then

                    .Col = 136
                    .ColWidth(136) = 1800 : .ColAlignment(136) = 5
                    .Text = "Tp.Inscr.Loc.Trabalho"

                    .Col = 137
                    .ColWidth(137) = 2000 : .ColAlignment(137) = 5
                    .Text = "Nr.Inscr.Loc.Trabalho"

                    .Col = 138
                    .ColWidth(138) = 1800 : .ColAlignment(138) = 5
                    .Text = "Tp.Lograd Loc.Trab.Dom."

                    .Col = 139
                    .ColWidth(139) = 1800 : .ColAlignment(139) = 5
                    .Text = "Desc.Lograd.Loc.Trab.Dom."

                    .Col = 140
                    .ColWidth(140) = 1800 : .ColAlignment(140) = 5
                    .Text = "Nr.Lograd.Loc.Trab.Dom."

                    .Col = 141
                    .ColWidth(141) = 1800 : .ColAlignment(141) = 5
                    .Text = "Complemento Loc.Trab.Dom."

                    .Col = 142
                    .ColWidth(142) = 1800 : .ColAlignment(142) = 5
                    .Text = "Bairro Loc.Trab.Dom."

                    .Col = 143
                    .ColWidth(143) = 1800 : .ColAlignment(143) = 5
                    .Text = "Cep.Loc.Trab.Dom."

                    .Col = 144
                    .ColWidth(144) = 1800 : .ColAlignment(144) = 5
                    .Text = "Cod.Munic.Loc.Trab.Dom."

                    .Col = 145
                    .ColWidth(145) = 1800 : .ColAlignment(145) = 5
                    .Text = "UF Loc.Trab.Dom."

                    .Col = 146
                    .ColWidth(146) = 1800 : .ColAlignment(146) = 5
                    .Text = "Qtd.Horas Sem."

                    .Col = 147
                    .ColWidth(147) = 1800 : .ColAlignment(147) = 5
                    .Text = "Tp.Jornanda"

                    .Col = 148
                    .ColWidth(148) = 1800 : .ColAlignment(148) = 5
                    .Text = "Horário Noturno"

                    .Col = 149
                    .ColWidth(149) = 1800 : .ColAlignment(149) = 5
                    .Text = "Reg.Tempo Parc."

                    .Col = 150
                    .ColWidth(150) = 5000 : .ColAlignment(150) = 5
                    .Text = "Descrição Jornada"

                    .Col = 151
                    .ColWidth(151) = 3000 : .ColAlignment(151) = 5
                    .Text = "Treinamento/Capacitações"

                    .Col = 152
                    .ColWidth(152) = 2000 : .ColAlignment(152) = 5
                    .Text = "Alt.CPF-CPF Anterior"

                    .Col = 153
                    .ColWidth(153) = 2000 : .ColAlignment(153) = 5
                    .Text = "Alt.CPF-Matr.Anterior"

                    .Col = 154
                    .ColWidth(154) = 2000 : .ColAlignment(154) = 5
                    .Text = "Alt.CPF-Dt.Alteração"

                    .Col = 155
                    .ColWidth(155) = 2000 : .ColAlignment(155) = 5
                    .Text = "Alt.CPF-Observacao"

                    .Col = 156
                    .ColWidth(156) = 0 : .ColAlignment(156) = 5
                    .Text = ""

                    .Col = 157
                    .ColWidth(157) = 0 : .ColAlignment(157) = 5
                    .Text = ""


                    .Col = 158
                    .ColWidth(158) = 0 : .ColAlignment(158) = 5
                    .Text = ""

                    .Col = 159
                    .ColWidth(159) = 2000 : .ColAlignment(159) = 5
                    .Text = "Álvara Jud.Nro.Processo"

                    .Col = 160
                    .ColWidth(160) = 2700 : .ColAlignment(160) = 5
                    .Text = "Tp.Insc - CNPJ Empregador Anterior"

                    .Col = 161
                    .ColWidth(161) = 1800 : .ColAlignment(161) = 5
                    .Text = "Dt.Admissão Anterior"

                    .Col = 162
                    .ColWidth(162) = 1800 : .ColAlignment(162) = 5
                    .Text = "Matrícula Anterior"

                    .Col = 163
                    .ColWidth(163) = 2500 : .ColAlignment(163) = 2
                    .Text = "Observação"

                    ' Column 167 is labeled inside this block, out of numeric order. It follows
                    ' the same rule (event 1 or 2) as 136 to 163, not the rule of columns 164 to
                    ' 166, which sit between them.
                    .Col = 167
                    .ColWidth(167) = 9000 : .ColAlignment(167) = 2
                    .Text = "Observações Do Contrato Trabalho"

                End If
            End If

            ' Columns 164 to 166 are shown for events 1, 2, 3 and 8 and stay hidden for 4. A value
            ' outside 1, 2, 3, 4 and 8, such as 5, passes only the "not 4" tests, so it gets the
            ' layout of event 3 without 164 to 166 and 170 to 202.
            If mTipoEvento = 1 Or mTipoEvento = 2 Or mTipoEvento = 3 Or mTipoEvento = 8 Then

                .Col = 164
                .ColWidth(164) = 1200 : .ColAlignment(164) = 5
                .Text = "Cod.Mot.Afast."

                .Col = 165
                .ColWidth(165) = 1500 : .ColAlignment(165) = 5
                .Text = "Dt.Ini.Afast"

                .Col = 166
                .ColWidth(166) = 1500 : .ColAlignment(166) = 5
                .Text = "Dt. Desligamento"

            End If

            ' Columns 170 to 202 belong only to events 3 and 8. Among them, 183, 194 to 200 and
            ' 202 are labeled blank and kept hidden even for those events.
            If mTipoEvento = 3 Or mTipoEvento = 8 Then
                .Col = 170
                .ColWidth(170) = 1800 : .ColAlignment(170) = 5
                .Text = "Dir.Sind.-Categ.Origem"

                .Col = 171
                .ColWidth(171) = 1800 : .ColAlignment(171) = 5
                .Text = "Dir.Sind.-CNPJ Origem"


                .Col = 172
                .ColWidth(172) = 1800 : .ColAlignment(172) = 5
                .Text = "Dir.Sind.-Dt.Adm.Origem"

                .Col = 173
                .ColWidth(173) = 1800 : .ColAlignment(173) = 5
                .Text = "Dir.Sind.-Matr.Origem"

                .Col = 174
                .ColWidth(174) = 1800 : .ColAlignment(174) = 5
                .Text = "Trab.Cedido Categ.Origem"

                .Col = 175
                .ColWidth(175) = 1800 : .ColAlignment(175) = 5
                .Text = "CNPJ Origem"

                .Col = 176
                .ColWidth(176) = 1800 : .ColAlignment(176) = 5
                .Text = "Matrícula Origem"

                .Col = 177
                .ColWidth(177) = 1800 : .ColAlignment(177) = 5
                .Text = "Dt.Admissão Origem"

                .Col = 178
                .ColWidth(178) = 3000 : .ColAlignment(178) = 5
                .Text = "Mand.Eleit.-Remun.Cargo Efetivo"

                .Col = 179
                .ColWidth(179) = 1400 : .ColAlignment(179) = 5
                .Text = "Estg.-Nat.Estágio"

                .Col = 180
                .ColWidth(180) = 1400 : .ColAlignment(180) = 5
                .Text = "Estg.-Nív.Estágio"

                .Col = 181
                .ColWidth(181) = 2500 : .ColAlignment(181) = 2
                .Text = "Estg.-Área Atuação"

                .Col = 182
                .ColWidth(182) = 1400 : .ColAlignment(182) = 5
                .Text = "Estg.-Nr.Apólice"

                .Col = 183
                .ColWidth(183) = 0 : .ColAlignment(183) = 5
                .Text = ""

                .Col = 184
                .ColWidth(184) = 1800 : .ColAlignment(184) = 5
                .Text = "Estg.-Prev.Término"

                .Col = 185
                .ColWidth(185) = 1800 : .ColAlignment(185) = 5
                .Text = "Estg.-CNPJ Inst.Ens."

                .Col = 186
                .ColWidth(186) = 2500 : .ColAlignment(186) = 2
                .Text = "Estg.-Razão Social Inst.Ens."

                .Col = 187
                .ColWidth(187) = 2500 : .ColAlignment(187) = 2
                .Text = "Estg.-Logradouro Inst.Ens."

                .Col = 188
                .ColWidth(188) = 1600 : .ColAlignment(188) = 5
                .Text = "Estg.-Nro. Inst.Ens."

                .Col = 189
                .ColWidth(189) = 2000 : .ColAlignment(189) = 2
                .Text = "Estg.-Bairro Inst.Ens."

                .Col = 190
                .ColWidth(190) = 1600 : .ColAlignment(190) = 5
                .Text = "Estg.-CEP Inst.Ens."

                .Col = 191
                .ColWidth(191) = 2000 : .ColAlignment(191) = 2
                .Text = "Estg.-Cód.Munic. Inst.Ens."

                .Col = 192
                .ColWidth(192) = 1600 : .ColAlignment(192) = 5
                .Text = "Estg.-UF Inst.Ens."

                .Col = 193
                .ColWidth(193) = 1600 : .ColAlignment(193) = 5
                .Text = "Estg.-CNPJ Ag.Intr."

                .Col = 194
                .ColWidth(194) = 0 : .ColAlignment(194) = 2
                .Text = ""

                .Col = 195
                .ColWidth(195) = 0 : .ColAlignment(195) = 2
                .Text = ""

                .Col = 196
                .ColWidth(196) = 0 : .ColAlignment(196) = 5
                .Text = ""

                .Col = 197
                .ColWidth(197) = 0 : .ColAlignment(197) = 2
                .Text = ""

                .Col = 198
                .ColWidth(198) = 0 : .ColAlignment(198) = 5
                .Text = ""

                .Col = 199
                .ColWidth(199) = 0 : .ColAlignment(199) = 5
                .Text = ""

                .Col = 200
                .ColWidth(200) = 0 : .ColAlignment(200) = 5
                .Text = ""

                .Col = 201
                .ColWidth(201) = 2500 : .ColAlignment(201) = 5
                .Text = "Estg.-CPF.Superv."

                .Col = 202
                .ColWidth(202) = 0 : .ColAlignment(202) = 2
                .Text = ""
            End If

            ' The receipt columns 203 and 204 apply to every event; 204 is present but hidden.
            .Col = 203
            .ColWidth(203) = 4000 : .ColAlignment(203) = 5
            .Text = "Nr.Recibo"

            .Col = 204
            .ColWidth(204) = 0 : .ColAlignment(204) = 7
            .Text = ""

            ' Columns 205 to 214 appear only for events 1 and 2, and even then 207 to 209, 211 and
            ' 214 stay hidden.
            If mTipoEvento = 1 Or mTipoEvento = 2 Then

                .Col = 205
                .ColWidth(205) = 1800 : .ColAlignment(205) = 5
                .Text = "Teto Regime Geral"

                .Col = 206
                .ColWidth(206) = 1800 : .ColAlignment(206) = 5
                .Text = "Abono Permanência"

                .Col = 207
                .ColWidth(207) = 0 : .ColAlignment(207) = 5
                .Text = ""

                .Col = 208
                .ColWidth(208) = 0 : .ColAlignment(208) = 5
                .Text = ""

                .Col = 209
                .ColWidth(209) = 0 : .ColAlignment(209) = 5
                .Text = ""

                .Col = 210
                .ColWidth(210) = 2000 : .ColAlignment(210) = 5
                .Text = "Dt.ini.Abono Permanência"

                .Col = 211
                .ColWidth(211) = 0 : .ColAlignment(211) = 5
                .Text = ""

                .Col = 212
                .ColWidth(212) = 2000 : .ColAlignment(212) = 5
                .Text = "Dt.Ingresso Cargo"

                .Col = 213
                .ColWidth(213) = 2000 : .ColAlignment(213) = 5
                .Text = "Dt.Ini.Cessão/Exercício"

                .Col = 214
                .ColWidth(214) = 0 : .ColAlignment(214) = 5
                .Text = ""


            End If

            ' Column 215, the last index the 216 columns allow, is labeled only for events 1 and
            ' 2.
            If mTipoEvento = 1 Or mTipoEvento = 2 Then
                .Col = 215
                .ColWidth(215) = 4000 : .ColAlignment(215) = 5
                .Text = "Objeto determinante da contratação"


            End If

            ' The fixed-cell alignment is applied to all 216 columns after the labels are written.
            ' It therefore covers hidden columns too and does not depend on the event.
            For iCol = 0 To 215 : .FixedAlignment(iCol) = 4 : Next

            ' Turning redraw back on is the last step, so the grid is repainted once with the
            ' finished header.
            .Redraw = True
        End With
    End Sub

End Class
