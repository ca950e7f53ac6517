Option Strict Off
Option Explicit On

''' <summary>
''' The communication panel of one eSocial event: for the idEvento given in CR_IdEvento, the rows of
''' the event tables that hold it, with their generation, export and receipt columns.
''' </summary>
Friend Class f77ESOPainelComunicacaoResumo
    Inherits VBLibrary.VB6Form

    Private mIdEvento As String = ""
    Friend WithEvents txResumo As New VBLibrary.VB6TextBox With {.Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Vertical, .Dock = DockStyle.Fill}

    Public Sub New()
        Text = "Painel de Comunicação - Resumo"
        Size = New Size(600, 400)
        Controls.Add(txResumo)
    End Sub

    ''' <summary>The event to show; setting it fills the panel.</summary>
    Public WriteOnly Property CR_IdEvento() As String
        Set(ByVal Value As String)
            mIdEvento = Value
            Call sCarregaResumo()
        End Set
    End Property

    Private Sub sCarregaResumo()
        Dim Rst As ADODB.Recordset
        Dim i As Integer
        Dim sTexto As String = "Evento: " & mIdEvento & vbNewLine

        ' Every event table (ESO_...) with an idEvento column.
        Dim rsTab As ADODB.Recordset = HSIS.BDConexao.Execute("SELECT m.name FROM sqlite_master m WHERE m.type = 'table' AND m.name LIKE 'ESO%' AND EXISTS (SELECT 1 FROM pragma_table_info(m.name) p WHERE lower(p.name) = 'idevento')")
        Do While Not rsTab.EOF
            Rst = oTabelaBD.Comando(HSIS.BDConexao, "SELECT * FROM " & rsTab.Fields("name").Value & " WHERE idEvento = ?", mIdEvento).Execute()
            Do While Not Rst.EOF
                sTexto = sTexto & vbNewLine & rsTab.Fields("name").Value & vbNewLine
                For i = 0 To Rst.Fields.Count - 1
                    Select Case LCase(Rst.Fields(i).Name)
                        Case "datageracao", "horageracao", "evento", "operacao", "indexportacao", "exportado", "tpamb", "nrorecibo", "nrrecibo", "nrreciboretorno"
                            sTexto = sTexto & "  " & Rst.Fields(i).Name & ": " & If(IsDBNull(Rst.Fields(i).Value), "", Rst.Fields(i).Value) & vbNewLine
                    End Select
                Next
                Rst.MoveNext()
            Loop
            rsTab.MoveNext()
        Loop
        txResumo.Text = sTexto
    End Sub

End Class
