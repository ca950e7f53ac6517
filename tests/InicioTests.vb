Imports System.IO

Public Class InicioTests
    Inherits TesteBase

    <Fact>
    Public Sub Start_MakesTheDatabaseFromTheSchema_AndOpensTheMainWindow()
        Assert.True(File.Exists(Banco))
        Dim esquema As String = File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "PrvSoc30.sql"))
        Dim tabelas As Integer = Text.RegularExpressions.Regex.Matches(esquema, "CREATE TABLE").Count
        Assert.Equal(tabelas, CInt(Sql("SELECT count(*) AS n FROM sqlite_master WHERE type = 'table'")("n").Value))
        Assert.Equal(2S, CR77LibLogin.HSIS.BDClasse)

        PrivSoc30.CriaJanelaPrincipal()
        Dim janela As CR77LibView.JanelaMDI = CR77LibView.FMDI
        Assert.True(janela.IsMdiContainer)
        Assert.Equal(PrivSoc30.Telas.Count, janela.mnuTelas.DropDownItems.Count)
    End Sub

    <Fact>
    Public Sub GetUNCPath2_LeavesAPathNotOnADriveUnchanged()
        Assert.Equal("/tmp/x/y.xml", Pathing.GetUNCPath2("/tmp/x/y.xml"))
        Assert.Equal("\\srv\share\a", Pathing.GetUNCPath2("\\srv\share\a"))
    End Sub
End Class
