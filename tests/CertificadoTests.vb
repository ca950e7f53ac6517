Imports System.IO

Public Class CertificadoTests
    Inherits TesteBase

    ''' <summary>
    ''' Output files named after the two report codes, in the temporary folder. Each layout's tests
    ''' check that the other layout's file was not written.
    ''' </summary>
    Private Shared ReadOnly Antigo As String = Path.Combine(Path.GetTempPath(), "Relatorio_W81340.txt")
    Private Shared ReadOnly Novo As String = Path.Combine(Path.GetTempPath(), "Relatorio_W82904.txt")

    ''' <summary>Two establishments, two process types, work-table rows of groups 1 and 2, and, as the report's stored procedure does, a row filled into the work table when the report's process (type 2) is registered.</summary>
    Public Sub New()
        PrivSoc30.stCgrCodigo = "1"
        Sql("INSERT INTO CAD_SubEst VALUES (10, 4, 'Matriz', '12345678000195', 'SP', 'S'), (20, 4, 'Filial', '12345678000276', 'RJ', 'N')")
        Sql("INSERT INTO TIPO_PROCESSO VALUES (1, 0, 3, 'SRelatorio', 101, 'CertSS'), (2, 0, 3, 'SRelatorio', 102, 'CertSS_Cursor')")
        Sql("INSERT INTO WRK_NumProg_1 (Sel_GR_CodGr, txt_CodFunc, C005) VALUES (1, 'a', '11'), (2, 'b', '22')")
        Sql("INSERT INTO Temp_NomeRel VALUES ('antigo')")
        ' Every registered process of type 2 fires this trigger. Each emission therefore adds one
        ' row to the work table after whatever emptying the emission itself did.
        Sql("CREATE TRIGGER cursor AFTER INSERT ON PROCESSO WHEN NEW.TpP_CodTpProcesso = 2 BEGIN INSERT INTO WRK_NumProg_1 (C005) VALUES ('33'); END")
        ' Clears output left by an earlier test, so the existence checks only see this test's
        ' files; File.Delete does not fail when the file is absent.
        File.Delete(Antigo)
        File.Delete(Novo)
    End Sub

    ''' <summary>Opens the screen from the menu, picks layout and sort, answers the input boxes and presses the button; the message shown.</summary>
    Private Function Emite(ByVal novo As Boolean, ByVal ordem As Integer, ByVal estabelecimento As String, ByVal tipo As String) As String
        ' The input boxes are answered in this order, the third being the establishment and the
        ' last the process type. A screen asking one more question would call Dequeue on an empty
        ' queue and fail with InvalidOperationException. Passing Nothing as the establishment
        ' answers that box with Cancel.
        Dim respostas As New Queue(Of String)({"1", "1", estabelecimento, "202403", "5", "FP", tipo})
        PrivSoc30.Pergunta = Function(texto, titulo) respostas.Dequeue()
        Abre("Certificado da Seguridade Social")
        ' Single fails unless exactly one instance of the screen is open, including on the second
        ' call within one test.
        Dim f As frmEmite_Certificado_SS = CR77LibView.FMDI.MdiChildren.OfType(Of frmEmite_Certificado_SS)().Single()
        f.chk_modelo_novo.Checked = novo
        ' Sort option 0 yields "ordem 1" and the group selection formula. Option 1 yields "ordem
        ' 7" and the establishment-then-name sort formula.
        f.option_ordenacao(ordem).Checked = True
        f.cmdEmite.PerformClick()
        Return Mensagens.Last()
    End Function

    ''' <summary>A normal emission: the work table emptied and the report's row given txt_codFunc from C005, the group's two processes, the request and the sort formula.</summary>
    Private Sub ConfereEmissao(ByVal relatorio As String, ByVal estabelecimento As String, ByVal parametro1 As String, ByVal ordem As Integer)
        Assert.Equal("Retorno: 0", Emite(relatorio = "W82904", ordem, estabelecimento, "1"))
        ' Only "33" may remain: the seeded 'a' and 'b' rows must be gone, and the trigger's row
        ' must carry C005 copied into txt_codFunc. On the second call, the first call's row must
        ' also be gone.
        Assert.Equal("33", Sql("SELECT group_concat(txt_codFunc) AS c FROM WRK_NumProg_1")("c").Value)
        Assert.Equal(0, Conta("Temp_NomeRel"))
        ' Each call is expected to register one process of each type, and the counts accumulate
        ' across calls within a test, hence ordem + 1. That gives one after the call with sort 0
        ' and two after the call with sort 1.
        Assert.Equal(ordem + 1, Conta("PROCESSO", "TpP_CodTpProcesso = 1"))
        Assert.Equal(ordem + 1, Conta("PROCESSO", "TpP_CodTpProcesso = 2"))
        Assert.Equal({"Relatório: " & relatorio, "Parâmetro 1: " & parametro1, "Fórmula: 10, ordem " & If(ordem = 0, 1, 7) & ", folha 5, pensão , data limite 2024-03-31, programa CertSS_Cursor"},
                     File.ReadAllLines(Path.Combine(Path.GetTempPath(), "Relatorio_" & relatorio & ".txt")))
        ' stFormFile keeps the formula text of the last emission, so the expectation switches with
        ' the sort chosen.
        Assert.Equal(If(ordem = 0, "2{GR_CodigoGR.GR_Nome}={?Pm-Sel.GR_CodigoGR}", "2{EST_Codigo.EST_Nome}, 2{Pessoal.txt_Nome}"), PrivSoc30.stFormFile)
    End Sub

    <Fact>
    Public Sub NormalEmission_OldLayout_EachSort()
        ' Sheet 5 is the source of the formula's data limite. The rescission test has no such row,
        ' and its formula shows the limit empty.
        Sql("INSERT INTO CAD_Folha VALUES (5, '2024-03-31')")
        ConfereEmissao("W81340", "10", "", 0)
        ConfereEmissao("W81340", "20", "", 1)
        Assert.False(File.Exists(Novo))
    End Sub

    <Fact>
    Public Sub NormalEmission_NewLayout_SendsTheEstablishmentsAlimonyFlag()
        Sql("INSERT INTO CAD_Folha VALUES (5, '2024-03-31')")
        ' Parameter 1 follows the establishment's last CAD_SubEst column: 'S' for establishment 10
        ' goes out as "1", and 'N' for 20 as "2". The old layout sends it empty.
        ConfereEmissao("W82904", "10", "1", 0)
        ConfereEmissao("W82904", "20", "2", 1)
        Assert.False(File.Exists(Antigo))
    End Sub

    <Fact>
    Public Sub ComplementaryRescission_PassesTheDocumentsDismissalDateAndReason()
        ' Process type "2" needs this document. Its date and reason become parameters 2 and 3, and
        ' the formula shows pensão "S" with an empty limit date. Parameter 1 is "2" because
        ' establishment 20 is used.
        Sql("INSERT INTO DOC_RESCISORIO VALUES (5, 10, 'S', '2024-03-15', 'Sem justa causa')")
        Assert.Equal("Retorno: 0", Emite(True, 0, "20", "2"))
        Assert.Equal({"Relatório: W82904", "Parâmetro 1: 2", "Parâmetro 2: 2024-03-15", "Parâmetro 3: Sem justa causa",
                      "Fórmula: 10, ordem 1, folha 5, pensão S, data limite , programa CertSS_Cursor"}, File.ReadAllLines(Novo))
    End Sub

    <Fact>
    Public Sub ComplementaryRescission_WithoutDocument_Returns1AndChangesNothing()
        ' Without a document, the emission returns 1 before changing anything. No process is
        ' registered, Temp_NomeRel still holds its row, and the work table keeps 'a' and 'b'.
        Assert.Equal("Retorno: 1", Emite(False, 0, "10", "2"))
        Assert.Equal(0, Conta("PROCESSO"))
        Assert.Equal(1, Conta("Temp_NomeRel"))
        Assert.Equal("a,b", Sql("SELECT group_concat(txt_CodFunc) AS c FROM WRK_NumProg_1")("c").Value)
        Assert.False(File.Exists(Antigo))
    End Sub

    <Fact>
    Public Sub EstablishmentMissing_Returns1_AsOneThatIsNotANumber_AndCancelRunsNothing()
        ' An establishment with no CAD_SubEst row and an empty one both return 1, yet each still
        ' registers one process. A Cancel shows no message and registers nothing, so both counts
        ' stay at 2.
        Assert.Equal("Retorno: 1", Emite(False, 0, "30", "1"))
        Assert.Equal(1, Conta("PROCESSO"))
        Assert.False(File.Exists(Antigo))
        Assert.Equal("Retorno: 1", Emite(False, 0, "", "1"))
        Assert.Equal(2, Conta("PROCESSO"))
        Emite(False, 0, Nothing, "1")
        Assert.Equal(2, Mensagens.Count)
        Assert.Equal(2, Conta("PROCESSO"))
    End Sub

    <Fact>
    Public Sub Partial13th_TickedOnTheRaisScreen_RegistersTheKind6Processes()
        Sql("INSERT INTO TIPO_PROCESSO VALUES (3, 0, 6, 'SRelatorio', 101, 'CertSS13'), (4, 0, 6, 'SRelatorio', 102, 'CertSS13_Cursor')")
        Sql("INSERT INTO CAD_Folha VALUES (5, '2024-03-31')")
        ' Ticking the option on the RAIS screen while it stays open makes the certificate register
        ' the kind-6 types 3 and 4 instead of 1 and 2.
        Dim rais As frmEmite_RAIS_SS = CType(Abre("Emissão RAIS/Seguridade Social - Parcela do 13º"), frmEmite_RAIS_SS)
        rais.optCertSS_Parc_13.Checked = True
        Assert.Equal("Retorno: 0", Emite(False, 0, "10", "1"))
        rais.Close() ' the screen is the program's one instance: closed, the next opens with the option off
        Assert.Equal("3,4", Sql("SELECT group_concat(TpP_CodTpProcesso) AS c FROM PROCESSO")("c").Value.ToString())
    End Sub
End Class
