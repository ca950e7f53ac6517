Option Strict Off
Option Explicit On

''' <summary>The RAIS/SS emission screen, with only the option the certificate reads: partial 13th salary.</summary>
Friend Class frmEmite_RAIS_SS
    Inherits VBLibrary.VB6Form

    Friend optCertSS_Parc_13 As New VBLibrary.VB6OptionButton With {.Text = "Parcela do 13º", .Location = New Point(12, 12), .AutoSize = True}

    Public Sub New()
        Text = "Emissão RAIS/Seguridade Social"
        Size = New Size(300, 100)
        Controls.Add(optCertSS_Parc_13)
    End Sub

End Class
