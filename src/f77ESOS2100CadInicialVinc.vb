' Form code that lists the distinct generation batches (date, time and branch) of worker
' registration records for a chosen competence month. sCarregaListaAdmissao reads the
' six-character competence, validates it and turns it into the first and last day of that month.
' It then queries ESO_CAD_TRABALHADOR for the current company and eSocial environment and fills
' lstLista. mTipoEvento picks the event filter. Any error is reported and then sent to the same
' cleanup as a normal exit.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class f77ESOS2100CadInicialVinc
	Inherits VBLibrary.VB6Form
	
	Private oResumo As CRResMgr80.CRGerenciadorResumos
	
	Private X As Short
	''' <summary>
	''' Set to False at the start of every list reload.
	''' </summary>
	Private iExclGeracao As Boolean
	
	Private vtESTipoCategoria() As TD_ESTipoCategoria
	Private vtESTipoVinculo() As TD_ESTipoVinculo
	''' <summary>
	''' A value of 2 filters the query to S-2200 rows and 4 to S-2190 rows; any other value applies
	''' no event filter.
	''' </summary>
	Private mTipoEvento As Short
	Private iFilialResp As Short
	Private DataChave As Date
	
	Private iAnoFimValidade As Short
	Private iMesFimValidade As Short
	Private idEvExcl As Boolean
	Private vtEsoTrabNome() As String
	
	Private lCtReg As Integer
	Private iCtVet As Short
	Private PosVt As Short
	' variavel de controle de interface grafica
	Private floading As Boolean
	
	Private components As System.ComponentModel.IContainer
	Public opRet As VBLibrary.VB6ControlArray(Of VBLibrary.VB6OptionButton)
	Public cmdTodDes As VBLibrary.VB6ControlArray(Of VBLibrary.VB6CommandButton)
	Public cmdTodSel As VBLibrary.VB6ControlArray(Of VBLibrary.VB6CommandButton)
	Public lstDados As VBLibrary.VB6ControlArray(Of VBLibrary.VB6CheckedListBox)
	Public txCampo As VBLibrary.VB6ControlArray(Of VBLibrary.VB6TextBox)
	Public WithEvents cmdExportacao As VBLibrary.VB6CommandButton
	Public WithEvents txeCompet As VBLibrary.VB6MaskEdBox
	Public WithEvents lstLista As VBLibrary.VB6ListBox
	
	Public WriteOnly Property CR_IdEvento() As String
		Set(ByVal Value As String)
			midEvento = Value
		End Set
	End Property
	
	''' <summary>
	''' Rebuilds lstLista from the database for the competence typed in txeCompet.
	''' </summary>
	Private Sub sCarregaListaAdmissao()
		On Error GoTo L1
		
		Dim rs As ADODB.Recordset
		Dim xSQL As String
		Dim xCont As Short
		Dim xComplSQL As String
		Dim xI As Short
		Dim iMes As Short
		Dim iAno As Short
		Dim vDataInicial As Object
		Dim vDataFinal As Object
		
		' Disabled before each reload; nothing in this method enables it again.
		cmdExportacao.Enabled = False
		iExclGeracao = False
		
		' Only a six-character competence is processed; otherwise the method does nothing and the
		' list keeps its old entries.
		If VBLibrary.VB6Methods.Len6(CRLib80.CRBiblioteca.GetTextBoxValue(txeCompet)) = 6 Then
			
			' With six characters, the first four plus the last two give back the whole value,
			' e.g. 202403 stays 202403.
			xComplSQL = VB.Left(CRLib80.CRBiblioteca.GetTextBoxValue(txeCompet), 4) & VB.Right(CRLib80.CRBiblioteca.GetTextBoxValue(txeCompet), 2)
			
			If CR77Lib.oLib.CR_fValidaCompetencia(xComplSQL) <> 0 Then
				' A nonzero validation result shows message 535, moves focus back to the field and
				' skips the query.
				X = CR77Lib.oErr.CR_Msg(535, vbOKOnly + vbCritical, "Crítica")
				txeCompet.SetFocus()
				
			Else
				
				iAno = CShort(VB.Left(CRLib80.CRBiblioteca.GetTextBoxValue(txeCompet), 4))
				iMes = CShort(VB.Right(CRLib80.CRBiblioteca.GetTextBoxValue(txeCompet), 2))
				
				' For 202403, the start is 01/03/2024; the last-day helper gives 31, so the end is
				' 31/03/2024.
				vDataInicial = VBLibrary.VB6Methods.Format6("01" & "/" & VBLibrary.VB6Methods.Format6(iMes, "0#", 0, 0) & "/" & CStr(iAno), "dd/mm/yyyy", 0, 0)
				xI = CR77Lib.oLib.CR_fUltimoDiaMes(iMes, iAno)
				vDataFinal = VBLibrary.VB6Methods.Format6(CStr(xI) & "/" & VBLibrary.VB6Methods.Format6(iMes, "0#", 0, 0) & "/" & CStr(iAno), "dd/mm/yyyy", 0, 0)
				
				lstLista.Clear()
				' aqui pegou data + hora
				xSQL = "SELECT distinct DataGeracao, HoraGeracao, NroFilial"
				xSQL = xSQL & " FROM ESO_CAD_TRABALHADOR"
				' Single quotes in the company code are doubled so the SQL literal stays intact.
				xSQL = xSQL & " WHERE CodEmpresa = '" & Replace(CR77LibLogin.HSIS.CodEmpresa, "'", "''") & "'" & ""
				If mTipoEvento = 2 Then
					xSQL = xSQL & " AND Evento = 'S-2200'" & ""
				ElseIf mTipoEvento = 4 Then 
					xSQL = xSQL & " AND Evento = 'S-2190'" & ""
				End If
				xSQL = xSQL & " AND cadIni = 'N'"
				' Both bounds are inclusive, so every day of the month is included.
				xSQL = xSQL & " AND DtGeracao  <= " & CR77Lib.oLib.CR_FormatData(vDataFinal, CR77LibLogin.HSIS.BDClasse) & ""
				xSQL = xSQL & " AND DtGeracao  >= " & CR77Lib.oLib.CR_FormatData(vDataInicial, CR77LibLogin.HSIS.BDClasse) & ""
				xSQL = xSQL & " AND tpAmb = " & CR77LibWS_eSocial.gTipoAmbAtualeSocial & ""
				xSQL = xSQL & " ORDER BY DataGeracao DESC, HoraGeracao DESC"
				
				rs = CR77LibLogin.HSIS.BDConexao.Execute(xSQL)
				If Not rs.EOF Then
					
					xCont = 0
					Do While Not rs.EOF
						' Each entry reads "date - time - branch", with the branch padded to four
						' digits (7 becomes 0007).
						lstLista.AddItem(rs.Fields("DataGeracao").Value & " - " & rs.Fields("HoraGeracao").Value & " - " & VBLibrary.VB6Methods.Format6(rs.Fields("NroFilial").Value, "000#", 0, 0), -1)
						rs.MoveNext()
						xCont = xCont + 1
					Loop 
					
				End If
				
			End If
		End If
LR_Fim: 
		' rs is still Nothing when the query never ran, so it is only closed if it exists.
		If Not rs Is Nothing Then
			If rs.State = ADODB.ObjectStateEnum.adStateOpen Then rs.Close()
			rs = Nothing
		End If
		MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
		Exit Sub 
L1: 
		' Reports the error under the routine name; Resume then runs the cleanup block.
		X = CR77Lib.oErr.CR_ExibeErros(Err.Number, Err.Description, vbOKOnly + vbCritical, "CarregaListaAdmissao", 0)
		Resume LR_Fim
		
	End Sub
End Class
