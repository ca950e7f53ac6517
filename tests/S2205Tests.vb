Imports System.IO
Imports System.Security.Cryptography.Xml
Imports System.Xml

''' <summary>The registration and contract changes screen, f77ESOS2205AltCadVinc, opened from the menu.</summary>
Public Class S2205Tests
    Inherits TesteBase

    Private Const Titulo As String = "S-2205/S-2206/S-2306 - Alterações Cadastrais e Contratuais"
    ''' <summary>
    ''' A fresh temporary folder for each test instance, so runs never read one another's XML. It
    ''' ends in "/" because the tests append file names such as "S2205_" &amp; idEvento &amp; ".xml"
    ''' directly.
    ''' </summary>
    Private ReadOnly PastaXml As String = Path.Combine(Path.GetTempPath(), "prvsoc30-xml-" & Guid.NewGuid().ToString("N")) & "/"

    ''' <summary>The two employees, sent once by the initial load (their history), then Ana renamed.</summary>
    Public Sub New()
        ' Seeds the shared test people for the current month. PastaXml is passed in, and the
        ' exported XML files are later read from that folder.
        PessoasDeTeste.Insere(AddressOf Sql, PastaXml, Format(Today, "yyyy-MM"))
        ' Runs the S-2200 initial load with the same tab 1, reference date and update steps as
        ' Gera, so each worker has recorded data that later generations are compared against.
        Dim carga As f77ESOS2100CadInicialVinc = CType(Abre("S-2200 - Carga Inicial"), f77ESOS2100CadInicialVinc)
        carga.SSTab1.Tab = 1
        carga.txeDataReferencia.Text = Format(Today, "dd/MM/yyyy")
        carga.cmdAtualizacao.PerformClick()
        carga.Close()
        ' Pauses just over one second so the next generation does not share a whole-second time
        ' with the load. The last test matches dependant rows by HoraGeracao, which shows that
        ' generations are told apart by that time.
        Threading.Thread.Sleep(1100)
        ' The rename comes after the load, so it is the one difference the default comparison
        ' finds.
        Sql("UPDATE MATRICULA_EXTERNA SET mteNomeExtenso = 'Ana Souza Lima' WHERE mteCodPessoa = 10")
    End Sub

    ''' <summary>
    ''' Opens the screen, switches to the generation tab (index 1), sets today as the reference date
    ''' and runs the comparison. It returns the open form so callers can switch to tab 0 to list,
    ''' export or edit, or close it.
    ''' </summary>
    Private Function Gera() As f77ESOS2205AltCadVinc
        Dim f As f77ESOS2205AltCadVinc = CType(Abre(Titulo), f77ESOS2205AltCadVinc)
        f.SSTab1.Tab = 1
        f.txeDataReferencia.Text = Format(Today, "dd/MM/yyyy")
        f.cmdAtualizacao.PerformClick()
        Return f
    End Function

    <Fact>
    Public Sub Geracao_WritesAnS2205ForTheWorkerWhoseDataChanged_AndARerunKeepsIt()
        Dim f As f77ESOS2205AltCadVinc = Gera()
        ' Exactly one S-2205 is expected, because only the renamed worker differs from the loaded
        ' data.
        Assert.Equal(1, Conta("ESO_CAD_TRABALHADOR", "Evento = 'S-2205'"))
        Dim rs As ADODB.Recordset = Sql("SELECT * FROM ESO_CAD_TRABALHADOR WHERE Evento = 'S-2205'")
        Assert.Equal("Ana Souza Lima", rs("nomeTrab").Value)
        ' A "1" somewhere in ChaveAlteracao marks at least one changed field.
        Assert.Contains("1", CStr(rs("ChaveAlteracao").Value))
        f.Close()
        ' After a one-second pause, a second generation must still leave a single S-2205 row, so a
        ' rerun neither adds a duplicate nor loses the row.
        Threading.Thread.Sleep(1100)
        Gera()
        Assert.Equal(1, Conta("ESO_CAD_TRABALHADOR", "Evento = 'S-2205'"))
    End Sub

    <Fact>
    Public Sub EachEventListsItsGenerations_AndEnvioWritesSignedS2205AndS2206Xml_MarkingOnlySignedRows()
        ' Export signs every XML file, so the certificate path is set before anything is exported.
        ' Later in this test the path is broken on purpose.
        CR77LibWS_eSocial.vCaminhoCertificado = Certificado()
        ' A salary change for person 20 is a contractual change. It must produce an S-2206 for
        ' that worker's CPF only, while the renamed worker gets none.
        Sql("UPDATE PESSOA_FIS_FUNC SET pffValorSalario = 1900 WHERE pffCodPessoa = 20")
        Dim f As f77ESOS2205AltCadVinc = Gera()
        Assert.Equal(1, Conta("ESO_CAD_TRABALHADOR", "Evento = 'S-2206' AND cpfTrab = '11144477735'"))
        Assert.Equal(0, Conta("ESO_CAD_TRABALHADOR", "Evento = 'S-2206' AND cpfTrab = '52998224725'"))
        ' Tab 0 lists the generations for the competence typed as yyyyMM. The single generation
        ' gives ListCount 1.
        f.SSTab1.Tab = 0
        f.txeCompet.Text = Format(Today, "yyyyMM")
        Assert.Equal(1, f.lstLista.ListCount)
        f.lstLista.SelectedIndex = 0
        ' Row 0 of GridHeader is the header, so row 1 column 29 holds the first event's worker
        ' name.
        Assert.Equal("Ana Souza Lima", f.GridHeader.TextMatrix(1, 29))
        f.cmdExportacao.PerformClick()
        Assert.StartsWith("Arquivos XML gerados com sucesso em", Mensagens.Last())
        Dim id2205 As String = CStr(Sql("SELECT idEvento FROM ESO_CAD_TRABALHADOR WHERE Evento = 'S-2205'")("idEvento").Value)
        ' PreserveWhitespace keeps the text exactly as it was signed. Otherwise reformatting could
        ' change the digested content and make CheckSignature fail.
        Dim xml As New XmlDocument With {.PreserveWhitespace = True}
        xml.Load(PastaXml & "S2205_" & id2205 & ".xml")
        Dim ns As New XmlNamespaceManager(xml.NameTable)
        ' XPath cannot match a default namespace without a prefix, so "e" is bound to the root
        ' element's namespace.
        ns.AddNamespace("e", xml.DocumentElement.NamespaceURI)
        Assert.Equal("Ana Souza Lima", xml.SelectSingleNode("//e:dadosTrabalhador/e:nmTrab", ns).InnerText)
        Assert.Equal("ana@x.com", xml.SelectSingleNode("//e:dadosTrabalhador/e:contato/e:emailPrinc", ns).InnerText)
        ' CheckSignature with no arguments verifies the enveloped signature using the key from the
        ' signature's own KeyInfo.
        Dim assinatura As New SignedXml(xml)
        assinatura.LoadXml(CType(xml.GetElementsByTagName("Signature", SignedXml.XmlDsigNamespaceUrl)(0), XmlElement))
        Assert.True(assinatura.CheckSignature())

        ' opAlter(1) switches the list to S-2206 generations. There is exactly one.
        f.opAlter(1).Value = True
        Assert.Equal(1, f.lstLista.ListCount)
        f.lstLista.SelectedIndex = 0
        Dim caminho As String = CR77LibWS_eSocial.vCaminhoCertificado
        ' A missing certificate file makes signing fail, and the message ends in "HASSINA 2". The
        ' next assertion shows that the S-2206 row stays unmarked, so rows are marked only after
        ' they are signed.
        CR77LibWS_eSocial.vCaminhoCertificado = caminho & ".ausente"
        f.cmdExportacao.PerformClick()
        Assert.EndsWith("HASSINA 2", Mensagens.Last())
        Assert.Equal(1, Conta("ESO_CAD_TRABALHADOR", "Evento = 'S-2206' AND IFNULL(Exportado, '') <> 'S'"))
        ' With the path restored, the same export now succeeds and writes S2206_<idEvento>.xml.
        CR77LibWS_eSocial.vCaminhoCertificado = caminho
        f.cmdExportacao.PerformClick()
        Dim id2206 As String = CStr(Sql("SELECT idEvento FROM ESO_CAD_TRABALHADOR WHERE Evento = 'S-2206'")("idEvento").Value)
        xml.Load(PastaXml & "S2206_" & id2206 & ".xml")
        ns = New XmlNamespaceManager(xml.NameTable)
        ns.AddNamespace("e", xml.DocumentElement.NamespaceURI)
        Assert.Equal("1900", xml.SelectSingleNode("//e:remuneracao/e:vrSalFx", ns).InnerText)
        ' IFNULL counts a null Exportado as unsent. Zero here means both events were marked by
        ' their successful exports.
        Assert.Equal(0, Conta("ESO_CAD_TRABALHADOR", "Evento IN ('S-2205', 'S-2206') AND IFNULL(Exportado, '') <> 'S'"))

        ' Month 13 is rejected as soon as the text is set, with no button click needed.
        f.txeCompet.Text = "202413"
        Assert.Equal("Competência inválida.", Mensagens.Last())
    End Sub

    <Fact>
    Public Sub EditaSalva_Cancela_Exclui_AndS3000OfASentRow()
        Dim f As f77ESOS2205AltCadVinc = Gera()
        f.SSTab1.Tab = 0
        f.txeCompet.Text = Format(Today, "yyyyMM")
        f.lstLista.SelectedIndex = 0
        ' Selects grid row 1 and edits it. The assertion shows that txCampo(4) is saved into
        ' nrReciboRetorno, and that the save writes one AUDITORIA row mentioning S2205.
        Clica(f.GridHeader, 1)
        f.CRTBAR1.CR_ClicaBotao(CRToolBar80.crEnumTBBotoes.tbbEDIT)
        f.txCampo(4).Text = "1.2.999"
        f.CRTBAR1.CR_ClicaBotao(CRToolBar80.crEnumTBBotoes.crTbSalvar)
        Assert.Equal(1, Conta("ESO_CAD_TRABALHADOR", "Evento = 'S-2205' AND nrReciboRetorno = '1.2.999'"))
        Assert.Equal(1, Conta("AUDITORIA", "audTexto LIKE '%S2205%'"))

        ' Runs two passes. In the first (False), a trigger aborts every insert into
        ' ESO_EXCL_EVENTOS, so no success message may appear. In the second (True), the trigger is
        ' dropped and the S-3000 is generated. Each pass first marks the row as sent.
        For Each salvaExclusao As Boolean In {False, True}
            Sql("UPDATE ESO_CAD_TRABALHADOR SET Exportado = 'S' WHERE Evento = 'S-2205'")
            Sql(If(salvaExclusao, "DROP TRIGGER falha", "CREATE TRIGGER falha BEFORE INSERT ON ESO_EXCL_EVENTOS BEGIN SELECT RAISE(ABORT, 'disco cheio'); END"))
            ' Setting -1 before 0 forces a fresh selection change, so the grid reloads with the
            ' row's current Exportado value.
            f.lstLista.SelectedIndex = -1
            f.lstLista.SelectedIndex = 0
            Clica(f.GridHeader, 1)
            ' cmdExcluiEvento must be followed by a new click on the row before cmdGeraExclEvento.
            ' The S-2306 test shows that without that click the screen reports that no event is
            ' selected.
            f.cmdExcluiEvento.PerformClick()
            Clica(f.GridHeader, 1)
            f.cmdGeraExclEvento.PerformClick()
            Assert.Equal(salvaExclusao, Mensagens.Last().StartsWith("Foi gerado o evento de exclusão"))
        Next
        ' Only the second pass stored an exclusion. It carries the receipt saved by the edit
        ' above, now in nrReciboEvento, together with the excluded event's code.
        Assert.Equal("1.2.999", Sql("SELECT nrReciboEvento FROM ESO_EXCL_EVENTOS")("nrReciboEvento").Value)
        Assert.Equal("S-2205", Sql("SELECT Evento FROM ESO_EXCL_EVENTOS")("Evento").Value)

        f.lstLista.SelectedIndex = -1
        f.lstLista.SelectedIndex = 0
        ' The toolbar delete asks to remove the whole generation; its prompt is the last message.
        ' Afterwards no S-2205 rows remain.
        f.CRTBAR1.CR_ClicaBotao(CRToolBar80.crEnumTBBotoes.tbbDELETE)
        Assert.StartsWith(" Você confirma a exclusão de toda geração", Mensagens.Last())
        Assert.Equal(0, Conta("ESO_CAD_TRABALHADOR", "Evento = 'S-2205'"))
    End Sub

    <Fact>
    Public Sub S2306ForAnIntern_AndTheGridsDependantsF4PanelAndMarks()
        CR77LibWS_eSocial.vCaminhoCertificado = Certificado()
        ' Adds person 30 with pesTipoPessoa '5' and the internship columns filled in. The contract
        ' starts on the 7th of the current month.
        Sql("INSERT INTO MATRICULA_EXTERNA (mteCodPessoa, mteCodEmpresa, mteNroFilial, mteNomeExtenso, mteNroMatrExterno, mteCandidato, mteUltSituacao) VALUES (30, '1', 1, 'Caio Reis', 503, 0, '1')")
        Sql("INSERT INTO PESSOA_PESS (pesCodPessoa, pesTipoPessoa, pesESResidExterior) VALUES (30, '5', 0); INSERT INTO PESSOA_FISICA (pfiCodPessoa, pfiCPFNumeroDigito, pfiDataNascimento, pfiSexo) VALUES (30, '39053344705', '2004-02-03', '1')")
        Sql("INSERT INTO PESSOA_FIS_FUNC (pffCodPessoa, pffCodCargo, pffESMatrESocialTx, pffValorSalario, pffCodHorario, pffESESNatEstagio, pffESESNivEstagio) VALUES (30, '10', 'ES-503', 900, 'H1', 1, '1')")
        Sql("INSERT INTO PESSOA_FUNC (pfuCodPessoa, pfuCodLotacao, pfuDtInicioContrato, pfuTipoContrato, pfuESCodCateg, pfuCodGRPS, pfuTipoSalario) VALUES (30, '01', '" & Format(Today, "yyyy-MM") & "-07', '1', '901', 1, '5')")
        ' A dependant of person 10, which the dependants window must show later.
        Sql("INSERT INTO DEPENDENTE (CodPessoa, NroDepend, ESTpDepESocial, NomeDepend, DataNascDep, CPFNumeroDigito, SexoDepend, ValidoIRRF, IdadeLimiteIRRF, ValidoSalFam, IdadeLimiteSF, ESIncapFisicaMental) VALUES (10, 1, '03', 'Lia Souza', '2015-04-02', '39053344705', '1', 1, 21, 1, 14, 0)")
        ' The S-2300 load opens the same form class as the S-2200 load and records person 30's
        ' initial data.
        Dim inicio As f77ESOS2100CadInicialVinc = CType(Abre("S-2300 - Carga Inicial"), f77ESOS2100CadInicialVinc)
        inicio.SSTab1.Tab = 1
        inicio.txeDataReferencia.Text = Format(Today, "dd/MM/yyyy")
        inicio.cmdAtualizacao.PerformClick()
        inicio.Close()
        Threading.Thread.Sleep(1100)
        ' Changing person 30's salary after the load gives that person an S-2306.
        Sql("UPDATE PESSOA_FIS_FUNC SET pffValorSalario = 950 WHERE pffCodPessoa = 30")

        Dim f As f77ESOS2205AltCadVinc = Gera()
        Assert.Equal(1, Conta("ESO_CAD_TRABALHADOR", "Evento = 'S-2306'"))
        f.SSTab1.Tab = 0
        f.txeCompet.Text = Format(Today, "yyyyMM")
        ' opAlter(2) lists the S-2306 generations. Exporting writes S2306_<idEvento>.xml.
        f.opAlter(2).Value = True
        f.lstLista.SelectedIndex = 0
        f.cmdExportacao.PerformClick()
        Dim id2306 As String = CStr(Sql("SELECT idEvento FROM ESO_CAD_TRABALHADOR WHERE Evento = 'S-2306'")("idEvento").Value)
        Assert.True(File.Exists(PastaXml & "S2306_" & id2306 & ".xml"))

        ' Returns to the S-2205 list. Here cmdExcluiEvento is not followed by a row click, so
        ' cmdGeraExclEvento finds nothing selected.
        f.opAlter(0).Value = True
        f.lstLista.SelectedIndex = 0
        Clica(f.GridHeader, 1)
        f.cmdExcluiEvento.PerformClick()
        f.cmdGeraExclEvento.PerformClick()
        Assert.Equal("Não há nenhum evento selecionado para a exclusão!", Mensagens.Last())
        f.cmdExcluiEvento.PerformClick()

        Clica(f.GridHeader, 1)
        ' Modal runs the click and returns the modal dialog of the given type. Sub-item 2 of the
        ' first list entry holds the dependant's name.
        Dim dependentes As f77ESOS2100CadInicialVincDep = Modal(Of f77ESOS2100CadInicialVincDep)(AddressOf f.cmdDependentes.PerformClick)
        Assert.Equal("Lia Souza", dependentes.lvDependentes.Items(0).SubItems(2).Text)

        ' F4 with a grid cell selected writes the grid to S2205.csv in the system temporary
        ' directory.
        f.GridHeader.Row = 1
        f.GridHeader.Col = 2
        Tecla(f, Keys.F4)
        Assert.Contains("Ana Souza Lima", File.ReadAllText(CR77LibLogin.HSIS.DiretorioTemp & "S2205.csv"))
        ' Passing True to Clica opens the communication summary panel. DoEvents lets it appear,
        ' Single asserts it is the only one open, and it is closed so it cannot affect later
        ' tests.
        Clica(f.GridHeader, 1, True)
        Application.DoEvents()
        Dim painel As f77ESOPainelComunicacaoResumo = Application.OpenForms.OfType(Of f77ESOPainelComunicacaoResumo)().Single()
        painel.Close()
    End Sub

    <Fact>
    Public Sub ThePersonSelectorLimitsWhoIsCompared_AndACallerOpensItsEvent()
        Dim f As f77ESOS2205AltCadVinc = CType(Abre(Titulo), f77ESOS2205AltCadVinc)
        ' The person selector and the first lstDados(3) entry narrow the comparison to one person
        ' who has no change, so no S-2205 is written.
        f.CRMATR1.cbPessoa.SelectedIndex = f.CRMATR1.cbPessoa.Items.IndexOf("502 - Bruno Lima")
        f.lstDados(3).Selected(0) = True
        f.SSTab1.Tab = 1
        f.txeDataReferencia.Text = Format(Today, "dd/MM/yyyy")
        f.cmdAtualizacao.PerformClick()
        Assert.Equal(0, Conta("ESO_CAD_TRABALHADOR", "Evento = 'S-2205'"))
        f.Close()

        ' A new dependant gives person 20 a change as well. A full rerun then produces two S-2205
        ' rows.
        Sql("INSERT INTO DEPENDENTE (CodPessoa, NroDepend, ESTpDepESocial, NomeDepend, DataNascDep, CPFNumeroDigito, SexoDepend, ValidoIRRF, IdadeLimiteIRRF, ValidoSalFam, IdadeLimiteSF, ESIncapFisicaMental) VALUES (20, 1, '03', 'Rui Lima', '2016-04-02', '', '0', 1, 21, 1, 14, 0)")
        Gera().Close()
        Assert.Equal(2, Conta("ESO_CAD_TRABALHADOR", "Evento = 'S-2205'")) ' Ana and Bruno in one batch
        Dim idEvento As String = CStr(Sql("SELECT idEvento FROM ESO_CAD_TRABALHADOR WHERE Evento = 'S-2205' AND cpfTrab = '52998224725'")("idEvento").Value)
        ' AbreTela, given an idEvento, opens the screen for that event. Activate and DoEvents are
        ' needed so the form's loading runs before the grid is read.
        Dim g As f77ESOS2205AltCadVinc = CType(PrivSoc30.AbreTela("f77ESOS2205AltCadVinc", idEvento), f77ESOS2205AltCadVinc)
        CType(g, Form).Activate()
        Application.DoEvents()
        Assert.Equal({"Ana Souza Lima", ""}, {g.GridHeader.TextMatrix(1, 29), g.GridHeader.TextMatrix(2, 29)}) ' that event alone
    End Sub

    <Fact>
    Public Sub ADependantAddedBesideAnS2206_KeepsTheSameS2205WithItsFlagOnEveryRerun()
        ' A dependant and a salary change in the same run produce both an S-2206 and an S-2205 for
        ' person 20.
        Sql("INSERT INTO DEPENDENTE (CodPessoa, NroDepend, ESTpDepESocial, NomeDepend, DataNascDep, CPFNumeroDigito, SexoDepend, ValidoIRRF, IdadeLimiteIRRF, ValidoSalFam, IdadeLimiteSF, ESIncapFisicaMental) VALUES (20, 1, '03', 'Rui Lima', '2016-04-02', '', '0', 1, 21, 1, 14, 0)")
        Sql("UPDATE PESSOA_FIS_FUNC SET pffValorSalario = 1900 WHERE pffCodPessoa = 20")
        ' Each of three runs, one second apart, must keep exactly one S-2206 and an S-2205. That
        ' S-2205 must keep its flag, with one dependant row stamped with the same HoraGeracao as
        ' the S-2205.
        For execucao As Integer = 1 To 3
            Gera().Close()
            Assert.Equal(1, Conta("ESO_CAD_TRABALHADOR", "Evento = 'S-2206' AND cpfTrab = '11144477735'"))
            Dim rs As ADODB.Recordset = Sql("SELECT * FROM ESO_CAD_TRABALHADOR WHERE Evento = 'S-2205' AND cpfTrab = '11144477735'")
            Assert.False(rs.EOF, "run " & execucao)
            ' Mid is 1-based, so this reads the 194th character of ChaveAlteracao.
            Assert.Equal("1", Mid(CStr(rs("ChaveAlteracao").Value), 194, 1)) ' dependants changed
            Assert.Equal(1, Conta("ESO_CAD_TRABALHADOR_DEP", "CodPessoa = 20 AND HoraGeracao = '" & CStr(rs("HoraGeracao").Value) & "'"))
            Threading.Thread.Sleep(1100)
        Next
    End Sub
End Class
