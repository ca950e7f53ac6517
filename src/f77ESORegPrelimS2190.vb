' A form whose constructor runs the designer setup and then gathers two option buttons into one
' indexed control array. It also holds fields for the form's report, branch, worker and parameter
' objects, plus plain string, date, number and flag state.
Option Strict Off
Option Explicit On
Imports ADODB
Imports VB = Microsoft.VisualBasic
Imports VBLibrary
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class f77ESORegPrelimS2190
	Inherits VB6Form

#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponents()
    End Sub
    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' The Finally block makes sure the base class's Dispose still runs even if disposing the
        ' components throws.
        Try
            If Disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(Disposing)
        End Try
    End Sub
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' This array is filled in InitializeComponents right after InitializeComponent, with
    ''' opESNatAtividade_000 at index 0 and opESNatAtividade_001 at index 1.
    ''' </summary>
    Public opESNatAtividade As VBLibrary.VB6ControlArray(Of VBLibrary.VB6OptionButton)
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        Me.ObjectIsInitializing = True
        Call InitializeComponent()
        Me.opESNatAtividade = New VBLibrary.VB6ControlArray(Of VBLibrary.VB6OptionButton)(New VBLibrary.VB6OptionButton() {opESNatAtividade_000, opESNatAtividade_001})
        Me.ObjectIsInitializing = False
    End Sub
#End Region

	Dim oRegPrelim As New o77EsoRegPreliminar
	Dim Report1 As New CRRelMgr80.CRGerenciadorRelatorios
	''' <summary>
	''' This field is declared without New, so it stays Nothing until something assigns it.
	''' </summary>
	Dim oResumo As CRResMgr80.CRGerenciadorResumos
	Dim oFilial As New o76Filial
	Dim oEsoS2100 As New o77ESOCadTrabalhador
	Dim oEsoS2100Dep As New o77ESOCadTrabDEP
	Dim oParGlo As New o77ParametroGlobalESocial
    Dim oParFil As New o77ParametroFilialEsocial

    Private lfModoEdicao As Short


    Dim lfLoading As Boolean


Dim lsUsrPrivInd As String = ""
Dim CPFFormat As String = ""
Dim CPFMask As String = ""
Dim SQL As String = ""
''' <summary>
''' Both variables are typed Object, so with Option Strict Off any calls on them are late-bound.
''' </summary>
Dim DtInicio, DtFinal As Object
Dim sTipoEmpresa As String = ""
Dim sNrInEmpresa As String = ""
Dim iFilialResp As Short
Dim DataChave As Date
Dim HoraChave As String = ""
Dim iIdentifAmbiente As String = ""
Dim sNatJuridica As String = ""
End Class
