' Part of a form class for S1070 process records. It writes the column captions of the header grid
' and applies a collective change to every S1070 row of one generation batch. The collective
' change reads the batch's rows for the current company. If the batch's operation differs from the
' one on screen, it rewrites each row through the shared oEsoS1070 object with the screen's
' operation and validity dates, then writes one audit entry. After that it reloads the list and
' clears the input fields. The constructor also builds the control arrays that the rest of the
' class uses to reach its text and mask boxes by index.
Partial Friend Class f77ESOS1070TabProcessos
    Inherits VBLibrary.VB6Form

    Private midEvento As String = ""
    ''' <summary>
    ''' One instance serves every row in the collective loop, so any property that is not reassigned
    ''' keeps the value loaded by MontaSetID for the current row.
    ''' </summary>
    Private oEsoS1070 As o77ESOS1070Processo = New o77ESOS1070Processo()
    Private oParFil As o77ParametroFilialEsocial = New o77ParametroFilialEsocial()
    Private oFilial As o76Filial = New o76Filial()
    Private oProcESoc As o77EsoProcessoESocial = New o77EsoProcessoESocial()
    Private lsUsrPrivInd As String = ""
    Private sTipoEmpresa As String = ""

    Private HtpProcesso As String = ""
    Private HnrProcesso As String = ""
    Private HufVara As String = ""
    Private HcodMunicipio As String = ""
    Private HidVara As String = ""
    Private sNrInEmpresa As String = ""
    Private Hobservacao As String = ""

    ''' <summary>
    ''' Code and indicator pairs, one unsuffixed pair followed by pairs numbered 1 to 20.
    ''' </summary>
    Private HcodSusp As String = ""
    Private hindSusp As String = ""
    Private HcodSusp1 As String = ""
    Private hindSusp1 As String = ""
    Private HcodSusp2 As String = ""
    Private hindSusp2 As String = ""
    Private HcodSusp3 As String = ""
    Private hindSusp3 As String = ""
    Private HcodSusp4 As String = ""
    Private hindSusp4 As String = ""
    Private HcodSusp5 As String = ""
    Private hindSusp5 As String = ""
    Private HcodSusp6 As String = ""
    Private hindSusp6 As String = ""
    Private HcodSusp7 As String = ""
    Private hindSusp7 As String = ""
    Private HcodSusp8 As String = ""
    Private hindSusp8 As String = ""
    Private HcodSusp9 As String = ""
    Private hindSusp9 As String = ""
    Private HcodSusp10 As String = ""
    Private hindSusp10 As String = ""
    Private HcodSusp11 As String = ""
    Private hindSusp11 As String = ""
    Private HcodSusp12 As String = ""
    Private hindSusp12 As String = ""
    Private HcodSusp13 As String = ""
    Private hindSusp13 As String = ""
    Private HcodSusp14 As String = ""
    Private hindSusp14 As String = ""
    Private HcodSusp15 As String = ""
    Private hindSusp15 As String = ""
    Private HcodSusp16 As String = ""
    Private hindSusp16 As String = ""
    Private HcodSusp17 As String = ""
    Private hindSusp17 As String = ""
    Private HcodSusp18 As String = ""
    Private hindSusp18 As String = ""
    Private HcodSusp19 As String = ""
    Private hindSusp19 As String = ""
    Private HcodSusp20 As String = ""
    Private hindSusp20 As String = ""

    'Required by the Windows Form Designer

    Public Sub sMontaGrid()
        GridHeader.Clear()
        ' The row count comes from the control height divided by 230, and CInt rounds to the
        ' nearest even number on ties. For example, a height of 4600 gives 20 rows and a height of
        ' 2415 gives 10.
        GridHeader.Rows = CInt(CType(GridHeader, VBLibrary.VB6Control).Height / 230)
        ' Row 0 holds the captions, and each one is written by moving Col and then setting Text.
        ' Columns 9, 13, 34 and 35 get empty captions.
        GridHeader.Row = 0
        GridHeader.Col = 0 : GridHeader.Text = "Data"
        GridHeader.Col = 1 : GridHeader.Text = "Hora"
        GridHeader.Col = 2 : GridHeader.Text = "Cód.Emp."
        GridHeader.Col = 3 : GridHeader.Text = "Nro.Filial"
        GridHeader.Col = 4 : GridHeader.Text = "Nome Filial"
        GridHeader.Col = 5 : GridHeader.Text = "Operação"
        GridHeader.Col = 6 : GridHeader.Text = "Selec."
        GridHeader.Col = 7 : GridHeader.Text = "Exportado"
        GridHeader.Col = 8 : GridHeader.Text = "Evento"
        GridHeader.Col = 9 : GridHeader.Text = ""
        GridHeader.Col = 10 : GridHeader.Text = "Id.Evento"
        GridHeader.Col = 11 : GridHeader.Text = "Id.Ambiente"
        GridHeader.Col = 12 : GridHeader.Text = "Proc.Emissão"
        GridHeader.Col = 13 : GridHeader.Text = ""
        GridHeader.Col = 14 : GridHeader.Text = "Versão Proc.Emissão"
        GridHeader.Col = 15 : GridHeader.Text = "Tp.Inscr."
        GridHeader.Col = 16 : GridHeader.Text = "Nr.Inscrição"
        GridHeader.Col = 17 : GridHeader.Text = "Início Validade"
        GridHeader.Col = 18 : GridHeader.Text = "Fim Validade"
        GridHeader.Col = 19 : GridHeader.Text = "Tipo Processo"
        GridHeader.Col = 20 : GridHeader.Text = "Nro. Processo"
        GridHeader.Col = 21 : GridHeader.Text = "Ind. Suspensão"
        GridHeader.Col = 22 : GridHeader.Text = "Data Decisão"
        GridHeader.Col = 23 : GridHeader.Text = "Ind. Depósito"
        GridHeader.Col = 24 : GridHeader.Text = "UF Vara"
        GridHeader.Col = 25 : GridHeader.Text = "Cód. Município"
        GridHeader.Col = 26 : GridHeader.Text = "Vara"
        GridHeader.Col = 27 : GridHeader.Text = "Autoria"
        GridHeader.Col = 28 : GridHeader.Text = "Cód.Suspensão"
        GridHeader.Col = 29 : GridHeader.Text = "Ind.Matéria do Processo"
        GridHeader.Col = 30 : GridHeader.Text = "Observação"
        GridHeader.Col = 31 : GridHeader.Text = "Nro. Recibo"
        GridHeader.Col = 32 : GridHeader.Text = "Alt.In.Validade"
        GridHeader.Col = 33 : GridHeader.Text = "Alt.Fim Validade"
        GridHeader.Col = 34 : GridHeader.Text = ""
        GridHeader.Col = 35 : GridHeader.Text = ""
    End Sub

    Private Sub Form_Unload(ByRef Cancel As Short) Handles MyBase.Unload
        midEvento = ""
    End Sub

    ''' <summary>
    ''' Declares no return type and assigns no result, so callers get nothing useful back. Its
    ''' effects are the saved rows, the audit entry and the refreshed screen.
    ''' </summary>
    Private Function fSalvaColetivoEventosTabela(ByVal DataGeracao As String, ByVal HoraGeracao As String)
        Dim sSQL As String = ""
        Dim RESSQL As ADODB.Recordset
        ' Today is formatted as text and then converted back to a Date. The time stays an hh:mm:ss
        ' string, and both stamp every rewritten row identically.
        Dim DT_AuxGrid As Date = CStr(VBLibrary.VB6Methods.Format6(Today, "dd/mm/yyyy", 0, 0))
        Dim HR_AuxGrid As String = VBLibrary.VB6Methods.Format6(TimeOfDay, "hh:mm:ss", 0, 0)
        Dim sEventos As String = ""

        sSQL = sSQL & " SELECT * FROM ESO_S1070_TAB_PROCESSO"
        ' CR_Traduz resolves these markers. The CodEmpresa filter limits the batch to the
        ' logged-in company.
        sSQL = sSQL & " WHERE DataGeracao = @" & DataGeracao
        sSQL = sSQL & " AND HoraGeracao = $[" & HoraGeracao & "]"
        sSQL = sSQL & " AND CodEmpresa = $[" & CR77LibLogin.HSIS.CodEmpresa & "]"
        If CR77Lib.oSQL.CR_Traduz(sSQL, False) Then
            RESSQL = CR77LibLogin.HSIS.BDConexao.Execute(CR77Lib.oSQL.CR_SQLGerado)
        Else
            ' If translation fails, error 1019 is shown with the generated SQL, and the function
            ' exits before RESSQL is used.
            Dim oERR As Short = CR77Lib.oErr.CR_ExibeErros(1019, CR77Lib.oSQL.CR_MsgErro & vbNewLine & CR77Lib.oSQL.CR_SQLGerado, 16, "Método: MontaSet", 0)
            Exit Function
        End If

        If Not RESSQL.EOF Then
            With Me.oEsoS1070
                ' Only the first row's Operacao is compared. If it already equals txCampo(5), no
                ' row is rewritten, but the list is still reloaded and the fields cleared.
                If RESSQL.Fields("Operacao").Value <> Me.txCampo(5).Text Then
                    Do While Not RESSQL.EOF
                        ' MontaSetID loads the stored record by idEvento, and the following
                        ' assignments then override only the batch-level values.
                        .idEvento = RESSQL.Fields("idEvento").Value
                        .MontaSetID()

                        .DataGeracao = DT_AuxGrid
                        .HoraGeracao = HR_AuxGrid
                        .nroRecibo = ""
                        .Exportado = ""
                        .Operacao = Me.txCampo(5).Text
                        .dtIniValidade = Me.txeCampo(0).FormattedText
                        .dtFimValidade = Me.txeCampo(1).FormattedText
                        .dtIniNovaValidadeAlt = Me.txeCampo(2).FormattedText
                        .dtFimNovaValidadeAlt = Me.txeCampo(3).FormattedText
                        ' The new id is built from the inscription type and number just loaded for
                        ' this row plus its Evento column. It is assigned before Salva(1) persists
                        ' the row.
                        .idEvento = CR77Lib.oModObj.CR_f77GetIdEvento(.tpInscricao, .nrInscricao, VBLibrary.VB6SpecialMethods.ByVal6(Of Object)(RESSQL.Fields("Evento").Value))
                        .Salva(1)

                        RESSQL.MoveNext()
                    Loop

                    ' The text is built after the loop from the last row's values. Operation and
                    ' dates are the same on every row, so it describes the whole batch.
                    sEventos = ""
                    sEventos = sEventos & "S1070 "
                    sEventos = sEventos & "Alteração Coletiva "
                    sEventos = sEventos & (.DataGeracao & " - " & .HoraGeracao & " Operação: " & .Operacao)

                    ' Only non-empty dates are appended, so the audit line lists just the validity
                    ' fields that were filled in.
                    If .dtIniValidade <> "" Then sEventos = sEventos & (" dtIniValidade: " & .dtIniValidade)
                    If .dtFimValidade <> "" Then sEventos = sEventos & (" dtFimValidade: " & .dtFimValidade)
                    If .dtIniNovaValidadeAlt <> "" Then sEventos = sEventos & (" dtIniNovaValidadeAlt: " & .dtIniNovaValidadeAlt)
                    If .dtFimNovaValidadeAlt <> "" Then sEventos = sEventos & (" dtFimNovaValidadeAlt: " & .dtFimNovaValidadeAlt)

                    CR77Lib.oAudit.CR_Registra(sEventos)
                End If
            End With

            ' Reload and clear happen only when the query returned rows. An empty batch leaves the
            ' screen untouched.
            Call sCarregaLista()
            Call sLimpaCampos()
        End If
        RESSQL.Close()
    End Function

    Private Sub Me_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        CType(Me, System.Windows.Forms.Form).AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        ' The control arrays map indexes to controls out of suffix order. For example, txeCampo(0)
        ' is txeCampo_002 and txCampo(5) is txcampo_010, so indexes in the code do not match
        ' designer names.
        MyBase.New()
        InitializeComponents()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        Label1 = New VBLibrary.VB6ControlArray(Of VBLibrary.VB6Label)(New VBLibrary.VB6Label() {Label1_000, Label1_008, Label1_007})
        optAlteracao = New VBLibrary.VB6ControlArray(Of VBLibrary.VB6OptionButton)(New VBLibrary.VB6OptionButton() {optAlteracao_000, optAlteracao_001})
        txeCampo = New VBLibrary.VB6ControlArray(Of VBLibrary.VB6MaskEdBox)(New VBLibrary.VB6MaskEdBox() {txeCampo_002, txeCampo_003, txeCampo_000, txeCampo_001})
        txCampo = New VBLibrary.VB6ControlArray(Of VBLibrary.VB6TextBox)(New VBLibrary.VB6TextBox() {txcampo_016, txcampo_007, txcampo_006, txcampo_005, txcampo_004, txcampo_010, txcampo_011, txcampo_009, txcampo_008, txcampo_003, txcampo_002, txcampo_001, txcampo_000, txcampo_015, txcampo_014, txcampo_013, txcampo_012})
        MyBase.ObjectIsInitializing = False
    End Sub

    'Component overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        Try
            ' The component list is disposed only on explicit disposal. The Finally block
            ' guarantees the base form is disposed even if that throws.
            If Disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(Disposing)
        End Try
    End Sub

End Class
