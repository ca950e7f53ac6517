Option Strict Off
Option Explicit On

''' <summary>
''' Emission of the Social Security certificate: the layout (chk_modelo_novo), the sort
''' (option_ordenacao) and the button that asks the arguments and runs Rotina_Certificado_SS.
''' </summary>
Friend Class frmEmite_Certificado_SS
    Inherits VBLibrary.VB6Form

    Private Const Titulo As String = "Certificado da Seguridade Social"
    Friend chk_modelo_novo As New VBLibrary.VB6CheckBox With {.Text = "Modelo novo", .Location = New Point(12, 12), .AutoSize = True}
    Friend option_ordenacao As VBLibrary.VB6ControlArray(Of VBLibrary.VB6OptionButton)
    Friend WithEvents cmdEmite As New VBLibrary.VB6CommandButton With {.Text = "Emitir", .Location = New Point(12, 100)}

    Public Sub New()
        Text = Titulo
        Size = New Size(320, 180)
        Dim opcoes As VBLibrary.VB6OptionButton() = {
            New VBLibrary.VB6OptionButton With {.Name = "option_ordenacao_000", .Text = "Por grupo", .Location = New Point(12, 40), .AutoSize = True, .Checked = True},
            New VBLibrary.VB6OptionButton With {.Name = "option_ordenacao_001", .Text = "Por estabelecimento e nome", .Location = New Point(12, 66), .AutoSize = True}}
        option_ordenacao = New VBLibrary.VB6ControlArray(Of VBLibrary.VB6OptionButton)(opcoes)
        Controls.AddRange(opcoes)
        Controls.Add(chk_modelo_novo)
        Controls.Add(cmdEmite)
    End Sub

    ''' <summary>The mouse pointer, as the routine puts it back: MousePointer.CrDefault().</summary>
    Public Shadows ReadOnly Property MousePointer As New Ponteiro With {.Tela = Me}

    Private Sub cmdEmite_Click() Handles cmdEmite.Click
        ' The routine leaves stMsgErro as it was when it stops before the database work.
        stMsgErro = ""
        ' Cancel in a box ends here; a typed number that is not one is 0, which names nothing.
        Dim r As String() = Perguntas(Titulo, "Grupo", "Tipo de empresa", "Estabelecimento", "Mês de referência (aaaamm)", "Número da folha", "Código da folha", "Tipo de emissão (" & mdlRecisao.nRC_RecisaoComplementar & " rescisão complementar, outro normal)")
        If r Is Nothing Then Exit Sub
        Dim iRetorno As Integer = Rotina_Certificado_SS(Numero(r(0)), Numero(r(1)), Numero(r(2)), r(3), Numero(r(4)), r(5), Numero(r(6)))
        MsgBox6("Retorno: " & iRetorno & IIf(stMsgErro = "", "", vbNewLine & stMsgErro), MsgBoxStyle.Information, Titulo)
    End Sub

    Private Shared Function Numero(ByVal pTexto As String) As Integer
        Dim n As Integer
        Integer.TryParse(pTexto, n)
        Return n
    End Function

    Friend Class Ponteiro
        Public Tela As Form

        Public Sub CrDefault()
            Tela.Cursor = Cursors.Default
        End Sub
    End Class

End Class
