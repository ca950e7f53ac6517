Partial Class f77ProcessoCadastroEdita
	Inherits VBLibrary.VB6Form
#Region "Código gerado pelo Windows Form Designer "
	
	Public WithEvents chkIndDeposito5 As VBLibrary.VB6CheckBox
	Friend WithEvents SSTab1_TabPage3 As System.Windows.Forms.TabPage
	Public WithEvents cbIndDecisao12 As VBLibrary.VB6ComboBox
	Public WithEvents cbIndDecisao11 As VBLibrary.VB6ComboBox
	Public WithEvents cbIndDecisao10 As VBLibrary.VB6ComboBox
	Public WithEvents VB6Label35 As VBLibrary.VB6Label
	Public WithEvents VB6Label36 As VBLibrary.VB6Label
	Public WithEvents VB6Label37 As VBLibrary.VB6Label
	Public WithEvents txeDtDecisao12 As VBLibrary.VB6MaskEdBox
	Public WithEvents txCodSusp12 As VBLibrary.VB6TextBox
	Public WithEvents VB6Label26 As VBLibrary.VB6Label
	Public WithEvents VB6Label27 As VBLibrary.VB6Label
	Public WithEvents chkIndDeposito12 As VBLibrary.VB6CheckBox
	Public WithEvents txeDtDecisao11 As VBLibrary.VB6MaskEdBox
	Public WithEvents txCodSusp11 As VBLibrary.VB6TextBox
	Public WithEvents VB6Label28 As VBLibrary.VB6Label
	Public WithEvents VB6Label29 As VBLibrary.VB6Label
	Public WithEvents chkIndDeposito11 As VBLibrary.VB6CheckBox
	Public WithEvents txeDtDecisao10 As VBLibrary.VB6MaskEdBox
	Public WithEvents txCodSusp10 As VBLibrary.VB6TextBox
	Public WithEvents VB6Label30 As VBLibrary.VB6Label
	Public WithEvents VB6Label31 As VBLibrary.VB6Label
	Public WithEvents chkIndDeposito10 As VBLibrary.VB6CheckBox
	Public WithEvents txeDtDecisao9 As VBLibrary.VB6MaskEdBox
	Public WithEvents txCodSusp9 As VBLibrary.VB6TextBox
	Public WithEvents cbIndDecisao9 As VBLibrary.VB6ComboBox
	Public WithEvents VB6Label32 As VBLibrary.VB6Label
	Public WithEvents VB6Label33 As VBLibrary.VB6Label
	Public WithEvents VB6Label34 As VBLibrary.VB6Label
	Public WithEvents chkIndDeposito9 As VBLibrary.VB6CheckBox
	Public WithEvents cbIndDecisao16 As VBLibrary.VB6ComboBox
	Public WithEvents cbIndDecisao15 As VBLibrary.VB6ComboBox
	Public WithEvents cbIndDecisao14 As VBLibrary.VB6ComboBox
	Public WithEvents VB6Label38 As VBLibrary.VB6Label
	Public WithEvents VB6Label39 As VBLibrary.VB6Label
	Public WithEvents VB6Label40 As VBLibrary.VB6Label
	Public WithEvents txeDtDecisao16 As VBLibrary.VB6MaskEdBox
	Public WithEvents txCodSusp16 As VBLibrary.VB6TextBox
	Public WithEvents VB6Label41 As VBLibrary.VB6Label
	Public WithEvents VB6Label42 As VBLibrary.VB6Label
	Public WithEvents chkIndDeposito16 As VBLibrary.VB6CheckBox
	Public WithEvents txeDtDecisao15 As VBLibrary.VB6MaskEdBox
	Public WithEvents txCodSusp15 As VBLibrary.VB6TextBox
	Public WithEvents VB6Label43 As VBLibrary.VB6Label
	Public WithEvents VB6Label44 As VBLibrary.VB6Label
	Public WithEvents chkIndDeposito15 As VBLibrary.VB6CheckBox
	Public WithEvents txeDtDecisao14 As VBLibrary.VB6MaskEdBox
	Public WithEvents txCodSusp14 As VBLibrary.VB6TextBox
	Public WithEvents VB6Label45 As VBLibrary.VB6Label
	Public WithEvents VB6Label46 As VBLibrary.VB6Label
#End Region 
End Class
