' Declares the controls of this form part (tabs, frames, lists, a grid, date masks, option
' buttons) and wires one event: clicking cboEvento calls CarregaGrid. With Option Strict Off,
' implicit narrowing conversions and late-bound calls compile here, so type mismatches surface
' only at run time.
Option Strict Off
Option Explicit On

Partial Friend Class f77ESOIntegraSST
	Inherits VBLibrary.VB6Form
#Region "Código gerado pelo Windows Form Designer"

	''' <summary>
	''' Each control field is declared WithEvents, which lets methods of the class attach to its
	''' events through a Handles clause.
	''' </summary>
	Public WithEvents SSTab1 As VBLibrary.VB6SSTab
	Public WithEvents SSTab1_TabPage0 As System.Windows.Forms.TabPage
	Public WithEvents Frame2 As VBLibrary.VB6Frame
	Public WithEvents Frame8 As VBLibrary.VB6Frame
	Public WithEvents Frame5 As VBLibrary.VB6Frame
	Public WithEvents Label8 As VBLibrary.VB6Label
	Public WithEvents Frame1 As VBLibrary.VB6Frame
	Public WithEvents Frame3 As VBLibrary.VB6Frame
	Public WithEvents Frame4 As VBLibrary.VB6Frame
	Public WithEvents optManual As VBLibrary.VB6OptionButton
	Public WithEvents optAuto As VBLibrary.VB6OptionButton
	Public WithEvents Frame6 As VBLibrary.VB6Frame
	Public WithEvents lstProcessamento As VBLibrary.VB6ListBox
	Public WithEvents Frame7 As VBLibrary.VB6Frame
	Public WithEvents cmdImportar As VBLibrary.VB6CommandButton
	Public WithEvents SSTab1_TabPage1 As System.Windows.Forms.TabPage
	Public WithEvents Frame9 As VBLibrary.VB6Frame
	Public WithEvents Frame11 As VBLibrary.VB6Frame
	Public WithEvents Frame12 As VBLibrary.VB6Frame
	''' <summary>
	''' The Handles clause on cboEvento_Click needs this WithEvents declaration; without it that
	''' handler would not compile.
	''' </summary>
	Public WithEvents cboEvento As VBLibrary.VB6ComboBox
	Public WithEvents Frame23 As VBLibrary.VB6Frame
	Public WithEvents txeDataInicialHist As VBLibrary.VB6MaskEdBox
	Public WithEvents txeDataFinalHist As VBLibrary.VB6MaskEdBox
	Public WithEvents Label15 As VBLibrary.VB6Label
	Public WithEvents Label14 As VBLibrary.VB6Label
	Public WithEvents Label11 As VBLibrary.VB6Label
	Public WithEvents CRMATR1 As CRSelMat80.CRMATR
	Public WithEvents Frame10 As VBLibrary.VB6Frame
	Public WithEvents lstProcessado As VBLibrary.VB6ListBox
	Public WithEvents grdIntegra As VBLibrary.VB6MSFlexGrid
	Public WithEvents CRTBAR1 As CRToolBar80.CRTBAR
	Public WithEvents Picture1 As VBLibrary.VB6PictureBox
	Public WithEvents Timer1 As VBLibrary.VB6Timer
	Public WithEvents lblDescrTitulo As VBLibrary.VB6Label
	Public WithEvents lblTitulo As VBLibrary.VB6Label
#End Region 

	''' <summary>
	''' Omits the sender and event-argument parameters, which relaxed delegate conversion permits
	''' when they are unused.
	''' </summary>
	Private Sub cboEvento_Click() Handles cboEvento.Click
		
		CarregaGrid()
		
	End Sub
End Class
