' Windows form logic for building the screen's control arrays, reloading the worker lists when the
' competence field changes, finding a person's leave of absence on a given date, and listing the
' generation batches tied to an event. The competence handler picks which list loader to run from
' mTipoEvento and does nothing while floading is set. pSePessTemAfast returns its results through
' ByRef parameters and cleans up its recordset through the FimTrata label on both the normal and
' the error path. sCarregaTelaId looks up the row for midEvento, so that field must be set before
' it runs.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports VB6 = VBLibrary.VB6Methods
Imports VBLibrary
Imports VBLibrary.Extensions

Partial Friend Class f77ESOS2100CadInicialVinc
    Inherits VBLibrary.VB6Form
    ''' <summary>
    ''' Event id used by sCarregaTelaId to find the ESO_CAD_TRABALHADOR row; single quotes are
    ''' doubled before it is placed in the SQL text.
    ''' </summary>
    Dim midEvento As String = ""
    Dim oFilial As New o76Filial
    Dim oEsoS2100 As New o77ESOCadTrabalhador
    Dim oEsoS2100Dep As New o77ESOCadTrabDEP
    Dim oParGlo As New o77ParametroGlobalESocial
    Dim oParFil As New o77ParametroFilialEsocial
    Dim oGRPS As New oGRPS
    Dim oHorar As New o76Horarios
    Dim oHorarDia As New o76HorarioDia
    Dim oDep As New o76Dependente
    Dim oSauASO As New oSauASO
    Dim oInstEns As New o77EsoInstEnsino
    Dim oAgInt As New o77EsoAgIntegracao
    Dim oExclEventos As New o77EsoExclEventos

    Dim lsUsrPrivInd As String = ""
    Dim sTipoEmpresa As String = ""
    Dim sNrInEmpresa As String = ""
    Dim HoraChave As String = ""
    Dim sDescrAtiv As String = ""
    Dim sDescrFuncao As String = ""
    Dim sParam As String = ""
    Dim iIdentifAmbiente As String = ""
    Dim sNatJuridica As String = ""
    Dim descrJornada As String = ""
    Dim sListaTreinam As String = ""

    'Required by the Windows Form Designer

    Public WithEvents opRet_000 As VBLibrary.VB6OptionButton
    Public WithEvents opRet_001 As VBLibrary.VB6OptionButton
    Public WithEvents cmdTodDes_000 As VBLibrary.VB6CommandButton
    Public WithEvents cmdTodSel_000 As VBLibrary.VB6CommandButton
    Public WithEvents lstDados_000 As VBLibrary.VB6CheckedListBox
    Public WithEvents lstDados_001 As VBLibrary.VB6CheckedListBox
    Public WithEvents cmdTodSel_001 As VBLibrary.VB6CommandButton
    Public WithEvents cmdTodDes_001 As VBLibrary.VB6CommandButton
    Public WithEvents cmdTodDes_002 As VBLibrary.VB6CommandButton
    Public WithEvents cmdTodSel_002 As VBLibrary.VB6CommandButton
    Public WithEvents lstDados_002 As VBLibrary.VB6CheckedListBox
    Public WithEvents lstDados_003 As VBLibrary.VB6CheckedListBox
    Public WithEvents cmdTodSel_003 As VBLibrary.VB6CommandButton
    Public WithEvents cmdTodDes_003 As VBLibrary.VB6CommandButton
    Public WithEvents txcampo_004 As VBLibrary.VB6TextBox
    Public WithEvents txcampo_000 As VBLibrary.VB6TextBox
    Public WithEvents txcampo_001 As VBLibrary.VB6TextBox
    Public WithEvents txcampo_003 As VBLibrary.VB6TextBox
    Public WithEvents txcampo_002 As VBLibrary.VB6TextBox

    ''' <summary>
    ''' InitializeComponents builds the control arrays in the order listed, so txCampo(0) is
    ''' txcampo_004, while txCampo(3) is txcampo_003 and txCampo(4) is txcampo_002.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponents()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        opRet = New VBLibrary.VB6ControlArray(Of VBLibrary.VB6OptionButton)(New VBLibrary.VB6OptionButton() {opRet_000, opRet_001})
        cmdTodDes = New VBLibrary.VB6ControlArray(Of VBLibrary.VB6CommandButton)(New VBLibrary.VB6CommandButton() {cmdTodDes_000, cmdTodDes_001, cmdTodDes_002, cmdTodDes_003})
        cmdTodSel = New VBLibrary.VB6ControlArray(Of VBLibrary.VB6CommandButton)(New VBLibrary.VB6CommandButton() {cmdTodSel_000, cmdTodSel_001, cmdTodSel_002, cmdTodSel_003})
        lstDados = New VBLibrary.VB6ControlArray(Of VBLibrary.VB6CheckedListBox)(New VBLibrary.VB6CheckedListBox() {lstDados_000, lstDados_001, lstDados_002, lstDados_003})
        txCampo = New VBLibrary.VB6ControlArray(Of VBLibrary.VB6TextBox)(New VBLibrary.VB6TextBox() {txcampo_004, txcampo_000, txcampo_001, txcampo_003, txcampo_002})
        MyBase.ObjectIsInitializing = False
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Runs in Finally so the base form is disposed even if disposing the components
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    ''' <summary>
    ''' Event types 2 and 4 both reload the admission list, 3 and 8 use their own loaders, and any
    ''' other type leaves the lists as they are.
    ''' </summary>
    Private Sub txeCompet_Change() Handles txeCompet.Change
        If Not floading Then
            If mTipoEvento = 2 Then
                sCarregaListaAdmissao()
            ElseIf mTipoEvento = 3 Then
                sCarregaListaTrabSemVinc()
            ElseIf mTipoEvento = 4 Then
                Call sCarregaListaAdmissao()
            ElseIf mTipoEvento = 8 Then
                Call sCarregaListaSemVinc()
            End If
        End If
    End Sub

    ''' <summary>
    ''' pCodAfastRetorno is used both ways: on entry a non-empty value limits the search to that
    ''' absence type, and on exit it holds the eSocial code found. Both outputs are cleared first,
    ''' so when nothing matches, each comes back as an empty string.
    ''' </summary>
    Private Sub pSePessTemAfast(ByVal pCodPessoa As Integer, ByVal pDataI As Object, ByRef pDataAfastRetorno As Object, ByRef pCodAfastRetorno As String)
        Dim sSql As String
        Dim ss77Af As ADODB.Recordset
        Dim sSit As String

        On Error GoTo TrataErro
        sSit = pCodAfastRetorno
        pCodAfastRetorno = ""
        pDataAfastRetorno = ""
        sSql = " Select tafESCodESocial, hafDataInicioAfast "
        sSql = sSql & " From HIST_AFASTAMENTO, TIPO_AFASTAMENTO "
        sSql = sSql & " WHERE HIST_AFASTAMENTO.hafTipoAfastamento = TIPO_AFASTAMENTO.tafTipoAfastamento "
        ' Only absence types marked to integrate with eSocial count; the absence must have started
        ' on or before pDataI.
        sSql = sSql & " And TIPO_AFASTAMENTO.tafESIntegraeSocial = 1"
        sSql = sSql & " And hafCodPessoa = " & pCodPessoa
        sSql = sSql & " And hafDataInicioAfast <=" & CR77Lib.oLib.CR_FormatData(pDataI, HSIS.BDClasse())
        'Se for para tipo de situação especifica verifca se 
        If sSit <> "" Then
            sSql = sSql & " And TIPO_AFASTAMENTO.tafTipoAfastamento = '" & Replace(sSit, "'", "''") & "'"
        End If
        ' A return date equal to pDataI still counts as absent, as does an absence with no return
        ' date.
        sSql = sSql & " AND (hafDataRetorno >=" & CR77Lib.oLib.CR_FormatData(pDataI, HSIS.BDClasse())
        sSql = sSql & " OR hafDataRetorno is Null)"
        ' Newest start first, so when absences overlap only the most recent one is reported.
        sSql = sSql & " ORDER BY hafDataInicioAfast DESC"
        ss77Af = HSIS.BDConexao().Execute(sSql)
        If Not ss77Af.EOF Then
            ' A start value that is not a date is returned as an empty string rather than the raw
            ' field.
            pDataAfastRetorno = If(VB6.IsDate6(ss77Af.Fields("hafDataInicioAfast").Value), ss77Af.Fields("hafDataInicioAfast").Value, "")
            pCodAfastRetorno = If(IsDBNull(ss77Af.Fields("tafESCodESocial").Value), "", ss77Af.Fields("tafESCodESocial").Value)
        Else
            ' Fallback when no absence row matches: situation code '2' or '02' active on pDataI is
            ' reported as code "15" with its start date. Here the end date must be strictly after
            ' pDataI, so a situation ending on pDataI does not count.
            sSql = "SELECT * FROM SITUACAO_PESSOA"
            sSql = sSql & " WHERE"
            sSql = sSql & " sitCodPessoa = " & pCodPessoa
            sSql = sSql & " AND (sitCodSituacao = '2' OR sitCodSituacao = '02')"
            sSql = sSql & " AND sitDataInicio <=" & CR77Lib.oLib.CR_FormatData(pDataI, HSIS.BDClasse())
            sSql = sSql & " AND (sitDataFim >" & CR77Lib.oLib.CR_FormatData(pDataI, HSIS.BDClasse())
            sSql = sSql & " OR sitDataFim is Null)"
            ss77Af = HSIS.BDConexao().Execute(sSql)
            If Not ss77Af.EOF Then
                pDataAfastRetorno = ss77Af.Fields("sitDatainicio").Value
                pCodAfastRetorno = "15"
            End If
        End If

' Reached after success and, through Resume, after an error; the Nothing check covers a failed
' Execute that never assigned the recordset.
FimTrata:
        If Not ss77Af Is Nothing Then
            ss77Af.Close()
        End If
        ss77Af = Nothing
        sSql = ""
        Exit Sub
TrataErro:
        Call CR77Lib.oErr.CR_TrataErros(Err.Number, ErrorToString(), 0, "Verifica Afastamento")
        Resume FimTrata
    End Sub

    ''' <summary>
    ''' Fills lstLista with every distinct branch generated in the same batch (same generation date
    ''' and time) as the event in midEvento. If the event is not found, the list is left untouched.
    ''' </summary>
    Private Sub sCarregaTelaId()
        Dim sSql As String
        Dim ssEvento As ADODB.Recordset
        Dim ssTrab As ADODB.Recordset
        Dim liLinha As Integer

        'carrega com dados do evento
        sSql = ""
        sSql = sSql & " SELECT *"
        sSql = sSql & " FROM ESO_CAD_TRABALHADOR"
        sSql = sSql & " WHERE IdEvento = '" & Replace(midEvento, "'", "''") & "'"
        ssEvento = HSIS.BDConexao().Execute(sSql)
        If Not ssEvento.EOF Then
            sSql = ""
            sSql = sSql & " SELECT distinct DataGeracao, HoraGeracao, NroFilial "
            sSql = sSql & " FROM ESO_CAD_TRABALHADOR"
            sSql = sSql & " WHERE DataGeracao = " & CR77Lib.oLib.CR_FormatData(ssEvento.Fields("DataGeracao").Value, HSIS.BDClasse())
            sSql = sSql & " AND HoraGeracao = '" & ssEvento.Fields("HoraGeracao").Value & "'"
            ssTrab = HSIS.BDConexao().Execute(sSql)
            If Not ssTrab.EOF Then
                lstLista.Clear()
                With oEsoS2100
                    Do While Not ssTrab.EOF
                        ' The "000#" format pads the branch to four digits, for example 5 becomes
                        ' "0005" and 123 becomes "0123".
                        lstLista.AddItem(ssTrab.Fields("DataGeracao").Value & " - " & ssTrab.Fields("HoraGeracao").Value & " - " & VB6.Format6(ssTrab.Fields("NroFilial").Value, "000#", 0, 0), -1)
                        ' If several rows match the event's branch, the last one wins. If none
                        ' match, liLinha stays 0 and the first item is selected.
                        If ssTrab.Fields("NroFilial").Value = ssEvento.Fields("NroFilial").Value Then liLinha = lstLista.ListCount - 1
                        ssTrab.MoveNext()
                    Loop
                    ' The event's own branch is preselected.
                    lstLista.Selected(liLinha) = True
                End With
            End If
        End If
    End Sub

    Private Sub Me_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Applied once the form is displayed, so it grows or shrinks to fit its contents.
        Me.AutoSize = True
        Me.AutoSizeMode = Windows.Forms.AutoSizeMode.GrowAndShrink
    End Sub

End Class
