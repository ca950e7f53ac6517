Imports System.IO

Public Class InicioTests
    Inherits TesteBase

    <Fact>
    Public Sub Start_MakesTheDatabaseFromTheSchema_AndOpensTheMainWindow()
        ' The database file must exist at start. The table count in sqlite_master must equal the
        ' number of "CREATE TABLE" occurrences in PrvSoc30.sql.
        Assert.True(File.Exists(Banco))
        Dim esquema As String = File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "PrvSoc30.sql"))
        Dim tabelas As Integer = Text.RegularExpressions.Regex.Matches(esquema, "CREATE TABLE").Count
        Assert.Equal(tabelas, CInt(Sql("SELECT count(*) AS n FROM sqlite_master WHERE type = 'table'")("n").Value))
        ' BDClasse is compared as a Short, hence the 2S literal.
        Assert.Equal(2S, CR77LibLogin.HSIS.BDClasse)

        ' The main window gets one menu entry per screen in PrivSoc30.Telas.
        PrivSoc30.CriaJanelaPrincipal()
        Dim janela As CR77LibView.JanelaMDI = CR77LibView.FMDI
        Assert.True(janela.IsMdiContainer)
        Assert.Equal(PrivSoc30.Telas.Count, janela.mnuTelas.DropDownItems.Count)
    End Sub

    <Fact>
    Public Sub GetUNCPath2_LeavesAPathNotOnADriveUnchanged()
        ' A Unix-style path and a UNC path both have no drive letter and come back unchanged.
        Assert.Equal("/tmp/x/y.xml", Pathing.GetUNCPath2("/tmp/x/y.xml"))
        Assert.Equal("\\srv\share\a", Pathing.GetUNCPath2("\\srv\share\a"))
    End Sub

    <Fact>
    Public Sub MenuAbrir_AsksBranchAndNumber_AndAMistypedBranchLeavesTheProgramRunning()
        Sql("INSERT INTO FILIAL (filCodEmpresa, filNroFilial, filNomeFilial, filHabilitado) VALUES ('1', 2, 'Filial Sul', 0)")
        Sql("INSERT INTO ESO_PROCESSO_ESOCIAL (eprCodEmpresa, eprNroFilial, eprNrProcesso, eprTpProcesso, eprDtInicio) VALUES ('1', 2, '123', 1, '2024-02-01')")
        ' First opening: branch "2" and number "123" load the seeded process. Second opening:
        ' branch "70000" has no FILIAL row, yet the number is still asked and the screen opens
        ' with no process. All four answers are used and the program keeps running.
        Dim respostas As New Queue(Of String)({"2", "123", "70000", "123"})
        PrivSoc30.Pergunta = Function(texto, titulo) respostas.Dequeue()
        Dim f As f77ProcessoCadastroEdita = CType(Abre("Processo eSocial - Abrir"), f77ProcessoCadastroEdita)
        Assert.Equal("123", f.txNrProcesso.Text)
        f.Close()
        f = CType(Abre("Processo eSocial - Abrir"), f77ProcessoCadastroEdita)
        Assert.Equal(0, respostas.Count)
        Assert.Equal("", f.txNrProcesso.Text)
        f.Close()

        ' A Cancel on the branch returns Nothing without asking for the number, leaving two
        ' answers. Then branch "2" followed by a Cancel on the number also returns Nothing.
        respostas = New Queue(Of String)({Nothing, "2", Nothing}) ' Cancel on the branch, then on the number
        Assert.Null(PrivSoc30.AbreTela("Processo eSocial - Abrir"))
        Assert.Equal(2, respostas.Count)
        Assert.Null(PrivSoc30.AbreTela("Processo eSocial - Abrir"))
        Assert.Equal(0, respostas.Count)
    End Sub

    <Fact>
    Public Sub AScreenThatClosesItselfWhileLoading_ClosesAndTheMainWindowStays()
        ' With every box answered No, the screen closes itself while loading. DoEvents lets the
        ' close finish before the checks that the form is disposed and the main window still
        ' visible.
        Resposta = MsgBoxResult.No
        PrivSoc30.CriaJanelaPrincipal()
        CR77LibView.FMDI.Show()
        Dim f As Form = PrivSoc30.AbreTela("Processo eSocial - Novo")
        Application.DoEvents()
        Assert.True(f.IsDisposed)
        Assert.True(CR77LibView.FMDI.Visible)
    End Sub

    <Fact>
    Public Sub Start_FillsTheSessionsCompanyName()
        Sql("INSERT INTO EMPRESA (empCodEmpresa, empNome) VALUES ('1', 'Empresa Teste')")
        ' Inicia reads the name of company "1" from EMPRESA into the session.
        PrivSoc30.Inicia(Banco, "1", "ADMIN")
        Assert.Equal("Empresa Teste", CR77LibLogin.HSIS.NomeEmpresa)
    End Sub
End Class
