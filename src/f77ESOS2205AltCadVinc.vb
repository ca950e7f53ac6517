' Lists and reopens eSocial worker cadastral change events stored in ESO_CAD_TRABALHADOR. A caller
' can pass an event id through CR_IdEvento; the next Activate loads that single record, ticks the
' option for its event code and shows one selected entry in lstLista. Otherwise
' sCarregaListaAltCad takes a yyyymm competence, rebuilds the grid and lists each distinct
' generation (date, time, branch) of S-2205 events in that month for the current environment,
' newest first. Both paths share lstLista and the "date - time - branch" item format.
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Friend Partial Class f77ESOS2205AltCadVinc
	Inherits VBLibrary.VB6Form
	
	''' <summary>
	''' Event id waiting to be loaded; non-empty only between CR_IdEvento being set and the next
	''' Activate.
	''' </summary>
	Dim midEvento As string
	Private oEsoS2100 As o77ESOCadTrabalhador
	Private oEsoS2100Dep As o77ESOCadTrabDEP
	Private oResumo As CRResMgr80.CRGerenciadorResumos
	Private oExclEventos As o77EsoExclEventos
	Private oParFil As o77ParametroFilialEsocial
	Private oParGlo As o77ParametroGlobalESocial
	Private oFilial As o76Filial
	Private oGRPS As oGRPS
	Private oHorar As o76Horarios
	Private oHorarDia As o76HorarioDia
	Private oDep As o76Dependente
	Private oSauASO As oSauASO
	Private oInstEns As o77EsoInstEnsino
	Private oAgInt As o77EsoAgIntegracao
	Private iExclGeracao As Boolean
	Private bHistAnterior As Boolean
	''' <summary>
	''' Receives the return value of the message and error dialogs; the value is not read in the
	''' code here.
	''' </summary>
	Private X As Short
	Private sTipoEmpresa As String
	Private sNrInEmpresa As String
	Private lsUsrPrivInd As String
	Private vtESTipoCategoria() As TD_ESTipoCategoria
	Private vtESTipoVinculo() As TD_ESTipoVinculo
	Private mTipoAlteracao As Short
	Private iFilialResp As Short
	Private DataChave As Date
	Private HoraChave As String
	Private sParam As String
	Private iIdentifAmbiente As String
	Private sNatJuridica As String
	Private iAnoFimValidade As Short
	Private iMesFimValidade As Short
	Private idEvExcl As Boolean
	Private descrJornada As String
	Private sListaTreinam As String
	
	Private components As System.ComponentModel.IContainer
	
	Public opAlter As VBLibrary.VB6ControlArray(Of VBLibrary.VB6OptionButton)
	Public cmdTodDes As VBLibrary.VB6ControlArray(Of VBLibrary.VB6CommandButton)
	Public opRet As VBLibrary.VB6ControlArray(Of VBLibrary.VB6OptionButton)
	Public cmdTodSel As VBLibrary.VB6ControlArray(Of VBLibrary.VB6CommandButton)
	Public lstDados As VBLibrary.VB6ControlArray(Of VBLibrary.VB6CheckedListBox)
	Public txCampo As VBLibrary.VB6ControlArray(Of VBLibrary.VB6TextBox)
	
	''' <summary>
	''' Write-only: the value is used only when Activate next runs, so set it before the form is
	''' shown or reactivated.
	''' </summary>
	Public WriteOnly property CR_IdEvento() As String
		Set(sValue As String)
			midEvento = sValue
		End Set
	End Property
	
	''' <summary>
	''' Activate fires each time the form regains focus. midEvento is cleared after loading, so the
	''' stored event is loaded and selected only once.
	''' </summary>
	Private Sub Form_Activate() Handles Me.Activate
		If midEvento <> "" Then
			Call sCarregaTelaId
			midEvento = ""
		End If
		
	End Sub
	
	''' <summary>
	''' Restores one stored event: it picks the option matching the event code and replaces lstLista
	''' with that record's single generation entry. If no row matches, neither the options nor the
	''' list change.
	''' </summary>
	Private Sub sCarregaTelaId()
		
		Dim sSQL As String
		Dim db_TESTE As ADODB.Recordset
		
		sSQL = ""
		sSQL = sSQL & " SELECT *"
		sSQL = sSQL & " FROM ESO_CAD_TRABALHADOR"
		' Single quotes are doubled so an id containing an apostrophe stays inside the SQL
		' literal.
		sSQL = sSQL & " WHERE IdEvento = '" & Replace(midEvento, "'", "''") & "'"
		
		db_TESTE = CR77libLogin.HSIS.BDConexao.Execute(sSQL)
		If Not db_TESTE.EOF Then
			
			' S-2205, S-2206 and S-2306 map to options 0, 1 and 2; any other code leaves the
			' current option as it is.
			If db_TESTE.Fields("Evento").value = "S-2205" Then
				opAlter(0).Value = True
			End If
			
			If db_TESTE.Fields("Evento").value = "S-2206" Then
				opAlter(1).Value = True
			End If
			
			If db_TESTE.Fields("Evento").value = "S-2306" Then
				opAlter(2).Value = True
			End If
			
			lstLista.Clear()
			
			' The branch is zero-padded to four digits, so branch 7 appears as "0007".
			lstLista.AddItem(db_TESTE.Fields("DataGeracao").Value & " - " &  db_TESTE.Fields("HoraGeracao").Value & " - " & VBLibrary.VB6Methods.Format6(db_TESTE.Fields("NroFilial").Value, "000#", 0, 0))
			lstLista.set_Selected(0, True)
			
		End If
		
	End Sub
	
	''' <summary>
	''' Fills lstLista with the S-2205 generations of the month in txeCompet, after validating it
	''' and rebuilding the grid.
	''' </summary>
	Private Sub sCarregaListaAltCad()
		On Error GoTo Err_Form
		
		Dim sSQL As String
		Dim db As ADODB.Recordset
		Dim iInd As Short
		Dim sCompetNova As String
		Dim iMes, iAno, iDia As Short
		Dim sDataIni, sDataFim As Object
		
		sDataIni = Nothing
		sDataFim = Nothing
		
		' Export stays disabled and the exclusion flag resets on every call, even when the
		' competence is rejected or incomplete.
		cmdExportacao.Enabled = False
		iExclGeracao = False
		
		' Runs only when the field holds exactly six characters; otherwise the list is left
		' untouched.
		If VBLibrary.VB6Methods.Len6(CRLib80.CRBiblioteca.GetTextBoxValue(txeCompet)) = 6 Then
			sCompetNova = Strings.Left(CRLib80.CRBiblioteca.GetTextBoxValue(txeCompet), 4) & Strings.Right(CRLib80.CRBiblioteca.GetTextBoxValue(txeCompet), 2)
			
			' A month the validator rejects shows message 535 and returns focus to the field.
			If Not oLib.CR_fValidaCompetencia(sCompetNova) = CRLib80.crEnumValCompetencia.crEnumValCompetenciaValida Then 
				X = oErr.CR_Msg(535, 16, "Crítica")
				txeCompet.SetFocus()
			Else
				' The first four characters are the year and the last two the month, so "202403"
				' gives 2024 and 3.
				iAno = Strings.Left(CRLib80.CRBiblioteca.GetTextBoxValue(txeCompet), 4)
				iMes = Strings.Right(CRLib80.CRBiblioteca.GetTextBoxValue(txeCompet), 2)
				
				' For 2024 and 3 this gives "01/03/2024"; the end date uses the day returned by
				' CR_fUltimoDiaMes, for example "31/03/2024" if it returns 31.
				sDataIni = VBLibrary.VB6Methods.Format6("01/" & VBLibrary.VB6Methods.Format6(iMes, "0#", 0, 0) & "/" & CStr(iAno), "dd/mm/yyyy", 0, 0)
				
				iDia = oLib.CR_fUltimoDiaMes(iMes, iAno)
				sDataFim = VBLibrary.VB6Methods.Format6(CStr(iDia) & "/" & VBLibrary.VB6Methods.Format6(iMes, "0#", 0, 0) & "/" & CStr(iAno), "dd/mm/yyyy", 0, 0)
				
				Call sMontaGrid
				
				lstLista.Clear()
				
				sSQL = "SELECT distinct DataGeracao, HoraGeracao, NroFilial"
				sSQL = sSQL & " FROM ESO_CAD_TRABALHADOR"
				sSQL = sSQL & " WHERE CodEmpresa = '" & Replace(CR77libLogin.HSIS.CodEmpresa, "'", "''") & "'"
				sSQL = sSQL & " AND Evento = 'S-2205'"
				' Both bounds are inclusive, so generations on the first and last day of the month
				' are listed.
				sSQL = sSQL & " AND DataGeracao  <= " & oLib.CR_FormatData(CStr(sDataFim), CR77libLogin.HSIS.BDClasse)
				sSQL = sSQL & " AND DataGeracao  >= " & oLib.CR_FormatData(CStr(sDataIni), CR77libLogin.HSIS.BDClasse)
				sSQL = sSQL & " AND tpAmb = " & CStr(gTipoAmbAtualeSocial)
				sSQL = sSQL & " ORDER BY DataGeracao DESC, HoraGeracao DESC"
				
				db = CR77libLogin.HSIS.BDConexao.Execute(sSQL)
				If Not db.EOF Then
					iInd = 0
					Do While Not db.EOF
						lstLista.AddItem(db.Fields("DataGeracao").Value & " - " &  db.Fields("HoraGeracao").Value & " - " & VBLibrary.VB6Methods.Format6(db.Fields("NroFilial").Value, "000#", 0, 0))
						If VBLibrary.VB6VariantMethods.DateDiff6("d", db.Fields("DataGeracao").Value, sDataIni, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) > 0 Then Exit Do
						db.MoveNext()
						iInd = iInd + 1
					Loop 
				End If
			End If
		End If
		
' Reached on success and after errors, so an open recordset is closed and the mouse pointer reset
' in every case.
Sai_Form: 
		If Not db Is Nothing Then
			If db.State = ADODB.ObjectStateEnum.adStateOpen Then db.Close()
		End If
		MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
Exit Sub
		
Err_Form: 
		' Shows the error number and description under this routine's label, then resumes at the
		' cleanup.
		X = oErr.CR_ExibeErros(Err.Number, Err.Description, 16, "CarregaListaAlteraçõesCadastrais", 0)
		
		Resume Sai_Form
	End Sub
End Class
