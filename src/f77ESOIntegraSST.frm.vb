' Lists rows of the ESO_INTEGRA_SST table in a 12-column grid, filtered by company, event, date
' range and chosen person, and shows the ESO_INTEGRA_SST_LOG lines for a clicked row. Opening tab
' 1 resets the person selector, fills the event combo and builds the grid header through
' sMontaGrid. A person chosen in CRMATR1 is stored in lCodPessoa and triggers CarregaGrid.
' Clicking a data row passes its date, time, company and branch (columns 0, 1, 10 and 11) to
' Carregalist. A timer makes sure the XML import folders exist and shows how many XML files of
' each event type wait there.
Imports VB = Microsoft.VisualBasic
Imports System.IO
Imports VBLibrary.MSFlexGridLib

Partial Class f77ESOIntegraSST

    Inherits VBLibrary.VB6Form

    Public Sub sMontaGrid()
        Dim lCol As Integer

        With grdIntegra

            .Clear()
            .Redraw = False

            ' The row count follows the control height, so the empty grid fills the visible area;
            ' a height of 4600 gives 20 rows.
            grdIntegra.Rows = CInt(grdIntegra.Height / 230)
            ' Each block below sets Col and then Text while Row stays 0, so every Text lands in
            ' the header cell (0, lCol).
            grdIntegra.Row = 0

            lCol = 0
            ' The 12 column indices set up here are the same indices CarregaGrid writes through
            ' TextMatrix and grdIntegra_Click reads back, so the three places must change
            ' together.
            grdIntegra.Cols = 12

            grdIntegra.Col = lCol
            grdIntegra.ColWidth(lCol) = 1000
            grdIntegra.FixedAlignment(lCol) = AlignmentSettings.flexAlignCenterCenter
            grdIntegra.ColAlignment(lCol) = AlignmentSettings.flexAlignCenterCenter
            grdIntegra.Text = "Data"
            grdIntegra.MergeCol(lCol) = False
            lCol = lCol + 1

            grdIntegra.Col = lCol
            grdIntegra.ColWidth(lCol) = 1000
            grdIntegra.FixedAlignment(lCol) = AlignmentSettings.flexAlignCenterCenter
            grdIntegra.ColAlignment(lCol) = AlignmentSettings.flexAlignCenterCenter
            grdIntegra.Text = "Hora"
            grdIntegra.MergeCol(lCol) = False
            lCol = lCol + 1

            grdIntegra.Col = lCol
            grdIntegra.ColWidth(lCol) = 4000
            grdIntegra.FixedAlignment(lCol) = AlignmentSettings.flexAlignCenterCenter
            grdIntegra.ColAlignment(lCol) = AlignmentSettings.flexAlignCenterCenter
            grdIntegra.Text = "Id Evento Humanus"
            grdIntegra.MergeCol(lCol) = False
            lCol = lCol + 1

            grdIntegra.Col = lCol
            grdIntegra.ColWidth(lCol) = 960
            grdIntegra.FixedAlignment(lCol) = AlignmentSettings.flexAlignCenterCenter
            grdIntegra.ColAlignment(lCol) = AlignmentSettings.flexAlignCenterCenter
            grdIntegra.Text = "TpAmb"
            grdIntegra.MergeCol(lCol) = False
            lCol = lCol + 1

            grdIntegra.Col = lCol
            grdIntegra.ColWidth(lCol) = 960
            grdIntegra.FixedAlignment(lCol) = AlignmentSettings.flexAlignCenterCenter
            grdIntegra.ColAlignment(lCol) = AlignmentSettings.flexAlignCenterCenter
            grdIntegra.Text = "ProcEmi"
            grdIntegra.MergeCol(lCol) = False
            lCol = lCol + 1

            grdIntegra.Col = lCol
            grdIntegra.ColWidth(lCol) = 960
            grdIntegra.FixedAlignment(lCol) = AlignmentSettings.flexAlignCenterCenter
            grdIntegra.ColAlignment(lCol) = AlignmentSettings.flexAlignCenterCenter
            grdIntegra.Text = "VerProc"
            grdIntegra.MergeCol(lCol) = False
            lCol = lCol + 1

            grdIntegra.Col = lCol
            grdIntegra.ColWidth(lCol) = 1000
            grdIntegra.FixedAlignment(lCol) = AlignmentSettings.flexAlignCenterCenter
            grdIntegra.ColAlignment(lCol) = AlignmentSettings.flexAlignCenterCenter
            grdIntegra.Text = "Evento"
            grdIntegra.MergeCol(lCol) = False
            lCol = lCol + 1

            grdIntegra.Col = lCol
            grdIntegra.ColWidth(lCol) = 4000
            grdIntegra.FixedAlignment(lCol) = AlignmentSettings.flexAlignCenterCenter
            grdIntegra.ColAlignment(lCol) = AlignmentSettings.flexAlignCenterCenter
            grdIntegra.Text = "Id Evento Terceiro"
            grdIntegra.MergeCol(lCol) = False
            lCol = lCol + 1

            grdIntegra.Col = lCol
            grdIntegra.ColWidth(lCol) = 2000
            grdIntegra.FixedAlignment(lCol) = AlignmentSettings.flexAlignCenterCenter
            grdIntegra.ColAlignment(lCol) = AlignmentSettings.flexAlignLeftCenter
            grdIntegra.Text = "CPF"
            grdIntegra.MergeCol(lCol) = False
            lCol = lCol + 1

            grdIntegra.Col = lCol
            grdIntegra.ColWidth(lCol) = 4500
            grdIntegra.FixedAlignment(lCol) = AlignmentSettings.flexAlignCenterCenter
            grdIntegra.ColAlignment(lCol) = AlignmentSettings.flexAlignLeftCenter
            grdIntegra.Text = "Nome"
            grdIntegra.MergeCol(lCol) = False
            lCol = lCol + 1

            grdIntegra.Col = lCol
            ' Width 0 hides columns 10 and 11, which CarregaGrid fills with CodEmpresa and
            ' NroFilial so the click handler can read them.
            grdIntegra.ColWidth(lCol) = 0
            grdIntegra.FixedAlignment(lCol) = AlignmentSettings.flexAlignRightCenter
            grdIntegra.ColAlignment(lCol) = AlignmentSettings.flexAlignRightCenter
            grdIntegra.Text = ""
            grdIntegra.MergeCol(lCol) = False
            lCol = lCol + 1

            grdIntegra.Col = lCol
            grdIntegra.ColWidth(lCol) = 0
            grdIntegra.FixedAlignment(lCol) = AlignmentSettings.flexAlignRightCenter
            grdIntegra.ColAlignment(lCol) = AlignmentSettings.flexAlignRightCenter
            grdIntegra.Text = ""
            grdIntegra.MergeCol(lCol) = False
            lCol = lCol + 1

            .Redraw = True
        End With
    End Sub

    ''' <summary>
    ''' Passes errors raised by the person selector to CR_ExibeErros with this form's caption and
    ''' the original error type.
    ''' </summary>
    Private Sub CRMATR1_Erro(ByVal CodErro As Integer, ByVal Descricao As String, ByVal Onde As String, ByVal Tipo As Short) Handles CRMATR1.Erro

        Dim iResultado As Short
        iResultado = CR77Lib.oErr.CR_ExibeErros(CodErro, Descricao, 16, "Seleção de Matrícula", Tipo)
    End Sub
    ''' <summary>
    ''' Builds a query from the filters the user filled in, rebuilds the grid rows from the result
    ''' and grows the grid while reading.
    ''' </summary>
    Sub CarregaGrid()

        Dim sSql As String
        Dim rs As ADODB.Recordset
        Dim iLinha As Integer
        Dim iMaxLinha = Nothing

        On Error GoTo ErrProg

        grdIntegra.Redraw = False
        ' Cutting to 1 row drops all previous data rows and keeps the header; raising to 10 then
        ' gives nine empty data rows.
        grdIntegra.Rows = 1
        grdIntegra.Rows = 10

        lstProcessado.Clear()

        sSql = ""

        sSql = sSql & " SELECT * FROM ESO_INTEGRA_SST "

        ' Doubling single quotes keeps a quote in the value inside the SQL string literal.
        sSql = sSql & " WHERE ESO_INTEGRA_SST.CodEmpresa = '" & Replace(CR77LibLogin.HSIS.CodEmpresa, "'", "''") & "'"


        ' Each filter is added only when set, so blank fields and a zero lCodPessoa leave the
        ' query open on that criterion.
        If cboEvento.Text <> "" Then
            sSql = sSql & " AND ESO_INTEGRA_SST.EVENTO = '" & Replace(cboEvento.Text, "'", "''") & "' "
        End If

        If txeDataInicialHist.Text <> "" Then
            ' CR_FormatData gets the formatted text and the database class from HSIS, so the date
            ' literal is built in the form that database needs.
            sSql = sSql & " AND ESO_INTEGRA_SST.datageracao >= " & CR77Lib.oLib.CR_FormatData(txeDataInicialHist.FormattedText, CR77LibLogin.HSIS.BDClasse)
        End If

        If txeDataFinalHist.Text <> "" Then
            sSql = sSql & " AND ESO_INTEGRA_SST.datageracao <= " & CR77Lib.oLib.CR_FormatData(txeDataFinalHist.FormattedText, CR77LibLogin.HSIS.BDClasse)
        End If

        If lCodPessoa <> 0 Then
            sSql = sSql & " AND ESO_INTEGRA_SST.codpessoa = " & lCodPessoa
        End If


        ' Newest generations come first, with the time breaking ties within the same date.
        sSql = sSql & " ORDER BY ESO_INTEGRA_SST.DataGeracao DESC, ESO_INTEGRA_SST.HoraGeracao DESC "

        rs = CR77LibLogin.HSIS.BDConexao.Execute(sSql)

        If Not rs.EOF Then

            iLinha = 1
            ' After the reset to 10 rows this starts at 9, the last existing data row.
            iMaxLinha = grdIntegra.Rows - 1

            Do While Not rs.EOF
                grdIntegra.TextMatrix(iLinha, 0) = If(IsDBNull(rs.Fields.Item("DataGeracao").Value), "", VBLibrary.VB6Methods.Format6(rs.Fields.Item("DataGeracao").Value, "dd/mm/yy", 0, 0))
                grdIntegra.TextMatrix(iLinha, 1) = If(IsDBNull(rs.Fields.Item("HoraGeracao").Value), "", rs.Fields.Item("HoraGeracao").Value)
                grdIntegra.TextMatrix(iLinha, 2) = If(IsDBNull(rs.Fields.Item("idEvento").Value), "", rs.Fields.Item("idEvento").Value)
                grdIntegra.TextMatrix(iLinha, 3) = If(IsDBNull(rs.Fields.Item("tpAmb").Value), "", rs.Fields.Item("tpAmb").Value)
                grdIntegra.TextMatrix(iLinha, 4) = If(IsDBNull(rs.Fields.Item("procEmi").Value), "", rs.Fields.Item("procEmi").Value)
                grdIntegra.TextMatrix(iLinha, 5) = If(IsDBNull(rs.Fields.Item("verProc").Value), "", rs.Fields.Item("verProc").Value)
                grdIntegra.TextMatrix(iLinha, 6) = If(IsDBNull(rs.Fields.Item("Evento").Value), "", rs.Fields.Item("Evento").Value)
                grdIntegra.TextMatrix(iLinha, 7) = If(IsDBNull(rs.Fields.Item("idEventoTerc").Value), "", rs.Fields.Item("idEventoTerc").Value)
                grdIntegra.TextMatrix(iLinha, 8) = If(IsDBNull(rs.Fields.Item("cpfTrab").Value), "", rs.Fields.Item("cpfTrab").Value)
                ' A CodPessoa of 0 leaves the name blank; any other value causes one name lookup
                ' per row.
                grdIntegra.TextMatrix(iLinha, 9) = If(rs.Fields.Item("CodPessoa").Value = 0, "", CR77Lib.oModObj.CR_fGetNomePessoa(rs.Fields.Item("CodPessoa").Value))
                grdIntegra.TextMatrix(iLinha, 10) = rs.Fields.Item("CodEmpresa").Value
                grdIntegra.TextMatrix(iLinha, 11) = rs.Fields.Item("NroFilial").Value
                iLinha = iLinha + 1

                ' Example: once row 9 is written, iLinha becomes 10, which is more than 9, so Rows
                ' becomes 11 and row 10 exists before the next record is written.
                If iLinha > iMaxLinha Then
                    iMaxLinha = iLinha
                    grdIntegra.Rows = iMaxLinha + 1
                End If

                rs.MoveNext()
            Loop
        End If

' The normal end and the error path both reach this label, so redraw is always turned back on and
' the recordset closed.
SAIDA:

        grdIntegra.Redraw = True

        ' rs is still Nothing when Execute failed, so Close is called only on an opened recordset.
        If Not rs Is Nothing Then
            rs.Close()
        End If

        rs = Nothing

        Exit Sub
ErrProg:
        ' Resume clears the error and jumps to the cleanup; the grid keeps the rows written before
        ' the failure and no message is shown.
        Resume SAIDA

    End Sub


    ''' <summary>
    ''' Loads the log text of one generation, identified by date, time, company and branch, into
    ''' lstProcessado in indexSeq order.
    ''' </summary>
    Public Sub Carregalist(ByRef pData As String, ByRef pHora As String, ByRef pEmpresa As String, ByRef pFilial As Integer)

        Dim sSql As String
        Dim rs As ADODB.Recordset
        Dim iLinha As Integer

        On Error GoTo ErrProg

        lstProcessado.Clear()

        sSql = ""

        sSql = sSql & " SELECT * FROM ESO_INTEGRA_SST_LOG "

        sSql = sSql & " WHERE CodEmpresa = '" & Replace(pEmpresa, "'", "''") & "'"
        ' pFilial is numeric and goes in unquoted, while the company and time are quoted string
        ' literals.
        sSql = sSql & " AND NroFilial = " & pFilial
        sSql = sSql & " AND HoraGeracao = '" & Replace(pHora, "'", "''") & "'"
        sSql = sSql & " AND DataGeracao = " & CR77Lib.oLib.CR_FormatData(pData, CR77LibLogin.HSIS.BDClasse)

        sSql = sSql & " ORDER BY DataGeracao ASC, HoraGeracao ASC, CodEmpresa ASC, NroFilial ASC, indexSeq ASC "

        rs = CR77LibLogin.HSIS.BDConexao.Execute(sSql)

        If Not rs.EOF Then

            iLinha = 0

            Do While Not rs.EOF

                lstProcessado.AddItem(rs.Fields.Item("textoLog").Value, -1)
                ' Selects the item just added, so the newest log line is the one selected after
                ' each step.
                lstProcessado.Selected(lstProcessado.ListCount - 1) = True
                iLinha = iLinha + 1
                rs.MoveNext()
            Loop
        End If

SAIDA:

        grdIntegra.Redraw = True

        If Not rs Is Nothing Then
            rs.Close()
        End If

        rs = Nothing

        Exit Sub
ErrProg:
        Resume SAIDA

    End Sub
    ''' <summary>
    ''' DoEvents lets pending messages run first; a successful choice stores the person code and
    ''' reloads the grid, while a cancel only clears lCodPessoa and leaves the grid as it is until
    ''' the next load.
    ''' </summary>
    Private Sub CRMATR1_Resposta(ByVal Status As Boolean) Handles CRMATR1.Resposta
        VBLibrary.VB6Methods.DoEvents6()
        If Status = True Then
            lCodPessoa = CRMATR1.CR_oCodPessoa
            CarregaGrid()
        Else
            lCodPessoa = 0
        End If

    End Sub
    Private Sub Form_Unload(ByRef Cancel As Short) Handles Me.Unload

        On Error Resume Next

    End Sub
    ''' <summary>
    ''' Highlights the clicked data row and, when the conditions below hold, loads that row's log.
    ''' </summary>
    Private Sub grdIntegra_Click() Handles grdIntegra.Click

        Dim cSession As String
        Dim Data As String
        Dim Hora As String
        Dim Empresa As String
        Dim Filial As Integer

        On Error GoTo ErrProg

        With grdIntegra

            ' Row 0 is the header, so neither the selection nor the log load runs for it.
            If grdIntegra.Row > 0 Then
                CR_77SelecionaLinhaGrid(grdIntegra, VBLibrary.VB6SpecialMethods.ByVal6(grdIntegra.Row), True)
            End If

            If grdIntegra.Row > 0 Then
                ' The log loads only when the current cell reads as bold after the selection call.
                If grdIntegra.CellFontBold = True Then
                    cSession = grdIntegra.TextMatrix(grdIntegra.Row, 0)
                    ' An empty date cell marks a padding row with no record, or a record whose
                    ' DataGeracao was null.
                    If cSession <> "" Then
                        Data = grdIntegra.TextMatrix(grdIntegra.Row, 0)
                        Hora = grdIntegra.TextMatrix(grdIntegra.Row, 1)
                        Empresa = grdIntegra.TextMatrix(grdIntegra.Row, 10)
                        ' The branch cell text is turned into an Integer here; text that cannot be
                        ' converted raises an error that ends in SAIDA without loading the log.
                        Filial = grdIntegra.TextMatrix(grdIntegra.Row, 11)


                        Carregalist(Data, Hora, Empresa, Filial)

                    End If
                End If
            End If

        End With
SAIDA:

        Exit Sub
ErrProg:
        Resume SAIDA

    End Sub
    ''' <summary>
    ''' Only tab index 1 resets the person selector, clears the log list, refills cboEvento from the
    ''' EVENTO column of ESO_INTEGRA_SST and redraws the empty grid header.
    ''' </summary>
    Private Sub SSTab1_Click(ByRef PreviousTab As Short) Handles SSTab1.Click

        If SSTab1.Tab = 1 Then

            CRMATR1.CR_Reset()
            lstProcessado.Clear()

            CR77Lib.oModObj.CR_f77pCarregaCboGenerica30("ESO_INTEGRA_SST", "EVENTO", "", "", "", True, "EVENTO", cboEvento, False)
            sMontaGrid()

        End If
    End Sub
    ''' <summary>
    ''' Runs only when an import path is configured; it refreshes the waiting-file counts on each
    ''' tick.
    ''' </summary>
    Public Sub Timer1_Timer() Handles Timer1.Timer

        If gCaminhoImportaXMLSoc <> "" Then

            ' Dir6 returns an empty string when a folder is missing; it is created before counting.
            If VBLibrary.VB6Methods.Dir6(gCaminhoImportaXMLSoc, FileAttribute.Directory) = "" Then
                MkDir(gCaminhoImportaXMLSoc)
            End If

            ' The folder for imported files is checked here as well, but only when the import path
            ' is set.
            If VBLibrary.VB6Methods.Dir6(gCaminhoImportadoXMLSoc, FileAttribute.Directory) = "" Then
                MkDir(gCaminhoImportadoXMLSoc)
            End If

            ' Boxes 1, 2, 4 and 5 get the counts for the event names evtCAT, evtMonit,
            ' evtAfastTemp and evtExpRisco in the import folder.
            txCampo.Item(1).Text = CR_77ContaArquivosXMLEvento(gCaminhoImportaXMLSoc, "evtCAT")

            txCampo.Item(2).Text = CR_77ContaArquivosXMLEvento(gCaminhoImportaXMLSoc, "evtMonit")

            txCampo.Item(4).Text = CR_77ContaArquivosXMLEvento(gCaminhoImportaXMLSoc, "evtAfastTemp")

            txCampo.Item(5).Text = CR_77ContaArquivosXMLEvento(gCaminhoImportaXMLSoc, "evtExpRisco")

            ' Box 7 gets the XML count of the folder from CR_77ContaArquivosXML, which takes no
            ' event name.
            txCampo.Item(7).Text = CR_77ContaArquivosXML(gCaminhoImportaXMLSoc)

        End If

        ' DoEvents runs on every tick, whether or not an import path is set.
        VBLibrary.VB6Methods.DoEvents6()

    End Sub
End Class
