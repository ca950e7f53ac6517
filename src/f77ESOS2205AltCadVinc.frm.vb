Imports VBLibrary.MSFlexGridLib

Partial Friend Class f77ESOS2205AltCadVinc
    Inherits VBLibrary.VB6Form

    ''' <summary>
    ''' Builds the header row of GridHeader for the current mTipoAlteracao. It is a full rebuild:
    ''' all 207 columns are first hidden and emptied. Then only the shared columns and the columns
    ''' of the branch matching mTipoAlteracao get a width and a caption. Values 1, 2 and 3 each add
    ''' their own block. Any other value leaves just columns 0 to 29 and the tail from 192 on.
    ''' Calling this again after mTipoAlteracao changes leaves no columns of the previous kind
    ''' visible.
    ''' </summary>
    Public Sub sMontaGrid()
        ' Short is wide enough for indices up to 206. Before each column, nL and .Col are set to
        ' the same number. Width and alignment go through nL, while the caption goes through .Col,
        ' so the two must always match. Otherwise a caption lands on a different column from its
        ' width.
        Dim nL As Short
        ' Every dotted member below acts on GridHeader, and the row-count line names GridHeader
        ' again directly, so both reach the same control. The method reads mTipoAlteracao in five
        ' If tests but never assigns it, so every test in one call sees the same kind.
        With GridHeader
            ' Painting is suspended for the hundreds of property writes below and only turned back
            ' on at the end of the method.
            .Redraw = False
            ' Clear empties every cell, header and data alike. Captions left by an earlier call
            ' with a different mTipoAlteracao are therefore gone before the blocks below run. That
            ' is why a branch can simply skip the columns it does not use.
            .Clear()
            ' The row count follows the control's current height, not the amount of data: a Height
            ' of 2300 gives 10 rows. For other heights the / operator yields a fraction (2400 /
            ' 230 is about 10.43), which the assignment turns into whole rows.
            .Rows = (GridHeader.Height / 230)
            ' Each caption below is written through .Text, which targets the current cell. Keeping
            ' Row at 0 puts every caption in the header row, and each step sets .Col before .Text
            ' for the same reason.
            .Row = 0
            ' Columns 0 to 206. Every index used below must stay under 207, so extending a block
            ' past that means raising this count first.
            .Cols = 207
            ' Every column starts at width 0, which hides it, with right-centred alignment. A
            ' column only becomes visible if a later step gives it a width. Any column the active
            ' branch skips stays hidden, with no caption.
            For nL = 0 To 206
                ' Column 206 gets width 0 here, and no later step gives it a width, so it is
                ' hidden for every kind. For a value outside 1 to 3, this loop alone keeps columns
                ' 30 to 191 hidden, because none of the branch blocks runs.
                .set_ColWidth(nL, 0)
                ' ColAlignment sets how the data cells are aligned. A column that no later step
                ' reaches keeps this right-centred setting, for example column 100 under type 1,
                ' or columns 159 to 191 under type 2. All such columns are at width 0, so the
                ' setting only shows if one of them is later given a width.
                .set_ColAlignment(nL, AlignmentSettings.flexAlignRightCenter)
                ' The fixed alignment set here is overwritten for columns 0 to 205 by the loop at
                ' the end of the method. Only column 206 keeps it.
                .set_FixedAlignment(nL, AlignmentSettings.flexAlignRightCenter)
            Next
            ' Columns 0 to 29 are shown for every kind of change.
            nL = 0
            ' The shared section starts here. For a value outside 1 to 3, this section and the
            ' tail are the whole visible layout. That is 25 visible columns here with widths
            ' summing to 45900, plus 192 and 194 adding 6000, for 27 visible columns and 51900 in
            ' total.
            .Col = 0
            ' Column 0 carries the caption "Sel." but has width 0, so it stays hidden.
            .set_ColWidth(nL, 0)
            ' Centre-bottom is the data alignment most shown columns use. Left-bottom is kept for
            ' a few wider text columns, here 5, 11, 12 and 29.
            .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
            ' With Row at 0, this caption goes into the header cell of column 0. It stays in that
            ' cell even though no width makes it visible, so reading row 0 of column 0 still
            ' returns it.
            .Text = "Sel."
            nL = 1
            .Col = 1
            ' Columns 1 to 4 share width 1000 and centre-bottom alignment. The visible columns sit
            ' side by side, so changing any of these widths moves every column to its right.
            .set_ColWidth(nL, 1000)
            .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
            .Text = "Data"
            nL = 2
            .Col = 2
            .set_ColWidth(nL, 1000)
            .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
            .Text = "Hora"
            nL = 3
            .Col = 3
            .set_ColWidth(nL, 1000)
            .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
            .Text = "Cód.Emp."
            nL = 4
            .Col = 4
            .set_ColWidth(nL, 1000)
            .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
            .Text = "Nro.Filial"
            nL = 5
            .Col = 5
            ' Column 5 is the first left-aligned column. At 2500 it is the widest of columns 1 to
            ' 5, which together take 6500.
            .set_ColWidth(nL, 2500)
            .set_ColAlignment(nL, AlignmentSettings.flexAlignLeftBottom)
            .Text = "Nome Filial"
            nL = 6
            .Col = 6
            ' Columns 6, 7 and 8 are each 1300 wide with centred data, a block of 3900 between
            ' column 5 and column 9.
            .set_ColWidth(nL, 1300)
            .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
            .Text = "CPF"
            nL = 7
            .Col = 7
            .set_ColWidth(nL, 1300)
            .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
            .Text = "NIS"
            nL = 8
            .Col = 8
            .set_ColWidth(nL, 1300)
            .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
            .Text = "Matr.Humanus"
            nL = 9
            .Col = 9
            ' Columns 9 and 10 are each 1800 wide, so columns 1 to 10 together take 14000.
            .set_ColWidth(nL, 1800)
            .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
            .Text = "Identificação Pessoa"
            nL = 10
            .Col = 10
            .set_ColWidth(nL, 1800)
            .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
            .Text = "Matr.eSocial"
            nL = 11
            .Col = 11
            .set_ColWidth(nL, 2000)
            .set_ColAlignment(nL, AlignmentSettings.flexAlignLeftBottom)
            .Text = "Tipo Categoria"
            nL = 12
            .Col = 12
            ' Column 12 at 4000, with column 11 at 2000, brings the running width of columns 1 to
            ' 12 to 20000.
            .set_ColWidth(nL, 4000)
            .set_ColAlignment(nL, AlignmentSettings.flexAlignLeftBottom)
            .Text = "Tipo Vínculo"
            nL = 13
            .Col = 13
            ' Columns 13, 14, 19 and 25 in the shared section stay hidden, with blank captions,
            ' for every kind.
            .set_ColWidth(nL, 0)
            .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
            .Text = ""
            nL = 14
            .Col = 14
            .set_ColWidth(nL, 0)
            .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
            .Text = ""
            nL = 15
            .Col = 15
            ' Columns 15 to 18 are the next visible run after hidden columns 13 and 14. Their
            ' widths of 1200, 1300, 1300 and 1000 add 4800.
            .set_ColWidth(nL, 1200)
            .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
            .Text = "Data Geração"
            nL = 16
            .Col = 16
            .set_ColWidth(nL, 1300)
            .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
            .Text = "Selecionado"
            nL = 17
            .Col = 17
            .set_ColWidth(nL, 1300)
            .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
            .Text = "Exportado"
            nL = 18
            .Col = 18
            .set_ColWidth(nL, 1000)
            .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
            .Text = "Evento"
            nL = 19
            .Col = 19
            .set_ColWidth(nL, 0)
            .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
            .Text = ""
            nL = 20
            .Col = 20
            ' At 3700, column 20 is the widest shared column after the 4000-wide columns 12, 22
            ' and 29.
            .set_ColWidth(nL, 3700)
            .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
            .Text = "Id.Evento"
            nL = 21
            .Col = 21
            ' Columns 21, 23 and 24 each take 1400. With 20 and 22 they add 11900, bringing the
            ' running width to 36700.
            .set_ColWidth(nL, 1400)
            .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
            .Text = "Retificação"
            nL = 22
            .Col = 22
            .set_ColWidth(nL, 4000)
            .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
            ' Column 22 is a receipt column separate from column 192 in the tail; both are visible
            ' for every kind.
            .Text = "Nro. Recibo"
            nL = 23
            .Col = 23
            .set_ColWidth(nL, 1400)
            .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
            .Text = "Id.Ambiente"
            nL = 24
            .Col = 24
            .set_ColWidth(nL, 1400)
            .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
            .Text = "Proc.Emissão"
            nL = 25
            .Col = 25
            .set_ColWidth(nL, 0)
            .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
            .Text = ""
            nL = 26
            .Col = 26
            ' Columns 26 to 29 add 9200, so the visible shared columns total 45900 before any
            ' branch adds its own.
            .set_ColWidth(nL, 2500)
            .set_ColAlignment(nL, AlignmentSettings.flexAlignLeftBottom)
            .Text = "Versão Proc.Emissão"
            nL = 27
            .Col = 27
            .set_ColWidth(nL, 1200)
            .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
            .Text = "Tp.Inscr."
            nL = 28
            .Col = 28
            .set_ColWidth(nL, 1500)
            .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
            .Text = "Nr.Inscrição"
            nL = 29
            .Col = 29
            .set_ColWidth(nL, 4000)
            .set_ColAlignment(nL, AlignmentSettings.flexAlignLeftBottom)
            .Text = "Nome Trabalhador"

            ' Personal-data columns 30 to 96 are used only when mTipoAlteracao is 1. For any other
            ' value they keep width 0 from the first loop. Inside this block many columns also
            ' stay at width 0 with blank captions; only the labelled ones are shown.
            If mTipoAlteracao = 1 Then
                ' Each If below tests mTipoAlteracao for exact equality and none has an Else, so a
                ' value runs only its own blocks and any other value runs none. No other block
                ' reaches columns 30 to 96, while the type-2 and type-3 blocks overlap at 98, 105
                ' and 120 to 125.
                nL = 30
                .Col = 30
                .set_ColWidth(nL, 1000)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                ' Type 1 opens with five visible columns, 30 to 34, totalling 13500, and then
                ' keeps 35 to 38 hidden.
                .Text = "Sexo"
                nL = 31
                .Col = 31
                .set_ColWidth(nL, 2000)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignLeftBottom)
                .Text = "Raça/Cor"
                nL = 32
                .Col = 32
                .set_ColWidth(nL, 1500)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignLeftBottom)
                .Text = "Estado Civil"
                nL = 33
                .Col = 33
                ' At 6000, column 33 shares the widest type-1 width with column 91.
                .set_ColWidth(nL, 6000)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignLeftBottom)
                .Text = "Grau Instrução"
                nL = 34
                .Col = 34
                .set_ColWidth(nL, 3000)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignLeftBottom)
                .Text = "Nome Social"
                nL = 35
                .Col = 35
                .set_ColWidth(nL, 0)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = ""
                nL = 36
                .Col = 36
                .set_ColWidth(nL, 0)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = ""
                nL = 37
                .Col = 37
                .set_ColWidth(nL, 0)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = ""
                nL = 38
                .Col = 38
                .set_ColWidth(nL, 0)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = ""
                nL = 39
                .Col = 39
                ' Column 39 is the only visible column between 35 and 64. Columns 40 to 64 are 25
                ' hidden columns in a row.
                .set_ColWidth(nL, 1800)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = "País Nacionalidade"
                nL = 40
                .Col = 40
                ' Columns 40 and 41 differ from their hidden neighbours only in being
                ' left-aligned, which does not show at width 0.
                .set_ColWidth(nL, 0)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignLeftBottom)
                .Text = ""
                nL = 41
                .Col = 41
                .set_ColWidth(nL, 0)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignLeftBottom)
                .Text = ""
                nL = 42
                .Col = 42
                .set_ColWidth(nL, 0)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = ""
                nL = 43
                .Col = 43
                .set_ColWidth(nL, 0)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = ""
                nL = 44
                .Col = 44
                .set_ColWidth(nL, 0)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = ""
                nL = 45
                .Col = 45
                .set_ColWidth(nL, 0)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = ""
                nL = 46
                .Col = 46
                .set_ColWidth(nL, 0)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = ""
                nL = 47
                .Col = 47
                .set_ColWidth(nL, 0)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = ""
                nL = 48
                .Col = 48
                .set_ColWidth(nL, 0)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = ""
                nL = 49
                .Col = 49
                .set_ColWidth(nL, 0)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = ""
                nL = 50
                .Col = 50
                .set_ColWidth(nL, 0)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = ""
                nL = 51
                .Col = 51
                .set_ColWidth(nL, 0)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = ""
                nL = 52
                .Col = 52
                .set_ColWidth(nL, 0)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = ""
                nL = 53
                .Col = 53
                .set_ColWidth(nL, 0)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = ""
                nL = 54
                .Col = 54
                .set_ColWidth(nL, 0)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = ""
                nL = 55
                .Col = 55
                .set_ColWidth(nL, 0)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = ""
                nL = 56
                .Col = 56
                .set_ColWidth(nL, 0)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = ""
                nL = 57
                .Col = 57
                .set_ColWidth(nL, 0)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = ""
                nL = 58
                .Col = 58
                .set_ColWidth(nL, 0)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = ""
                nL = 59
                .Col = 59
                .set_ColWidth(nL, 0)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = ""
                nL = 60
                .Col = 60
                .set_ColWidth(nL, 0)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = ""
                nL = 61
                .Col = 61
                .set_ColWidth(nL, 0)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = ""
                nL = 62
                .Col = 62
                .set_ColWidth(nL, 0)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = ""
                nL = 63
                .Col = 63
                .set_ColWidth(nL, 0)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = ""
                nL = 64
                .Col = 64
                .set_ColWidth(nL, 0)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = ""
                nL = 65
                .Col = 65
                ' Columns 65 to 81 are 17 visible columns in a row, 37200 wide together. It is the
                ' longest unbroken visible run in the type-1 block.
                .set_ColWidth(nL, 1800)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = "Tp.Logr.End.Brasil"
                nL = 66
                .Col = 66
                .set_ColWidth(nL, 4000)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignLeftBottom)
                .Text = "Descr.Logradouro Endereço"
                nL = 67
                .Col = 67
                .set_ColWidth(nL, 1200)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = "Nro.Logradouro"
                nL = 68
                .Col = 68
                .set_ColWidth(nL, 1500)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignLeftBottom)
                .Text = "Complemento"
                nL = 69
                .Col = 69
                .set_ColWidth(nL, 2500)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignLeftBottom)
                .Text = "Bairro"
                nL = 70
                .Col = 70
                .set_ColWidth(nL, 1200)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = "CEP"
                nL = 71
                .Col = 71
                .set_ColWidth(nL, 1200)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = "Cód.Município"
                nL = 72
                .Col = 72
                .set_ColWidth(nL, 1200)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = "Estado"
                nL = 73
                .Col = 73
                .set_ColWidth(nL, 1800)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                ' Columns 73 to 79 carry the captions marked Ext. Their widths are set separately
                ' from 65 to 72, so resizing one address group leaves the other unchanged.
                .Text = "Cód.País End.Exterior"
                nL = 74
                .Col = 74
                .set_ColWidth(nL, 4000)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignLeftBottom)
                .Text = "Descr.Logradouro Endereço Ext."
                nL = 75
                .Col = 75
                .set_ColWidth(nL, 1600)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = "Nro.Logradouro Ext."
                nL = 76
                .Col = 76
                .set_ColWidth(nL, 1500)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignLeftBottom)
                .Text = "Complemento Ext."
                nL = 77
                .Col = 77
                .set_ColWidth(nL, 3000)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignLeftBottom)
                .Text = "Bairro Ext."
                nL = 78
                .Col = 78
                .set_ColWidth(nL, 3000)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignLeftBottom)
                .Text = "Cidade Ext."
                nL = 79
                .Col = 79
                .set_ColWidth(nL, 1200)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = "Cód. Postal"
                nL = 80
                .Col = 80
                .set_ColWidth(nL, 3000)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = "Tempo Residência Trab.Migrante"
                nL = 81
                .Col = 81
                .set_ColWidth(nL, 3500)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignLeftBottom)
                .Text = "Classificação Condição"
                nL = 82
                .Col = 82
                .set_ColWidth(nL, 0)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = ""
                nL = 83
                .Col = 83
                .set_ColWidth(nL, 0)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = ""
                nL = 84
                .Col = 84
                ' Columns 84 to 87 share width 1400, and 88 and 89 share 1500. Together with
                ' column 90, the run from 84 to 90 adds 10600.
                .set_ColWidth(nL, 1400)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = "Defic.Motora"
                nL = 85
                .Col = 85
                .set_ColWidth(nL, 1400)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = "Defic.Visual"
                nL = 86
                .Col = 86
                .set_ColWidth(nL, 1400)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = "Defic.Auditiva"
                nL = 87
                .Col = 87
                .set_ColWidth(nL, 1400)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = "Defic.Mental"
                nL = 88
                .Col = 88
                .set_ColWidth(nL, 1500)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = "Def.Intelectual"
                nL = 89
                .Col = 89
                .set_ColWidth(nL, 1500)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = "Reabilitado"
                nL = 90
                .Col = 90
                .set_ColWidth(nL, 2000)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = "Preenche Cota"
                nL = 91
                .Col = 91
                .set_ColWidth(nL, 6000)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignLeftBottom)
                .Text = "Observação"
                nL = 92
                .Col = 92
                .set_ColWidth(nL, 0)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = ""
                nL = 93
                .Col = 93
                ' Columns 93 and 95 are visible while 92, 94 and 96 are hidden, so visible and
                ' hidden columns alternate at the end of this block.
                .set_ColWidth(nL, 1500)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = "Telefone Principal"
                nL = 94
                .Col = 94
                .set_ColWidth(nL, 0)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = ""
                nL = 95
                .Col = 95
                ' Column 95 is the last visible type-1 column. The block shows 33 columns adding
                ' 73600 to the 51900 of the shared section and tail, 125500 for the whole row
                ' under type 1.
                .set_ColWidth(nL, 3000)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignLeftBottom)
                .Text = "E-mail Principal"
                nL = 96
                .Col = 96
                .set_ColWidth(nL, 0)
                ' Column 96 is the only column here with top alignment. Like its hidden
                ' neighbours, it has no caption.
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterTop)
                .Text = ""
            End If

            ' Contract columns 97 to 158 are used only when mTipoAlteracao is 2. This kind also
            ' depends on the type-2 block near the end of the method, which reuses columns 195 to
            ' 205.
            If mTipoAlteracao = 2 Then
                ' Column 97 ends as the first loop left it: hidden, right-centred, with an empty
                ' caption.
                nL = 97
                .Col = 97
                .set_ColWidth(nL, 0)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignRightCenter)
                .Text = ""
                nL = 98
                .Col = 98
                ' The visible type-2 columns in this block are 98, 104 to 107, 110 to 112, 122 to
                ' 142, 151, 156 and 157. That is 32 columns adding 70600.
                .set_ColWidth(nL, 1400)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = "Tp.Regime Prev."
                nL = 99
                .Col = 99
                .set_ColWidth(nL, 0)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = ""
                nL = 100
                .Col = 100
                .set_ColWidth(nL, 0)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = ""
                nL = 101
                .Col = 101
                .set_ColWidth(nL, 0)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = ""
                nL = 102
                .Col = 102
                .set_ColWidth(nL, 0)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = ""
                nL = 103
                .Col = 103
                .set_ColWidth(nL, 0)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = ""
                nL = 104
                .Col = 104
                ' Only the type-2 block sets column 104. The type-3 block skips it, so under type
                ' 3 it stays hidden.
                .set_ColWidth(nL, 1500)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = "Tp.Reg.Jornada"
                nL = 105
                .Col = 105
                .set_ColWidth(nL, 1400)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = "Nat.Atividade"
                nL = 106
                .Col = 106
                ' Columns 106 and 107 are also set only by type 2. Hidden columns 108 and 109
                ' separate them from the 6000-wide column 110.
                .set_ColWidth(nL, 1000)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = "Mês Dt.Base"
                nL = 107
                .Col = 107
                .set_ColWidth(nL, 1800)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = "CNPJ Sind.Categ.Prof."
                nL = 108
                .Col = 108
                .set_ColWidth(nL, 0)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = ""
                nL = 109
                .Col = 109
                .set_ColWidth(nL, 0)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = ""
                nL = 110
                .Col = 110
                ' At 6000, column 110 is exceeded in this block only by column 156.
                .set_ColWidth(nL, 6000)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignLeftBottom)
                .Text = "Justificativa Prorrogação Contratação Temporário"
                nL = 111
                .Col = 111
                ' Columns 111 and 112 share width 1800. After them come 113 to 119, seven hidden
                ' columns in a row.
                .set_ColWidth(nL, 1800)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = "Tp.Inscr.Aprend."
                nL = 112
                .Col = 112
                .set_ColWidth(nL, 1800)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = "Nr.Inscr.Aprend."
                nL = 113
                .Col = 113
                .set_ColWidth(nL, 0)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = ""
                nL = 114
                .Col = 114
                .set_ColWidth(nL, 0)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = ""
                nL = 115
                .Col = 115
                .set_ColWidth(nL, 0)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = ""
                nL = 116
                .Col = 116
                .set_ColWidth(nL, 0)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = ""
                nL = 117
                .Col = 117
                .set_ColWidth(nL, 0)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = ""
                nL = 118
                .Col = 118
                .set_ColWidth(nL, 0)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = ""
                nL = 119
                .Col = 119
                .set_ColWidth(nL, 0)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = ""
                nL = 120
                .Col = 120
                ' Columns 120 and 121 get captions but width 0, so "Cargo" and "Função" are not
                ' visible. The same holds in the type-3 block.
                .set_ColWidth(nL, 0)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = "Cargo"
                nL = 121
                .Col = 121
                .set_ColWidth(nL, 0)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = "Função"
                nL = 122
                .Col = 122
                ' Columns 122 to 125 are visible here and in the type-3 block with identical
                ' settings. Together they are 6700 wide.
                .set_ColWidth(nL, 1400)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = "Cod.Categoria"
                nL = 123
                .Col = 123
                .set_ColWidth(nL, 1400)
                ' The fixed-salary column is right-aligned, unlike the centred columns around it.
                ' The type-3 block repeats this setting.
                .set_ColAlignment(nL, AlignmentSettings.flexAlignRightCenter)
                .Text = "Vlr.Sal.Fixo"
                nL = 124
                .Col = 124
                .set_ColWidth(nL, 1400)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = "Unid.Sal.Fixo"
                nL = 125
                .Col = 125
                .set_ColWidth(nL, 2500)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignLeftBottom)
                .Text = "Descr.Sal.Variável"
                nL = 126
                .Col = 126
                .set_ColWidth(nL, 1400)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                ' Columns 126 to 142 appear only under type 2, because the type-3 block stops its
                ' reuse at 125.
                .Text = "Tp.Contrato Trab."
                nL = 127
                .Col = 127
                .set_ColWidth(nL, 1400)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                ' The caption is stored with its trailing space, so any comparison against this
                ' header text has to include it.
                .Text = "Dt.Término "
                nL = 128
                .Col = 128
                .set_ColWidth(nL, 1800)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = "Tp.Inscr.Loc.Trabalho"
                nL = 129
                .Col = 129
                .set_ColWidth(nL, 2000)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = "Nr.Inscr.Loc.Trabalho"

                ' Columns 130 to 141 are twelve consecutive columns, each 1800 wide with
                ' centre-bottom alignment, 21600 in total. The blank lines between their steps
                ' only group them and change nothing at run time.
                nL = 130
                .Col = 130
                .set_ColWidth(nL, 1800)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = "Tp.Lograd Loc.Trab.Dom."

                nL = 131
                .Col = 131
                .set_ColWidth(nL, 1800)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = "Desc.Lograd.Loc.Trab.Dom."

                nL = 132
                .Col = 132
                .set_ColWidth(nL, 1800)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = "Nr.Lograd.Loc.Trab.Dom."

                nL = 133
                .Col = 133
                .set_ColWidth(nL, 1800)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = "Complemento Loc.Trab.Dom."

                nL = 134
                .Col = 134
                .set_ColWidth(nL, 1800)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = "Bairro Loc.Trab.Dom."

                nL = 135
                .Col = 135
                .set_ColWidth(nL, 1800)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = "Cep.Loc.Trab.Dom."

                nL = 136
                .Col = 136
                .set_ColWidth(nL, 1800)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = "Cod.Munic.Loc.Trab.Dom."

                nL = 137
                .Col = 137
                .set_ColWidth(nL, 1800)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = "UF Loc.Trab.Dom."

                nL = 138
                .Col = 138
                .set_ColWidth(nL, 1800)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = "Qtd.Horas Sem."

                nL = 139
                .Col = 139
                .set_ColWidth(nL, 1800)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = "Tp.Jornanda"

                nL = 140
                .Col = 140
                .set_ColWidth(nL, 1800)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = "Horário Noturno"

                nL = 141
                .Col = 141
                .set_ColWidth(nL, 1800)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = "Reg.Tempo Parc."
                nL = 142
                .Col = 142
                ' Column 142 at 5000 closes the visible run that starts at 122. That run spans 21
                ' columns and 39900.
                .set_ColWidth(nL, 5000)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = "Descrição Jornada"
                nL = 143
                .Col = 143
                ' Columns 143 to 150 are eight hidden columns. Column 151 is the only visible one
                ' between 143 and 155.
                .set_ColWidth(nL, 0)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = ""
                nL = 144
                .Col = 144
                .set_ColWidth(nL, 0)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = ""
                nL = 145
                .Col = 145
                .set_ColWidth(nL, 0)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = ""
                nL = 146
                .Col = 146
                .set_ColWidth(nL, 0)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = ""
                nL = 147
                .Col = 147
                .set_ColWidth(nL, 0)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = ""
                nL = 148
                .Col = 148
                .set_ColWidth(nL, 0)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = ""
                nL = 149
                .Col = 149
                .set_ColWidth(nL, 0)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = ""
                nL = 150
                .Col = 150
                .set_ColWidth(nL, 0)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = ""
                nL = 151
                .Col = 151
                .set_ColWidth(nL, 2000)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = "Álvara Jud.Nro.Processo"
                nL = 152
                .Col = 152
                .set_ColWidth(nL, 0)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = ""
                nL = 153
                .Col = 153
                .set_ColWidth(nL, 0)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = ""
                nL = 154
                .Col = 154
                .set_ColWidth(nL, 0)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = ""
                nL = 155
                .Col = 155
                .set_ColWidth(nL, 0)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignLeftBottom)
                .Text = ""
                nL = 156
                .Col = 156
                ' At 9000, this is the widest column set anywhere in the method.
                .set_ColWidth(nL, 9000)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignLeftBottom)
                .Text = "Observações do Contrato Trabalho"
                nL = 157
                .Col = 157
                ' Column 157 is the last visible column this block sets. The type-2 tail block
                ' later adds 13600 more to its 70600.
                .set_ColWidth(nL, 3000)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = "Treinamento/Capacitações"
                nL = 158
                .Col = 158
                ' Column 158 is the highest index the type-2 block sets here. Columns from 159 on
                ' are left to the type-3 block and the tail.
                .set_ColWidth(nL, 0)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = ""
            End If

            ' Layout for mTipoAlteracao 3. It reuses columns 98, 105 and 120 to 125 from the
            ' type-2 block, with the same captions, widths and alignments, and then adds 159 to
            ' 191. A change to one of those shared columns in the type-2 block has to be copied
            ' here, or the two kinds will show the same index differently.
            If mTipoAlteracao = 3 Then
                ' The type-2 block does not run when mTipoAlteracao is 3, so type 3 has to write
                ' column 98 itself instead of inheriting it.
                nL = 98
                .Col = 98
                .set_ColWidth(nL, 1400)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = "Tp.Regime Prev."
                ' Column 105 is reused, but 104, 106 and 107 are not. Under type 3 the visible
                ' columns jump from 98 to 105, then to 122, since 120 and 121 are hidden.
                nL = 105
                .Col = 105
                .set_ColWidth(nL, 1400)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = "Nat.Atividade"
                nL = 120
                .Col = 120
                .set_ColWidth(nL, 0)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = "Cargo"
                nL = 121
                .Col = 121
                .set_ColWidth(nL, 0)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = "Função"
                nL = 122
                .Col = 122
                .set_ColWidth(nL, 1400)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = "Cod.Categoria"
                nL = 123
                .Col = 123
                .set_ColWidth(nL, 1400)
                ' The data cells are right-centred, as in the type-2 block. The final loop still
                ' centres this column's header caption.
                .set_ColAlignment(nL, AlignmentSettings.flexAlignRightCenter)
                .Text = "Vlr.Sal.Fixo"
                nL = 124
                .Col = 124
                .set_ColWidth(nL, 1400)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = "Unid.Sal.Fixo"
                nL = 125
                .Col = 125
                .set_ColWidth(nL, 2500)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignLeftBottom)
                .Text = "Descr.Sal.Variável"
                ' Columns 159 to 191 are set only by this block, so types 1 and 2 leave them
                ' hidden.
                nL = 159
                ' Columns 159 to 167 are nine hidden columns before 168, the first visible column
                ' of this run.
                .Col = 159
                .set_ColWidth(nL, 0)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = ""
                nL = 160
                .Col = 160
                .set_ColWidth(nL, 0)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = ""
                nL = 161
                .Col = 161
                .set_ColWidth(nL, 0)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = ""
                nL = 162
                .Col = 162
                .set_ColWidth(nL, 0)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = ""
                nL = 163
                .Col = 163
                .set_ColWidth(nL, 0)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = ""
                nL = 164
                .Col = 164
                .set_ColWidth(nL, 0)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = ""
                nL = 165
                .Col = 165
                .set_ColWidth(nL, 0)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = ""
                nL = 166
                .Col = 166
                .set_ColWidth(nL, 0)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = ""
                nL = 167
                .Col = 167
                .set_ColWidth(nL, 0)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = ""
                nL = 168
                .Col = 168
                ' The visible type-3 columns in this run are 168 to 171, 173 to 182 and 190. That
                ' is 15 columns summing to 28200, and with the six reused visible columns the
                ' type-3 block adds 37700.
                .set_ColWidth(nL, 1400)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = "Estg.-Nat.Estágio"
                nL = 169
                .Col = 169
                .set_ColWidth(nL, 1400)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = "Estg.-Nív.Estágio"
                nL = 170
                .Col = 170
                .set_ColWidth(nL, 2500)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignLeftBottom)
                .Text = "Estg.-Área Atuação"
                nL = 171
                .Col = 171
                .set_ColWidth(nL, 1400)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = "Estg.-Nr.Apólice"
                nL = 172
                .Col = 172
                ' Column 172 is the only hidden column between 168 and 182.
                .set_ColWidth(nL, 0)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = ""
                nL = 173
                .Col = 173
                .set_ColWidth(nL, 1800)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = "Estg.-Prev.Término"
                nL = 174
                .Col = 174
                .set_ColWidth(nL, 1800)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = "Estg.-CNPJ Inst.Ens."
                nL = 175
                .Col = 175
                ' Columns 175 and 176 share width 2500 and left alignment with column 170. The
                ' other visible columns up to 182 use widths from 1400 to 2000.
                .set_ColWidth(nL, 2500)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignLeftBottom)
                .Text = "Estg.-Razão Social Inst.Ens."
                nL = 176
                .Col = 176
                .set_ColWidth(nL, 2500)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignLeftBottom)
                .Text = "Estg.-Logradouro Inst.Ens."
                nL = 177
                .Col = 177
                .set_ColWidth(nL, 1600)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = "Estg.-Nro. Inst.Ens."
                nL = 178
                .Col = 178
                .set_ColWidth(nL, 2000)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignLeftBottom)
                .Text = "Estg.-Bairro Inst.Ens."
                nL = 179
                .Col = 179
                .set_ColWidth(nL, 1600)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = "Estg.-CEP Inst.Ens."
                nL = 180
                .Col = 180
                .set_ColWidth(nL, 2000)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignLeftBottom)
                .Text = "Estg.-Cód.Munic. Inst.Ens."
                nL = 181
                .Col = 181
                .set_ColWidth(nL, 1600)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = "Estg.-UF Inst.Ens."
                nL = 182
                .Col = 182
                .set_ColWidth(nL, 1600)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = "Estg.-CNPJ Ag.Intr."
                nL = 183
                .Col = 183
                ' Columns 183 to 189 are seven hidden columns with mixed left and centre
                ' alignment. Column 190 follows as visible and 191 as hidden.
                .set_ColWidth(nL, 0)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignLeftBottom)
                .Text = ""
                nL = 184
                .Col = 184
                .set_ColWidth(nL, 0)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignLeftBottom)
                .Text = ""
                nL = 185
                .Col = 185
                .set_ColWidth(nL, 0)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = ""
                nL = 186
                .Col = 186
                .set_ColWidth(nL, 0)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignLeftBottom)
                .Text = ""
                nL = 187
                .Col = 187
                .set_ColWidth(nL, 0)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = ""
                nL = 188
                .Col = 188
                .set_ColWidth(nL, 0)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = ""
                nL = 189
                .Col = 189
                .set_ColWidth(nL, 0)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = ""
                nL = 190
                .Col = 190
                ' Column 190 is the last visible column this block sets. Type 3 shows 21 columns
                ' of its own plus the 27 of the shared section and tail, 48 in all, totalling
                ' 89600.
                .set_ColWidth(nL, 2500)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignCenterBottom)
                .Text = "Estg.-CPF.Superv."
                nL = 191
                .Col = 191
                ' Column 191 is the highest index any branch block reaches before the tail takes
                ' over at 192.
                .set_ColWidth(nL, 0)
                .set_ColAlignment(nL, AlignmentSettings.flexAlignLeftBottom)
                .Text = ""
            End If

            ' Tail shared by all kinds. From here each step sets .Col and passes .Col to the width
            ' and alignment calls, so the index and the caption cannot drift apart. By default
            ' only 192 and 194 are visible; 193 and 195 to 205 are hidden.
            .Col = 192
            ' .Col was set on the line before, so passing it here gives the same index. nL is not
            ' updated in the tail and keeps the last value a step gave it: 29, 96, 158 or 191,
            ' depending on the kind. Nothing reads it before the final loop assigns it again.
            .set_ColWidth(.Col, 4000)
            .set_ColAlignment(.Col, AlignmentSettings.flexAlignCenterBottom)
            ' Column 192 is 4000 wide for every kind, the same width as column 22.
            .Text = "Nr.Recibo"
            .Col = 193
            .set_ColWidth(.Col, 0)
            ' Column 193 is hidden again with the right-centred alignment the first loop already
            ' gave it, so it ends in the same state for every kind.
            .set_ColAlignment(.Col, AlignmentSettings.flexAlignRightCenter)
            .Text = ""
            .Col = 194
            .set_ColWidth(.Col, 2000)
            .set_ColAlignment(.Col, AlignmentSettings.flexAlignCenterBottom)
            ' Column 194 is visible for every kind of change.
            .Text = "Dependentes"
            .Col = 195
            .set_ColWidth(.Col, 0)
            ' The tail gives columns 195 to 205 the same width 0 and right-centred alignment as
            ' the first loop. Under type 2 the block that follows replaces most of them; under any
            ' other value these settings are final.
            .set_ColAlignment(.Col, AlignmentSettings.flexAlignRightCenter)
            .Text = ""
            .Col = 196
            .set_ColWidth(.Col, 0)
            .set_ColAlignment(.Col, AlignmentSettings.flexAlignRightCenter)
            .Text = ""
            .Col = 197
            .set_ColWidth(.Col, 0)
            .set_ColAlignment(.Col, AlignmentSettings.flexAlignRightCenter)
            .Text = ""
            .Col = 198
            .set_ColWidth(.Col, 0)
            .set_ColAlignment(.Col, AlignmentSettings.flexAlignRightCenter)
            .Text = ""
            .Col = 199
            .set_ColWidth(.Col, 0)
            .set_ColAlignment(.Col, AlignmentSettings.flexAlignRightCenter)
            .Text = ""
            .Col = 200
            .set_ColWidth(.Col, 0)
            .set_ColAlignment(.Col, AlignmentSettings.flexAlignRightCenter)
            .Text = ""
            .Col = 201
            .set_ColWidth(.Col, 0)
            .set_ColAlignment(.Col, AlignmentSettings.flexAlignRightCenter)
            .Text = ""
            .Col = 202
            .set_ColWidth(.Col, 0)
            .set_ColAlignment(.Col, AlignmentSettings.flexAlignRightCenter)
            .Text = ""
            .Col = 203
            .set_ColWidth(.Col, 0)
            .set_ColAlignment(.Col, AlignmentSettings.flexAlignRightCenter)
            .Text = ""
            .Col = 204
            .set_ColWidth(.Col, 0)
            .set_ColAlignment(.Col, AlignmentSettings.flexAlignRightCenter)
            .Text = ""
            .Col = 205
            .set_ColWidth(.Col, 0)
            .set_ColAlignment(.Col, AlignmentSettings.flexAlignRightCenter)
            .Text = ""

            ' This block must run after the shared tail because it overwrites columns 195, 196,
            ' 197 and 199 to 205, which the tail has just set. If it were moved above the tail,
            ' the tail would hide these columns again. Column 198 is not touched here and stays
            ' hidden.
            If mTipoAlteracao = 2 Then
                ' Under type 2 this block adds columns 195 to 197 (5600) and 204 and 205 (8000),
                ' 13600 in all. The type-2 row then has 37 branch columns adding 84200 to the
                ' 51900 base, 136100 overall across 64 visible columns.
                .Col = 195
                .set_ColWidth(.Col, 1800)
                .set_ColAlignment(.Col, AlignmentSettings.flexAlignCenterBottom)
                ' Columns 195, 196 and 197 get widths and captions only under type 2. Under every
                ' other value they stay hidden, as the tail left them.
                .Text = "Teto Regime Geral"

                .Col = 196
                .set_ColWidth(.Col, 1800)
                .set_ColAlignment(.Col, AlignmentSettings.flexAlignCenterBottom)
                .Text = "Abono Permanência"

                .Col = 197
                ' Column 197 is 2000 wide, a little wider than 195 and 196 at 1800 each.
                .set_ColWidth(.Col, 2000)
                .set_ColAlignment(.Col, AlignmentSettings.flexAlignCenterBottom)
                .Text = "Cargo/Função Acumulável"

                ' Columns 199 to 203 stay hidden for type 2. Only their alignment changes, from
                ' right-centred to centre-bottom.
                .Col = 199
                .set_ColWidth(.Col, 0)
                .set_ColAlignment(.Col, AlignmentSettings.flexAlignCenterBottom)
                .Text = ""

                .Col = 200
                .set_ColWidth(.Col, 0)
                .set_ColAlignment(.Col, AlignmentSettings.flexAlignCenterBottom)
                .Text = ""

                .Col = 201
                .set_ColWidth(.Col, 0)
                .set_ColAlignment(.Col, AlignmentSettings.flexAlignCenterBottom)
                .Text = ""

                .Col = 202
                .set_ColWidth(.Col, 0)
                .set_ColAlignment(.Col, AlignmentSettings.flexAlignCenterBottom)
                .Text = ""

                .Col = 203
                .set_ColWidth(.Col, 0)
                .set_ColAlignment(.Col, AlignmentSettings.flexAlignCenterBottom)
                .Text = ""

                ' Columns 204 and 205 are visible only for type 2.
                .Col = 204
                ' Columns 204 and 205 are each 4000 wide, as wide as column 192, the widest in the
                ' tail.
                .set_ColWidth(.Col, 4000)
                .set_ColAlignment(.Col, AlignmentSettings.flexAlignCenterBottom)
                .Text = "Tipo de Plano de Segregação da massa"

                .Col = 205
                .set_ColWidth(.Col, 4000)
                .set_ColAlignment(.Col, AlignmentSettings.flexAlignCenterBottom)
                .Text = "Objeto Determinante da Contr.Prazo Determinado"
            End If

            ' For type 3, column 198 is hidden again with centre-bottom alignment. The tail
            ' already hid it, so only its alignment changes. Columns 195 to 197 and 199 to 205
            ' stay hidden for this kind.
            If mTipoAlteracao = 3 Then
                ' This is the last step that depends on the kind. After it, every value runs the
                ' same final loop.
                .Col = 198
                .set_ColWidth(.Col, 0)
                .set_ColAlignment(.Col, AlignmentSettings.flexAlignCenterBottom)
                .Text = ""
            End If

            ' Gives columns 0 to 205 a centred header caption, whatever ColAlignment each column
            ' was given above. That per-column setting then governs the data cells. The loop stops
            ' at 205, so column 206 keeps the right-centred fixed alignment from the first loop.
            ' It runs after every branch, so no branch needs to set its own fixed alignment.
            For nL = 0 To 205
                ' Alignment and text are separate properties, so it does not matter that the
                ' captions were written before this loop. For example, column 123 keeps
                ' right-centred data cells while its header is centred, and column 206's header
                ' stays right-centred.
                .set_FixedAlignment(nL, AlignmentSettings.flexAlignCenterCenter)
            Next nL
            ' Every path reaches this line, since the method has no early exit. The grid repaints
            ' once, with the finished layout.
            .Redraw = True
        End With
    End Sub

End Class
