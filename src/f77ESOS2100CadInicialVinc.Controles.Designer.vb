Imports VBLibrary

Partial Class f77ESOS2100CadInicialVinc
	Inherits VBLibrary.VB6Form
#Region "Windows Form Designer generated code "
	Public WithEvents Label3 As VB6Label
	Public WithEvents CmdBusca As VB6CommandButton
	Public WithEvents Picture1 As VB6PictureBox
	Public WithEvents SSTab1_TabPage0 As System.Windows.Forms.TabPage
	Public WithEvents SSTab1_TabPage1 As System.Windows.Forms.TabPage
	Public WithEvents Frame2 As VB6Frame
	Public WithEvents Frame4 As VB6Frame
	Public WithEvents lblOpcProc As VB6Label
	Public WithEvents SSTab2_TabPage0 As System.Windows.Forms.TabPage
	Public WithEvents Label34 As VB6Label
	Public WithEvents SSTab2_TabPage1 As System.Windows.Forms.TabPage
	Public WithEvents SSTab2_TabPage2 As System.Windows.Forms.TabPage
	Public WithEvents SSTab2_TabPage3 As System.Windows.Forms.TabPage
	Public WithEvents txeDataReferencia As VB6MaskEdBox
	Public WithEvents Label1 As VB6Label
	Public WithEvents Label7 As VB6Label
	Public WithEvents Label4 As VB6Label
	Public WithEvents Label10 As VB6Label
	Public WithEvents Label9 As VB6Label
	Public WithEvents Label79 As VB6Label
#End Region 
End Class
