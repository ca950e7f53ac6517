Partial Class f77CadBenefPrevid
    Inherits VBLibrary.VB6Form

    Public WithEvents txeSUCnpjOrgaoSuc As VBLibrary.VB6MaskEdBox
    Public WithEvents VB6Label16 As VBLibrary.VB6Label
End Class
