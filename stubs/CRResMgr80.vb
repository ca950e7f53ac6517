' Stand-in for CRResMgr80, the maker's run summary: the lines a run writes go to a text file in the
' work folder (name + station number, .txt), and CR_ExibeResumo shows that file in a window.
Imports VBLibrary

Namespace CRResMgr80

    Public Enum crEnumRESNomeArquivo
        RES_SEM_DATA = 0
        resIncluiEmpresa = 1
        crRESTexto = 0
        crNomeAuto = 0
    End Enum

    Public Class CRGerenciadorResumos
        Public CR_DirTemp As String = ""
        Public CR_NomeArquivo As String = ""
        Public CR_Formato As crEnumRESNomeArquivo
        Public CR_NroEstacao As Integer
        Public CR_Titulo As String = ""

        ''' <summary>The summary file: CR_DirTemp & CR_NomeArquivo & the station in 4 digits & ".txt".</summary>
        Public ReadOnly Property CR_Arquivo As String
            Get
                Return CR_DirTemp & CR_NomeArquivo & Right("0000" & CR_NroEstacao, 4) & ".txt"
            End Get
        End Property

        Private mIniciado As Boolean

        ''' <summary>Adds a line; the first line of a run starts the file anew.</summary>
        Public Sub CR_GravaTexto(ByVal pTexto As String)
            If Not mIniciado Then IO.File.WriteAllText(CR_Arquivo, "")
            mIniciado = True
            IO.File.AppendAllText(CR_Arquivo, pTexto & vbCrLf)
        End Sub

        ''' <summary>Shows the summary file in a window.</summary>
        Public Sub CR_ExibeResumo(ByVal pExibe As Boolean)
            If Not pExibe Then Exit Sub
            Dim f As New Form With {.Text = CR_Titulo, .Size = New Size(800, 500)}
            f.Controls.Add(New TextBox With {.Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Both, .Dock = DockStyle.Fill, .Font = New Font(FontFamily.GenericMonospace, 9), .Text = IO.File.ReadAllText(CR_Arquivo)})
            f.Show()
        End Sub
    End Class

End Namespace
