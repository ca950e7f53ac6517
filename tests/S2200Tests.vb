Imports System.IO
Imports System.Security.Cryptography.Xml
Imports System.Xml

''' <summary>The workers' events screen, f77ESOS2100CadInicialVinc, opened from the menu in its modes.</summary>
Public Class S2200Tests
    Inherits TesteBase

    ''' <summary>
    ''' One unique temporary folder per instance, ending in a slash because the tests build file
    ''' paths by concatenation. It is handed to the seed, which makes it the folder the XML is
    ''' written to.
    ''' </summary>
    Private ReadOnly PastaXml As String = Path.Combine(Path.GetTempPath(), "prvsoc30-xml-" & Guid.NewGuid().ToString("N")) & "/"
    ''' <summary>
    ''' "yyyy-MM" here, unlike the other screen's tests: it is used inside SQL date literals and in
    ''' expected XML dates such as Mes &amp; "-05".
    ''' </summary>
    Private ReadOnly Mes As String = Format(Today, "yyyy-MM")

    Public Sub New()
        ' Sql is passed as a delegate so the seed runs against this test's database, with the same
        ' folder and month the assertions use.
        PessoasDeTeste.Insere(AddressOf Sql, PastaXml, Mes)
    End Sub

    Private Function Tela(ByVal titulo As String) As f77ESOS2100CadInicialVinc
        ' One form class serves several menu titles, each opening it in a different mode:
        ' admissions, initial load, S-2300, S-2190.
        Return CType(Abre(titulo), f77ESOS2100CadInicialVinc)
    End Function

    ''' <summary>The initial load generated up to today from its screen, which is closed again.</summary>
    Private Sub GeraCargaInicial()
        Dim carga As f77ESOS2100CadInicialVinc = Tela("S-2200 - Carga Inicial")
        carga.SSTab1.Tab = 1
        ' A reference date of today takes in everyone admitted up to now. Closing the screen
        ' leaves the generated batch in the table for the caller.
        carga.txeDataReferencia.Text = Format(Today, "dd/MM/yyyy")
        carga.cmdAtualizacao.PerformClick()
        carga.Close()
    End Sub

    <Fact>
    Public Sub Admissoes_GeneratesOneRowPerWorkerAdmittedInThePeriod()
        Dim f As f77ESOS2100CadInicialVinc = Tela("S-2200 - Admissões")
        f.SSTab1.Tab = 1
        f.txeDataInicial.Text = "01/" & Format(Today, "MM/yyyy")
        ' Date.DaysInMonth returns 28 to 31, so the period always ends on a real last day of the
        ' month.
        f.txeDataFinal.Text = Format(New Date(Today.Year, Today.Month, Date.DaysInMonth(Today.Year, Today.Month)), "dd/MM/yyyy")
        f.cmdAtualizacao.PerformClick()
        ' Only one seeded worker is admitted within the current month, so one S-2200 row is
        ' written.
        Assert.Equal(1, Conta("ESO_CAD_TRABALHADOR", "Evento = 'S-2200'"))
        Dim rs As ADODB.Recordset = Sql("SELECT * FROM ESO_CAD_TRABALHADOR")
        Assert.Equal("52998224725", rs("cpfTrab").Value)
        ' Rows from the admissions mode get cadIni "N"; the initial-load mode writes "S".
        Assert.Equal("N", rs("cadIni").Value)
        Assert.True(IsDBNull(rs("dtTermino").Value))
    End Sub

    Private Function Gera(ByVal titulo As String) As f77ESOS2100CadInicialVinc
        Dim f As f77ESOS2100CadInicialVinc = Tela(titulo)
        ' The period is set on tab 1 before generating. The form is returned still open so tests
        ' can look at its list and grid.
        f.SSTab1.Tab = 1
        f.txeDataInicial.Text = "01/" & Format(Today, "MM/yyyy")
        f.txeDataFinal.Text = Format(New Date(Today.Year, Today.Month, Date.DaysInMonth(Today.Year, Today.Month)), "dd/MM/yyyy")
        f.cmdAtualizacao.PerformClick()
        Return f
    End Function

    <Fact>
    Public Sub ABatch_FillsTheGrid_AndEnvioWritesASignedS2200Xml()
        CR77LibWS_eSocial.vCaminhoCertificado = Certificado()
        Dim f As f77ESOS2100CadInicialVinc = Gera("S-2200 - Admissões")
        ' The regex is anchored at both ends, so the entry must be exactly date, time and "0001",
        ' with nothing else.
        Assert.Equal(1, f.lstLista.ListCount)
        Assert.Matches("^\d\d/\d\d/\d{4} - \d\d:\d\d:\d\d - 0001$", CStr(f.lstLista.Items(0)))
        f.SSTab1.Tab = 0
        ' Tab 0 is shown and the batch is selected to fill GridHeader; column 6 holds the CPF.
        f.lstLista.SelectedIndex = 0
        Assert.Equal("52998224725", f.GridHeader.TextMatrix(1, 6))
        f.cmdExportacao.PerformClick()
        Assert.StartsWith("Arquivos XML gerados com sucesso em", Mensagens.Last())
        Dim idEvento As String = CStr(Sql("SELECT idEvento FROM ESO_CAD_TRABALHADOR")("idEvento").Value)
        Assert.Equal("S", Sql("SELECT Exportado FROM ESO_CAD_TRABALHADOR")("Exportado").Value)
        Dim xml As New XmlDocument With {.PreserveWhitespace = True}
        xml.Load(PastaXml & "S2200_" & idEvento & ".xml")
        Dim ns As New XmlNamespaceManager(xml.NameTable)
        ns.AddNamespace("e", xml.DocumentElement.NamespaceURI)
        Assert.Equal("52998224725", xml.SelectSingleNode("//e:trabalhador/e:cpfTrab", ns).InnerText)
        Assert.Equal("Ana Souza", xml.SelectSingleNode("//e:trabalhador/e:nmTrab", ns).InnerText)
        Assert.Equal(Mes & "-05", xml.SelectSingleNode("//e:infoCeletista/e:dtAdm", ns).InnerText)
        ' The matrícula comes from the seeded eSocial registration field.
        Assert.Equal("ES-501", xml.SelectSingleNode("//e:vinculo/e:matricula", ns).InnerText)
        Dim assinatura As New SignedXml(xml)
        assinatura.LoadXml(CType(xml.GetElementsByTagName("Signature", SignedXml.XmlDsigNamespaceUrl)(0), XmlElement))
        Assert.True(assinatura.CheckSignature())
    End Sub

    <Fact>
    Public Sub TheGridShowsEachWorkersOwnMaritalStatusAndEducation_EvenWhenNotInformed()
        ' Moving person 20's contract start into the current month puts a second worker in the
        ' batch.
        Sql("UPDATE PESSOA_FUNC SET pfuDtInicioContrato = '" & Mes & "-06' WHERE pfuCodPessoa = 20")
        Dim f As f77ESOS2100CadInicialVinc = Gera("S-2200 - Admissões")
        ' The codes are cleared after generation, so the grid must show blanks for this worker
        ' instead of carrying over the other row's values.
        Sql("UPDATE ESO_CAD_TRABALHADOR SET EstadoCivil = 0, grauInstrucao = 0 WHERE cpfTrab = '11144477735'")
        f.SSTab1.Tab = 0
        f.lstLista.SelectedIndex = 0
        ' Each row is reduced to "CPF|marital status|first two characters of education" and
        ' sorted, so the check does not depend on the grid's row order.
        Dim linhas = {1, 2}.Select(Function(l) f.GridHeader.TextMatrix(l, 6) & "|" & f.GridHeader.TextMatrix(l, 32) & "|" & Left(f.GridHeader.TextMatrix(l, 33), 2)).OrderBy(Function(l) l)
        Assert.Equal({"11144477735||", "52998224725|1 - Solteiro|09"}, linhas)
    End Sub

    <Fact>
    Public Sub Envio_WritesAStatutoryWorkersRegime_AndARowThatRaisesAnErrorIsNoSuccess()
        CR77LibWS_eSocial.vCaminhoCertificado = Certificado()
        Dim f As f77ESOS2100CadInicialVinc = Gera("S-2200 - Admissões")
        f.SSTab1.Tab = 0
        f.lstLista.SelectedIndex = 0
        ' Changing the stored row after generation is enough: export reads these columns, and
        ' regime 2 with an RP plan puts indTetoRGPS into the XML.
        Sql("UPDATE ESO_CAD_TRABALHADOR SET tpRegimeTrab = 2, tpPlanRP = 1, indTetoRGPS = 'S'")
        f.cmdExportacao.PerformClick()
        Assert.StartsWith("Arquivos XML gerados com sucesso em", Mensagens.Last())
        ' No whitespace preservation is needed, since the signature is not checked here.
        Dim xml As New XmlDocument
        xml.Load(PastaXml & "S2200_" & CStr(Sql("SELECT idEvento FROM ESO_CAD_TRABALHADOR")("idEvento").Value) & ".xml")
        Assert.Equal("S", xml.GetElementsByTagName("indTetoRGPS")(0).InnerText)

        Sql("UPDATE ESO_CAD_TRABALHADOR SET Exportado = 'N', defMotoraInfoDefic = NULL") ' a row whose generation raises an error, and the user goes on
        f.cmdExportacao.PerformClick()
        ' When the only pending row fails, the success message must not appear.
        Assert.StartsWith("ATENÇÃO - Não houve geração de arquivos XML!", Mensagens.Last())
    End Sub

    <Fact>
    Public Sub CargaInicial_TakesEveryoneAdmittedUpToTheReferenceDate_AsInitialLoad()
        Dim f As f77ESOS2100CadInicialVinc = Tela("S-2200 - Carga Inicial")
        Assert.InRange(f.lstLista.Bounds.Bottom, f.lblTitLista.Bounds.Bottom, 610) ' the list of generations below its title, within the window as designed (610 pixels high)
        f.SSTab1.Tab = 1
        f.txeDataReferencia.Text = Format(Today, "dd/MM/yyyy")
        f.cmdAtualizacao.PerformClick()
        ' Both seeded workers admitted up to today are taken, each flagged cadIni "S".
        Assert.Equal(2, Conta("ESO_CAD_TRABALHADOR", "Evento = 'S-2200' AND cadIni = 'S'"))
        f.SSTab1.Tab = 1
        f.txeDataReferencia.Text = ""
        f.cmdAtualizacao.PerformClick()
        ' A blank reference date is refused, with the two-date period message.
        Assert.Equal("Informe as duas datas do período.", Mensagens.Last())
    End Sub

    <Fact>
    Public Sub TrabalhadorSemVinculo_GeneratesS2300ForTheInterns_AndItsSignedXml()
        CR77LibWS_eSocial.vCaminhoCertificado = Certificado()
        ' Person 30 is seeded as an intern: category 901, internship nature and level, and a
        ' contract start on day 7 of the current month, so the S-2300 mode picks him up.
        Sql("INSERT INTO MATRICULA_EXTERNA (mteCodPessoa, mteCodEmpresa, mteNroFilial, mteNomeExtenso, mteNroMatrExterno, mteCandidato, mteUltSituacao) VALUES (30, '1', 1, 'Caio Reis', 503, 0, '1')")
        Sql("INSERT INTO PESSOA_PESS (pesCodPessoa, pesTipoPessoa, pesESResidExterior, pesTelefone, pesEmail) VALUES (30, '5', 0, '(19) 99999-0000', 'caio@x.com'); INSERT INTO PESSOA_FISICA (pfiCodPessoa, pfiCPFNumeroDigito, pfiDataNascimento, pfiSexo) VALUES (30, '39053344705', '2004-02-03', '1')")
        Sql("INSERT INTO PESSOA_FIS_FUNC (pffCodPessoa, pffCodCargo, pffESMatrESocialTx, pffValorSalario, pffCodHorario, pffESESNatEstagio, pffESESNivEstagio) VALUES (30, '10', 'ES-503', 900, 'H1', 1, '1')")
        Sql("INSERT INTO PESSOA_FUNC (pfuCodPessoa, pfuCodLotacao, pfuDtInicioContrato, pfuTipoContrato, pfuESCodCateg, pfuCodGRPS, pfuTipoSalario) VALUES (30, '01', '" & Mes & "-07', '1', '901', 1, '5')")
        Dim f As f77ESOS2100CadInicialVinc = Gera("S-2300 - Trabalhador Sem Vínculo - Início")
        Assert.Equal(1, Conta("ESO_CAD_TRABALHADOR", "Evento = 'S-2300' AND cpfTrab = '39053344705'"))
        f.SSTab1.Tab = 0
        f.lstLista.SelectedIndex = 0
        f.cmdExportacao.PerformClick()
        Assert.StartsWith("Arquivos XML gerados com sucesso em", Mensagens.Last())
        Dim idEvento As String = CStr(Sql("SELECT idEvento FROM ESO_CAD_TRABALHADOR")("idEvento").Value)
        Assert.Contains("<emailPrinc>caio@x.com</emailPrinc>", File.ReadAllText(PastaXml & "S2300_" & idEvento & ".xml")) ' the contact, without the alternative ones

        ' With parameter 4 removed, export stops. Exportado is reset to NULL rather than 'N', and
        ' the row is still treated as pending.
        Sql("DELETE FROM ESO_PARAMETRO_EMPRESA WHERE EmpNroSequencial = 4; UPDATE ESO_CAD_TRABALHADOR SET Exportado = NULL")
        f.cmdExportacao.PerformClick()
        Assert.Equal("Informe o parâmetro de empresa nº 4", Mensagens.Last())
        ' Stopping on the missing parameter marks nothing as exported.
        Assert.Equal(0, Conta("ESO_CAD_TRABALHADOR", "Exportado = 'S'"))
    End Sub

    <Fact>
    Public Sub EditaSalva_ChangesTheControlFieldsWithAudit_AndExcluiDeletesARowOrTheWholeBatch()
        ' A second admitted worker in the batch lets deleting one row be told apart from deleting
        ' the batch.
        Sql("UPDATE PESSOA_FUNC SET pfuDtInicioContrato = '" & Mes & "-06' WHERE pfuCodPessoa = 20")
        Dim f As f77ESOS2100CadInicialVinc = Gera("S-2200 - Admissões")
        f.SSTab1.Tab = 0
        f.lstLista.SelectedIndex = 0
        Clica(f.GridHeader, 1)
        f.CRTBAR1.CR_ClicaBotao(CRToolBar80.crEnumTBBotoes.tbbEDIT)
        ' txCampo(4) is the return-receipt field. Saving writes it and an audit line whose text
        ' ends with the new value.
        f.txCampo(4).Text = "1.2.345"
        f.CRTBAR1.CR_ClicaBotao(CRToolBar80.crEnumTBBotoes.crTbSalvar)
        Assert.Equal(1, Conta("ESO_CAD_TRABALHADOR", "nrReciboRetorno = '1.2.345'"))
        Assert.Equal(1, Conta("AUDITORIA", "audTexto LIKE 'S2200 Admissões/Edita/%Recibo Retorno Informado: 1.2.345'"))

        f.CRTBAR1.CR_ClicaBotao(CRToolBar80.crEnumTBBotoes.tbbEDIT)
        f.txCampo(4).Text = "9"
        ' Cancelling leaves the saved receipt in place.
        f.CRTBAR1.CR_ClicaBotao(CRToolBar80.crEnumTBBotoes.tbbCancel)
        Assert.Equal(1, Conta("ESO_CAD_TRABALHADOR", "nrReciboRetorno = '1.2.345'"))

        Clica(f.GridHeader, 1)
        f.CRTBAR1.CR_ClicaBotao(CRToolBar80.crEnumTBBotoes.tbbEDIT)
        ' While a row is open for editing, delete removes that row only, so one of the two
        ' remains.
        f.CRTBAR1.CR_ClicaBotao(CRToolBar80.crEnumTBBotoes.tbbDELETE)
        Assert.Equal("Confirma a exclusão?", Mensagens.Last())
        Assert.Equal(1, Conta("ESO_CAD_TRABALHADOR"))

        f.lstLista.SelectedIndex = -1
        ' Clearing and reselecting the batch drops the row context. Delete then works on the whole
        ' generation; its prompt starts with a space.
        f.lstLista.SelectedIndex = 0
        f.CRTBAR1.CR_ClicaBotao(CRToolBar80.crEnumTBBotoes.tbbDELETE)
        Assert.StartsWith(" Você confirma a exclusão de toda geração", Mensagens.Last())
        Assert.Equal(0, Conta("ESO_CAD_TRABALHADOR"))
    End Sub

    <Fact>
    Public Sub ExclusaoEventos_MakesS3000RowsOfTheMarkedSentRows_AndRefusesRowsWithoutReceipt()
        Sql("UPDATE PESSOA_FUNC SET pfuDtInicioContrato = '" & Mes & "-06' WHERE pfuCodPessoa = 20")
        Dim f As f77ESOS2100CadInicialVinc = Gera("S-2200 - Admissões")
        ' Only the first worker is given a receipt, so the second can show the refusal.
        Sql("UPDATE ESO_CAD_TRABALHADOR SET Exportado = 'S', nrReciboRetorno = '1.1.777' WHERE cpfTrab = '52998224725'")
        f.SSTab1.Tab = 0
        f.lstLista.SelectedIndex = 0
        Clica(f.GridHeader, 1)
        ' This switches the grid into marking rows for exclusion.
        f.cmdExcluiEvento.PerformClick()
        Clica(f.GridHeader, 2)
        Assert.Equal("Somente registros com Recibo de Retorno do ambiente do eSocial podem ser selecionados!", Mensagens.Last())
        Clica(f.GridHeader, 1)
        ' Generating writes one ESO_EXCL_EVENTOS row with the original event, its receipt and the
        ' CPF, and sets the source row's Exportado to "E".
        f.cmdGeraExclEvento.PerformClick()
        Assert.StartsWith("Foi gerado o evento de exclusão", Mensagens.Last())
        Dim rs As ADODB.Recordset = Sql("SELECT * FROM ESO_EXCL_EVENTOS")
        Assert.Equal("S-2200", rs("Evento").Value)
        Assert.Equal("1.1.777", rs("nrReciboEvento").Value)
        Assert.Equal("52998224725", rs("cpfTrab").Value)
        Assert.Equal("E", Sql("SELECT Exportado FROM ESO_CAD_TRABALHADOR WHERE cpfTrab = '52998224725'")("Exportado").Value)
        Assert.Equal(1, Conta("ESO_EXCL_EVENTOS"))
    End Sub

    <Fact>
    Public Sub Dependentes_ShowsTheWorkersDependantsOfTheBatch_AndTheXmlCarriesThem()
        ' Two dependants of person 10, the second without a CPF, so the XML has to carry a
        ' dependant that has no CPF.
        Sql("INSERT INTO DEPENDENTE (CodPessoa, NroDepend, ESTpDepESocial, NomeDepend, DataNascDep, CPFNumeroDigito, SexoDepend, ValidoIRRF, IdadeLimiteIRRF, ValidoSalFam, IdadeLimiteSF, ESIncapFisicaMental) VALUES (10, 1, '03', 'Lia Souza', '2015-04-02', '39053344705', '1', 1, 21, 1, 14, 0), (10, 2, '03', 'Rui Souza', '2017-06-09', '', '0', 1, 21, 1, 14, 0)")
        Gera("S-2200 - Admissões").Close()
        ' Batch times have one-second resolution, as the hh:mm:ss list text shows. Waiting over a
        ' second keeps the rerun from sharing the first batch's time.
        Threading.Thread.Sleep(1100)
        Dim f As f77ESOS2100CadInicialVinc = Gera("S-2200 - Admissões") ' a rerun replaces the event with its dependants
        ' A single row for the dependant after two runs shows that the rerun replaced the event
        ' instead of adding to it.
        Assert.Equal(1, Conta("ESO_CAD_TRABALHADOR_DEP", "nomeDep = 'Lia Souza'"))
        f.SSTab1.Tab = 0
        f.lstLista.SelectedIndex = 0
        Clica(f.GridHeader, 1)
        ' Modal clicks the button and returns the dialog it opens, so its list can be read while
        ' the dialog is showing.
        Dim dependentes As f77ESOS2100CadInicialVincDep = Modal(Of f77ESOS2100CadInicialVincDep)(AddressOf f.cmdDependentes.PerformClick)
        Assert.Equal("Lia Souza", dependentes.lvDependentes.Items(0).SubItems(2).Text)

        ' The XML carries one group per dependant.
        CR77LibWS_eSocial.vCaminhoCertificado = Certificado()
        f.cmdExportacao.PerformClick()
        Assert.StartsWith("Arquivos XML gerados com sucesso em", Mensagens.Last())
        Dim xml As New XmlDocument()
        xml.Load(PastaXml & "S2200_" & CStr(Sql("SELECT idEvento FROM ESO_CAD_TRABALHADOR")("idEvento").Value) & ".xml")
        Dim ns As New XmlNamespaceManager(xml.NameTable)
        ns.AddNamespace("e", xml.DocumentElement.NamespaceURI)
        ' The nodes come out in the order of the dependants' numbers, 1 then 2.
        Assert.Equal({"Lia Souza", "Rui Souza"}, xml.SelectNodes("//e:dependente/e:nmDep", ns).Cast(Of XmlNode)().Select(Function(n) n.InnerText).ToArray())
    End Sub

    <Fact>
    Public Sub AdmissaoPreliminar_GeneratesS2190RowsAndExportsThem()
        CR77LibWS_eSocial.vCaminhoCertificado = Certificado()
        Dim f As f77ESOS2100CadInicialVinc = Gera("S-2190 - Admissão Preliminar (geração)")
        ' In this mode, generation writes S-2190 rows into the same table.
        Assert.Equal(1, Conta("ESO_CAD_TRABALHADOR", "Evento = 'S-2190'"))
        f.SSTab1.Tab = 0
        f.lstLista.SelectedIndex = 0
        f.cmdExportacao.PerformClick()
        Assert.StartsWith("Arquivos XML gerados com sucesso em", Mensagens.Last())
        Dim idEvento As String = CStr(Sql("SELECT idEvento FROM ESO_CAD_TRABALHADOR")("idEvento").Value)
        Assert.True(File.Exists(PastaXml & "S2190_" & idEvento & ".xml"))
    End Sub

    <Fact>
    Public Sub F4WritesTheGrid_ACallerOpensItsEvent_AndADoubleClickOpensThePanel()
        GeraCargaInicial()
        Dim idEvento As String = CStr(Sql("SELECT idEvento FROM ESO_CAD_TRABALHADOR WHERE cpfTrab = '11144477735'")("idEvento").Value)
        ' Opening with an idEvento as the second argument makes the screen load only that event's
        ' row out of the two-row batch.
        Dim f As f77ESOS2100CadInicialVinc = CType(PrivSoc30.AbreTela("S-2200 - Carga Inicial", idEvento), f77ESOS2100CadInicialVinc) ' as the start with its two arguments
        ' Activating and pumping messages lets the screen's load handling finish before the grid
        ' is read.
        CType(f, Form).Activate()
        Application.DoEvents()
        Assert.Equal({"11144477735", ""}, {f.GridHeader.TextMatrix(1, 6), f.GridHeader.TextMatrix(2, 6)}) ' that event alone of its batch of two

        f.GridHeader.Row = 1
        f.GridHeader.Col = 2
        ' F4 on the grid exports it to S2200.csv in the system temp folder.
        Tecla(f, Keys.F4)
        Assert.Contains("11144477735", File.ReadAllText(CR77LibLogin.HSIS.DiretorioTemp & "S2200.csv"))

        Clica(f.GridHeader, 1, True)
        Application.DoEvents()
        ' Single fails unless exactly one summary panel opened from the double click. Closing it
        ' keeps it out of OpenForms in later tests.
        Dim painel As f77ESOPainelComunicacaoResumo = Application.OpenForms.OfType(Of f77ESOPainelComunicacaoResumo)().Single()
        CType(painel, Form).Activate()
        Assert.Contains(idEvento, painel.txResumo.Text)
        painel.Close()
    End Sub

    <Fact>
    Public Sub ACallerOpensAnEventOfTheSecondBranch_AndTheScreenSelectsThatBranchsLine()
        ' Person 10 moves to a new branch 2, so the initial load produces one batch line per
        ' branch.
        Sql("INSERT INTO FILIAL VALUES ('1', 2, 'Filial', 0, '12345678000276', '', ''); UPDATE MATRICULA_EXTERNA SET mteNroFilial = 2 WHERE mteCodPessoa = 10")
        GeraCargaInicial()
        Dim f As f77ESOS2100CadInicialVinc = CType(PrivSoc30.AbreTela("S-2200 - Carga Inicial", CStr(Sql("SELECT idEvento FROM ESO_CAD_TRABALHADOR WHERE NroFilial = 2")("idEvento").Value)), f77ESOS2100CadInicialVinc)
        CType(f, Form).Activate()
        Application.DoEvents()
        ' Both branch lines are listed, and index 1, the event's own branch, is the one selected.
        Assert.Equal({"2", "1"}, {CStr(f.lstLista.ListCount), CStr(f.lstLista.SelectedIndex)}) ' both branches listed, the event's own selected
        Assert.Equal({"52998224725", ""}, {f.GridHeader.TextMatrix(1, 6), f.GridHeader.TextMatrix(2, 6)})
    End Sub

    <Fact>
    Public Sub CargaInicialTSV_AndThePersonSelector_LimitWhoIsGenerated()
        Dim f As f77ESOS2100CadInicialVinc = Tela("S-2200 - Carga Inicial")
        f.cmdTodDes(2).PerformClick()
        ' After cmdTodDes(2), choosing person 502 in the selector leaves one entry in lstDados(3).
        ' Generation then takes only that person.
        f.CRMATR1.cbPessoa.SelectedIndex = f.CRMATR1.cbPessoa.Items.IndexOf("502 - Bruno Lima")
        Assert.Equal(1, f.lstDados(3).ListCount)
        f.SSTab1.Tab = 1
        f.txeDataReferencia.Text = Format(Today, "dd/MM/yyyy")
        f.cmdAtualizacao.PerformClick()
        Assert.Equal(1, Conta("ESO_CAD_TRABALHADOR"))
        Assert.Equal("11144477735", Sql("SELECT cpfTrab FROM ESO_CAD_TRABALHADOR")("cpfTrab").Value)

        Dim g As f77ESOS2100CadInicialVinc = Tela("S-2300 - Carga Inicial")
        g.SSTab1.Tab = 1
        g.txeDataReferencia.Text = Format(Today, "dd/MM/yyyy")
        g.cmdAtualizacao.PerformClick()
        ' No seeded person is an intern, so the S-2300 initial load writes nothing.
        Assert.Equal(0, Conta("ESO_CAD_TRABALHADOR", "Evento = 'S-2300'"))
        ' Dropping a table the generation reads forces a database error. The database's own text
        ' reaches the message.
        Sql("DROP TABLE PESSOA_PESS")
        g.SSTab1.Tab = 1
        g.cmdAtualizacao.PerformClick()
        Assert.Contains("no such table: PESSOA_PESS", Mensagens.Last())
    End Sub

    <Fact>
    Public Sub Geracao_StopsOnReversedDates_TheMissingParameters_AndAStartBeforeTheESocialStart()
        Dim f As f77ESOS2100CadInicialVinc = Tela("S-2200 - Admissões")
        f.SSTab1.Tab = 1
        f.txeDataInicial.Text = "10/" & Format(Today, "MM/yyyy")
        f.txeDataFinal.Text = "09/" & Format(Today, "MM/yyyy")
        f.cmdAtualizacao.PerformClick()
        ' A final date before the initial one is refused before anything else is checked.
        Assert.Equal("A data final não pode ser anterior à data inicial.", Mensagens.Last())

        Sql("DELETE FROM ESO_PARAMETRO_EMPRESA WHERE EmpNroSequencial = 1")
        Gera("S-2200 - Admissões")
        Assert.StartsWith("Defina a filial matriz/empregador", Mensagens.Last())
        Assert.DoesNotContain(Application.OpenForms.Cast(Of Form)(), Function(j) j.Text = "Admissões (S-2200)")

        Sql("INSERT INTO ESO_PARAMETRO_EMPRESA VALUES ('1', 1, '1'); UPDATE ESO_PARAMETRO_FILIAL SET FilConteudoParam = '2099-01' WHERE FilNroSequencial = 1")
        Gera("S-2200 - Admissões")
        ' Branch parameter 1 holds the eSocial start month. '2099-01' becomes the first day of
        ' that month, 01/01/2099, and earlier dates are refused.
        Assert.StartsWith("ATENÇÃO - O Evento S-2200 não pode ser gerado com data inferior a 01/01/2099", Mensagens.Last())

        Sql("DELETE FROM ESO_PARAMETRO_FILIAL WHERE FilNroSequencial = 630")
        Gera("S-2200 - Admissões")
        ' Without branch parameter 630, generation stops and writes no rows.
        Assert.Equal("Informe o parametro de Filial nº 630", Mensagens.Last())
        Assert.Equal(0, Conta("ESO_CAD_TRABALHADOR"))
    End Sub

    <Fact>
    Public Sub AMonthListsItsBatches_ABigBatchPagesBy1500_AndAnInvalidMonthShows535()
        Gera("S-2200 - Admissões").Close()
        Dim lote As ADODB.Recordset = Sql("SELECT DataGeracao, HoraGeracao FROM ESO_CAD_TRABALHADOR")
        ' 1501 extra rows are copied with the generated row's date and time, so they join its
        ' batch and the list still shows one entry. Names are padded to four digits with
        ' substr('0000' || i, -4), so 7 becomes "Nome 0007" and 1501 stays "Nome 1501". With 1502
        ' rows and pages of 1500, two rows go to the next page, and the test expects "Nome 1501"
        ' as its second row.
        Sql("WITH RECURSIVE n(i) AS (SELECT 1 UNION ALL SELECT i + 1 FROM n WHERE i < 1501) INSERT INTO ESO_CAD_TRABALHADOR (DataGeracao, HoraGeracao, CodEmpresa, NroFilial, chvIdentificacao, Evento, cadIni, nomeTrab, cpfTrab) " &
            "SELECT '" & Format(lote("DataGeracao").Value, "yyyy-MM-dd") & "', '" & lote("HoraGeracao").Value & "', '1', 1, 'x' || i || '_1', 'S-2200', 'N', 'Nome ' || substr('0000' || i, -4), '' FROM n")
        Dim f As f77ESOS2100CadInicialVinc = Tela("S-2200 - Admissões")
        f.txeCompet.Text = Format(Today, "yyyyMM")
        Assert.Equal(1, f.lstLista.ListCount)
        f.lstLista.SelectedIndex = 0
        Assert.True(f.cmpProximo.Enabled)
        ' Row 1501 lies past the first page. Column 6 is empty there.
        Assert.Equal("", f.GridHeader.TextMatrix(1501, 6))
        f.cmpProximo.PerformClick()
        Assert.Equal("Nome 1501", f.GridHeader.TextMatrix(2, 29))
        f.txeCompet.Text = "202413"
        Assert.Equal("Competência inválida.", Mensagens.Last())
    End Sub
End Class
