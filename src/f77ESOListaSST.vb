Option Strict Off
Option Explicit On

''' <summary>
''' The SST events imported for the company, newest import first, one row each: the lists that the
''' import screen (f77ESOIntegraSST) refreshes with sCarregaLista. Each is opened from the menu.
''' </summary>
Friend MustInherit Class f77ESOListaSST
    Inherits VBLibrary.VB6Form

    Friend WithEvents grdLista As New VBLibrary.VB6MSFlexGrid With {.Dock = DockStyle.Fill, .FixedCols = 0}
    Private ReadOnly mTabelas() As String

    ''' <param name="pTabelas">The event tables, each as "TABLE.occurrence date column".</param>
    Protected Sub New(ByVal pTitulo As String, ByVal ParamArray pTabelas() As String)
        Text = pTitulo
        Size = New Size(900, 360)
        mTabelas = pTabelas
        Controls.Add(grdLista)
    End Sub

    Private Sub Form_Load() Handles MyBase.Load
        sCarregaLista()
    End Sub

    ''' <summary>Lists the rows again: the import's date and hour, event, CPF, matrícula, name, occurrence, exported.</summary>
    Public Sub sCarregaLista()
        Dim Rst As ADODB.Recordset = oTabelaBD.Comando(HSIS.BDConexao, String.Join(" UNION ALL ", Array.ConvertAll(mTabelas, Function(t) "SELECT DataGeracao, HoraGeracao, Evento, cpfTrab, matricula, nomeTrab, " & t.Split("."c)(1) & " AS Ocorrencia, Exportado, NroFilial, chvIdentificacao, CodPessoa FROM " & t.Split("."c)(0) & " WHERE CodEmpresa = ?")) & " ORDER BY DataGeracao DESC, HoraGeracao DESC",
            Enumerable.Repeat(Of Object)(HSIS.CodEmpresa, mTabelas.Length).ToArray()).Execute()
        Dim colunas() As String = {"Data", "Hora", "Evento", "CPF", "Matrícula", "Nome", "Ocorrência", "Exportado", "", "", ""}
        grdLista.Clear()
        grdLista.Cols = colunas.Length
        grdLista.Rows = 1
        For c As Integer = 0 To colunas.Length - 1
            grdLista.TextMatrix(0, c) = colunas(c)
            grdLista.ColWidth(c) = If(c = 5, 3600, If(c > 7, 0, 1200))
        Next
        Do While Not Rst.EOF
            grdLista.Rows = grdLista.Rows + 1
            For c As Integer = 0 To colunas.Length - 1
                grdLista.TextMatrix(grdLista.Rows - 1, c) = If(c = 0 Or c = 6, VBLibrary.VB6Methods.Format6(Rst(c).Value, "dd/mm/yyyy"), Rst(c).Value & "")
            Next
            Rst.MoveNext()
        Loop
    End Sub

End Class

''' <summary>The imported work accidents (S-2210) and leaves (S-2230).</summary>
Friend Class f77ESOSAfastLegais
    Inherits f77ESOListaSST

    Public Sub New()
        MyBase.New("S-2210/S-2230 - Acidentes e Afastamentos Importados", "ESO_ACID_TRAB.dtOcorrencia", "ESO_AF_TEMPORARIO.DtOcorrencia")
    End Sub

End Class

''' <summary>The imported health monitoring (S-2220).</summary>
Friend Class f77ESOMonitSauTrab
    Inherits f77ESOListaSST

    Public Sub New()
        MyBase.New("S-2220 - Monitoramento da Saúde Importado", "ESO_MONIT_SAU_TRAB.dtASO")
    End Sub

End Class

''' <summary>The imported work-environment conditions (S-2240); a double click shows a row's environments and activities.</summary>
Friend Class f77ESOCondAmbFatRisco
    Inherits f77ESOListaSST

    Public Sub New()
        MyBase.New("S-2240 - Condições Ambientais Importadas", "ESO_CN_AM_TR.dtIniCondicao")
    End Sub

    Private Sub grdLista_DblClick() Handles grdLista.DblClick
        If grdLista.Row < 1 Then Exit Sub
        Dim f As New f77EsoCondAmbFatRiscoAtiv
        f.CR_DataGeracao = grdLista.TextMatrix(grdLista.Row, 0)
        f.CR_HoraGeracao = grdLista.TextMatrix(grdLista.Row, 1)
        f.CR_CodEmpresa = HSIS.CodEmpresa
        f.CR_NroFilial = grdLista.TextMatrix(grdLista.Row, 8)
        f.CR_chvIdentificacao = grdLista.TextMatrix(grdLista.Row, 9)
        f.CR_NroMatricula = Val(grdLista.TextMatrix(grdLista.Row, 10))
        f.CR_NomeTrabalhador = grdLista.TextMatrix(grdLista.Row, 5)
        f.MdiParent = MdiParent
        f.Show()
    End Sub

End Class
