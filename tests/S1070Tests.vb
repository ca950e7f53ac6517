Imports System.IO
Imports System.Reflection
Imports System.Security.Cryptography.X509Certificates
Imports System.Security.Cryptography.Xml
Imports System.Xml

''' <summary>The S-1070 screen, f77ESOS1070TabProcessos, opened from the menu.</summary>
Public Class S1070Tests
    Inherits TesteBase

    ''' <summary>
    ''' Each test instance gets its own temporary folder, ending in "/", which is written as company
    ''' parameter 4 so exported XML can be found there.
    ''' </summary>
    Private ReadOnly PastaXml As String = Path.Combine(Path.GetTempPath(), "prvsoc30-xml-" & Guid.NewGuid().ToString("N")) & "/"
    Private ReadOnly Hoje As String = Format(Today, "yyyyMM")

    ''' <summary>
    ''' Gives the company an S-1000 already generated and one judicial process in branch 1 with
    ''' decision 5.
    ''' </summary>
    Public Sub New()
        Sql("INSERT INTO EMPRESA VALUES ('1', 'Empresa Teste', '1'); INSERT INTO FILIAL VALUES ('1', 1, 'Matriz', 0, '12345678000195', '', '')")
        Sql("INSERT INTO ESO_PARAMETRO_EMPRESA VALUES ('1', 1, '1'), ('1', 4, '" & PastaXml & "')")
        Sql("INSERT INTO ESO_PARAMETRO_FILIAL VALUES ('1', 1, 1, '2024-01'), ('1', 1, 20, '2062'), ('1', 1, 630, '2')")
        Sql("INSERT INTO ESO_CTR_GER_EVENTO (CodEmpresa, Evento, Gerado, nrReciboRetorno) VALUES ('1', 'S-1000', 1, '1.1.0000000000000000001')")
        Sql("INSERT INTO ESO_PROCESSO_ESOCIAL (eprCodEmpresa, eprNroFilial, eprNrProcesso, eprTpProcesso, eprIndDecisao, eprDtDecisao, eprIndDeposito, eprIndAutoriaProcJud, eprCodSusp, eprIndMatProc, eprUFVaraProcJud, eprCodMunicProcJud, eprIdVaraProcJud) " &
            "VALUES ('1', 1, '00012345620245030001', 2, 5, '2024-02-10', 2, 1, '1001', 1, 'SP', '3509502', '12')")
    End Sub

    Private Function Tela() As f77ESOS1070TabProcessos
        Return CType(Abre("S-1070 - Tabela de Processos"), f77ESOS1070TabProcessos)
    End Function

    ''' <summary>Runs "Apuração" and answers its question with Yes.</summary>
    Private Function Apura() As f77ESOS1070TabProcessos
        ' The calculation's confirmation is answered by the base class's default reply, which the
        ' summary above gives as Yes.
        Dim f As f77ESOS1070TabProcessos = Tela()
        f.cmdAtualizacao.PerformClick()
        Return f
    End Function

    ''' <summary>
    ''' filtro is pasted into the WHERE clause, and the default "1 = 1" matches every row. A null
    ''' Exportado is shown as empty, which leaves a trailing space.
    ''' </summary>
    Private Function Linhas(Optional ByVal filtro As String = "1 = 1") As List(Of String)
        Dim r As New List(Of String)
        Dim rs As ADODB.Recordset = Sql("SELECT Operacao, IdentProcesso, ChaveAlteracao, Exportado FROM ESO_S1070_TAB_PROCESSO WHERE " & filtro & " ORDER BY Operacao, Exportado")
        Do While Not rs.EOF
            r.Add(rs("Operacao").Value & " " & rs("IdentProcesso").Value & " " & If(IsDBNull(rs("Exportado").Value), "", rs("Exportado").Value))
            rs.MoveNext()
        Loop
        Return r
    End Function

    <Fact>
    Public Sub TypingAMonth_ListsItsBatches_AndAnInvalidMonthShows535()
        ' Four batches: 5 March and 20 February with tpAmb 2, 2 January with tpAmb 2, and 6 March
        ' with tpAmb 1.
        Sql("INSERT INTO ESO_S1070_TAB_PROCESSO (DataGeracao, HoraGeracao, CodEmpresa, NroFilial, IdentProcesso, idChvProcesso, Operacao, tpAmb) VALUES " &
            "('2024-03-05', '10:11:12', '1', 1, '21', '0', 'I', 2), ('2024-02-20', '08:00:00', '1', 1, '21', '0', 'I', 2), ('2024-01-02', '08:00:00', '1', 1, '21', '0', 'I', 2), ('2024-03-06', '09:00:00', '1', 1, '21', '0', 'I', 1)")
        Dim f As f77ESOS1070TabProcessos = Tela()
        f.txeCompet.Text = "202403"
        ' For 202403 the list shows the 5 March and 20 February batches, newest first, as "date -
        ' time - branch". The tpAmb 1 batch and the January one are left out.
        Assert.Equal({"05/03/2024 - 10:11:12 - 0001", "20/02/2024 - 08:00:00 - 0001"}, f.lstLista.Items.Cast(Of String)())
        f.txeCompet.Text = "202413"
        Assert.Equal("Competência inválida.", Mensagens.Last())
    End Sub

    <Fact>
    Public Sub Apuracao_WritesAnInclusionPerProcess_ThenIAndEAfterAChange_AndNothingWithoutOne()
        Dim f As f77ESOS1070TabProcessos = Apura()
        ' IdentProcesso is the process type followed by its number, so type 2 gives "2" +
        ' "00012345620245030001".
        Assert.Equal({"I 200012345620245030001 "}, Linhas())
        Dim rs As ADODB.Recordset = Sql("SELECT * FROM ESO_S1070_TAB_PROCESSO")
        ' A first inclusion gets a change key of 40 zeros.
        Assert.Equal(New String("0"c, 40), rs("ChaveAlteracao").Value)
        ' nrInscricao keeps the first 8 digits of the branch CNPJ, and the event id is "ID1",
        ' those 8 digits zero-padded to 14, then today's date.
        Assert.Equal("12345678", rs("nrInscricao").Value)
        Assert.StartsWith("ID112345678000000" & Format(Today, "yyyyMMdd"), CStr(rs("idEvento").Value))
        Assert.Equal(5L, rs("indSusp").Value)
        ' The calculation writes a text summary to the temp folder, counting what was included.
        Dim resumo As String = File.ReadAllText(CR77LibLogin.HSIS.DiretorioTemp & "Log_S1070_0000.txt")
        Assert.Contains("Total de Registros Incluidos...................: 1", resumo)
        Assert.Equal(1, f.lstLista.ListCount)

        ' The export is acknowledged, then the process changes its decision: a new I and an E.
        Sql("UPDATE ESO_S1070_TAB_PROCESSO SET Exportado = 'S', nroRecibo = '1.1.1'")
        ' Once the row is exported and the decision then changes, the next calculation writes an E
        ' and a new pending I, and the new I's change key is no longer all zeros.
        Sql("UPDATE ESO_PROCESSO_ESOCIAL SET eprIndDecisao = 8")
        f.cmdAtualizacao.PerformClick()
        Assert.Equal({"E 200012345620245030001 ", "I 200012345620245030001 ", "I 200012345620245030001 S"}, Linhas())
        Assert.Contains("1", CStr(Sql("SELECT ChaveAlteracao FROM ESO_S1070_TAB_PROCESSO WHERE Operacao = 'I' AND IFNULL(Exportado, '') = ''")("ChaveAlteracao").Value))

        ' Without changes since the last export, nothing is generated.
        Sql("UPDATE ESO_S1070_TAB_PROCESSO SET Exportado = 'S', nroRecibo = '1.1.2'")
        ' When nothing has changed since the last export, no row is added and the summary says so.
        f.cmdAtualizacao.PerformClick()
        Assert.Equal(3, Conta("ESO_S1070_TAB_PROCESSO"))
        Assert.Contains("O evento S-1070 NÃO foi gerado por não haver alterações nos dados!", File.ReadAllText(CR77LibLogin.HSIS.DiretorioTemp & "Log_S1070_0000.txt"))
    End Sub

    <Fact>
    Public Sub Apuracao_StopsWithoutTheBranchParameter630()
        ' Without branch parameter 630 the calculation stops with this message and writes nothing.
        Sql("DELETE FROM ESO_PARAMETRO_FILIAL WHERE FilNroSequencial = 630")
        Apura()
        Assert.Equal("Informe o parametro de Filial nº 630", Mensagens.Last())
        Assert.Equal(0, Conta("ESO_S1070_TAB_PROCESSO"))
    End Sub

    <Fact>
    Public Sub ClickOnABatchAndARow_FillsTheGridAndTheFields()
        Dim f As f77ESOS1070TabProcessos = Apura()
        f.lstLista.SelectedIndex = 0
        ' Grid column 20 holds the process number, 4 the branch name and 21 the decision as "code
        ' - text".
        Assert.Equal("00012345620245030001", f.GridHeader.TextMatrix(1, 20))
        Assert.Equal("Matriz", f.GridHeader.TextMatrix(1, 4))
        Assert.StartsWith("05 - ", f.GridHeader.TextMatrix(1, 21))
        ' Clicking the row fills the fields: 5 is the operation, 13 the number, 12 the type as
        ' text and 4 the branch.
        Clica(f.GridHeader, 1)
        Assert.Equal("I", f.txCampo(5).Text)
        Assert.Equal("00012345620245030001", f.txCampo(13).Text)
        Assert.Equal("Judicial", f.txCampo(12).Text)
        Assert.Equal("Matriz", f.txCampo(4).Text)
    End Sub

    <Fact>
    Public Sub Salva_SameOperationUpdates_ANewOneMakesAnEvent_AndCollectiveCopiesTheBatch()
        Dim f As f77ESOS1070TabProcessos = Apura()
        f.lstLista.SelectedIndex = 0
        Clica(f.GridHeader, 1)
        f.CRTBAR1.CR_ClicaBotao(CRToolBar80.crEnumTBBotoes.tbbEDIT)
        ' Editing only the receipt keeps operation I, so the save updates the same row.
        f.txCampo(16).Text = "1.1.55"
        f.CRTBAR1.CR_ClicaBotao(CRToolBar80.crEnumTBBotoes.crTbSalvar)
        Assert.Equal("1.1.55", Sql("SELECT nroRecibo FROM ESO_S1070_TAB_PROCESSO")("nroRecibo").Value)
        Assert.Equal(1, Conta("ESO_S1070_TAB_PROCESSO"))

        ' Waits more than a second, so the next batch's generation time, kept to the second,
        ' differs from the previous one.
        Threading.Thread.Sleep(1100)
        f.lstLista.SelectedIndex = 0
        Clica(f.GridHeader, 1)
        f.CRTBAR1.CR_ClicaBotao(CRToolBar80.crEnumTBBotoes.tbbEDIT)
        f.txCampo(5).Text = "A"
        f.CRTBAR1.CR_ClicaBotao(CRToolBar80.crEnumTBBotoes.crTbSalvar)
        Assert.StartsWith(" Você confirma a geração de um evento novo para a operação indicada (A)", Mensagens.Last())
        Assert.Equal({"A 200012345620245030001 ", "I 200012345620245030001 "}, Linhas())
        Assert.Equal(1, Conta("AUDITORIA", "audTexto LIKE 'S1070 Processos/Inclui/%/Processo 2-00012345620245030001'"))

        Threading.Thread.Sleep(1100)
        f.lstLista.SelectedIndex = 0
        Clica(f.GridHeader, 1)
        f.CRTBAR1.CR_ClicaBotao(CRToolBar80.crEnumTBBotoes.tbbEDIT)
        ' Picking the second change option with operation E adds an E row, for three rows in
        ' total.
        f.optAlteracao(1).Value = True
        f.txCampo(5).Text = "E"
        f.CRTBAR1.CR_ClicaBotao(CRToolBar80.crEnumTBBotoes.crTbSalvar)
        Assert.Equal(1, Conta("ESO_S1070_TAB_PROCESSO", "Operacao = 'E'"))
        Assert.Equal(3, Conta("ESO_S1070_TAB_PROCESSO"))
    End Sub

    <Fact>
    Public Sub Exclui_ARowOrTheWholeBatch_KeepsExportedRows()
        ' A second process of type 1 with number '9' becomes IdentProcesso "19".
        Sql("INSERT INTO ESO_PROCESSO_ESOCIAL (eprCodEmpresa, eprNroFilial, eprNrProcesso, eprTpProcesso, eprIndDecisao, eprIndDeposito, eprIndAutoriaProcJud, eprIndMatProc) VALUES ('1', 1, '9', 1, 3, 1, 1, 1)")
        Dim f As f77ESOS1070TabProcessos = Apura()
        ' Only process 19's row is marked exported.
        Sql("UPDATE ESO_S1070_TAB_PROCESSO SET Exportado = 'S' WHERE IdentProcesso = '19'")
        f.lstLista.SelectedIndex = 0
        Resposta = MsgBoxResult.No
        ' With No, both rows stay.
        f.CRTBAR1.CR_ClicaBotao(CRToolBar80.crEnumTBBotoes.tbbDELETE)
        Assert.Equal(2, Conta("ESO_S1070_TAB_PROCESSO"))
        Resposta = MsgBoxResult.Yes
        ' With Yes, the whole batch is deleted except the exported row.
        f.CRTBAR1.CR_ClicaBotao(CRToolBar80.crEnumTBBotoes.tbbDELETE)
        Assert.StartsWith(" Você confirma a exclusão de toda geração", Mensagens.Last())
        Assert.Equal({"I 19 S"}, Linhas())

        f.lstLista.SelectedIndex = 0
        Clica(f.GridHeader, 1)
        ' With the export mark cleared, deleting from the row edit removes that one row and writes
        ' a delete audit entry.
        Sql("UPDATE ESO_S1070_TAB_PROCESSO SET Exportado = NULL")
        f.CRTBAR1.CR_ClicaBotao(CRToolBar80.crEnumTBBotoes.tbbEDIT)
        f.CRTBAR1.CR_ClicaBotao(CRToolBar80.crEnumTBBotoes.tbbDELETE)
        Assert.Equal("Confirma a exclusão?", Mensagens.Last())
        Assert.Equal(0, Conta("ESO_S1070_TAB_PROCESSO"))
        Assert.Equal(1, Conta("AUDITORIA", "audTexto LIKE 'S1070 Processos/Exclui/%/Processo 1-9'"))
    End Sub

    <Fact>
    Public Sub Envio_WritesOneSignedXmlPerRow_AndMarksThemExported()
        ' Sets the certificate used to sign the exported XML.
        CR77LibWS_eSocial.vCaminhoCertificado = Certificado()
        Dim f As f77ESOS1070TabProcessos = Apura()
        Dim idEvento As String = CStr(Sql("SELECT idEvento FROM ESO_S1070_TAB_PROCESSO")("idEvento").Value)
        f.lstLista.SelectedIndex = 0
        ' Export writes one file per row, named "S1070_" + idEvento + ".xml", in the parameter 4
        ' folder, and marks the row as exported.
        f.cmdExportacao.PerformClick()

        Assert.StartsWith("Arquivos XML gerados com sucesso em", Mensagens.Last())
        Assert.Equal({"I 200012345620245030001 S"}, Linhas())
        Dim xml As New XmlDocument With {.PreserveWhitespace = True}
        xml.Load(PastaXml & "S1070_" & idEvento & ".xml")
        Dim ns As New XmlNamespaceManager(xml.NameTable)
        ns.AddNamespace("e", xml.DocumentElement.NamespaceURI)
        Assert.Equal(idEvento, xml.SelectSingleNode("//e:evtTabProcesso/@Id", ns).Value)
        Assert.Equal("00012345620245030001", xml.SelectSingleNode("//e:inclusao/e:ideProcesso/e:nrProc", ns).InnerText)
        ' iniValid is the current month, and decision 5 is written as "05".
        Assert.Equal(Format(Today, "yyyy-MM"), xml.SelectSingleNode("//e:inclusao/e:ideProcesso/e:iniValid", ns).InnerText)
        Assert.Equal("05", xml.SelectSingleNode("//e:infoSusp/e:indSusp", ns).InnerText)
        Assert.Equal("SP", xml.SelectSingleNode("//e:dadosProcJud/e:ufVara", ns).InnerText)
        Dim assinatura As New SignedXml(xml)
        assinatura.LoadXml(CType(xml.GetElementsByTagName("Signature", SignedXml.XmlDsigNamespaceUrl)(0), XmlElement))
        ' The signature is checked against the key embedded in the document. The S-1070 control
        ' row is then marked as generated.
        Assert.True(assinatura.CheckSignature())
        Assert.Equal(1, Conta("ESO_CTR_GER_EVENTO", "Evento = 'S-1070' AND Gerado = 1"))
    End Sub

    <Fact>
    Public Sub Envio_WithoutTheFolderParameter_AsksForIt_AndMarksNothing()
        ' Without company parameter 4, export asks for it and leaves the row unexported.
        Sql("DELETE FROM ESO_PARAMETRO_EMPRESA WHERE EmpNroSequencial = 4")
        Dim f As f77ESOS1070TabProcessos = Apura()
        f.lstLista.SelectedIndex = 0
        f.cmdExportacao.PerformClick()
        Assert.Equal("Informe o parâmetro de empresa nº 4", Mensagens.Last())
        Assert.Equal({"I 200012345620245030001 "}, Linhas())
    End Sub

    <Fact>
    Public Sub F4_WritesTheGridToASpreadsheetFile()
        Dim f As f77ESOS1070TabProcessos = Apura()
        f.lstLista.SelectedIndex = 0
        f.GridHeader.Row = 1
        f.GridHeader.Col = 0
        ' F4 saves the grid to S1070.csv in the temp folder, with a header line starting "Data"
        ' and the process number on the first data line.
        Tecla(f, Keys.F4)
        Dim planilha As String() = File.ReadAllLines(CR77LibLogin.HSIS.DiretorioTemp & "S1070.csv")
        Assert.Contains("00012345620245030001", planilha(1))
        Assert.StartsWith("Data", planilha(0))
    End Sub

    <Fact>
    Public Sub ACallerOpensTheBatchOfAnEvent_AndADoubleClickOpensItsPanel()
        Apura().Close()
        Dim idEvento As String = CStr(Sql("SELECT idEvento FROM ESO_S1070_TAB_PROCESSO")("idEvento").Value)
        Dim f As New f77ESOS1070TabProcessos
        ' An event id set before the form is shown makes it open that event's batch only.
        f.CR_IdEvento = idEvento
        Mostra(f)
        Assert.Equal(1, f.lstLista.ListCount)
        Assert.Equal("00012345620245030001", f.GridHeader.TextMatrix(1, 20))

        ' A double click opens the communication panel. DoEvents lets it appear, and its summary
        ' names the event id and the table.
        Clica(f.GridHeader, 1, True)
        Application.DoEvents()
        Dim painel As Form = Application.OpenForms.OfType(Of f77ESOPainelComunicacaoResumo)().Single()
        CType(painel, Form).Activate()
        Assert.Contains(idEvento, CType(painel, f77ESOPainelComunicacaoResumo).txResumo.Text)
        Assert.Contains("ESO_S1070_TAB_PROCESSO", CType(painel, f77ESOPainelComunicacaoResumo).txResumo.Text)
        painel.Close()
    End Sub
End Class
