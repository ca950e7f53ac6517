Imports System.IO
Imports System.Security.Cryptography.Xml
Imports System.Xml

''' <summary>The preliminary admission screen, f77ESORegPrelimS2190, opened from the menu.</summary>
Public Class S2190Tests
    Inherits TesteBase

    ''' <summary>
    ''' Each test instance gets its own temporary folder, named with a hyphen-free GUID so parallel
    ''' or repeated runs never share files. The trailing slash is needed because file paths are
    ''' built by plain concatenation, as in PastaXml &amp; "S2190_" &amp; idEvento &amp; ".xml". The
    ''' same string is stored as company parameter 4, so it is the folder the Envio test reads its
    ''' XML from.
    ''' </summary>
    Private ReadOnly PastaXml As String = Path.Combine(Path.GetTempPath(), "prvsoc30-xml-" & Guid.NewGuid().ToString("N")) & "/"
    ''' <summary>
    ''' In "MM/yyyy" form, so "02/" &amp; Mes makes a dd/MM/yyyy date on day 2 of the current month,
    ''' which lands the new registration in the month the screen lists on opening.
    ''' </summary>
    Private ReadOnly Mes As String = Format(Today, "MM/yyyy")

    Public Sub New()
        ' Each test starts from this seed: one company with branch 1, the company, branch and
        ' global eSocial parameters, an S-1000 already sent with a receipt, two jobs with their
        ' CBO codes, and two worker categories (101 and 103).
        Sql("INSERT INTO EMPRESA VALUES ('1', 'Empresa Teste', '1'); INSERT INTO FILIAL VALUES ('1', 1, 'Matriz', 0, '12345678000195', '', '')")
        ' Company parameter 4 points at PastaXml. The Envio test deletes and re-inserts it to show
        ' that sending stops when it is missing.
        Sql("INSERT INTO ESO_PARAMETRO_EMPRESA VALUES ('1', 1, '1'), ('1', 4, '" & PastaXml & "')")
        Sql("INSERT INTO ESO_PARAMETRO_FILIAL VALUES ('1', 1, 1, '2024-01'), ('1', 1, 20, '2062'), ('1', 1, 630, '2')")
        Sql("INSERT INTO ESO_PARAMETRO_GLOBAL VALUES (1, '1')")
        Sql("INSERT INTO ESO_CTR_GER_EVENTO (CodEmpresa, Evento, Gerado, nrReciboRetorno) VALUES ('1', 'S-1000', 1, '1.1.0000000000000000001')")
        Sql("INSERT INTO CES_CARGO (CodEmpresa, CodCargo, Denominacao, CodCBO, Habilitado) VALUES ('1', '10', 'Analista', '252105', 0), ('1', '2', 'Auxiliar', '411005', 0)")
        Sql("INSERT INTO CAD_CARACTERISTICA (carTabela, carCodigo, carDescricao) VALUES ('CATTRAES', '101', 'Empregado - Geral'), ('CATTRAES', '103', 'Aprendiz')")
        ' The first two registrations are dated with Format(Today, "yyyy-MM"), so they fall in the
        ' current month on any run day; the third is fixed in February 2024. Day 28 exists in
        ' every month, so the term date stays valid and New Date(Today.Year, Today.Month, 28) can
        ' be compared with it later. Only the second row has 1 in the eighth column; the grid
        ' shows it as "Sim", and the selection refuses it as already sent.
        Sql("INSERT INTO ESO_REG_PRELIMINAR VALUES (1, '1', 1, 'Ana Souza', '52998224725', '1990-05-10', '" & Format(Today, "yyyy-MM") & "-05', 0, 0, 0, '7', '101', 1, '10', '', 2500.5, 6, 2, '" & Format(Today, "yyyy-MM") & "-28'), " &
            "(2, '1', 1, 'Bruno Lima', '11144477735', '1985-01-02', '" & Format(Today, "yyyy-MM") & "-06', 1, 0, 0, '', '101', 2, '', '', 1200, 5, 1, NULL), " &
            "(3, '1', 1, 'Caio Reis', '39053344705', '1980-01-01', '2024-02-01', 0, 0, 0, '', '103', 1, '', '', 900, 5, 1, NULL)")
    End Sub

    Private Function Tela() As f77ESORegPrelimS2190
        ' The cast fails at once if that menu title opens some other form type.
        Return CType(Abre("S-2190 - Registro Preliminar de Admissão"), f77ESORegPrelimS2190)
    End Function

    Private Function Linha(ByVal codigo As Integer) As ADODB.Recordset
        ' Reads straight from the table, so assertions check what was persisted rather than what
        ' the screen displays.
        Return Sql("SELECT * FROM ESO_REG_PRELIMINAR WHERE Codigo = " & codigo)
    End Function

    <Fact>
    Public Sub TypingAMonth_ListsItsRegistrations_AndAnInvalidMonthShows535()
        Dim f As f77ESORegPrelimS2190 = Tela()
        Assert.Equal("Ana Souza", f.grRegPrelim.TextMatrix(1, 2))
        Assert.Equal("Bruno Lima", f.grRegPrelim.TextMatrix(2, 2))
        ' The grid shows the CPF masked, while the table stores bare digits.
        Assert.Equal("529.982.247-25", f.grRegPrelim.TextMatrix(1, 3))
        ' The job appears as code-denomination, taken from the seeded CES_CARGO row for code "10".
        Assert.Equal("10-Analista", f.grRegPrelim.TextMatrix(1, 14))
        ' Pay unit 6 is displayed together with its description.
        Assert.Equal("6-Por Tarefa", f.grRegPrelim.TextMatrix(1, 16))
        Assert.Equal("Sim", f.grRegPrelim.TextMatrix(2, 6))
        ' Typing a yyyyMM month reloads the grid straight away. For 202402, only the third
        ' registration matches, so row 2 comes back empty.
        f.txeCompet.Text = "202402"
        Assert.Equal("Caio Reis", f.grRegPrelim.TextMatrix(1, 2))
        Assert.Equal("", f.grRegPrelim.TextMatrix(2, 2))
        ' Month 13 is refused, and the screen reports it through a message.
        f.txeCompet.Text = "202413"
        Assert.Equal("Competência inválida.", Mensagens.Last())
    End Sub

    <Fact>
    Public Sub Inclui_SavesANewRegistration_AndEnterOnAWrongCpfShows275()
        Dim f As f77ESORegPrelimS2190 = Tela()
        f.CRTBAR1.CR_ClicaBotao(CRToolBar80.crEnumTBBotoes.crNovo)
        ' The three seeded codes are 1 to 3, so the new record is given 4.
        Assert.Equal("4", f.txCodigo.Text)
        f.txCPF.Text = "11111111112"
        ' The CPF is checked when Enter is pressed in the field; this one has wrong check digits.
        Tecla(f.txCPF, Keys.Enter)
        Assert.Equal("CPF inválido.", Mensagens.Last())

        f.txNome.Text = "Dora Melo"
        f.txCPF.Text = "52998224725"
        f.cbFilial.ListIndex = 0
        f.txDtNascimento.Text = "03/04/1999"
        f.txDtAdmissao.Text = "02/" & Mes
        f.SSTab1.Tab = 1
        ' The tab must be shown before its pick-list button is clicked. Escolha returns the index
        ' of the list line whose first column is "103", choosing that category.
        CRPLst80.PL.Escolha = Function(linhas) linhas.FindIndex(Function(l) l(0) = "103")
        f.cmdPlist_000.PerformClick()
        f.SSTab1.Tab = 3
        CRPLst80.PL.Escolha = Function(linhas) linhas.FindIndex(Function(l) l(0) = "2")
        ' Picking job "2" also fills the CBO from CES_CARGO, which gives 411005.
        f.cmdPlist_001.PerformClick()
        Assert.Equal("411005", f.txCBO.Text)
        f.opESNatAtividade(0).Value = True
        ' The salary is typed in Brazilian format. It is stored as 1500.75.
        f.txSalario.Text = "1.500,75"
        ' The combo index is zero-based while the stored code is not: index 4 is saved as
        ' unidSalFixo 5, and index 0 just below is saved as tpContrato 1.
        f.cbUnidPagto.ListIndex = 4
        f.cbTpContrato.ListIndex = 0
        f.CRTBAR1.CR_ClicaBotao(CRToolBar80.crEnumTBBotoes.crTbSalvar)

        Dim rs As ADODB.Recordset = Linha(4)
        Assert.Equal("Dora Melo", rs("NomeExtenso").Value)
        Assert.Equal("52998224725", rs("NroCPF").Value)
        Assert.Equal(New Date(1999, 4, 3), rs("DtNascimento").Value)
        Assert.Equal("103", rs("codCateg").Value)
        Assert.Equal("2", rs("codCargo").Value)
        Assert.Equal(1500.75, rs("vlrSalFixo").Value)
        ' The L suffix makes the expected value a Long. A boxed Integer would not equal the Long
        ' held by the field.
        Assert.Equal(5L, rs("unidSalFixo").Value)
        Assert.Equal(1L, rs("tpContrato").Value)
        Assert.Equal(1L, rs("natAtividade").Value)
        ' The saved row joins the grid as row 3, after the two current-month registrations.
        Assert.Equal("Dora Melo", f.grRegPrelim.TextMatrix(3, 2))
    End Sub

    <Fact>
    Public Sub ClickShows_EditSaves_CancelaRestores_AndExcluiDeletesAfterConfirmation()
        Dim f As f77ESORegPrelimS2190 = Tela()
        Clica(f.grRegPrelim, 1)
        Assert.Equal("Ana Souza", f.txNome.Text)
        ' A single click only shows the record; the edit frame stays disabled.
        Assert.False(f.frEdicao.Enabled)

        ' With True, the click opens the row for editing, as the frame becoming enabled shows. The
        ' first registration has a term date, and its term field is editable.
        Clica(f.grRegPrelim, 1, True)
        Assert.True(f.frEdicao.Enabled)
        Assert.True(f.txDtTermino.Enabled)
        f.txNome.Text = "Ana Souza Lima"
        f.CRTBAR1.CR_ClicaBotao(CRToolBar80.crEnumTBBotoes.crTbSalvar)
        Assert.Equal("Ana Souza Lima", Linha(1)("NomeExtenso").Value)
        ' Saving a name change keeps the seeded term date on day 28 of the current month.
        Assert.Equal(New Date(Today.Year, Today.Month, 28), Linha(1)("dtTermino").Value)

        f.CRTBAR1.CR_ClicaBotao(CRToolBar80.crEnumTBBotoes.TBAltera)
        f.txNome.Text = "Outro Nome"
        f.CRTBAR1.CR_ClicaBotao(CRToolBar80.crEnumTBBotoes.TBCancela)
        ' Cancel puts back the last saved value, and nothing is written.
        Assert.Equal("Ana Souza Lima", f.txNome.Text)
        Assert.Equal("Ana Souza Lima", Linha(1)("NomeExtenso").Value)

        ' Resposta answers the confirmation prompt. With No, all three rows remain.
        Resposta = MsgBoxResult.No
        f.CRTBAR1.CR_ClicaBotao(CRToolBar80.crEnumTBBotoes.tbbDELETE)
        Assert.Equal(3, Conta("ESO_REG_PRELIMINAR"))
        Resposta = MsgBoxResult.Yes
        f.CRTBAR1.CR_ClicaBotao(CRToolBar80.crEnumTBBotoes.tbbDELETE)
        Assert.Equal("Confirma a exclusão?", Mensagens.Last())
        Assert.Equal(0, Conta("ESO_REG_PRELIMINAR", "Codigo = 1"))
        ' Once the row is deleted, the grid reloads and the next registration moves up to row 1.
        Assert.Equal("Bruno Lima", f.grRegPrelim.TextMatrix(1, 2))
    End Sub

    <Fact>
    Public Sub GeraMatricula_GivesTheNextNumber_AndTheMarksRefuseSentRows()
        Dim f As f77ESORegPrelimS2190 = Tela()
        Clica(f.grRegPrelim, 1, True)
        f.SSTab1.Tab = 1
        f.cmdGeraNvMatr.PerformClick()
        ' The first registration carries matrícula '7', and generating gives the next number, 8.
        Assert.Equal("8", f.txMatrESocial.Text)
        ' When the worker is marked as already admitted, generating is refused.
        f.chkAdmitido.Value = 1
        f.cmdGeraNvMatr.PerformClick()
        Assert.Equal("Colaborador já admitido no Registro de Pessoal. A matrícula não pode ser alterada!", Mensagens.Last())

        f.CmdSelTodasFolhas.PerformClick()
        ' Select-all marks only rows that have not been sent, so row 2, already sent, gets no
        ' picture.
        Assert.Same(f.picOk.Picture, CelulaMarca(f, 1))
        Assert.Null(CelulaMarca(f, 2))
        f.CmdDesTodasFolhas.PerformClick()
        Assert.Null(CelulaMarca(f, 1))
        ' A single click on a sent row is refused, and its mark cell stays empty.
        Clica(f.grRegPrelim, 2)
        Assert.StartsWith("Registro já enviado ao eSocial!", Mensagens.Last())
        Assert.Null(CelulaMarca(f, 2))
    End Sub

    Private Shared Function CelulaMarca(ByVal f As f77ESORegPrelimS2190, ByVal linha As Integer) As Image
        ' Moves the grid's current cell to column 9, the mark column, before reading CellPicture.
        ' Callers should expect Row and Col to stay changed afterwards.
        f.grRegPrelim.Row = linha
        f.grRegPrelim.Col = 9
        Return f.grRegPrelim.CellPicture
    End Function

    <Fact>
    Public Sub Envio_WritesTheEventRow_MarksTheRegistration_AndASignedXml()
        ' Points the signing library at the test certificate. Without it, the signed XML checked
        ' below could not be produced.
        CR77LibWS_eSocial.vCaminhoCertificado = Certificado()
        Dim f As f77ESORegPrelimS2190 = Tela()
        f.cmdEnviaEvento.PerformClick()
        ' Sending with nothing marked stops and shows a message.
        Assert.Equal("Não há registros selecionados para envio ao eSocial!", Mensagens.Last())

        ' A single click marks row 1 for sending.
        Clica(f.grRegPrelim, 1)
        Sql("DELETE FROM ESO_PARAMETRO_EMPRESA WHERE EmpNroSequencial = 4")
        f.cmdEnviaEvento.PerformClick()
        Assert.Equal("Informe o parâmetro de empresa nº 4", Mensagens.Last())
        ' Without parameter 4, sending stops before it writes anything: no event row, and Gerado
        ' is still 0.
        Assert.Equal(0, Conta("ESO_CAD_TRABALHADOR"))
        Assert.Equal(0L, Linha(1)("Gerado").Value)
        Sql("INSERT INTO ESO_PARAMETRO_EMPRESA VALUES ('1', 4, '" & PastaXml & "')")
        f.cmdEnviaEvento.PerformClick()
        Assert.StartsWith("Arquivos XML gerados com sucesso em", Mensagens.Last())
        Assert.Equal(1L, Linha(1)("Gerado").Value)
        Dim rs As ADODB.Recordset = Sql("SELECT * FROM ESO_CAD_TRABALHADOR")
        Assert.Equal("S-2190", rs("Evento").Value)
        ' A first send gives indRetificacao 1. The idEvento read next is both the file-name suffix
        ' and the Id attribute.
        Assert.Equal("1_1", rs("chvIdentificacao").Value)
        Assert.Equal("S", rs("Exportado").Value)
        Assert.Equal(1L, rs("indRetificacao").Value)
        Dim idEvento As String = CStr(rs("idEvento").Value)

        ' Whitespace must be preserved, or the reloaded document no longer matches the bytes that
        ' were digested when it was signed.
        Dim xml As New XmlDocument With {.PreserveWhitespace = True}
        xml.Load(PastaXml & "S2190_" & idEvento & ".xml")
        Dim ns As New XmlNamespaceManager(xml.NameTable)
        ' The elements sit in the document's default namespace, and XPath needs a prefix bound to
        ' it to reach them.
        ns.AddNamespace("e", xml.DocumentElement.NamespaceURI)
        Assert.Equal(idEvento, xml.SelectSingleNode("//e:evtAdmPrelim/@Id", ns).Value)
        Assert.Equal("52998224725", xml.SelectSingleNode("//e:infoRegPrelim/e:cpfTrab", ns).InnerText)
        Assert.Equal(Format(Today, "yyyy-MM") & "-05", xml.SelectSingleNode("//e:infoRegPrelim/e:dtAdm", ns).InnerText)
        ' The XML uses a decimal point and no padding, whatever the screen shows.
        Assert.Equal("2500.5", xml.SelectSingleNode("//e:infoRegCTPS/e:vrSalFx", ns).InnerText)
        Assert.Equal(Format(Today, "yyyy-MM") & "-28", xml.SelectSingleNode("//e:infoRegCTPS/e:dtTerm", ns).InnerText)
        Dim assinatura As New SignedXml(xml)
        assinatura.LoadXml(CType(xml.GetElementsByTagName("Signature", SignedXml.XmlDsigNamespaceUrl)(0), XmlElement))
        ' CheckSignature with no arguments checks against the key carried in the signature's own
        ' KeyInfo.
        Assert.True(assinatura.CheckSignature())

        ' Once the government returns its receipt, a new send of the same CPF rectifies it.
        Sql("UPDATE ESO_CAD_TRABALHADOR SET nrReciboRetorno = '1.2.3'; UPDATE ESO_REG_PRELIMINAR SET Gerado = 0")
        ' Switching to another month and back reloads the grid, so the reset Gerado flag becomes
        ' visible.
        f.txeCompet.Text = "202402"
        f.txeCompet.Text = Format(Today, "yyyyMM")
        Clica(f.grRegPrelim, 1)
        f.cmdEnviaEvento.PerformClick()
        Dim novo As ADODB.Recordset = Sql("SELECT * FROM ESO_CAD_TRABALHADOR WHERE nrReciboRetorno = ''")
        ' The new send is the row without a return receipt. It is a rectification (2) and carries
        ' the earlier receipt in nrRecibo.
        Assert.Equal(2L, novo("indRetificacao").Value)
        Assert.Equal("1.2.3", novo("nrRecibo").Value)
    End Sub

    <Fact>
    Public Sub Envio_WithoutTheEmployerParameter_StopsAndClosesItsProgress_AndWithoutTheBranchStartGoesOn()
        ' Company parameter 1 is removed. The send must stop with the employer message, close its
        ' progress window and enable the button again.
        Sql("DELETE FROM ESO_PARAMETRO_EMPRESA WHERE EmpNroSequencial = 1")
        Dim f As f77ESORegPrelimS2190 = Tela()
        Clica(f.grRegPrelim, 1)
        f.cmdEnviaEvento.PerformClick()
        Assert.StartsWith("Defina a filial matriz/empregador", Mensagens.Last())
        Assert.DoesNotContain(Application.OpenForms.Cast(Of Form)(), Function(j) j.Text.StartsWith("Admissão de Trabalhador"))
        Assert.True(f.cmdEnviaEvento.Enabled)

        ' With parameter 1 back, removing branch parameter 1 does not stop the send: one event row
        ' is written.
        Sql("INSERT INTO ESO_PARAMETRO_EMPRESA VALUES ('1', 1, '1'); DELETE FROM ESO_PARAMETRO_FILIAL WHERE FilNroSequencial = 1")
        f.cmdEnviaEvento.PerformClick()
        Assert.Equal(1, Conta("ESO_CAD_TRABALHADOR"))
    End Sub

    <Fact>
    Public Sub Imprime_WritesTheReportRequestForTheMonth()
        Dim f As f77ESORegPrelimS2190 = Tela()
        f.CRTBAR1.CR_ClicaBotao(CRToolBar80.crEnumTBBotoes.crBotImprimir)
        ' Printing writes a request file into the system temp folder instead of showing a report.
        Dim pedido As String = File.ReadAllText(Path.Combine(CR77LibLogin.HSIS.DiretorioTemp, "Relatorio_ESORegPrelimAdm30.txt"))
        Assert.Contains("{ESO_REG_PRELIMINAR.CodEmpresa} = '1'", pedido)
        ' Year and month are written without padding, so for month 3 the text reads "In
        ' Date(<year>,3,1)".
        Assert.Contains("In Date(" & Today.Year & "," & Today.Month & ",1)", pedido)
        Assert.StartsWith("Pedido do relatório gravado em", Mensagens.Last())
    End Sub
End Class
