Partial Class f77ProcessoCadastroEdita
    Inherits VBLibrary.VB6Form
#Region "Código gerado pelo Windows Form Designer"

    Public WithEvents VB6Label2 As VBLibrary.VB6Label
    Public WithEvents chkIndDeposito1 As VBLibrary.VB6CheckBox
    Public WithEvents txeDtDecisao2 As VBLibrary.VB6MaskEdBox
    Public WithEvents txCodSusp2 As VBLibrary.VB6TextBox
    Public WithEvents cbIndDecisao2 As VBLibrary.VB6ComboBox
    Public WithEvents VB6Label5 As VBLibrary.VB6Label
    Public WithEvents VB6Label6 As VBLibrary.VB6Label
    Public WithEvents VB6Label7 As VBLibrary.VB6Label
    Public WithEvents chkIndDeposito2 As VBLibrary.VB6CheckBox
    Public WithEvents chkIndDeposito4 As VBLibrary.VB6CheckBox
    Public WithEvents txeDtDecisao4 As VBLibrary.VB6MaskEdBox
    Public WithEvents txCodSusp4 As VBLibrary.VB6TextBox
    Public WithEvents cbIndDecisao4 As VBLibrary.VB6ComboBox
    Public WithEvents VB6Label11 As VBLibrary.VB6Label
    Public WithEvents VB6Label12 As VBLibrary.VB6Label
    Public WithEvents VB6Label13 As VBLibrary.VB6Label
    Public WithEvents txeDtDecisao3 As VBLibrary.VB6MaskEdBox
    Public WithEvents txCodSusp3 As VBLibrary.VB6TextBox
    Public WithEvents cbIndDecisao3 As VBLibrary.VB6ComboBox
    Public WithEvents VB6Label8 As VBLibrary.VB6Label
    Public WithEvents VB6Label9 As VBLibrary.VB6Label
    Public WithEvents VB6Label10 As VBLibrary.VB6Label
    Public WithEvents chkIndDeposito3 As VBLibrary.VB6CheckBox
    Public WithEvents txeDtDecisao8 As VBLibrary.VB6MaskEdBox
    Public WithEvents txCodSusp8 As VBLibrary.VB6TextBox
    Public WithEvents cbIndDecisao8 As VBLibrary.VB6ComboBox
    Public WithEvents VB6Label23 As VBLibrary.VB6Label
    Public WithEvents VB6Label24 As VBLibrary.VB6Label
    Public WithEvents VB6Label25 As VBLibrary.VB6Label
    Public WithEvents chkIndDeposito8 As VBLibrary.VB6CheckBox
    Public WithEvents txeDtDecisao7 As VBLibrary.VB6MaskEdBox
    Public WithEvents txCodSusp7 As VBLibrary.VB6TextBox
    Public WithEvents cbIndDecisao7 As VBLibrary.VB6ComboBox
    Public WithEvents VB6Label20 As VBLibrary.VB6Label
    Public WithEvents VB6Label21 As VBLibrary.VB6Label
    Public WithEvents VB6Label22 As VBLibrary.VB6Label
    Public WithEvents chkIndDeposito7 As VBLibrary.VB6CheckBox
    Public WithEvents txeDtDecisao6 As VBLibrary.VB6MaskEdBox
    Public WithEvents txCodSusp6 As VBLibrary.VB6TextBox
    Public WithEvents cbIndDecisao6 As VBLibrary.VB6ComboBox
    Public WithEvents VB6Label17 As VBLibrary.VB6Label
    Public WithEvents VB6Label18 As VBLibrary.VB6Label
    Public WithEvents VB6Label19 As VBLibrary.VB6Label
    Public WithEvents chkIndDeposito6 As VBLibrary.VB6CheckBox
    Public WithEvents txeDtDecisao5 As VBLibrary.VB6MaskEdBox
    Public WithEvents txCodSusp5 As VBLibrary.VB6TextBox
    Public WithEvents cbIndDecisao5 As VBLibrary.VB6ComboBox
    Public WithEvents VB6Label14 As VBLibrary.VB6Label
    Public WithEvents VB6Label15 As VBLibrary.VB6Label
    Public WithEvents VB6Label16 As VBLibrary.VB6Label
#End Region

End Class
