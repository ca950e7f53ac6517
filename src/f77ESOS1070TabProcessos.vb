' Loads one S1070 process-table event into a form and shows it as a one-line summary. Setting
' CR_IdEvento stores an event identifier, and the next Activate passes it to sCarregaTelaId. That
' method reads the matching row from ESO_S1070_TAB_PROCESSO with a parameterised ADODB command. It
' then lists the row's generation date, generation time and four-digit branch number as the only
' selected entry in lstLista. Form_KeyDown adds an F4 shortcut on the header grid, either starting
' a search or exporting the grid.
Imports VB = Microsoft.VisualBasic
Imports ADODB
Imports VBLibrary
Imports CRToolBar80
Imports CRResMgr80
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend Class f77ESOS1070TabProcessos
   Inherits VBLibrary.VB6Form
	
    Private oResumo As CRResMgr80.CRGerenciadorResumos

	Dim vtESTipoDecisao() As TD_ESTipoDecisao

    Dim X As Short
	
    Dim bHistAnterior As Boolean
	
	Dim iExclGeracao As Boolean

    Dim HdtIniValidade
    Dim HdtFimValidade

    Dim HindAuditoria As Short
    Dim iFilialResp As Short

    Dim HindMatProc As Short

    Dim HdtDecisao
    Dim HindDeposito As Short
    Dim HdtDecisao1
    Dim HindDeposito1 As Short
    Dim HdtDecisao2
    Dim HindDeposito2 As Short
    Dim HdtDecisao3
    Dim HindDeposito3 As Short
    Dim HdtDecisao4
    Dim HindDeposito4 As Short
    Dim HdtDecisao5
    Dim HindDeposito5 As Short
    Dim HdtDecisao6
    Dim HindDeposito6 As Short
    Dim HdtDecisao7
    Dim HindDeposito7 As Short
    Dim HdtDecisao8
    Dim HindDeposito8 As Short
    Dim HdtDecisao9
    Dim HindDeposito9 As Short
    Dim HdtDecisao10
    Dim HindDeposito10 As Short
    Dim HdtDecisao11
    Dim HindDeposito11 As Short
    Dim HdtDecisao12
    Dim HindDeposito12 As Short
    Dim HdtDecisao13
    Dim HindDeposito13 As Short
    Dim HdtDecisao14
    Dim HindDeposito14 As Short
    Dim HdtDecisao15
    Dim HindDeposito15 As Short
    Dim HdtDecisao16
    Dim HindDeposito16 As Short
    Dim HdtDecisao17
    Dim HindDeposito17 As Short
    Dim HdtDecisao18
    Dim HindDeposito18 As Short
    Dim HdtDecisao19
    Dim HindDeposito19 As Short
    Dim HdtDecisao20
    Dim HindDeposito20 As Short

#Region "Código gerado pelo Windows Form Designer"
    Private components As System.ComponentModel.IContainer
	Public Label1 As VB6ControlArray(Of VB6Label)
	Public txeCampo As VB6ControlArray(Of VB6MaskEdBox)
	Public optAlteracao As VB6ControlArray(Of VB6OptionButton)
	Public txCampo As VB6ControlArray(Of VB6TextBox)
#End Region

    ''' <summary>
    ''' Setting the identifier runs no query; the load waits until the form is next activated.
    ''' </summary>
    Public WriteOnly Property CR_IdEvento() As String
        Set(Value As String)
            midEvento = Value
        End Set
    End Property

    Private Sub Form_Activate() Handles Me.Activate
        ' Activate fires each time the form regains focus. The identifier is cleared after the
        ' query, so the record is loaded only once. An empty identifier skips the query.
        If midEvento <> "" Then
            sCarregaTelaId()
            midEvento = ""
        End If
    End Sub

    Private Sub Form_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short) Handles Me.KeyDown
        With GridHeader
            ' Key code 115 is F4. With empty header text it moves to column 0, row 1 and presses
            ' the toolbar search button; otherwise it passes the grid and "S1070" to
            ' CR77Lib.GridToXcell.
            If KeyCode = 115 Then
                If Trim(.Text) = "" Then
                    .Col = 0
                    .Row = 1
                    CRTBAR1.CR_ClicaBotao(CRToolBar80.crEnumTBBotoes.ctlbPesquisar)
                Else
                    CR77Lib.GridToXcell(GridHeader, "S1070")
                End If

            End If
        End With
    End Sub

    Private Sub sCarregaTelaId()

        Dim SQL As String
        Dim rs As ADODB.Recordset

        SQL = ""
        SQL = SQL & " SELECT *"
        SQL = SQL & " FROM ESO_S1070_TAB_PROCESSO"
        SQL = SQL & " WHERE IdEvento = ?"

        Dim cmd As New ADODB.Command
        cmd.ActiveConnection = HSIS.BDConexao
        cmd.CommandText = SQL
        ' The parameter size is the identifier length but never less than 1, so a 12-character
        ' identifier gives size 12.
        cmd.Parameters.Append(cmd.CreateParameter("IdEvento", DataTypeEnum.adVarChar, ParameterDirectionEnum.adParamInput, Math.Max(1, Len(midEvento)), midEvento))
        rs = cmd.Execute()

        ' When no row matches, lstLista keeps its old contents; it is cleared only when a row is
        ' found, and only the first row is used.
        If Not rs.EOF Then
            lstLista.Clear()
            With oEsoS1070
                ' The "000#" format pads the branch to four digits, so branch 7 appears as "0007".
                lstLista.AddItem(rs("DataGeracao").Value & " - " & rs("HoraGeracao").Value & " - " & VB6Methods.Format6(rs("NroFilial").Value, "000#", 0, 0), -1)
                lstLista.Selected(0) = True
            End With
        End If
        ' The recordset is closed whether or not a row was found.
        rs.Close()


    End Sub

End Class
