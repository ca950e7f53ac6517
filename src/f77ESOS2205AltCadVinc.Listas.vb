' Fills this form's list controls from the database. Two routines read a six-character year-month
' competence from txeCompet and validate it. They build the first and last day of that month and
' list the distinct generation date, hour and branch found in ESO_CAD_TRABALHADOR for event S-2206
' or S-2306, newest first. sCarregaDados fills one lstDados list with branches, lotações or worker
' types, chosen by index, and sMarcaDesmarcaTodos checks or unchecks every item of a checked list.
' Each loading routine clears its target list before filling it, and always leaves through
' TrataFim, even after an error, to close the recordset and restore the mouse pointer.
Option Strict Off
Option Explicit On

Partial Friend Class f77ESOS2205AltCadVinc
	Inherits VBLibrary.VB6Form

    Private Sub sCarregaListaAltContrComVinc()

        On Error GoTo TrataErro


        Dim SQL As String = ""

        Dim rs As ADODB.Recordset
        Dim iReg As Short
        Dim sCompet As String = ""

        Dim iDiaFinal As Short
        Dim iMes As Short
        Dim iAno As Short
        Dim sDtIniPesq As Object = Nothing
        Dim sDtFimPesq As Object = Nothing

        ' Export is disabled and iExclGeracao reset before any validation, so even an early exit
        ' for a bad competence leaves both in this state.
        Me.cmdExportacao.Enabled = False

        iExclGeracao = False

        ' Any length other than six exits quietly; lstLista is cleared only further down, so the
        ' previous list stays on screen.
        If VBLibrary.VB6Methods.Len6(CRLib80.CRBiblioteca.GetTextBoxValue(txeCompet)) <> 6 Then
            GoTo TrataFim
        End If

        ' With exactly six characters this rebuilds the same text, e.g. "202403" gives "202403".
        sCompet = Strings.Left(CRLib80.CRBiblioteca.GetTextBoxValue(txeCompet), 4) + Strings.Right(CRLib80.CRBiblioteca.GetTextBoxValue(txeCompet), 2)

        ' A nonzero result means the competence is invalid: message 535 is shown, focus returns to
        ' the box and nothing is loaded.
        If CR77Lib.oLib.CR_fValidaCompetencia(sCompet) <> 0 Then
            X = oErr.CR_Msg(535, 16, "Crítica")
            txeCompet.SetFocus()
            GoTo TrataFim
        End If

        iAno = CShort(Strings.Left(CRLib80.CRBiblioteca.GetTextBoxValue(txeCompet), 4))
        iMes = CShort(Strings.Right(CRLib80.CRBiblioteca.GetTextBoxValue(txeCompet), 2))
        ' Start of the search range, e.g. year 2024 and month 3 give "01/03/2024".
        sDtIniPesq = VBLibrary.VB6Methods.Format6("01" & "/" & VBLibrary.VB6Methods.Format6(iMes, "0#", 0, 0) & "/" & CStr(iAno), "dd/mm/yyyy", 0, 0)

        ' The last day comes from CR_fUltimoDiaMes, so month 3 of 2024 gives "31/03/2024".
        iDiaFinal = oLib.CR_fUltimoDiaMes(iMes, iAno)
        sDtFimPesq = VBLibrary.VB6Methods.Format6(iDiaFinal & "/" & VBLibrary.VB6Methods.Format6(iMes, "0#", 0, 0) & "/" & iAno, "dd/mm/yyyy", 0, 0)

        Call sMontaGrid()

        lstLista.Clear()

        ' The company code has its single quotes doubled before being embedded, and both dates are
        ' formatted by CR_FormatData for the database type in HSIS.BDClasse.
        SQL = "SELECT distinct DataGeracao, HoraGeracao, NroFilial"
        SQL = SQL & " FROM ESO_CAD_TRABALHADOR"
        SQL = SQL & " WHERE CodEmpresa = '" & Replace(HSIS.CodEmpresa, "'", "''") & "'"
        SQL = SQL & " AND Evento = 'S-2206'"
        SQL = SQL & " AND DataGeracao  <= " & oLib.CR_FormatData(CStr(sDtFimPesq), HSIS.BDClasse)
        SQL = SQL & " AND DataGeracao  >= " & oLib.CR_FormatData(CStr(sDtIniPesq), HSIS.BDClasse)
        SQL = SQL & " AND tpAmb = " & gTipoAmbAtualeSocial
        SQL = SQL & " ORDER BY DataGeracao DESC, HoraGeracao DESC"

        rs = HSIS.BDConexao.Execute(SQL, , 0)
        If rs.EOF Then
            GoTo TrataFim
        End If

        iReg = 0

        Do While Not rs.EOF

            lstLista.AddItem(rs.Fields("DataGeracao").Value & " - " & rs.Fields("HoraGeracao").Value & " - " & VBLibrary.VB6Methods.Format6(rs.Fields("NroFilial").Value, "000#", 0, 0), -1)

            ' A row whose DataGeracao is before the first day of the month ends the loop; that row
            ' has already been added to the list.
            If VBLibrary.VB6VariantMethods.DateDiff6("d", rs.Fields("DataGeracao").Value, sDtIniPesq, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) > 0 Then
                Exit Do
            End If

            rs.MoveNext()

            iReg = iReg + 1

        Loop
TrataFim:
        ' rs is tested because the early exits jump here before any recordset has been opened.
        If Not rs Is Nothing Then rs.Close()

        MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault

        Exit Sub

TrataErro:
        ' After the error is displayed, control resumes at TrataFim so the recordset is still
        ' closed and the pointer reset.
        X = oErr.CR_ExibeErros(Err.Number, Err.Description, 16, "CarregaListaAlteraçõesContrComVinc", 0)
        Resume TrataFim

    End Sub
    ''' <summary>
    ''' Same steps as the routine above, differing only in selecting event S-2306 and in the name
    ''' passed to the error display.
    ''' </summary>
    Private Sub sCarregaListaAltContrSemVinc()

        On Error GoTo TrataErro


        Dim SQL As String = ""

        Dim rs As ADODB.Recordset
        Dim iReg As Short
        Dim sCompet As String = ""

        Dim iDiaFinal As Short
        Dim iMes As Short
        Dim iAno As Short
        Dim sDtIniPesq As Object = Nothing
        Dim sDtFimPesq As Object = Nothing


        Me.cmdExportacao.Enabled = False

        iExclGeracao = False

        If VBLibrary.VB6Methods.Len6(CRLib80.CRBiblioteca.GetTextBoxValue(txeCompet)) <> 6 Then
            GoTo TrataFim
        End If

        sCompet = Strings.Left(CRLib80.CRBiblioteca.GetTextBoxValue(txeCompet), 4) + Strings.Right(CRLib80.CRBiblioteca.GetTextBoxValue(txeCompet), 2)

        If CR77Lib.oLib.CR_fValidaCompetencia(sCompet) <> 0 Then
            X = oErr.CR_Msg(535, 16, "Crítica")
            txeCompet.SetFocus()

            GoTo TrataFim
        End If

        iAno = CShort(Strings.Left(CRLib80.CRBiblioteca.GetTextBoxValue(txeCompet), 4))
        iMes = CShort(Strings.Right(CRLib80.CRBiblioteca.GetTextBoxValue(txeCompet), 2))
        sDtIniPesq = VBLibrary.VB6Methods.Format6("01" & "/" & VBLibrary.VB6Methods.Format6(iMes, "0#", 0, 0) & "/" & CStr(iAno), "dd/mm/yyyy", 0, 0)

        iDiaFinal = oLib.CR_fUltimoDiaMes(iMes, iAno)
        sDtFimPesq = VBLibrary.VB6Methods.Format6(iDiaFinal & "/" & VBLibrary.VB6Methods.Format6(iMes, "0#", 0, 0) & "/" & iAno, "dd/mm/yyyy", 0, 0)

        Call sMontaGrid()

        lstLista.Clear()

        SQL = "SELECT distinct DataGeracao, HoraGeracao, NroFilial"
        SQL = SQL & " FROM ESO_CAD_TRABALHADOR"
        SQL = SQL & " WHERE CodEmpresa = '" & Replace(HSIS.CodEmpresa, "'", "''") & "'"
        ' Only S-2306 generations are listed here.
        SQL = SQL & " AND Evento = 'S-2306'"
        SQL = SQL & " AND DataGeracao <= " & oLib.CR_FormatData(CStr(sDtFimPesq), HSIS.BDClasse)
        SQL = SQL & " AND DataGeracao >= " & oLib.CR_FormatData(CStr(sDtIniPesq), HSIS.BDClasse)
        SQL = SQL & " AND tpAmb = " & gTipoAmbAtualeSocial
        SQL = SQL & " ORDER BY DataGeracao DESC, HoraGeracao DESC"

        rs = HSIS.BDConexao.Execute(SQL, , 0)
        If rs.EOF Then
            GoTo TrataFim
        End If

        iReg = 0

        Do While Not rs.EOF
            lstLista.AddItem(rs.Fields("DataGeracao").Value & " - " & rs.Fields("HoraGeracao").Value & " - " & VBLibrary.VB6Methods.Format6(rs.Fields("NroFilial").Value, "000#", 0, 0), -1)

            ' Rows dated before the first day of the month stop the loop after being listed.
            If VBLibrary.VB6VariantMethods.DateDiff6("d", rs.Fields("DataGeracao").Value, sDtIniPesq, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) > 0 Then
                Exit Do
            End If

            rs.MoveNext()

            iReg = iReg + 1

        Loop
TrataFim:
        ' rs is Nothing when validation failed before the query ran.
        If Not rs Is Nothing Then rs.Close()

        MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault

        Exit Sub

TrataErro:
        X = oErr.CR_ExibeErros(Err.Number, Err.Description, 16, "CarregaListaAlteraçõesContrSemVinc", 0)
        Resume TrataFim

    End Sub

    ''' <summary>
    ''' Sets Selected to pSel on every item while the list is hidden, then shows it again and moves
    ''' the current item to the first entry. On an empty list the loop does not run and ListIndex is
    ''' left unchanged.
    ''' </summary>
    Public Sub sMarcaDesmarcaTodos(ByRef pList As VBLibrary.VB6CheckedListBox, ByVal pSel As Boolean)

        Dim J As Short
        pList.Visible = False
        For J = 0 To pList.ListCount - 1
            pList.Selected(J) = pSel
        Next
        pList.Visible = True
        If pList.ListCount > 0 Then
            pList.ListIndex = 0
        End If

    End Sub

    ''' <summary>
    ''' pIndex picks the list: 0 for branches, 1 for lotações, 2 for worker types. Any other value
    ''' runs no query, so rs_Renamed stays Nothing and only the pointer is reset.
    ''' </summary>
    Private Sub sCarregaDados(ByVal pIndex As Short)

        'UPGRADE_NOTE: Object rs foi atualizado para rs_Renamed.
        Dim rs_Renamed As ADODB.Recordset = Nothing
        On Error GoTo TrataErro


        Dim iRet As Short
        Dim SQL As String = ""

        Me.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbHourglass

        Select Case pIndex
            Case 0

                'Carrega os dados da tabela da empresa
                SQL = "SELECT filCodEmpresa, filNroFilial, filNomeFilial"
                SQL = SQL & " FROM "
                SQL = SQL & "FILIAL"
                SQL = SQL & " WHERE "
                SQL = SQL & "filCodEmpresa ='" & Replace(HSIS.CodEmpresa, "'", "''") & "'"
                ' Only branches with filHabilitado 0 or null are listed.
                SQL = SQL & " AND (filHabilitado = 0 OR filHabilitado Is Null)"
                SQL = SQL & " ORDER BY "
                SQL = SQL & "filCodEmpresa ASC, filNroFilial ASC"
                rs_Renamed = HSIS.BDConexao.Execute(SQL, , 0)

                lstDados(pIndex).Clear()

                Do While Not rs_Renamed.EOF
                    ' The branch number is padded to four characters with "0" before the name,
                    ' matching the width used for NroFilial in lstLista.
                    lstDados(pIndex).AddItem(oLib.CR_fAjustaDireita(CStr(rs_Renamed.Fields("filNroFilial").Value), 4, "0") & " - " & rs_Renamed.Fields("filNomeFilial").Value, -1)
                    ' ItemData keeps the numeric branch number for the new item, so a selection
                    ' can be mapped back without parsing its text.
                    lstDados(pIndex).ItemData(lstDados(pIndex).NewIndex) = CInt(rs_Renamed.Fields("filNroFilial").Value)
                    rs_Renamed.MoveNext()
                Loop

            Case 1

                SQL = "SELECT lotCodLotacao, lotDenominacao"
                SQL = SQL & " FROM "
                SQL = SQL & "LOTACAO"
                SQL = SQL & " WHERE "
                ' Lotações are filtered by P_EmpLotac, not by HSIS.CodEmpresa as the branch query
                ' is.
                SQL = SQL & "lotCodEmpresa = '" & Replace(P_EmpLotac, "'", "''") & "'"
                SQL = SQL & " AND (lotHabilitado = 0 OR lotHabilitado Is Null)"
                SQL = SQL & " ORDER BY "
                SQL = SQL & "lotCodEmpresa ASC, lotCodLotacao ASC"

                rs_Renamed = HSIS.BDConexao.Execute(SQL, , 0)

                lstDados(pIndex).Clear()

                Do While Not rs_Renamed.EOF
                    ' The code is padded with spaces and cut to 17 characters so the denominations
                    ' line up, e.g. "ABC" becomes "ABC" followed by 14 spaces.
                    lstDados(pIndex).AddItem(Strings.Left(rs_Renamed.Fields("lotCodlotacao").Value & Space(17), 17) & " - " & rs_Renamed.Fields("lotDenominacao").Value, -1)
                    rs_Renamed.MoveNext()
                Loop

            Case 2
                'Classificação dos tipos de trabalhadores
                SQL = "SELECT tppCodTipoPessoa, tppDenominacao"
                SQL = SQL & " FROM "
                SQL = SQL & "TIPO_PESSOA"
                SQL = SQL & " WHERE "
                ' Only worker types flagged with tppESParticipaESocial = 1 are offered.
                SQL = SQL & " tppESParticipaESocial = 1"
                SQL = SQL & " ORDER BY "
                SQL = SQL & "tppCodTipoPessoa ASC"

                rs_Renamed = HSIS.BDConexao.Execute(SQL, , 0)

                lstDados(pIndex).Clear()

                Do While Not rs_Renamed.EOF
                    lstDados(pIndex).AddItem(rs_Renamed.Fields("tppCodTipoPessoa").Value & " - " & rs_Renamed.Fields("tppDenominacao").Value, -1)
                    rs_Renamed.MoveNext()
                Loop

        End Select

TrataFim:
        ' Cleanup also runs after an error, so the recordset is closed whichever case failed.
        If Not rs_Renamed Is Nothing Then rs_Renamed.Close()
        'UPGRADE_NOTE: Object rs foi definido como Nothing.
        rs_Renamed = Nothing
        MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault

        Exit Sub

TrataErro:
        ' When CR_TrataErros returns 5, execution continues with the statement after the failing
        ' one; any other result goes to cleanup and leaves the list as far as it was filled.
        iRet = oErr.CR_TrataErros(Err.Number, ErrorToString(), 0, "Sub: sCarregaDados")
        If iRet = 5 Then Resume Next
        Resume TrataFim

    End Sub
	
End Class
