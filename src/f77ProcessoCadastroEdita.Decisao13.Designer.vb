Partial Friend Class f77ProcessoCadastroEdita
    Inherits VBLibrary.VB6Form

    Public WithEvents chkIndDeposito14 As VBLibrary.VB6CheckBox
    Public WithEvents txeDtDecisao13 As VBLibrary.VB6MaskEdBox
    Public WithEvents txCodSusp13 As VBLibrary.VB6TextBox
    Public WithEvents cbIndDecisao13 As VBLibrary.VB6ComboBox
    Public WithEvents VB6Label47 As VBLibrary.VB6Label
    Public WithEvents VB6Label48 As VBLibrary.VB6Label
    Public WithEvents VB6Label49 As VBLibrary.VB6Label
    Public WithEvents chkIndDeposito13 As VBLibrary.VB6CheckBox
End Class
