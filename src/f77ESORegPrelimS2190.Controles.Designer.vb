Imports VBLibrary

Partial Friend Class f77ESORegPrelimS2190
	Inherits VB6Form
#Region "Windows Form Designer generated code "
	Public WithEvents picOk As VB6PictureBox
	Public WithEvents Frame2 As VB6Frame
	Public WithEvents cmdEnviaEvento As VB6CommandButton
	Public WithEvents CmdSelTodasFolhas As VB6CommandButton
	Public WithEvents CmdDesTodasFolhas As VB6CommandButton
	Public WithEvents Label8 As VB6Label
	Public WithEvents Frame1 As VB6Frame
	Public WithEvents txeCompet As VB6MaskEdBox
	Public WithEvents Label7 As VB6Label
	Public WithEvents grRegPrelim As VB6MSFlexGrid
	Public WithEvents Picture1 As VB6PictureBox
	Public WithEvents Label20 As VB6Label
	Public WithEvents Label17 As VB6Label
	Public WithEvents CRTBAR1 As CRToolBar80.CRTBAR
	Public WithEvents PL1 As CRPLst80.PL
	Public WithEvents frEdicao As VB6Frame
	Public WithEvents SSTab1 As VB6SSTab
	Public WithEvents SSTab1_TabPage0 As System.Windows.Forms.TabPage
	Public WithEvents frRegPrelim1 As VB6Frame
	Public WithEvents chkAdmitido As VB6CheckBox
	Public WithEvents chkEvtGerado As VB6CheckBox
	Public WithEvents cbFilial As VB6ComboBox
	Public WithEvents txCodigo As VB6TextBox
	Public WithEvents txNome As VB6TextBox
	Public WithEvents chkDesabilitado As VB6CheckBox
	Public WithEvents txDtNascimento As VB6MaskEdBox
	Public WithEvents txDtAdmissao As VB6MaskEdBox
	Public WithEvents txCPF As VB6MaskEdBox
	Public WithEvents Label6 As VB6Label
	Public WithEvents Label5 As VB6Label
	Public WithEvents Label4 As VB6Label
	Public WithEvents Label1 As VB6Label
	Public WithEvents Label3 As VB6Label
	Public WithEvents Label2 As VB6Label
	Public WithEvents SSTab1_TabPage1 As System.Windows.Forms.TabPage
	Public WithEvents frRegPrelim2 As VB6Frame
	Public WithEvents frESMatrESocial As VB6Frame
	Public WithEvents Label11 As VB6Label
	Public WithEvents txMatrESocial As VB6TextBox
	Public WithEvents SSTab1_TabPage2 As System.Windows.Forms.TabPage
	Public WithEvents frRegPrelim3 As VB6Frame
	Friend WithEvents SSTAB1_TabPage3 As System.Windows.Forms.TabPage
	Public WithEvents frRegPrelim4 As VB6Frame
	Public WithEvents frESNatAtividade As VB6Frame
	Public WithEvents opESNatAtividade_000 As VB6OptionButton
	Public WithEvents opESNatAtividade_001 As VB6OptionButton
	Public WithEvents frCateg As VB6Frame
	Public WithEvents cmdPlist_000 As VB6CommandButton
	Public WithEvents txCatTrab As VB6TextBox
	Public WithEvents lblESCodCateg As VB6Label
	Public WithEvents Label12_012 As VB6Label
	Public WithEvents cbTpContrato As VB6ComboBox
	Public WithEvents VB6Label1 As VB6Label
	Public WithEvents txSalario As VB6TextBox
#End Region 
End Class
