Partial Class f77ESOS2100CadInicialVinc
  Inherits VBLibrary.VB6Form

  Public WithEvents Label80 As VBLibrary.VB6Label
  Public WithEvents Label11 As VBLibrary.VB6Label
  Public WithEvents Label6 As VBLibrary.VB6Label
  Public WithEvents Label8 As VBLibrary.VB6Label
  Public WithEvents CRMATR1 As CRSelMat80.CRMATR
  Public WithEvents frIntervaloGeracao As VBLibrary.VB6Frame
  Public WithEvents txeDataInicial As VBLibrary.VB6MaskEdBox
  Public WithEvents txeDataFinal As VBLibrary.VB6MaskEdBox
  Public WithEvents Label2 As VBLibrary.VB6Label
  Public WithEvents Label5 As VBLibrary.VB6Label
End Class
