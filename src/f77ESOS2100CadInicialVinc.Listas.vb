' Fills this form's list controls and a module-level training string from database queries. Each
' routine builds its SQL by string concatenation, runs it on HSIS.BDConexao and walks the ADODB
' recordset, either adding text items to lstLista or lstDados or appending codes to sListaTreinam.
' The three generation-list loaders disable cmdExportacao, clear iExclGeracao and call sMontaGrid
' before refilling lstLista, so reloading the list also resets the grid and the export button.
' mTipoEvento, set through CR_TipoEvento, changes the filters in sCarregaListaTrabSemVinc and in
' sCarregaDados case 2, so it should be set before those run. Errors jump to TrataErro, which
' reports them and resumes at ExitSub; ExitSub closes any open recordset and restores the default
' mouse pointer.
Option Strict Off
Option Explicit On

Imports ADODB
Imports VB = Microsoft.VisualBasic
Imports VBLibrary

Partial Friend Class f77ESOS2100CadInicialVinc
    Inherits VBLibrary.VB6Form

    ''' <summary>
    ''' Builds sListaTreinam from three sources in turn: pass 1 uses CRL_TREINAMENTO joined to
    ''' events and courses, pass 2 uses CRL_CURSO and pass 3 uses TREINAM_NR. Every pass is limited
    ''' to pCodPessoa, to non-candidate registrations whose mteUltSituacao is not '3', and to rows
    ''' whose code is not null. Values are joined by commas, first by source and then in recordset
    ''' order, and duplicates across sources are kept. For example, if pass 1 yields A and B and
    ''' pass 3 yields C, the result is "A,B,C". If no rows are found the result is "".
    ''' </summary>
    Private Sub sMontaListaTreinamentos(ByVal pCodPessoa As Integer)
        On Error GoTo TrataErro

        Dim Rc As Recordset

        Dim sSQL As String
        Dim i As Short

        sSQL = vbNullString

        ' Cleared first so values from an earlier person never carry over into this call's list.
        sListaTreinam = ""

        For i = 1 To 3

            If i = 1 Then

                sSQL = vbNullString
                sSQL = sSQL & " SELECT *"
                sSQL = sSQL & " FROM ((((((CRL_TREINAMENTO CRL_TREINAMENTO"
                sSQL = sSQL & " INNER JOIN TRN_EVENTO TRN_EVENTO ON CRL_TREINAMENTO.CodEmpresa = TRN_EVENTO.eveCodEmpresa AND CRL_TREINAMENTO.CodEvento = TRN_EVENTO.eveCodEvento AND CRL_TREINAMENTO.CodCurso = TRN_EVENTO.eveCodCurso)"
                sSQL = sSQL & " INNER JOIN TRN_CURSO TRN_CURSO ON TRN_EVENTO.eveCodEmpresa = TRN_CURSO.crsCodEmpresa AND TRN_EVENTO.eveCodCurso = TRN_CURSO.crsCodCurso)"
                sSQL = sSQL & " INNER JOIN MATRICULA_EXTERNA MATRICULA_EXTERNA ON MATRICULA_EXTERNA.mteCodPessoa = CRL_TREINAMENTO.CodPessoa)"
                sSQL = sSQL & " INNER JOIN PESSOA_FUNC PESSOA_FUNC ON MATRICULA_EXTERNA.mteCodPessoa = PESSOA_FUNC.pfuCodPessoa)"
                sSQL = sSQL & " INNER JOIN PESSOA_PESS PESSOA_PESS ON MATRICULA_EXTERNA.mteCodPessoa = PESSOA_PESS.pesCodPessoa)"
                sSQL = sSQL & " INNER JOIN TIPO_PESSOA TIPO_PESSOA ON PESSOA_PESS.pesTipoPessoa = TIPO_PESSOA.tppCodTipoPessoa)"
                ' Only pass 1 is filtered by company, and it uses P_EmpCurso rather than
                ' HSIS.CodEmpresa.
                sSQL = sSQL & " WHERE TRN_EVENTO.eveCodEmpresa = '" & P_EmpCurso & "'"
                sSQL = sSQL & " AND MATRICULA_EXTERNA.mteCandidato = 0"
                sSQL = sSQL & " AND MATRICULA_EXTERNA.mteUltSituacao <> '3'"
                sSQL = sSQL & " AND TRN_CURSO.crscodTreiCap Is Not Null "
                ' When BDClasse is 1 the empty-string test is left out, so only the null check
                ' applies.
                If HSIS.BDClasse <> 1 Then
                    sSQL = sSQL & " AND TRN_CURSO.crscodTreiCap <> ''"
                End If

            ElseIf i = 2 Then

                sSQL = vbNullString
                sSQL = sSQL & " SELECT *"
                sSQL = sSQL & " FROM ((((CRL_CURSO CRL_CURSO"
                sSQL = sSQL & " INNER JOIN MATRICULA_EXTERNA MATRICULA_EXTERNA ON CRL_CURSO.CodPessoa = MATRICULA_EXTERNA.mteCodPessoa)"
                sSQL = sSQL & " INNER JOIN PESSOA_FUNC PESSOA_FUNC ON MATRICULA_EXTERNA.mteCodPessoa = PESSOA_FUNC.pfuCodPessoa)"
                sSQL = sSQL & " INNER JOIN PESSOA_PESS PESSOA_PESS ON MATRICULA_EXTERNA.mteCodPessoa = PESSOA_PESS.pesCodPessoa)"
                sSQL = sSQL & " INNER JOIN TIPO_PESSOA TIPO_PESSOA ON PESSOA_PESS.pesTipoPessoa = TIPO_PESSOA.tppCodTipoPessoa)"
                sSQL = sSQL & " WHERE MATRICULA_EXTERNA.mteCandidato = 0"
                sSQL = sSQL & " AND MATRICULA_EXTERNA.mteUltSituacao <> '3'"
                sSQL = sSQL & " AND CRL_CURSO.codTreiCap Is Not Null "
                If HSIS.BDClasse <> 1 Then
                    sSQL = sSQL & " AND CRL_CURSO.codTreiCap <> ''"
                End If

            ElseIf i = 3 Then

                sSQL = vbNullString
                sSQL = sSQL & " SELECT *"
                sSQL = sSQL & " FROM ((((TREINAM_NR TREINAM_NR"
                sSQL = sSQL & " INNER JOIN MATRICULA_EXTERNA MATRICULA_EXTERNA ON TREINAM_NR.tnrCodPessoa = MATRICULA_EXTERNA.mteCodPessoa)"
                sSQL = sSQL & " INNER JOIN PESSOA_FUNC PESSOA_FUNC ON MATRICULA_EXTERNA.mteCodPessoa = PESSOA_FUNC.pfuCodPessoa)"
                sSQL = sSQL & " INNER JOIN PESSOA_PESS PESSOA_PESS ON MATRICULA_EXTERNA.mteCodPessoa = PESSOA_PESS.pesCodPessoa)"
                sSQL = sSQL & " INNER JOIN TIPO_PESSOA TIPO_PESSOA ON PESSOA_PESS.pesTipoPessoa = TIPO_PESSOA.tppCodTipoPessoa)"
                sSQL = sSQL & " WHERE MATRICULA_EXTERNA.mteCandidato = 0"
                sSQL = sSQL & " AND MATRICULA_EXTERNA.mteUltSituacao <> '3'"
                sSQL = sSQL & " AND TREINAM_NR.tnrcodTreiCap Is Not Null "
                If HSIS.BDClasse <> 1 Then
                    sSQL = sSQL & " AND TREINAM_NR.tnrcodTreiCap <> ''"
                End If

            End If

            ' Appended after whichever branch ran, so the person filter applies to all three
            ' passes.
            sSQL = sSQL & " AND mteCodPessoa = " & pCodPessoa
            Rc = HSIS.BDConexao.Execute(sSQL)

            Do While Not Rc.EOF

                ' A comma goes before every value except while the list is still blank after
                ' trimming. A DBNull value appends "" but still receives its comma, so A, null, C
                ' gives "A,,C".
                If Trim(sListaTreinam) <> "" Then sListaTreinam = sListaTreinam & ","

                If i = 1 Then
                    sListaTreinam = sListaTreinam & If(IsDBNull(Rc.Fields("crscodTreiCap").Value), "", Rc.Fields("crscodTreiCap").Value)
                ElseIf i = 2 Then
                    sListaTreinam = sListaTreinam & If(IsDBNull(Rc.Fields("codTreiCap").Value), "", Rc.Fields("codTreiCap").Value)
                ElseIf i = 3 Then
                    sListaTreinam = sListaTreinam & If(IsDBNull(Rc.Fields("tnrcodTreiCap").Value), "", Rc.Fields("tnrcodTreiCap").Value)
                End If

                Rc.MoveNext()

            Loop

            ' Closed and set to Nothing on each pass, so on a normal exit ExitSub finds Nothing
            ' and does not close it a second time.
            Rc.Close()
            Rc = Nothing

        Next i

ExitSub:

        ' Reached with an open recordset only when an error interrupted a pass.
        If Not Rc Is Nothing Then
            Rc.Close()
        End If
        Rc = Nothing

        MousePointer = VBRUN.MousePointerConstants.vbDefault
        Exit Sub

TrataErro:

        X = oErr.CR_ExibeErros(
            VB.Err.Number,
            VB.Err.Description,
            16,
            "MontaListaTreinamentos",
            0
        )

        Resume ExitSub

    End Sub

    ''' <summary>
    ''' Loads the generation list for S-2300 records whose admission date falls inside the month
    ''' typed in txeCompet. The text is read as yyyymm: "202403" gives iAno 2024 and iMes 3, so
    ''' DataDe is "01/03/2024". If CR_fUltimoDiaMes returns 31, DataAte is "31/03/2024".
    ''' </summary>
    Private Sub sCarregaListaTrabSemVinc()

        On Error GoTo TrataErro

        Dim sSQL As String
        Dim Rc As Recordset
        Dim i As Short
        Dim sCompet As String
        Dim iUltimoDia As Short
        Dim iMes As Short
        Dim iAno As Short
        Dim DataDe As Object
        Dim DataAte As Object

        sSQL = vbNullString

        cmdExportacao.Enabled = False
        iExclGeracao = False

        ' Text that is not six characters long loads nothing, but the export button has already
        ' been disabled above.
        If VB6Methods.Len6(CRLib80.CRBiblioteca.GetTextBoxValue(txeCompet)) = 6 Then

            sCompet = VB.Left(CRLib80.CRBiblioteca.GetTextBoxValue(txeCompet), 4) & VB.Right(CRLib80.CRBiblioteca.GetTextBoxValue(txeCompet), 2)

            ' On an invalid period, message 535 is shown and focus returns to the field. The list
            ' and grid are left as they were.
            If oLib.CR_fValidaCompetencia(sCompet) <> CRLib80.crEnumValCompetencia.crEnumValComptOK Then
                X = oErr.CR_Msg(535, 16, "Crítica")
                txeCompet.SetFocus()
            Else

                iAno = VB.Left(CRLib80.CRBiblioteca.GetTextBoxValue(txeCompet), 4)

                iMes = VB.Right(CRLib80.CRBiblioteca.GetTextBoxValue(txeCompet), 2)

                ' The "0#" format pads the month to two digits, so 3 becomes "03".
                DataDe = VB6Methods.Format6("01/" & VB6Methods.Format6(iMes, "0#", 0, 0) & "/" & iAno, "dd/mm/yyyy", 0, 0)

                iUltimoDia = oLib.CR_fUltimoDiaMes(iMes, iAno)

                DataAte = VB6Methods.Format6(iUltimoDia & "/" & VB6Methods.Format6(iMes, "0#", 0, 0) & "/" & iAno, "dd/mm/yyyy", 0, 0)

                sMontaGrid()

                lstLista.Clear()

                sSQL = "SELECT distinct DataGeracao, HoraGeracao, NroFilial"
                sSQL = sSQL & " FROM ESO_CAD_TRABALHADOR"
                sSQL = sSQL & " WHERE CodEmpresa = '" & HSIS.CodEmpresa & "'"
                sSQL = sSQL & " AND Evento = 'S-2300'"

                ' Event type 3 keeps only cadIni 'N' rows. Every other type takes both values.
                If mTipoEvento = 3 Then
                    sSQL = sSQL & " AND cadIni = 'N'"
                End If

                ' Both bounds are inclusive, and the dates are formatted for the database type
                ' given by BDClasse.
                sSQL = sSQL & " AND DtAdmissao  <= " & oLib.CR_FormatData(DataAte, HSIS.BDClasse)
                sSQL = sSQL & " AND DtAdmissao  >= " & oLib.CR_FormatData(DataDe, HSIS.BDClasse)
                sSQL = sSQL & " AND tpAmb = " & gTipoAmbAtualeSocial

                sSQL = sSQL & " ORDER BY DataGeracao DESC, HoraGeracao DESC"
                Rc = HSIS.BDConexao.Execute(sSQL)

                If Not Rc.EOF Then
                    i = 0
                    Do While Not Rc.EOF
                        ' Each item reads date - time - branch, with the branch number padded to
                        ' four digits by "000#", so 7 becomes "0007". The two loaders below build
                        ' the same item format.
                        lstLista.AddItem(Rc.Fields("DataGeracao").Value & " - " & Rc.Fields("HoraGeracao").Value & " - " & VB6Methods.Format6(Rc.Fields("NroFilial").Value, "000#", 0, 0), -1)
                        Rc.MoveNext()
                        i = i + 1
                    Loop
                End If

            End If

        End If

ExitSub:

        If Not Rc Is Nothing Then
            Rc.Close()
        End If
        Rc = Nothing

        MousePointer = VBRUN.MousePointerConstants.vbDefault
        Exit Sub

TrataErro:

        X = oErr.CR_ExibeErros(
            VB.Err.Number,
            VB.Err.Description,
            16,
            "CarregaListaTravSemVincInicio",
            0
        )

        Resume ExitSub

    End Sub

    ''' <summary>
    ''' Write-only. The value is kept in mTipoEvento for the query filters in this class.
    ''' </summary>
    Public WriteOnly Property CR_TipoEvento() As Short
        Set(ByVal Value As Short)
            mTipoEvento = Value
        End Set
    End Property

    ''' <summary>
    ''' The list stays hidden while every item's check state is set to pSel, then is shown again.
    ''' Afterwards the current index moves to the first item. An empty list keeps its index
    ''' unchanged.
    ''' </summary>
    Public Sub sMarcaDesmarcaTodos(ByRef pList As VBLibrary.VB6CheckedListBox, ByVal pSel As Boolean)

        Dim Ind As Short

        pList.Visible = False
        For Ind = 0 To pList.ListCount - 1
            pList.Selected(Ind) = pSel
        Next

        pList.Visible = True

        If pList.ListCount > 0 Then
            pList.ListIndex = 0
        End If

    End Sub

    ''' <summary>
    ''' pIndex chooses both the lstDados control and the query: 0 loads branches, 1 loads lotações
    ''' and 2 loads person types. Any other value loads nothing and only switches the pointer to
    ''' hourglass and back. Each case clears its target list before refilling it.
    ''' </summary>
    Private Sub sCarregaDados(ByVal pIndex As Short)

        On Error GoTo TrataErro

        Dim Rc As Recordset
        Dim sSQL As String

        Dim iAux As Short

        MousePointer = VBRUN.MousePointerConstants.vbHourglass

        Select Case pIndex
            Case 0 'FILIAIS

                sSQL = "SELECT filCodEmpresa, filNroFilial, filNomeFilial"
                sSQL = sSQL & " FROM "
                sSQL = sSQL & "FILIAL"
                sSQL = sSQL & " WHERE "
                sSQL = sSQL & "filCodEmpresa ='" & HSIS.CodEmpresa & "'"
                ' Keeps only enabled rows, where filHabilitado is 0 or null.
                sSQL = sSQL & " AND (filHabilitado = 0 OR filHabilitado Is Null)"
                sSQL = sSQL & " ORDER BY "
                sSQL = sSQL & "filCodEmpresa ASC, filNroFilial ASC"

                Rc = HSIS.BDConexao.Execute(sSQL)

                lstDados(pIndex).Clear()
                Do While Not Rc.EOF
                    ' ItemData holds the raw filNroFilial, so the branch number can be read back
                    ' without parsing the display text.
                    lstDados(pIndex).AddItem(oLib.CR_fAjustaDireita(Rc.Fields("filNroFilial").Value, 4, "0") & " - " & Rc.Fields("filNomeFilial").Value, -1)
                    lstDados(pIndex).ItemData(lstDados(pIndex).NewIndex) = Rc.Fields("filNroFilial").Value
                    Rc.MoveNext()
                Loop

            Case 1 'LOTACAO

                sSQL = "SELECT lotCodLotacao, lotDenominacao"
                sSQL = sSQL & " FROM "
                sSQL = sSQL & "LOTACAO"
                sSQL = sSQL & " WHERE "
                ' Filtered by P_EmpLotac, not HSIS.CodEmpresa.
                sSQL = sSQL & "lotCodEmpresa = '" & P_EmpLotac & "'"
                sSQL = sSQL & " AND (lotHabilitado = 0 OR lotHabilitado Is Null)"
                sSQL = sSQL & " ORDER BY "
                sSQL = sSQL & "lotCodEmpresa ASC, lotCodLotacao ASC"

                Rc = HSIS.BDConexao.Execute(sSQL)

                lstDados(pIndex).Clear()
                Do While Not Rc.EOF
                    ' The code is padded or cut to 17 characters so the " - " separators line up.
                    ' For example, "ADM" becomes "ADM" followed by 14 spaces. No ItemData is set
                    ' for these items.
                    lstDados(pIndex).AddItem(VB.Left(Rc.Fields("lotCodlotacao").Value & Space(17), 17) & " - " & Rc.Fields("lotDenominacao").Value, -1)
                    Rc.MoveNext()
                Loop

            Case 2 'TIPO PESSOA

                sSQL = "SELECT tppCodTipoPessoa, tppDenominacao"
                sSQL = sSQL & " FROM "
                sSQL = sSQL & "TIPO_PESSOA"
                sSQL = sSQL & " WHERE "
                sSQL = sSQL & " tppESParticipaESocial = 1"
                ' Event types 3 and 8 select tppESTipoVinculo 2. Every other type selects 1.
                If mTipoEvento = 3 Or mTipoEvento = 8 Then
                    sSQL = sSQL & " AND tppESTipoVinculo = 2"
                Else
                    sSQL = sSQL & " AND tppESTipoVinculo = 1"
                End If
                sSQL = sSQL & " ORDER BY "
                sSQL = sSQL & "tppCodTipoPessoa ASC"

                Rc = HSIS.BDConexao.Execute(sSQL)

                lstDados(pIndex).Clear()
                Do While Not Rc.EOF
                    lstDados(pIndex).AddItem(Rc.Fields("tppCodTipoPessoa").Value & " - " & Rc.Fields("tppDenominacao").Value, -1)
                    Rc.MoveNext()
                Loop

        End Select

ExitSub:

        If Not Rc Is Nothing Then
            Rc.Close()
        End If
        Rc = Nothing
        MousePointer = VBRUN.MousePointerConstants.vbDefault

        Exit Sub

TrataErro:

        ' If CR_TrataErros returns 5, execution resumes at the statement after the failing one.
        ' Any other return value leaves through ExitSub.
        iAux = oErr.CR_TrataErros(VB.Err.Number, ErrorToString(), 0, "Sub: sCarregaDados")
        If iAux = 5 Then
            Resume Next
        End If
        Resume ExitSub

    End Sub

    ''' <summary>
    ''' Lists distinct S-2200 generations with cadIni 'S' in the current tpAmb, newest first, with
    ''' no date filter.
    ''' </summary>
    Private Sub sCarregaListaVincInicial()

        On Error GoTo TrataErro

        Dim sSQL As String
        Dim Rc As Recordset

        ' Only the SELECT part is set here. FROM and WHERE are appended after the grid and list
        ' have been reset.
        sSQL = "SELECT distinct DataGeracao, HoraGeracao, NroFilial"

        cmdExportacao.Enabled = False
        iExclGeracao = False

        sMontaGrid()

        lstLista.Clear()

        sSQL = sSQL & " FROM ESO_CAD_TRABALHADOR"
        sSQL = sSQL & " WHERE CodEmpresa = '" & HSIS.CodEmpresa & "'"
        sSQL = sSQL & " AND Evento = 'S-2200'"
        sSQL = sSQL & " AND cadIni = 'S'"
        sSQL = sSQL & " AND tpAmb = " & gTipoAmbAtualeSocial
        sSQL = sSQL & " ORDER BY DataGeracao DESC, HoraGeracao DESC"
        Rc = HSIS.BDConexao.Execute(sSQL)

        If Not Rc.EOF Then
            Do While Not Rc.EOF
                lstLista.AddItem(Rc.Fields("DataGeracao").Value & " - " & Rc.Fields("HoraGeracao").Value & " - " & VB6Methods.Format6(Rc.Fields("NroFilial").Value, "000#", 0, 0), -1)
                Rc.MoveNext()
            Loop
        End If

ExitSub:

        If Not Rc Is Nothing Then
            Rc.Close()
        End If
        Rc = Nothing

        MousePointer = VBRUN.MousePointerConstants.vbDefault
        Exit Sub

TrataErro:

        X = oErr.CR_ExibeErros(
            VB.Err.Number,
            VB.Err.Description,
            16,
            "CarregaListaVinculo",
            0
        )

        Resume ExitSub

    End Sub

    ''' <summary>
    ''' Same as sCarregaListaVincInicial, except that it selects S-2300 records.
    ''' </summary>
    Private Sub sCarregaListaSemVinc()

        On Error GoTo TrataErro

        Dim sSQL As String
        Dim Rc As Recordset

        sSQL = "SELECT distinct DataGeracao, HoraGeracao, NroFilial"

        cmdExportacao.Enabled = False
        iExclGeracao = False

        sMontaGrid()

        lstLista.Clear()

        sSQL = sSQL & " FROM ESO_CAD_TRABALHADOR"
        sSQL = sSQL & " WHERE CodEmpresa = '" & HSIS.CodEmpresa & "'"
        sSQL = sSQL & " AND Evento = 'S-2300'"
        sSQL = sSQL & " AND cadIni = 'S'"
        sSQL = sSQL & " AND tpAmb = " & gTipoAmbAtualeSocial
        sSQL = sSQL & " ORDER BY DataGeracao DESC, HoraGeracao DESC"
        Rc = HSIS.BDConexao.Execute(sSQL)

        If Not Rc.EOF Then
            Do While Not Rc.EOF
                lstLista.AddItem(Rc.Fields("DataGeracao").Value & " - " & Rc.Fields("HoraGeracao").Value & " - " & VB6Methods.Format6(Rc.Fields("NroFilial").Value, "000#", 0, 0), -1)
                Rc.MoveNext()
            Loop
        End If

ExitSub:

        If Not Rc Is Nothing Then
            Rc.Close()
        End If
        Rc = Nothing

        MousePointer = VBRUN.MousePointerConstants.vbDefault
        Exit Sub

TrataErro:

        X = oErr.CR_ExibeErros(
            VB.Err.Number,
            VB.Err.Description,
            16,
            "CarregaListaVinculo",
            0
        )

        Resume ExitSub

    End Sub

    ''' <summary>
    ''' Runs only when the list has a current item. PosVt is decremented and kept at a minimum of 1
    ''' (1 becomes 0, which is reset to 1), then CmdBusca_Click is called.
    ''' </summary>
    Private Sub cmdAnterior_Click() Handles cmdAnterior.Click

        If lstLista.Text <> "" Then
            PosVt = PosVt - 1
            If PosVt <= 0 Then PosVt = 1
            Call CmdBusca_Click()
        End If

    End Sub
End Class
