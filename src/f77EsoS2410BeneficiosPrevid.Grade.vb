Partial Class f77EsoS2410BeneficiosPrevid
    Inherits VBLibrary.VB6Form

    ''' <summary>
    ''' Builds the heading row of GridHeader for the report kind in mTipoAlteracao. Each call clears
    ''' and redefines the whole grid, so it can be called again whenever the kind changes.
    ''' </summary>
    Public Sub sMontaGrid()

        ' Only 1, 2 and 3 are tested. Any other value, including 0, falls through to the
        ' reactivation layout in the Else branch.
        If mTipoAlteracao = 1 Then 'Cabeçalho completo
            ' Every member reference inside this With block goes to GridHeader. Each of the four
            ' branches opens its own With block and repeats the same sequence of Clear, Rows,
            ' Cols, Row and Redraw before it writes any column.
            With GridHeader
                ' Clearing first means no text from a previous layout stays behind when the column
                ' set for another report kind is written.
                .Clear()
                ' The row count follows the control's height at 230 per row. For example, a height
                ' of 2300 gives 10 rows. A height that is not a multiple of 230 gives a fractional
                ' quotient, which is converted when assigned.
                .Rows = .Height / 230
                ' Column indices 0–54 are set below, so Cols must be one more than the highest
                ' index used. Raise it whenever a column is added.
                .Cols = 55
                ' Every .Text below writes into the cell at the current Row and Col. Row has to be
                ' fixed at 0 before the column steps, so the headings land in the first row.
                .Row = 0
                ' Repainting is off while the columns are defined and is turned back on at the end
                ' of the branch.
                .Redraw = False

                ' Each column step sets .Col before .Text, because .Text writes to the current
                ' column. Swapping the two lines would put a heading in the previous column.
                .Col = 0
                ' A width of 0 hides the column but keeps its index, so every later column stays
                ' at its position. Removing a hidden column would shift all the indices after it.
                .ColWidth(0) = 0
                ' The heading cell and the data cells of a column take their alignment from two
                ' separate properties. Column 0 can therefore use 4 for its heading and 1 for its
                ' data, and changing one value leaves the other as it was.
                .FixedAlignment(0) = 4
                .ColAlignment(0) = 1
                ' The hidden column still receives an explicit empty heading. It follows the same
                ' six-step pattern as every other column, so giving it a nonzero width later would
                ' show a blank heading rather than leftover text.
                .Text = ""
                ' MergeCol is False for every column in all four layouts. None of these columns
                ' takes part in merging equal neighbouring cells, whatever merge setting the grid
                ' has elsewhere.
                .MergeCol(0) = False


                ' Column 1 is the first visible column, because column 0 has width 0. The widths
                ' of columns 0–26 add up to 41700 in every layout. Columns 1–6 alone account for
                ' 8700 of that: 1000+1000+1000+1200+1000+3500.
                .Col = 1
                .ColWidth(1) = 1000
                .FixedAlignment(1) = 4
                .ColAlignment(1) = 4
                ' Headings are plain strings written once into row 0. Nothing here ties a heading
                ' to the data placed under it later, so the heading text and any code that reads
                ' cells by index must be kept in step by hand.
                .Text = "Data"
                .MergeCol(1) = False

                ' Columns 1–5 all use 4 for both the heading and the data alignment. Column 6
                ' breaks that pattern by pairing heading alignment 4 with data alignment 1.
                .Col = 2
                .ColWidth(2) = 1000
                .FixedAlignment(2) = 4
                .ColAlignment(2) = 4
                .Text = "Hora"
                .MergeCol(2) = False

                .Col = 3
                .ColWidth(3) = 1000
                .FixedAlignment(3) = 4
                .ColAlignment(3) = 4
                .Text = "Cód.Emp."
                .MergeCol(3) = False

                .Col = 4
                .ColWidth(4) = 1200
                .FixedAlignment(4) = 4
                .ColAlignment(4) = 4
                .Text = "Competência"
                .MergeCol(4) = False

                .Col = 5
                .ColWidth(5) = 1000
                .FixedAlignment(5) = 4
                .ColAlignment(5) = 4
                .Text = "Nro.Filial"
                .MergeCol(5) = False

                ' Widths are absolute values, not shares of the control's width. Widening "Nome
                ' Fili" from 3500 moves every later column to the right without changing the
                ' widths of those columns.
                .Col = 6
                .ColWidth(6) = 3500
                .FixedAlignment(6) = 4
                .ColAlignment(6) = 1
                .Text = "Nome Fili"
                .MergeCol(6) = False

                .Col = 7
                ' Columns 7 and 8 are hidden in the same way and have no heading. They keep 9
                ' onward at fixed positions.
                .ColWidth(7) = 0
                ' From column 7 through 11 the heading alignment changes to 5, and this includes
                ' the hidden columns 7, 8 and 11. For the hidden ones the setting shows only if
                ' they are later given a width.
                .FixedAlignment(7) = 5
                .ColAlignment(7) = 1
                .Text = ""
                .MergeCol(7) = False

                .Col = 8
                .ColWidth(8) = 0
                .FixedAlignment(8) = 5
                .ColAlignment(8) = 1
                .Text = ""
                .MergeCol(8) = False

                ' On screen, column 9 sits directly to the right of column 6, because the two
                ' indices between them are hidden. Its index, though, still counts them.
                .Col = 9
                .ColWidth(9) = 1300
                .FixedAlignment(9) = 5
                .ColAlignment(9) = 4
                .Text = "Matr.Humanus"
                .MergeCol(9) = False

                .Col = 10
                .ColWidth(10) = 1800
                .FixedAlignment(10) = 5
                .ColAlignment(10) = 4
                .Text = "Identificação Pessoa"
                .MergeCol(10) = False

                .Col = 11
                ' Column 11 is hidden and keeps 12 onward in place.
                .ColWidth(11) = 0
                .FixedAlignment(11) = 5
                .ColAlignment(11) = 1
                .Text = ""
                .MergeCol(11) = False

                .Col = 12
                .ColWidth(12) = 2000
                ' Columns 12 and 13 are the only columns in any layout whose heading alignment is
                ' 2. Both pair it with data alignment 1.
                .FixedAlignment(12) = 2
                .ColAlignment(12) = 1
                .Text = "Tipo Categoria"
                .MergeCol(12) = False

                .Col = 13
                .ColWidth(13) = 4000
                .FixedAlignment(13) = 2
                .ColAlignment(13) = 1
                .Text = "Tipo Vínculo"
                .MergeCol(13) = False

                .Col = 14
                ' Columns 14, 15 and 16 share a width of 800. This is the smallest nonzero width
                ' in any of the four layouts, since every other visible column is at least 1000
                ' wide.
                .ColWidth(14) = 800
                .FixedAlignment(14) = 4
                .ColAlignment(14) = 4
                .Text = "Selec."
                .MergeCol(14) = False

                .Col = 15
                .ColWidth(15) = 800
                .FixedAlignment(15) = 4
                .ColAlignment(15) = 4
                .Text = "Exportado"
                .MergeCol(15) = False

                .Col = 16
                .ColWidth(16) = 800
                .FixedAlignment(16) = 4
                .ColAlignment(16) = 4
                .Text = "Evento"
                .MergeCol(16) = False

                ' Column 17 is 3500 wide, the same as "Nome Fili" at 6. Along with 13 and 19 at
                ' 4000, these are the widest columns in the shared block 0–26.
                .Col = 17
                .ColWidth(17) = 3500
                .FixedAlignment(17) = 4
                .ColAlignment(17) = 4
                .Text = "Id.Evento"
                .MergeCol(17) = False

                .Col = 18
                .ColWidth(18) = 1500
                .FixedAlignment(18) = 4
                .ColAlignment(18) = 4
                .Text = "Retificação"
                .MergeCol(18) = False

                ' "Nro. Recibo Retorno" here is a different heading from the "Nro. Recibo" each
                ' layout places further right, at 44, 39, 31 and 31. Code that finds a column by
                ' heading text has to match the exact string.
                .Col = 19
                .ColWidth(19) = 4000
                .FixedAlignment(19) = 4
                .ColAlignment(19) = 4
                .Text = "Nro. Recibo Retorno"
                .MergeCol(19) = False

                .Col = 20
                .ColWidth(20) = 1200
                .FixedAlignment(20) = 4
                .ColAlignment(20) = 4
                .Text = "Id.Ambiente"
                .MergeCol(20) = False

                .Col = 21
                .ColWidth(21) = 1200
                .FixedAlignment(21) = 4
                .ColAlignment(21) = 4
                .Text = "Proc.Emissão"
                .MergeCol(21) = False

                ' Column 22 is 1800 wide, which makes it wider than its neighbours 20, 21 and 23
                ' at 1200 each.
                .Col = 22
                .ColWidth(22) = 1800
                .FixedAlignment(22) = 4
                .ColAlignment(22) = 4
                .Text = "Versão Proc.Emissão"
                .MergeCol(22) = False

                .Col = 23
                .ColWidth(23) = 1200
                .FixedAlignment(23) = 4
                .ColAlignment(23) = 4
                .Text = "Tp.Inscr."
                .MergeCol(23) = False

                .Col = 24
                .ColWidth(24) = 1600
                .FixedAlignment(24) = 4
                .ColAlignment(24) = 4
                .Text = "Nr.Inscrição"
                .MergeCol(24) = False

                .Col = 24
                .ColWidth(24) = 1600
                .FixedAlignment(24) = 4
                .ColAlignment(24) = 4
                .Text = "Nr.Inscrição"
                .MergeCol(24) = False

                ' Columns 25 and 26 close the shared block. Index 26 is the last one whose
                ' heading, width and alignments are the same under every value of mTipoAlteracao.
                .Col = 25
                .ColWidth(25) = 3500
                .FixedAlignment(25) = 4
                .ColAlignment(25) = 4
                .Text = "Nome Beneficiário"
                .MergeCol(25) = False

                .Col = 26
                .ColWidth(26) = 2000
                .FixedAlignment(26) = 4
                .ColAlignment(26) = 4
                .Text = "CPF Beneficiário"
                .MergeCol(26) = False

                ' Columns 0–26 are identical in all four branches. From 27 on, the layout depends
                ' on the report kind. A change to 0–26 has to be repeated in every branch, and
                ' code that reads a cell by index must match the kind. For example, 27 is
                ' "Matrícula Origem" here but "Número Beneficio" in the other three layouts.
                .Col = 27
                ' In this layout, columns 27–29 are 2000 each and "Número Beneficio" moves to
                ' index 30 at width 3500. That is three places to the right of index 27, where the
                ' other three layouts put it.
                .ColWidth(27) = 2000
                .FixedAlignment(27) = 4
                .ColAlignment(27) = 4
                .Text = "Matrícula Origem"
                .MergeCol(27) = False

                .Col = 28
                .ColWidth(28) = 2000
                .FixedAlignment(28) = 4
                .ColAlignment(28) = 4
                .Text = "CNPJ Origem"
                .MergeCol(28) = False

                .Col = 29
                .ColWidth(29) = 2000
                .FixedAlignment(29) = 4
                .ColAlignment(29) = 4
                .Text = "Cad. Inicial"
                .MergeCol(29) = False

                .Col = 30
                .ColWidth(30) = 3500
                .FixedAlignment(30) = 4
                .ColAlignment(30) = 4
                .Text = "Número Beneficio"
                .MergeCol(30) = False

                ' "Dt.Ocorrência" is at 31 here, but at 28 in the suspension and termination
                ' layouts. Code that reads the occurrence date must use 31 for kind 1 and 28 for
                ' kinds 2 and 3. The reactivation layout has no column with this heading.
                .Col = 31
                .ColWidth(31) = 1500
                .FixedAlignment(31) = 4
                .ColAlignment(31) = 5
                .Text = "Dt.Ocorrência"
                .MergeCol(31) = False

                .Col = 32
                .ColWidth(32) = 1500
                .FixedAlignment(32) = 4
                .ColAlignment(32) = 5
                .Text = "Tipo Benefício"
                .MergeCol(32) = False

                .Col = 33
                ' Column 33 is hidden with no heading and keeps 34 onward in place.
                .ColWidth(33) = 0
                .FixedAlignment(33) = 4
                .ColAlignment(33) = 5
                .Text = ""
                .MergeCol(33) = False

                .Col = 34
                ' "Tp.Plano Segr.Massa" takes data alignment 2, the same as this heading at index
                ' 30 in the suspension layout. Termination and reactivation also put alignment 2
                ' on index 30, but under other headings.
                .ColWidth(34) = 3000
                .FixedAlignment(34) = 4
                .ColAlignment(34) = 2
                .Text = "Tp.Plano Segr.Massa"
                .MergeCol(34) = False

                .Col = 35
                ' At 5500, column 35 is the widest column in any layout. The same heading keeps
                ' that width and its alignments at index 31 in the suspension layout.
                .ColWidth(35) = 5500
                .FixedAlignment(35) = 4
                .ColAlignment(35) = 1
                .Text = "Descr.Sit.Origem Pagto."
                .MergeCol(35) = False

                .Col = 36
                ' "Ind.Dec.Jud." and its width of 1400 appear only in this layout. No other branch
                ' sets a column to that width.
                .ColWidth(36) = 1400
                .FixedAlignment(36) = 4
                .ColAlignment(36) = 5
                .Text = "Ind.Dec.Jud."
                .MergeCol(36) = False

                .Col = 37
                ' Column 37 is hidden and keeps 38 onward in place.
                .ColWidth(37) = 0
                .FixedAlignment(37) = 4
                .ColAlignment(37) = 5
                .Text = ""
                .MergeCol(37) = False

                ' "Tp.Pensão Morte" is at 38 here and at 35 in the suspension layout. The two
                ' headings after it, "CPF Instituidor" and "Dt.Óbito Inst.", exist only in this
                ' layout.
                .Col = 38
                .ColWidth(38) = 2000
                .FixedAlignment(38) = 4
                .ColAlignment(38) = 5
                .Text = "Tp.Pensão Morte"
                .MergeCol(38) = False

                .Col = 39
                .ColWidth(39) = 2000
                .FixedAlignment(39) = 4
                .ColAlignment(39) = 5
                .Text = "CPF Instituidor"
                .MergeCol(39) = False

                .Col = 40
                .ColWidth(40) = 2000
                .FixedAlignment(40) = 4
                .ColAlignment(40) = 5
                .Text = "Dt.Óbito Inst."
                .MergeCol(40) = False

                .Col = 41
                ' Column 41 is hidden and keeps 42 onward in place.
                .ColWidth(41) = 0
                .FixedAlignment(41) = 4
                .ColAlignment(41) = 5
                .Text = ""
                .MergeCol(41) = False

                ' Columns 42 and 43 each take 3000, and their headings appear in no other branch.
                ' A change to this part of the layout affects kind 1 only.
                .Col = 42
                .ColWidth(42) = 3000
                .FixedAlignment(42) = 4
                .ColAlignment(42) = 5
                .Text = "Dt.Cessação Benef.Original"
                .MergeCol(42) = False

                .Col = 43
                .ColWidth(43) = 3000
                .FixedAlignment(43) = 4
                .ColAlignment(43) = 5
                .Text = "Motivo Cessação Benef."
                .MergeCol(43) = False

                ' In this layout "Nro. Recibo" at 44 is followed by ten more columns. In
                ' suspension and reactivation it is the last column, and in termination only two
                ' succession columns follow it.
                .Col = 44
                .ColWidth(44) = 3500
                .FixedAlignment(44) = 4
                .ColAlignment(44) = 5
                .Text = "Nro. Recibo"
                .MergeCol(44) = False

                .Col = 45
                .ColWidth(45) = 3500
                .FixedAlignment(45) = 4
                .ColAlignment(45) = 5
                .Text = "Sit.Benef.Órgão Declarante"
                .MergeCol(45) = False

                .Col = 46
                .ColWidth(46) = 2000
                .FixedAlignment(46) = 4
                .ColAlignment(46) = 5
                .Text = "Dt.Publicação"
                .MergeCol(46) = False

                ' Columns 47–50 share the "Suc." prefix. Termination also has "Suc." headings at
                ' 32 and 33, but with different text, so matching by prefix alone would mix the
                ' two layouts.
                .Col = 47
                .ColWidth(47) = 2500
                .FixedAlignment(47) = 4
                .ColAlignment(47) = 5
                .Text = "Suc.CNPJ Órgão Anterior"
                .MergeCol(47) = False

                .Col = 48
                .ColWidth(48) = 3000
                .FixedAlignment(48) = 4
                .ColAlignment(48) = 5
                .Text = "Suc.Nr.Benef.Anterior"
                .MergeCol(48) = False

                .Col = 49
                .ColWidth(49) = 2000
                .FixedAlignment(49) = 4
                .ColAlignment(49) = 5
                .Text = "Suc.Dt.Transf."
                .MergeCol(49) = False

                .Col = 50
                .ColWidth(50) = 3500
                .FixedAlignment(50) = 4
                .ColAlignment(50) = 5
                .Text = "Suc.Observação"
                .MergeCol(50) = False

                ' Columns 51–54 share the "Mud.CPF" prefix and a width of 3500 each, 14000 in all.
                ' Nothing in the other layouts matches them.
                .Col = 51
                .ColWidth(51) = 3500
                .FixedAlignment(51) = 4
                .ColAlignment(51) = 5
                .Text = "Mud.CPF CPF Anterior"
                .MergeCol(51) = False

                .Col = 52
                .ColWidth(52) = 3500
                .FixedAlignment(52) = 4
                .ColAlignment(52) = 5
                .Text = "Mud.CPF Nr.Benef.Ant"
                .MergeCol(52) = False

                .Col = 53
                .ColWidth(53) = 3500
                .FixedAlignment(53) = 4
                .ColAlignment(53) = 5
                .Text = "Mud.CPF Dt.Alt.CPF"
                .MergeCol(53) = False

                ' Column 54 is the highest index in any layout, which is why this branch sets Cols
                ' to 55 while the others need 40, 34 and 32. Here 7 columns are hidden (0, 7, 8,
                ' 11, 33, 37, 41), which leaves 48 visible. The widths add up to 41700 + 68400 =
                ' 110100.
                .Col = 54
                .ColWidth(54) = 3500
                .FixedAlignment(54) = 4
                .ColAlignment(54) = 5
                .Text = "Mud.CPF Observação"
                .MergeCol(54) = False

                ' Painting resumes here, so any new column setup for this kind belongs above this
                ' line.
                .Redraw = True
            End With
        ElseIf mTipoAlteracao = 2 Then 'inicio Suspensão
            ' Suspension layout. It shares columns 0–26 with the others and ends at index 39.
            With GridHeader
                ' When the grid switches from the 55-column full layout to this one, Clear empties
                ' the old headings. Setting Cols to 40 then leaves no column beyond index 39, so
                ' no heading from the full layout remains.
                .Clear()
                ' Same height-based row count as the full layout. For example, 2300 / 230 gives 10
                ' rows.
                .Rows = .Height / 230
                ' Indices 0–39 are set below, so Cols is 40. It must grow with any added column.
                .Cols = 40
                ' Rows comes from the control's height. A height of 230 or more gives a quotient
                ' of at least 1, so a row exists for Row = 0 to address. A smaller height gives a
                ' quotient below 1.
                .Row = 0
                ' Redraw is turned off only after Clear, Rows and Cols, so those three changes are
                ' made while painting is still on. Only the column-by-column steps that follow run
                ' without repainting.
                .Redraw = False

                ' Column 0 begins another full copy of the shared block 0–26. Each branch writes
                ' that block out in full, so editing one copy alone makes the layouts disagree on
                ' those indices.
                .Col = 0
                .ColWidth(0) = 0
                .FixedAlignment(0) = 4
                .ColAlignment(0) = 1
                .Text = ""
                .MergeCol(0) = False


                .Col = 1
                .ColWidth(1) = 1000
                .FixedAlignment(1) = 4
                .ColAlignment(1) = 4
                .Text = "Data"
                .MergeCol(1) = False

                .Col = 2
                .ColWidth(2) = 1000
                .FixedAlignment(2) = 4
                .ColAlignment(2) = 4
                .Text = "Hora"
                .MergeCol(2) = False

                .Col = 3
                .ColWidth(3) = 1000
                .FixedAlignment(3) = 4
                .ColAlignment(3) = 4
                .Text = "Cód.Emp."
                .MergeCol(3) = False

                .Col = 4
                .ColWidth(4) = 1200
                .FixedAlignment(4) = 4
                .ColAlignment(4) = 4
                .Text = "Competência"
                .MergeCol(4) = False

                .Col = 5
                .ColWidth(5) = 1000
                .FixedAlignment(5) = 4
                .ColAlignment(5) = 4
                .Text = "Nro.Filial"
                .MergeCol(5) = False

                .Col = 6
                .ColWidth(6) = 3500
                .FixedAlignment(6) = 4
                .ColAlignment(6) = 1
                .Text = "Nome Fili"
                .MergeCol(6) = False

                .Col = 7
                .ColWidth(7) = 0
                .FixedAlignment(7) = 5
                .ColAlignment(7) = 1
                .Text = ""
                .MergeCol(7) = False

                .Col = 8
                .ColWidth(8) = 0
                .FixedAlignment(8) = 5
                .ColAlignment(8) = 1
                .Text = ""
                .MergeCol(8) = False

                .Col = 9
                .ColWidth(9) = 1300
                .FixedAlignment(9) = 5
                .ColAlignment(9) = 4
                .Text = "Matr.Humanus"
                .MergeCol(9) = False

                .Col = 10
                .ColWidth(10) = 1800
                .FixedAlignment(10) = 5
                .ColAlignment(10) = 4
                .Text = "Identificação Pessoa"
                .MergeCol(10) = False

                .Col = 11
                .ColWidth(11) = 0
                .FixedAlignment(11) = 5
                .ColAlignment(11) = 1
                .Text = ""
                .MergeCol(11) = False

                .Col = 12
                .ColWidth(12) = 2000
                .FixedAlignment(12) = 2
                .ColAlignment(12) = 1
                .Text = "Tipo Categoria"
                .MergeCol(12) = False

                .Col = 13
                .ColWidth(13) = 4000
                .FixedAlignment(13) = 2
                .ColAlignment(13) = 1
                .Text = "Tipo Vínculo"
                .MergeCol(13) = False

                .Col = 14
                .ColWidth(14) = 800
                .FixedAlignment(14) = 4
                .ColAlignment(14) = 4
                .Text = "Selec."
                .MergeCol(14) = False

                .Col = 15
                .ColWidth(15) = 800
                .FixedAlignment(15) = 4
                .ColAlignment(15) = 4
                .Text = "Exportado"
                .MergeCol(15) = False

                .Col = 16
                .ColWidth(16) = 800
                .FixedAlignment(16) = 4
                .ColAlignment(16) = 4
                .Text = "Evento"
                .MergeCol(16) = False

                .Col = 17
                .ColWidth(17) = 3500
                .FixedAlignment(17) = 4
                .ColAlignment(17) = 4
                .Text = "Id.Evento"
                .MergeCol(17) = False

                .Col = 18
                .ColWidth(18) = 1500
                .FixedAlignment(18) = 4
                .ColAlignment(18) = 4
                .Text = "Retificação"
                .MergeCol(18) = False

                .Col = 19
                .ColWidth(19) = 4000
                .FixedAlignment(19) = 4
                .ColAlignment(19) = 4
                .Text = "Nro. Recibo Retorno"
                .MergeCol(19) = False

                .Col = 20
                .ColWidth(20) = 1200
                .FixedAlignment(20) = 4
                .ColAlignment(20) = 4
                .Text = "Id.Ambiente"
                .MergeCol(20) = False

                .Col = 21
                .ColWidth(21) = 1200
                .FixedAlignment(21) = 4
                .ColAlignment(21) = 4
                .Text = "Proc.Emissão"
                .MergeCol(21) = False

                .Col = 22
                .ColWidth(22) = 1800
                .FixedAlignment(22) = 4
                .ColAlignment(22) = 4
                .Text = "Versão Proc.Emissão"
                .MergeCol(22) = False

                .Col = 23
                .ColWidth(23) = 1200
                .FixedAlignment(23) = 4
                .ColAlignment(23) = 4
                .Text = "Tp.Inscr."
                .MergeCol(23) = False

                .Col = 24
                .ColWidth(24) = 1600
                .FixedAlignment(24) = 4
                .ColAlignment(24) = 4
                .Text = "Nr.Inscrição"
                .MergeCol(24) = False

                .Col = 24
                .ColWidth(24) = 1600
                .FixedAlignment(24) = 4
                .ColAlignment(24) = 4
                .Text = "Nr.Inscrição"
                .MergeCol(24) = False

                .Col = 25
                .ColWidth(25) = 3500
                .FixedAlignment(25) = 4
                .ColAlignment(25) = 4
                .Text = "Nome Beneficiário"
                .MergeCol(25) = False

                .Col = 26
                .ColWidth(26) = 2000
                .FixedAlignment(26) = 4
                .ColAlignment(26) = 4
                .Text = "CPF Beneficiário"
                .MergeCol(26) = False

                ' From here the suspension layout differs from the full one. 27 is "Número
                ' Beneficio" and 28 "Dt.Ocorrência", as in the termination layout, instead of the
                ' fields at 27–28 in the full layout.
                .Col = 27
                ' Column 27 has the same heading, width 3500 and alignments here as in the
                ' termination and reactivation layouts. Three of the four layouts agree on this
                ' index; only the full layout differs.
                .ColWidth(27) = 3500
                .FixedAlignment(27) = 4
                .ColAlignment(27) = 4
                .Text = "Número Beneficio"
                .MergeCol(27) = False

                .Col = 28
                .ColWidth(28) = 1500
                .FixedAlignment(28) = 4
                .ColAlignment(28) = 5
                .Text = "Dt.Ocorrência"
                .MergeCol(28) = False

                ' "Tipo Benefício" sits at 29 in the suspension, termination and reactivation
                ' layouts, but at 32 in the full layout. It is 1500 wide with data alignment 5 in
                ' all four.
                .Col = 29
                .ColWidth(29) = 1500
                .FixedAlignment(29) = 4
                .ColAlignment(29) = 5
                .Text = "Tipo Benefício"
                .MergeCol(29) = False

                .Col = 30
                .ColWidth(30) = 3000
                .FixedAlignment(30) = 4
                .ColAlignment(30) = 2
                .Text = "Tp.Plano Segr.Massa"
                .MergeCol(30) = False

                ' This column repeats column 35 of the full layout, with the same heading, width
                ' 5500 and alignments, four places further left.
                .Col = 31
                .ColWidth(31) = 5500
                .FixedAlignment(31) = 4
                .ColAlignment(31) = 1
                .Text = "Descr.Sit.Origem Pagto."
                .MergeCol(31) = False

                .Col = 32
                ' Columns 32 and 33 are hidden with no heading. They keep "Ind.Suspensão" at 34
                ' and the fields after it at fixed positions.
                .ColWidth(32) = 0
                .FixedAlignment(32) = 4
                .ColAlignment(32) = 5
                .Text = ""
                .MergeCol(32) = False

                .Col = 33
                .ColWidth(33) = 0
                .FixedAlignment(33) = 4
                .ColAlignment(33) = 5
                .Text = ""
                .MergeCol(33) = False

                ' "Ind.Suspensão" appears only in this layout. At 1600 it is the only visible
                ' column between the hidden pair 32–33 and "Tp.Pensão Morte" at 35.
                .Col = 34
                .ColWidth(34) = 1600
                .FixedAlignment(34) = 4
                .ColAlignment(34) = 5
                .Text = "Ind.Suspensão"
                .MergeCol(34) = False

                .Col = 35
                .ColWidth(35) = 2000
                .FixedAlignment(35) = 4
                .ColAlignment(35) = 5
                .Text = "Tp.Pensão Morte"
                .MergeCol(35) = False

                .Col = 36
                ' Column 36 is hidden and keeps "Motivo.Suspensão" at 37.
                .ColWidth(36) = 0
                .FixedAlignment(36) = 4
                .ColAlignment(36) = 5
                .Text = ""
                .MergeCol(36) = False

                ' "Motivo.Suspensão" at 37 and "Descrição Suspensão" at 38 exist only in this
                ' layout. Both use heading alignment 4 and data alignment 5, like the rest of the
                ' columns from 27 onward.
                .Col = 37
                .ColWidth(37) = 1800
                .FixedAlignment(37) = 4
                .ColAlignment(37) = 5
                .Text = "Motivo.Suspensão"
                .MergeCol(37) = False

                .Col = 38
                .ColWidth(38) = 4000
                .FixedAlignment(38) = 4
                .ColAlignment(38) = 5
                .Text = "Descrição Suspensão"
                .MergeCol(38) = False

                ' Column 39 is the last index, which matches Cols = 40. Seven columns are hidden
                ' here (0, 7, 8, 11, 32, 33, 36), which leaves 33 visible. The widths add up to
                ' 41700 + 27900 = 69600.
                .Col = 39
                .ColWidth(39) = 3500
                .FixedAlignment(39) = 4
                .ColAlignment(39) = 5
                .Text = "Nro. Recibo"
                .MergeCol(39) = False

                ' Painting resumes here, so any new column setup for suspension belongs above this
                ' line.
                .Redraw = True
            End With
        ElseIf mTipoAlteracao = 3 Then 'término
            ' Termination layout. Columns 0–29 match the suspension layout, and from 30 on it has
            ' its own fields.
            With GridHeader
                ' Clear runs first here as well. A switch from a wider layout therefore leaves no
                ' old heading in columns 0–33 before Cols is reduced to 34.
                .Clear()
                ' Same height-based row count as the other layouts.
                .Rows = .Height / 230
                ' Indices 0–33 are set below, so Cols is 34.
                .Cols = 34
                ' As in the other branches, Row is set to 0 only after Rows and Cols. The row and
                ' column counts are then final before the current cell is placed.
                .Row = 0
                ' From here to the Redraw = True at the end of the branch, each column's settings
                ' are applied without repainting the grid.
                .Redraw = False

                .Col = 0
                .ColWidth(0) = 0
                .FixedAlignment(0) = 4
                .ColAlignment(0) = 1
                .Text = ""
                .MergeCol(0) = False


                .Col = 1
                .ColWidth(1) = 1000
                .FixedAlignment(1) = 4
                .ColAlignment(1) = 4
                .Text = "Data"
                .MergeCol(1) = False

                .Col = 2
                .ColWidth(2) = 1000
                .FixedAlignment(2) = 4
                .ColAlignment(2) = 4
                .Text = "Hora"
                .MergeCol(2) = False

                .Col = 3
                .ColWidth(3) = 1000
                .FixedAlignment(3) = 4
                .ColAlignment(3) = 4
                .Text = "Cód.Emp."
                .MergeCol(3) = False

                .Col = 4
                .ColWidth(4) = 1200
                .FixedAlignment(4) = 4
                .ColAlignment(4) = 4
                .Text = "Competência"
                .MergeCol(4) = False

                .Col = 5
                .ColWidth(5) = 1000
                .FixedAlignment(5) = 4
                .ColAlignment(5) = 4
                .Text = "Nro.Filial"
                .MergeCol(5) = False

                .Col = 6
                .ColWidth(6) = 3500
                .FixedAlignment(6) = 4
                .ColAlignment(6) = 1
                .Text = "Nome Fili"
                .MergeCol(6) = False

                .Col = 7
                .ColWidth(7) = 0
                .FixedAlignment(7) = 5
                .ColAlignment(7) = 1
                .Text = ""
                .MergeCol(7) = False

                .Col = 8
                .ColWidth(8) = 0
                .FixedAlignment(8) = 5
                .ColAlignment(8) = 1
                .Text = ""
                .MergeCol(8) = False

                .Col = 9
                .ColWidth(9) = 1300
                .FixedAlignment(9) = 5
                .ColAlignment(9) = 4
                .Text = "Matr.Humanus"
                .MergeCol(9) = False

                .Col = 10
                .ColWidth(10) = 1800
                .FixedAlignment(10) = 5
                .ColAlignment(10) = 4
                .Text = "Identificação Pessoa"
                .MergeCol(10) = False

                .Col = 11
                .ColWidth(11) = 0
                .FixedAlignment(11) = 5
                .ColAlignment(11) = 1
                .Text = ""
                .MergeCol(11) = False

                .Col = 12
                .ColWidth(12) = 2000
                .FixedAlignment(12) = 2
                .ColAlignment(12) = 1
                .Text = "Tipo Categoria"
                .MergeCol(12) = False

                .Col = 13
                .ColWidth(13) = 4000
                .FixedAlignment(13) = 2
                .ColAlignment(13) = 1
                .Text = "Tipo Vínculo"
                .MergeCol(13) = False

                .Col = 14
                .ColWidth(14) = 800
                .FixedAlignment(14) = 4
                .ColAlignment(14) = 4
                .Text = "Selec."
                .MergeCol(14) = False

                .Col = 15
                .ColWidth(15) = 800
                .FixedAlignment(15) = 4
                .ColAlignment(15) = 4
                .Text = "Exportado"
                .MergeCol(15) = False

                .Col = 16
                .ColWidth(16) = 800
                .FixedAlignment(16) = 4
                .ColAlignment(16) = 4
                .Text = "Evento"
                .MergeCol(16) = False

                .Col = 17
                .ColWidth(17) = 3500
                .FixedAlignment(17) = 4
                .ColAlignment(17) = 4
                .Text = "Id.Evento"
                .MergeCol(17) = False

                .Col = 18
                .ColWidth(18) = 1500
                .FixedAlignment(18) = 4
                .ColAlignment(18) = 4
                .Text = "Retificação"
                .MergeCol(18) = False

                .Col = 19
                .ColWidth(19) = 4000
                .FixedAlignment(19) = 4
                .ColAlignment(19) = 4
                .Text = "Nro. Recibo Retorno"
                .MergeCol(19) = False

                .Col = 20
                .ColWidth(20) = 1200
                .FixedAlignment(20) = 4
                .ColAlignment(20) = 4
                .Text = "Id.Ambiente"
                .MergeCol(20) = False

                .Col = 21
                .ColWidth(21) = 1200
                .FixedAlignment(21) = 4
                .ColAlignment(21) = 4
                .Text = "Proc.Emissão"
                .MergeCol(21) = False

                .Col = 22
                .ColWidth(22) = 1800
                .FixedAlignment(22) = 4
                .ColAlignment(22) = 4
                .Text = "Versão Proc.Emissão"
                .MergeCol(22) = False

                .Col = 23
                .ColWidth(23) = 1200
                .FixedAlignment(23) = 4
                .ColAlignment(23) = 4
                .Text = "Tp.Inscr."
                .MergeCol(23) = False

                .Col = 24
                .ColWidth(24) = 1600
                .FixedAlignment(24) = 4
                .ColAlignment(24) = 4
                .Text = "Nr.Inscrição"
                .MergeCol(24) = False

                .Col = 24
                .ColWidth(24) = 1600
                .FixedAlignment(24) = 4
                .ColAlignment(24) = 4
                .Text = "Nr.Inscrição"
                .MergeCol(24) = False

                .Col = 25
                .ColWidth(25) = 3500
                .FixedAlignment(25) = 4
                .ColAlignment(25) = 4
                .Text = "Nome Beneficiário"
                .MergeCol(25) = False

                .Col = 26
                .ColWidth(26) = 2000
                .FixedAlignment(26) = 4
                .ColAlignment(26) = 4
                .Text = "CPF Beneficiário"
                .MergeCol(26) = False

                ' Columns 27–29 repeat the suspension layout's 27–29 exactly: the same headings,
                ' widths 3500, 1500 and 1500, and the same alignments. The two layouts first
                ' differ at index 30.
                .Col = 27
                .ColWidth(27) = 3500
                .FixedAlignment(27) = 4
                .ColAlignment(27) = 4
                .Text = "Número Beneficio"
                .MergeCol(27) = False

                .Col = 28
                .ColWidth(28) = 1500
                .FixedAlignment(28) = 4
                .ColAlignment(28) = 5
                .Text = "Dt.Ocorrência"
                .MergeCol(28) = False

                .Col = 29
                .ColWidth(29) = 1500
                .FixedAlignment(29) = 4
                .ColAlignment(29) = 5
                .Text = "Tipo Benefício"
                .MergeCol(29) = False

                ' Index 30 holds "Motivo Término" here but "Tp.Plano Segr.Massa" in the suspension
                ' layout. Code reading this column by index has to check the kind.
                .Col = 30
                .ColWidth(30) = 3000
                .FixedAlignment(30) = 4
                .ColAlignment(30) = 2
                .Text = "Motivo Término"
                .MergeCol(30) = False

                ' "Nro. Recibo" is at 31 in both this layout and the reactivation layout. Only
                ' here is it followed by further columns, at 32 and 33.
                .Col = 31
                .ColWidth(31) = 3500
                .FixedAlignment(31) = 4
                .ColAlignment(31) = 5
                .Text = "Nro. Recibo"
                .MergeCol(31) = False

                ' "Suc.CNPJ Órgão Sucessor" differs in its text from "Suc.CNPJ Órgão Anterior" at
                ' 47 in the full layout. The two are separate headings, not one column at two
                ' indices.
                .Col = 32
                .ColWidth(32) = 2500
                .FixedAlignment(32) = 4
                .ColAlignment(32) = 5
                .Text = "Suc.CNPJ Órgão Sucessor"
                .MergeCol(32) = False

                ' Column 33 is the last index, which matches Cols = 34. No column after 11 is
                ' hidden in this layout, so 30 of its 34 columns are visible. The widths add up to
                ' 41700 + 18500 = 60200.
                .Col = 33
                .ColWidth(33) = 3000
                .FixedAlignment(33) = 4
                .ColAlignment(33) = 5
                .Text = "Suc.Novo CPF"
                .MergeCol(33) = False

                ' Painting resumes here, so any new column setup for termination belongs above
                ' this line.
                .Redraw = True
            End With
        Else 'reativação
            ' Reactivation layout, also used for any mTipoAlteracao value other than 1, 2 or 3.
            With GridHeader
                ' This branch is also reached when mTipoAlteracao is 0 or any value other than 1,
                ' 2 or 3. An unmatched kind therefore still produces a complete 32-column heading
                ' row rather than an empty grid.
                .Clear()
                ' Same height-based row count as the other layouts.
                .Rows = .Height / 230
                ' Indices 0–31 are set below, so Cols is 32. This is the smallest of the four
                ' layouts.
                .Cols = 32
                ' Row 0 receives the headings here as in the other branches. This layout also
                ' depends on the height-based row count giving at least one row.
                .Row = 0
                ' Painting stays off from here until the last column is written. A new column
                ' added to this layout has to be inserted before the Redraw = True at the end of
                ' the branch.
                .Redraw = False

                .Col = 0
                .ColWidth(0) = 0
                .FixedAlignment(0) = 4
                .ColAlignment(0) = 1
                .Text = ""
                .MergeCol(0) = False


                .Col = 1
                .ColWidth(1) = 1000
                .FixedAlignment(1) = 4
                .ColAlignment(1) = 4
                .Text = "Data"
                .MergeCol(1) = False

                .Col = 2
                .ColWidth(2) = 1000
                .FixedAlignment(2) = 4
                .ColAlignment(2) = 4
                .Text = "Hora"
                .MergeCol(2) = False

                .Col = 3
                .ColWidth(3) = 1000
                .FixedAlignment(3) = 4
                .ColAlignment(3) = 4
                .Text = "Cód.Emp."
                .MergeCol(3) = False

                .Col = 4
                .ColWidth(4) = 1200
                .FixedAlignment(4) = 4
                .ColAlignment(4) = 4
                .Text = "Competência"
                .MergeCol(4) = False

                .Col = 5
                .ColWidth(5) = 1000
                .FixedAlignment(5) = 4
                .ColAlignment(5) = 4
                .Text = "Nro.Filial"
                .MergeCol(5) = False

                .Col = 6
                .ColWidth(6) = 3500
                .FixedAlignment(6) = 4
                .ColAlignment(6) = 1
                .Text = "Nome Fili"
                .MergeCol(6) = False

                .Col = 7
                .ColWidth(7) = 0
                .FixedAlignment(7) = 5
                .ColAlignment(7) = 1
                .Text = ""
                .MergeCol(7) = False

                .Col = 8
                .ColWidth(8) = 0
                .FixedAlignment(8) = 5
                .ColAlignment(8) = 1
                .Text = ""
                .MergeCol(8) = False

                .Col = 9
                .ColWidth(9) = 1300
                .FixedAlignment(9) = 5
                .ColAlignment(9) = 4
                .Text = "Matr.Humanus"
                .MergeCol(9) = False

                .Col = 10
                .ColWidth(10) = 1800
                .FixedAlignment(10) = 5
                .ColAlignment(10) = 4
                .Text = "Identificação Pessoa"
                .MergeCol(10) = False

                .Col = 11
                .ColWidth(11) = 0
                .FixedAlignment(11) = 5
                .ColAlignment(11) = 1
                .Text = ""
                .MergeCol(11) = False

                .Col = 12
                .ColWidth(12) = 2000
                .FixedAlignment(12) = 2
                .ColAlignment(12) = 1
                .Text = "Tipo Categoria"
                .MergeCol(12) = False

                .Col = 13
                .ColWidth(13) = 4000
                .FixedAlignment(13) = 2
                .ColAlignment(13) = 1
                .Text = "Tipo Vínculo"
                .MergeCol(13) = False

                .Col = 14
                .ColWidth(14) = 800
                .FixedAlignment(14) = 4
                .ColAlignment(14) = 4
                .Text = "Selec."
                .MergeCol(14) = False

                .Col = 15
                .ColWidth(15) = 800
                .FixedAlignment(15) = 4
                .ColAlignment(15) = 4
                .Text = "Exportado"
                .MergeCol(15) = False

                .Col = 16
                .ColWidth(16) = 800
                .FixedAlignment(16) = 4
                .ColAlignment(16) = 4
                .Text = "Evento"
                .MergeCol(16) = False

                .Col = 17
                .ColWidth(17) = 3500
                .FixedAlignment(17) = 4
                .ColAlignment(17) = 4
                .Text = "Id.Evento"
                .MergeCol(17) = False

                .Col = 18
                .ColWidth(18) = 1500
                .FixedAlignment(18) = 4
                .ColAlignment(18) = 4
                .Text = "Retificação"
                .MergeCol(18) = False

                .Col = 19
                .ColWidth(19) = 4000
                .FixedAlignment(19) = 4
                .ColAlignment(19) = 4
                .Text = "Nro. Recibo Retorno"
                .MergeCol(19) = False

                .Col = 20
                .ColWidth(20) = 1200
                .FixedAlignment(20) = 4
                .ColAlignment(20) = 4
                .Text = "Id.Ambiente"
                .MergeCol(20) = False

                .Col = 21
                .ColWidth(21) = 1200
                .FixedAlignment(21) = 4
                .ColAlignment(21) = 4
                .Text = "Proc.Emissão"
                .MergeCol(21) = False

                .Col = 22
                .ColWidth(22) = 1800
                .FixedAlignment(22) = 4
                .ColAlignment(22) = 4
                .Text = "Versão Proc.Emissão"
                .MergeCol(22) = False

                .Col = 23
                .ColWidth(23) = 1200
                .FixedAlignment(23) = 4
                .ColAlignment(23) = 4
                .Text = "Tp.Inscr."
                .MergeCol(23) = False

                .Col = 24
                .ColWidth(24) = 1600
                .FixedAlignment(24) = 4
                .ColAlignment(24) = 4
                .Text = "Nr.Inscrição"
                .MergeCol(24) = False

                .Col = 24
                .ColWidth(24) = 1600
                .FixedAlignment(24) = 4
                .ColAlignment(24) = 4
                .Text = "Nr.Inscrição"
                .MergeCol(24) = False

                .Col = 25
                .ColWidth(25) = 3500
                .FixedAlignment(25) = 4
                .ColAlignment(25) = 4
                .Text = "Nome Beneficiário"
                .MergeCol(25) = False

                .Col = 26
                .ColWidth(26) = 2000
                .FixedAlignment(26) = 4
                .ColAlignment(26) = 4
                .Text = "CPF Beneficiário"
                .MergeCol(26) = False

                ' Index 27 holds "Número Beneficio" at 3500 here, the same as in suspension and
                ' termination. Code that reads the benefit number at 27 therefore works for kinds
                ' 2 and 3, for this layout, and for every unmatched kind that falls back to it.
                .Col = 27
                .ColWidth(27) = 3500
                .FixedAlignment(27) = 4
                .ColAlignment(27) = 4
                .Text = "Número Beneficio"
                .MergeCol(27) = False

                ' Index 28 holds "Dt.Efetiva Reativação" here but "Dt.Ocorrência" in the
                ' suspension and termination layouts, so its meaning depends on the kind.
                .Col = 28
                .ColWidth(28) = 2000
                .FixedAlignment(28) = 4
                .ColAlignment(28) = 5
                .Text = "Dt.Efetiva Reativação"
                .MergeCol(28) = False

                ' "Tipo Benefício" keeps index 29, width 1500 and data alignment 5 here, as in
                ' suspension and termination. Reading it at 29 holds for kinds 2 and 3 and for
                ' this layout.
                .Col = 29
                .ColWidth(29) = 1500
                .FixedAlignment(29) = 4
                .ColAlignment(29) = 5
                .Text = "Tipo Benefício"
                .MergeCol(29) = False

                ' Index 30 holds "Dt.Efeito Financeiro" here. The same index carries a different
                ' field in each of the other three layouts.
                .Col = 30
                .ColWidth(30) = 2000
                .FixedAlignment(30) = 4
                .ColAlignment(30) = 2
                .Text = "Dt.Efeito Financeiro"
                .MergeCol(30) = False

                ' Column 31 is the last index, which matches Cols = 32. Four columns are hidden
                ' (0, 7, 8, 11), which leaves 28 visible. The widths add up to 41700 + 12500 =
                ' 54200, the narrowest of the four layouts.
                .Col = 31
                .ColWidth(31) = 3500
                .FixedAlignment(31) = 4
                .ColAlignment(31) = 5
                .Text = "Nro. Recibo"
                .MergeCol(31) = False

                ' Painting resumes here, so any new column setup for reactivation belongs above
                ' this line.
                .Redraw = True
            End With
        End If

    End Sub

End Class
