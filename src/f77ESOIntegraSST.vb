' Holds the designer-side part of a form built on the VB6 compatibility base: its text boxes,
' check boxes and data objects created at construction. The constructor runs InitializeComponents,
' which sets the base initializing flag, lets the designer create the controls, groups them into
' the txCampo and Check1 control arrays, then clears the flag. Dispose releases the components
' container before handing off to the base class.
Imports VBLibrary
Imports CR_IntegraSoc_S.ns_Serializador
Imports CR_IntegraSoc_S.ns_Entidades
Imports CR_IntegraSoc_S.ns_Controler


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class f77ESOIntegraSST
    Inherits VBLibrary.VB6Form

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Indexes follow the order of the list built in InitializeComponents, not the numeric
    ''' suffixes, so index 0 is txCampo_010 and index 1 is txCampo_001.
    ''' </summary>
    Public txCampo As VBLibrary.VB6ControlArray(Of VBLibrary.VB6TextBox)
    ''' <summary>
    ''' Index 0 is Check1_005 and index 3 is Check1_001; no Check1_003 is declared.
    ''' </summary>
    Public Check1 As VBLibrary.VB6ControlArray(Of VBLibrary.VB6CheckBox)

    Public WithEvents txCampo_010 As VBLibrary.VB6TextBox
    Public WithEvents Check1_005 As VBLibrary.VB6CheckBox
    Public WithEvents Check1_004 As VBLibrary.VB6CheckBox
    Public WithEvents Check1_002 As VBLibrary.VB6CheckBox
    Public WithEvents Check1_001 As VBLibrary.VB6CheckBox
    Public WithEvents txCampo_001 As VBLibrary.VB6TextBox
    Public WithEvents txCampo_002 As VBLibrary.VB6TextBox
    Public WithEvents txCampo_004 As VBLibrary.VB6TextBox
    Public WithEvents txCampo_005 As VBLibrary.VB6TextBox
    Public WithEvents txCampo_007 As VBLibrary.VB6TextBox
    Public WithEvents txCampo_008 As VBLibrary.VB6TextBox
    Public WithEvents txCampo_009 As VBLibrary.VB6TextBox


    Private lCodPessoa As Integer
    Private lsUsrPrivInd As String = ""

    Private x As Short, midEvento As String = ""

    Private IntegraSOC As New CR_IntegraSoc_S.ns_Desserializador.Desserializador

    ''' <summary>
    ''' These New initializers run in the constructor right after MyBase.New, so each object exists
    ''' before InitializeComponents runs.
    ''' </summary>
    Private oEsoS2210 As New o77EsoAcidTrab
    Private o77AcTrabAgCaus As New o77EsoAcidTrabAgCaus
    Private o77AcTrabPAtg As New o77EsoAcidTrabPAting
    Private oEsoIntegraSST As New o77EsoIntegraSST
    Private oEsoIntegraLOG As New o77EsoIntegraSSTLog
    Private oEsoMonitSau As New o77EsoMonitSauTrab
    Private oEsoMonitSauExames As New o77EsoMonitSauExames
    Private o77AfTemp As New o77EsoAfTemporario23
    Private oEsoCnAmTr As New o77EsoCnAmTr
    Private oEsoCnAmTrAtiv As New o77EsoCnAmTrAtiv
    Private oEsoCnAMTrRisco As New o77EsoCnAmTrRisco
    Private oEsoCnAMTrEpi As New o77EsoCnAmTrEpi
    Private oEsoCnAMTrResp As New o77EsoCnAmTrResp


    Private DataChave As Date
    Private HoraChave As String = ""
    Private oResumo As CRResMgr80.CRGerenciadorResumos

    Private oParFil As New o77ParametroFilialEsocial
    Private oFilial As New o76Filial
    Private oTpPess As New o77TipoPessoa


    Private vImporta_S2210 As Boolean
    Private vImporta_S2220 As Boolean
    Private vImporta_S2230 As Boolean
    Private vImporta_S2240 As Boolean


    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
        InitializeComponents()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        txCampo = New VBLibrary.VB6ControlArray(Of VBLibrary.VB6TextBox)(New VBLibrary.VB6TextBox() {txCampo_010, txCampo_001, txCampo_002, txCampo_004, txCampo_005, txCampo_007, txCampo_008, txCampo_009})
        Check1 = New VBLibrary.VB6ControlArray(Of VBLibrary.VB6CheckBox)(New VBLibrary.VB6CheckBox() {Check1_005, Check1_004, Check1_002, Check1_001})
        MyBase.ObjectIsInitializing = False
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' The Nothing check covers a form whose designer created no container, and Finally
            ' makes the base Dispose run even if disposing the components throws.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
