' Lists the saved generations of one of four event tables for the month typed in txeCompet, and
' fills the filter lists of branches, lotações and person types. mTipoAlteracao picks the table in
' both list queries. A caller can hand in one event through CR_IdEvento. The next Activate then
' jumps to that event's month and shows only its generation, instead of the month's full list.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports VBLibrary

Partial Friend Class f77EsoS2410BeneficiosPrevid
	Inherits VBLibrary.VB6Form

	Public WithEvents lblOpcProc As VBLibrary.VB6Label

	''' <summary>
	''' Only stores the id; nothing loads until Form_Activate sees it non-empty.
	''' </summary>
	Public WriteOnly Property CR_IdEvento() As String
		Set(ByVal Value As String)
			midEvento = Value
		End Set
	End Property

	Private Sub Form_Activate() Handles Me.Activate
		' Activate fires each time the form regains focus. midEvento is cleared after loading, so
		' the stored event's batch is loaded only once.
		If midEvento <> "" Then
			Call sCarregaTelaId()
			midEvento = ""
		End If
	End Sub

	''' <summary>
	''' Has no error handler, so a failed query raises to Form_Activate's caller. When no row
	''' matches the id, the form is left unchanged.
	''' </summary>
	Private Sub sCarregaTelaId()
		Dim sSQL As String
		Dim mRst As ADODB.Recordset

		sSQL = ""
		sSQL = sSQL & " SELECT *"
		' 1 maps to S2410, 2 to S2416, 3 to S2420, and any other value to S2418. sCarregaLista
		' repeats this mapping, so both must change together.
		If mTipoAlteracao = 1 Then
			sSQL = sSQL & " FROM ESO_S2410_BENEF_PREVID"
		ElseIf mTipoAlteracao = 2 Then
			sSQL = sSQL & " FROM ESO_S2416_BENEF_PREVID"
		ElseIf mTipoAlteracao = 3 Then
			sSQL = sSQL & " FROM ESO_S2420_BENEF_PREVID"
		Else
			sSQL = sSQL & " FROM ESO_S2418_BENEF_PREVID"
		End If
		sSQL = sSQL & " WHERE IdEvento = '" & Replace(midEvento, "'", "''") & "'"

		mRst = ZENTATRA.BDConexao.Execute(sSQL)

		If Not mRst.EOF Then
			' The event's month, whatever the field showed (its change reloads the month's list).
			Me.txeCompet.Text = mRst.Fields("Competencia").Value
			Me.lstLista.Clear()
			' Uses the same text as sCarregaLista's entries, so code reading the selected entry
			' works for either. A NroFilial of 7 appears as "0007".
			Me.lstLista.AddItem(mRst.Fields("DataGeracao").Value & " - " & mRst.Fields("HoraGeracao").Value & " - " & VB6Methods.Format6(mRst.Fields("NroFilial").Value, "000#"))
			' Selecting the entry runs its Click, which loads the generation (once: the one-event switch is spent by it).
			Me.lstLista.Selected(0) = True
		End If

	End Sub

	Sub sCarregaLista()
		On Error GoTo Trata_Erro
		Dim mRst As ADODB.Recordset
		Dim sSQL As String
		Dim mCount As Short
		Dim mCompetencia As String
		Dim iDiasMes, iMes, iAno As Short
		Dim mDataIni As Object
		Dim mDataFim As Object
		mDataFim = Nothing

		' These resets run before the month is checked, so even an invalid month leaves the export
		' button disabled.
		SSTab1.Tab = 0
		cmdExportacao.Enabled = False
		iExclGeracao = False

		' Runs only for a six-character value, year then month, such as "202402". Any other length
		' leaves the list untouched.
		If VB6Methods.Len6(oModObj.GetTextBoxValue(Me.txeCompet)) = 6 Then

			mCompetencia = VB.Left(oModObj.GetTextBoxValue(Me.txeCompet), 4) & VB.Right(oModObj.GetTextBoxValue(Me.txeCompet), 2)
			If oLib.CR_fValidaCompetencia((mCompetencia)) <> 0 Then
				' A non-zero result from the validator rejects the month: message 535 is shown and
				' focus returns to the field.
				X = oErr.CR_Msg(535, 16, "Crítica")
				Me.txeCompet.SetFocus()
				GoTo Trata_Saida
			End If

			iAno = VB.Left(oModObj.GetTextBoxValue(Me.txeCompet), 4)
			iMes = VB.Right(oModObj.GetTextBoxValue(Me.txeCompet), 2)

			mDataIni = VB6Methods.Format6("01/" & VB6Methods.Format6(iMes, "0#") & "/" & CStr(iAno), "dd/mm/yyyy")
			' The returned number becomes the day of mDataFim. For 202402 the range starts at
			' "01/02/2024".
			iDiasMes = oLib.CR_fUltimoDiaMes(iMes, iAno)
			mDataFim = VB6Methods.Format6(CStr(iDiasMes) & "/" & VB6Methods.Format6(iMes, "0#") & "/" & CStr(iAno), "dd/mm/yyyy")

			Call sMontaGrid()

			Me.lstLista.Clear()

			sSQL = "SELECT distinct DataGeracao, HoraGeracao, NroFilial"
			If mTipoAlteracao = 1 Then
				sSQL = sSQL & " FROM ESO_S2410_BENEF_PREVID"
			ElseIf mTipoAlteracao = 2 Then
				sSQL = sSQL & " FROM ESO_S2416_BENEF_PREVID"
			ElseIf mTipoAlteracao = 3 Then
				sSQL = sSQL & " FROM ESO_S2420_BENEF_PREVID"
			Else
				sSQL = sSQL & " FROM ESO_S2418_BENEF_PREVID"
			End If
			sSQL = sSQL & " WHERE CodEmpresa = '" & Replace(ZENTATRA.CodEmpresa, "'", "''") & "'"
			' Year and zero-padded month of mDataFim rebuild the typed month, so 202402 filters
			' Competencia = 202402.
			sSQL = sSQL & " AND Competencia = " & Year(mDataFim) & VB6Methods.Format6(Month(mDataFim), "0#")
			sSQL = sSQL & " AND tpAmb = " & gTipoAmbAtualeSocial

			' Newest generation first, so entry 0 is the latest batch.
			sSQL = sSQL & " ORDER BY DataGeracao DESC, HoraGeracao DESC"

			mRst = ZENTATRA.BDConexao.Execute(sSQL)

			' With no rows the list stays empty after the earlier Clear.
			If mRst.EOF Then
				GoTo Trata_Saida
			End If

			mCount = 0

			While Not mRst.EOF
				Me.lstLista.AddItem(mRst.Fields("DataGeracao").Value & " - " & mRst.Fields("HoraGeracao").Value & " - " & VB6Methods.Format6(mRst.Fields("NroFilial").Value, "000#"))
				mRst.MoveNext()
				mCount = mCount + 1
			End While

		End If

Trata_Saida:
		Me.MousePointer = VBRUN.MousePointerConstants.vbDefault
		Exit Sub
Trata_Erro:
		' Any error is reported, then control goes to the normal exit.
		X = CInt(oErr.CR_ExibeErros(Err.Number, Err.Description, 16, "CarregaLista", 0))
		Resume Trata_Saida
		Resume
	End Sub

	Public Sub sMarcaDesmarcaTodos(ByRef pList As VBLibrary.VB6CheckedListBox, ByVal pSel As Boolean)

		Dim N As Short

		' The list is hidden while each item's check is set, then shown again.
		pList.Visible = False

		For N = 0 To pList.ListCount - 1
			pList.Selected(N) = pSel
		Next N

		pList.Visible = True

		' Puts the cursor on the first item, but only when the list has items.
		If pList.ListCount > 0 Then
			pList.ListIndex = 0
		End If

	End Sub

	''' <summary>
	''' pIndex picks which lstDados list to refill: 0 branches, 1 lotações, 2 person types. Any
	''' other value runs no query, so mRst stays Nothing and the exit skips Close.
	''' </summary>
	Private Sub sCarregaDados(ByVal pIndex As Short)
		Dim mRst As ADODB.Recordset
		On Error GoTo Trata_Erro
		Dim mResp As Short
		Dim sSQL As String = ""

		Me.MousePointer = VBRUN.MousePointerConstants.vbHourglass

		Select Case pIndex
			Case 0
				sSQL = "SELECT filCodEmpresa, filNroFilial, filNomeFilial"
				sSQL = sSQL & " FROM "
				sSQL = sSQL & "FILIAL"
				sSQL = sSQL & " WHERE "
				sSQL = sSQL & "filCodEmpresa ='" & Replace(ZENTATRA.CodEmpresa, "'", "''") & "'"
				sSQL = sSQL & " AND (filHabilitado = 0 OR filHabilitado Is Null)"
				sSQL = sSQL & " ORDER BY "
				sSQL = sSQL & "filCodEmpresa ASC, filNroFilial ASC"

				mRst = ZENTATRA.BDConexao.Execute(sSQL)

				lstDados(pIndex).Clear()
				While Not mRst.EOF
					lstDados(pIndex).AddItem(oLib.CR_fAjustaDireita(CStr(mRst.Fields("filNroFilial").Value), 4, "0") & " - " & mRst.Fields("filNomeFilial").Value)
					' ItemData keeps the branch number as an integer, so it can be read back
					' without parsing the text.
					lstDados(pIndex).ItemData(lstDados(pIndex).NewIndex) = CInt(mRst.Fields("filNroFilial").Value)
					mRst.MoveNext()
				End While

			Case 1
				sSQL = "SELECT lotCodLotacao, lotDenominacao"
				sSQL = sSQL & " FROM "
				sSQL = sSQL & "LOTACAO"
				sSQL = sSQL & " WHERE "
				' Filtered by P_EmpLotac rather than ZENTATRA.CodEmpresa.
				sSQL = sSQL & "lotCodEmpresa = '" & Replace(P_EmpLotac, "'", "''") & "'"
				sSQL = sSQL & " AND (lotHabilitado = 0 OR lotHabilitado Is Null)"
				sSQL = sSQL & " ORDER BY "
				sSQL = sSQL & "lotCodEmpresa ASC, lotCodLotacao ASC"

				mRst = ZENTATRA.BDConexao.Execute(sSQL)

				lstDados(pIndex).Clear()
				While Not mRst.EOF
					' Pads the code with spaces and cuts it to 17 characters, so the separators
					' line up. "ABC" gets 14 trailing spaces, and longer codes are truncated.
					lstDados(pIndex).AddItem(VB.Left(mRst.Fields("lotCodlotacao").Value & Space(17), 17) & " - " & mRst.Fields("lotDenominacao").Value)
					mRst.MoveNext()
				End While

			Case 2
				sSQL = "SELECT tppCodTipoPessoa, tppDenominacao"
				sSQL = sSQL & " FROM "
				sSQL = sSQL & "TIPO_PESSOA"
				sSQL = sSQL & " WHERE "
				' Filtered only by the flag, not by company.
				sSQL = sSQL & " tppESParticipaESocial = 1"
				sSQL = sSQL & " ORDER BY "
				sSQL = sSQL & "tppCodTipoPessoa ASC"

				mRst = ZENTATRA.BDConexao.Execute(sSQL)

				lstDados(pIndex).Clear()
				While Not mRst.EOF
					lstDados(pIndex).AddItem(mRst.Fields("tppCodTipoPessoa").Value & " - " & mRst.Fields("tppDenominacao").Value)
					mRst.MoveNext()
				End While
		End Select

Trata_Saida:
		If Not mRst Is Nothing Then
			mRst.Close()
		End If
		mRst = Nothing
		Me.MousePointer = VBRUN.MousePointerConstants.vbDefault
		Exit Sub
Trata_Erro:
		mResp = oErr.CR_TrataErros(Err.Number, ErrorToString(), 0, "Sub: sCarregaDados")
		' Result 5 resumes at the statement after the one that failed. Any other result exits
		' through the cleanup, which closes the recordset.
		If mResp = 5 Then
			Resume Next
		End If
		Resume Trata_Saida
	End Sub
End Class
