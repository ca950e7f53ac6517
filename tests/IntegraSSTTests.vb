Imports System.IO

''' <summary>The SST import screen (f77ESOIntegraSST), its three lists and the environment viewer, opened from the menu.</summary>
Public Class IntegraSSTTests
    Inherits TesteBase

    ''' <summary>
    ''' Menu caption of the import screen, used by AbreImportacao and when a test opens the screen
    ''' without waiting for its timer.
    ''' </summary>
    Private Const Titulo As String = "Integração dos eventos de SST"
    ''' <summary>
    ''' A fresh folder per test instance, ending in "/" so subfolder names can be appended directly;
    ''' all paths here are joined with forward slashes.
    ''' </summary>
    Private ReadOnly Pasta As String = Path.Combine(Path.GetTempPath(), "prvsoc30-sst-" & Guid.NewGuid().ToString("N")) & "/"

    ''' <summary>The employees, and the folders to import from (12), imported (13) and of the outgoing XML (4).</summary>
    Public Sub New()
        ' The people and settings go through the shared helper, which receives Sql for its
        ' inserts, the outgoing XML folder and the current year-month.
        PessoasDeTeste.Insere(AddressOf Sql, Pasta & "xml/", Format(Today, "yyyy-MM"))
        ' The folders are only registered here; the opening test checks that the screen creates
        ' them.
        Sql("INSERT INTO ESO_PARAMETRO_EMPRESA VALUES ('1', 12, '" & Pasta & "importa/'), ('1', 13, '" & Pasta & "importado/')")
        ' Descriptions for the CAT's body-part and causing-agent codes; the import copies them
        ' into nomeParteAtingida and nomeAgenteCausador.
        Sql("INSERT INTO CAD_CARACTERISTICA VALUES ('LOCALATG', '753030000', 'Mão', ''), ('AGCAUAC', '302010200', 'Máquina', '')")
    End Sub

    ''' <summary>An event file of a worker, under the schema's namespace, signed as the sender does.</summary>
    Private Sub Arquivo(ByVal nome As String, ByVal evento As String, ByVal cpf As String, ByVal corpo As String)
        ' CreateDirectory does nothing if the folder exists, so files can be added between runs.
        ' The worker is picked by the CPF in cpfTrab, and the matrícula is always ES-501. The
        ' event Id is "ID" plus the file name, so two files with the same name produce the same
        ' Id.
        Directory.CreateDirectory(Pasta & "importa")
        File.WriteAllText(Pasta & "importa/" & nome, "<?xml version=""1.0""?><eSocial xmlns=""http://www.esocial.gov.br/schema/evt/" & evento & "/v_S_01_02_00""><" & evento & " Id=""ID" & nome & """>" &
            "<ideEvento><indRetif>1</indRetif><tpAmb>2</tpAmb><procEmi>2</procEmi><verProc>SST 1.0</verProc></ideEvento><ideEmpregador><tpInsc>1</tpInsc><nrInsc>12345678</nrInsc></ideEmpregador>" &
            "<ideVinculo><cpfTrab>" & cpf & "</cpfTrab><matricula>ES-501</matricula></ideVinculo>" & corpo & "</" & evento & "><Signature xmlns=""http://www.w3.org/2000/09/xmldsig#""/></eSocial>")
    End Sub

    ''' <summary>
    ''' Accident event body with place, affected body part, causing agent and a medical certificate;
    ''' the second-worker variant cuts the certificate out.
    ''' </summary>
    Private Const Cat As String = "<cat><dtAcid>2026-11-03</dtAcid><tpAcid>1</tpAcid><hrAcid>0930</hrAcid><tpCat>1</tpCat><indCatObito>N</indCatObito><indComunPolicia>N</indComunPolicia><codSitGeradora>200004300</codSitGeradora><iniciatCAT>1</iniciatCAT>" &
        "<localAcidente><tpLocal>1</tpLocal><dscLograd>Rua A</dscLograd><codMunic>3509502</codMunic><uf>SP</uf></localAcidente><parteAtingida><codParteAting>753030000</codParteAting><lateralidade>2</lateralidade></parteAtingida>" &
        "<agenteCausador><codAgntCausador>302010200</codAgntCausador></agenteCausador><atestado><dtAtendimento>2026-11-03</dtAtendimento><codCID>S610</codCID><emitente><nmEmit>Dr. Luz</nmEmit><ideOC>1</ideOC><nrOC>1234</nrOC><ufOC>SP</ufOC></emitente></atestado></cat>"
    ''' <summary>
    ''' Health monitoring body with two exams, which become two exam rows, and a responsible
    ''' physician.
    ''' </summary>
    Private Const Monit As String = "<exMedOcup><tpExameOcup>1</tpExameOcup><aso><dtAso>2026-11-10</dtAso><resAso>1</resAso><exame><dtExm>2026-11-09</dtExm><procRealizado>0295</procRealizado></exame>" &
        "<exame><dtExm>2026-11-10</dtExm><procRealizado>0693</procRealizado><ordExame>1</ordExame></exame><medico><nmMed>Dra. Sol</nmMed><nrCRM>999</nrCRM><ufCRM>SP</ufCRM></medico></aso><respMonit><cpfResp>11144477735</cpfResp><nmResp>Dra. Sol</nmResp><nrCRM>999</nrCRM><ufCRM>SP</ufCRM></respMonit></exMedOcup>"
    ''' <summary>
    ''' Start of a leave with its acquisition period; the end-of-leave cases build their own body.
    ''' </summary>
    Private Const Afast As String = "<infoAfastamento><iniAfastamento><dtIniAfast>2026-11-20</dtIniAfast><codMotAfast>01</codMotAfast><perAquis><dtInicio>2025-01-01</dtInicio><dtFim>2025-12-31</dtFim></perAquis></iniAfastamento></infoAfastamento>"
    ''' <summary>
    ''' Risk exposure body with two agents and one responsible person. The first agent uses EPC and
    ''' EPI, with efficacy S and two EPI documents; the second uses neither.
    ''' </summary>
    Private Const Risco As String = "<infoExpRisco><dtIniCondicao>2026-10-01</dtIniCondicao><infoAmb><localAmb>1</localAmb><dscSetor>Usinagem</dscSetor><tpInsc>1</tpInsc><nrInsc>12345678000195</nrInsc></infoAmb><infoAtiv><dscAtivDes>Opera o torno</dscAtivDes></infoAtiv>" &
        "<agNoc><codAgNoc>01.01.001</codAgNoc><tpAval>1</tpAval><intConc>85</intConc><unMed>1</unMed><epcEpi><utilizEPC>2</utilizEPC><utilizEPI>2</utilizEPI><eficEpi>S</eficEpi><epi><docAval>12345</docAval></epi><epi><docAval>67890</docAval></epi><epiCompl><medProtecao>S</medProtecao></epiCompl></epcEpi></agNoc>" &
        "<agNoc><codAgNoc>09.01.001</codAgNoc><epcEpi><utilizEPC>0</utilizEPC><utilizEPI>0</utilizEPI></epcEpi></agNoc><respReg><cpfResp>11144477735</cpfResp><ideOC>1</ideOC><nrOC>4321</nrOC><ufOC>SP</ufOC></respReg></infoExpRisco>"

    ''' <summary>Opens the screen and lets its timer count the files.</summary>
    Private Function AbreImportacao() As f77ESOIntegraSST
        ' Pumps messages for at most five seconds until the timer fills the total count in
        ' txCampo(7). Even with no files it writes "0", so the wait normally ends early; on
        ' timeout the form is returned as it is.
        Dim f As f77ESOIntegraSST = CType(Abre(Titulo), f77ESOIntegraSST)
        Dim fim As Date = Now.AddSeconds(5)
        Do While f.txCampo(7).Text = "" AndAlso Now < fim
            Application.DoEvents()
        Loop
        Return f
    End Function

    <Fact>
    Public Sub Abertura_CreatesTheFolders_CountsEachEvent_AndWithoutTheTableDisablesTheImport()
        Dim f As f77ESOIntegraSST = AbreImportacao()
        Assert.True(Directory.Exists(Pasta & "importa") And Directory.Exists(Pasta & "importado"))
        Assert.Equal({"0", "0"}, {f.txCampo(1).Text, f.txCampo(7).Text})
        Assert.Empty(Mensagens)
        Arquivo("a.xml", "evtCAT", "52998224725", Cat)
        Arquivo("b.xml", "evtExpRisco", "52998224725", Risco)
        Arquivo("c.xml", "evtExpRisco", "52998224725", Risco)
        ' Calling the timer's handler directly recounts at once. The one CAT goes to txCampo(1),
        ' the two risk files to txCampo(5), and txCampo(7) holds all three.
        f.Timer1_Timer()
        Assert.Equal({"1", "0", "0", "2", "3", Pasta & "importa/"}, {f.txCampo(1).Text, f.txCampo(2).Text, f.txCampo(4).Text, f.txCampo(5).Text, f.txCampo(7).Text, f.txCampo(8).Text})
        Assert.True(f.cmdImportar.Enabled)
        f.Close()

        ' Without the ESO_INTEGRA_SST table, the screen opens with a message asking for an update
        ' service and the import button disabled.
        Sql("DROP TABLE ESO_INTEGRA_SST")
        f = CType(Abre(Titulo), f77ESOIntegraSST)
        Assert.Equal("Por favor, execute o serviço de atualização número 815!", Mensagens.Last())
        Assert.False(f.cmdImportar.Enabled)
    End Sub

    <Fact>
    Public Sub Importacao_WritesEachEventsTables_MovesTheFiles_KeepsTheUnknownAndTheMalformed_AndLogsTheRun()
        ' Six files: one of each of the four handled events, one event the import does not handle,
        ' and a CAT whose body does not match the schema.
        Arquivo("cat.xml", "evtCAT", "52998224725", Cat)
        Arquivo("monit.xml", "evtMonit", "52998224725", Monit)
        Arquivo("afast.xml", "evtAfastTemp", "52998224725", Afast)
        Arquivo("risco.xml", "evtExpRisco", "52998224725", Risco)
        Arquivo("outro.xml", "evtRemun", "52998224725", "")
        Arquivo("ruim.xml", "evtCAT", "52998224725", "<cat><dtObito>ontem</dtObito></cat>")
        Dim f As f77ESOIntegraSST = AbreImportacao()
        f.cmdImportar.PerformClick()

        ' Only the unhandled event counts as not recognised; it and the malformed file stay in the
        ' import folder. The four good files move to the imported folder, and each leaves one
        ' ESO_INTEGRA_SST row for person 10, found by CPF.
        Assert.Equal({"Exite(m) 1 arquivo(s) não reconhecido(s) na importação!"}, Mensagens)
        Assert.Equal({"outro.xml", "ruim.xml"}, Directory.GetFiles(Pasta & "importa").Select(Function(a) Path.GetFileName(a)).OrderBy(Function(a) a).ToArray())
        Assert.Equal(4, Directory.GetFiles(Pasta & "importado").Length)
        Assert.Equal(4, Conta("ESO_INTEGRA_SST", "CodPessoa = 10"))
        Assert.Equal("Mão", Sql("SELECT nomeParteAtingida FROM ESO_ACID_TRAB_PATING")("nomeParteAtingida").Value)
        Assert.Equal("Máquina", Sql("SELECT nomeAgenteCausador FROM ESO_ACID_TRAB_AGCAUS")("nomeAgenteCausador").Value)
        Dim rs As ADODB.Recordset = Sql("SELECT * FROM ESO_ACID_TRAB")
        Assert.Equal({"Ana Souza", "S610", "Dr. Luz", "101", "1"}, {rs("nomeTrab").Value, rs("codCID").Value, rs("nomeMedico").Value, rs("ESTipoCategoria").Value.ToString(), rs("ESTipoVinculo").Value.ToString()})
        Assert.Equal(2, Conta("ESO_MONIT_SAU_EXAMES", "descExame = '(Registro importado da integração de SST)'"))
        Assert.Equal("Dra. Sol", Sql("SELECT nomeResponsavelMonit FROM ESO_MONIT_SAU_TRAB")("nomeResponsavelMonit").Value)
        rs = Sql("SELECT * FROM ESO_AF_TEMPORARIO")
        Assert.Equal({"1", "01"}, {rs("TpOcrAfast").Value.ToString(), rs("codMotAfastamento").Value})
        Assert.Equal("0001" & "01_10", Sql("SELECT CodAmbiente FROM ESO_CN_AM_TR_ATIV")("CodAmbiente").Value)
        ' One risk row per agent (2), one EPI row per EPI document of the first agent with its
        ' efficacy S (2), one responsible (1) and one header row (1).
        Assert.Equal({2, 2, 1, 1}, {Conta("ESO_CN_AM_TR_RISCO"), Conta("ESO_CN_AM_TR_EPI", "codAgente = '01.01.001' AND eficaciaEPI = 'S'"), Conta("ESO_CN_AM_TR_RESP"), Conta("ESO_CN_AM_TR")})

        ' Every line of the processing list is also stored in ESO_INTEGRA_SST_LOG, and each error
        ' kind ends its line with the text checked below.
        Dim linhas As List(Of String) = Enumerable.Range(0, f.lstProcessamento.ListCount).Select(Function(i) f.lstProcessamento.List(i)).ToList()
        Assert.Contains(linhas, Function(l) l.EndsWith("*** ARQUIVO FORA DE PADRÃO *** Evento não identificado!"))
        Assert.Contains(linhas, Function(l) l.EndsWith("*** ERRO NA IMPORTAÇÃO DO ARQUIVO *** (XML em desconformidade com o eSocial)"))
        Assert.Equal(linhas.Count, Conta("ESO_INTEGRA_SST_LOG"))
        Assert.Equal("5", f.txCampo(10).Text)

        ' The removed length runs from "<atestado>" to just before "</cat>", cutting exactly the
        ' certificate element, which is the last child of cat.
        Arquivo("cat2.xml", "evtCAT", "11144477735", Cat.Remove(Cat.IndexOf("<atestado>"), Cat.IndexOf("</cat>") - Cat.IndexOf("<atestado>")))
        f.Timer1_Timer()
        f.cmdImportar.PerformClick()
        rs = Sql("SELECT * FROM ESO_ACID_TRAB WHERE cpfTrab = '11144477735'")
        Assert.Equal({"", "", ""}, {rs("codCID").Value & "", rs("nomeMedico").Value & "", rs("dtAtendimento").Value & ""}) ' no certificate: none of the previous CAT's
    End Sub

    <Fact>
    Public Sub Importacao_InAutoModeWritesTheOutgoingXml_AndTheSameFileAgainIsADuplicateKeptInTheFolder()
        ' Company parameter 11 set to 'S' opens the screen in automatic mode. In that mode,
        ' importing also writes each event's outgoing XML into the xml folder, which is created
        ' here beforehand.
        Sql("INSERT INTO ESO_PARAMETRO_EMPRESA VALUES ('1', 11, 'S')")
        Directory.CreateDirectory(Pasta & "xml")
        ' The risk file gets an extra remark group, and a second worker gets a separate
        ' end-of-leave file.
        Arquivo("risco.xml", "evtExpRisco", "52998224725", Risco.Replace("</infoExpRisco>", "<obs><obsCompl>PPRA 2026</obsCompl></obs></infoExpRisco>"))
        Arquivo("cat.xml", "evtCAT", "52998224725", Cat)
        Arquivo("monit.xml", "evtMonit", "52998224725", Monit)
        Arquivo("afast.xml", "evtAfastTemp", "52998224725", Afast)
        Arquivo("fim.xml", "evtAfastTemp", "11144477735", "<infoAfastamento><fimAfastamento><dtTermAfast>2026-12-01</dtTermAfast></fimAfastamento></infoAfastamento>")
        Dim f As f77ESOIntegraSST = AbreImportacao()
        Assert.True(f.optAuto.Value)
        f.cmdImportar.PerformClick()

        ' Each file carries what was stored, in the event's groups, and reads back with the import's reader.
        Dim leitor As New CR_IntegraSoc_S.ns_Desserializador.Desserializador
        Dim lidoRisco As New CR_IntegraSoc_S.ns_evtExpRisco.eSocial
        ' The import's own reader reads each written file back, and these assertions take a False
        ' return as a successful read. Single requires one file per event kind for S2240, S2210
        ' and S2220, while S2230 has two, one per worker.
        Assert.False(leitor.Desserializar(Directory.GetFiles(Pasta & "xml", "S2240_*.xml").Single(), lidoRisco))
        With lidoRisco.evtExpRisco.infoExpRisco
            Assert.Equal({"2026-10-01", "52998224725", "Usinagem", "Opera o torno", "4321"}, {.dtIniCondicao, lidoRisco.evtExpRisco.ideVinculo.cpfTrab, .infoAmb.dscSetor, .infoAtiv.dscAtivDes, .respReg(0).nrOC})
            Assert.Equal({"01.01.001", "09.01.001"}, .agNoc.Select(Function(a) a.codAgNoc).ToArray())
            Assert.Equal({"12345", "67890"}, .agNoc(0).epcEpi.epi.Select(Function(e) e.docAval).ToArray())
            ' The agent-level efficacy "S" is written on each EPI too, and the remark is carried
            ' into obs.
            Assert.Equal({"S", "S", "S", "PPRA 2026"}, {.agNoc(0).epcEpi.eficEpi, .agNoc(0).epcEpi.epi(1).eficEpi, .agNoc(0).epcEpi.epiCompl.medProtecao, .obs.obsCompl})
        End With
        Dim lidoCat As New CR_IntegraSoc_S.ns_evtCAT.eSocial
        Assert.False(leitor.Desserializar(Directory.GetFiles(Pasta & "xml", "S2210_*.xml").Single(), lidoCat))
        With lidoCat.evtCAT.cat
            Assert.Equal({"2026-11-03", "Rua A", "753030000", "302010200", "S610", "Dr. Luz"}, {.dtAcid, .localAcidente.dscLograd, .parteAtingida.codParteAting, .agenteCausador.codAgntCausador, .atestado.codCID, .atestado.emitente.nmEmit})
        End With
        Dim lidoMonit As New CR_IntegraSoc_S.ns_evtMonit.eSocial
        Assert.False(leitor.Desserializar(Directory.GetFiles(Pasta & "xml", "S2220_*.xml").Single(), lidoMonit))
        Assert.Equal({"0295", "0693"}, lidoMonit.evtMonit.exMedOcup.aso.exame.Select(Function(e) e.procRealizado).ToArray())
        Assert.Equal("Dra. Sol", lidoMonit.evtMonit.exMedOcup.respMonit.nmResp)
        ' The two leave files are told apart by CPF. The start-of-leave file has no end group, and
        ' the end file has no start group but carries the end date.
        Dim afastamentos As New Dictionary(Of String, String)
        For Each arquivo As String In Directory.GetFiles(Pasta & "xml", "S2230_*.xml")
            Dim afast As New CR_IntegraSoc_S.ns_evtAfastTemp.eSocial
            Assert.False(leitor.Desserializar(arquivo, afast))
            afastamentos(afast.evtAfastTemp.ideVinculo.cpfTrab) = File.ReadAllText(arquivo)
            If afast.evtAfastTemp.ideVinculo.cpfTrab = "52998224725" Then Assert.Equal({"2026-11-20", "01", "2025-12-31"}, {Format(afast.evtAfastTemp.infoAfastamento.iniAfastamento.dtIniAfast, "yyyy-MM-dd"), afast.evtAfastTemp.infoAfastamento.iniAfastamento.codMotAfast, Format(afast.evtAfastTemp.infoAfastamento.iniAfastamento.perAquis.dtFim, "yyyy-MM-dd")})
        Next
        Assert.DoesNotContain("fimAfastamento", afastamentos("52998224725"))
        Assert.DoesNotContain("iniAfastamento", afastamentos("11144477735"))
        Assert.Contains("<dtTermAfast>2026-12-01</dtTermAfast>", afastamentos("11144477735"))

        ' Deleting the moved copy lets a file with the same name, and so the same event Id, be
        ' imported again. It is refused as a duplicate key and stays in the import folder, and the
        ' header table keeps one row.
        File.Delete(Pasta & "importado/risco.xml")
        Arquivo("risco.xml", "evtExpRisco", "52998224725", Risco)
        f.Timer1_Timer()
        f.cmdImportar.PerformClick()
        ' The duplicate-key line is the fourth from the end of the processing list.
        Assert.Contains("*** ATENÇÃO *** (Chave duplicada) Os dados não foram importados!", f.lstProcessamento.List(f.lstProcessamento.ListCount - 4))
        Assert.True(File.Exists(Pasta & "importa/risco.xml"))
        Assert.Equal(1, Conta("ESO_CN_AM_TR"))

        ' Another worker's file without remark, its agent 09.01.001 without EPC/EPI group, in the next run.
        Arquivo("risco2.xml", "evtExpRisco", "11144477735", Risco.Replace("<epcEpi><utilizEPC>0</utilizEPC><utilizEPI>0</utilizEPI></epcEpi>", ""))
        f.Timer1_Timer()
        f.cmdImportar.PerformClick()
        ' Appending "" turns a null into an empty string, so either a null or an empty remark
        ' passes.
        Assert.Equal("", Sql("SELECT observacao1 FROM ESO_CN_AM_TR_RESP WHERE cpfTrab = '11144477735'")("observacao1").Value & "")
        ' Single picks, among the S2240 files, the only one whose cpfTrab belongs to the second
        ' worker.
        Dim escrito As String = Directory.GetFiles(Pasta & "xml", "S2240_*.xml").Select(Function(a) File.ReadAllText(a)).Single(Function(x) x.Contains("<cpfTrab>11144477735</cpfTrab>"))
        Assert.DoesNotContain("<obs>", escrito)
        Assert.Equal(1, Text.RegularExpressions.Regex.Matches(escrito, "<epcEpi").Count) ' the first agent's alone
    End Sub

    <Fact>
    Public Sub Importacao_ForAnIndividualEmployer_BuildsEachEventsIdFromItsCPF()
        ' An individual employer: company type '2' with a CPF on the branch. Each of the four
        ' events then gets an idEvento starting with "ID2" followed by that CPF.
        Sql("UPDATE EMPRESA SET empTipoEmpresa = '2'; UPDATE FILIAL SET filCPFNumero = '39053344705'")
        Arquivo("cat.xml", "evtCAT", "52998224725", Cat)
        Arquivo("monit.xml", "evtMonit", "52998224725", Monit)
        Arquivo("afast.xml", "evtAfastTemp", "52998224725", Afast)
        Arquivo("risco.xml", "evtExpRisco", "52998224725", Risco)
        AbreImportacao().cmdImportar.PerformClick()
        Assert.Equal(4, Conta("ESO_INTEGRA_SST"))
        Assert.Equal(4, Conta("ESO_INTEGRA_SST", "idEvento LIKE 'ID239053344705%'"))
    End Sub

    <Fact>
    Public Sub Importacao_TheEndOfALeave_AnUnknownWorker_AnUncheckedEvent_AndTheMissingParameters()
        ' Three files: the end of a leave for a known worker, a monitoring file for a CPF no one
        ' has, and a CAT whose event box is unticked before importing.
        Arquivo("fim.xml", "evtAfastTemp", "52998224725", "<infoAfastamento><fimAfastamento><dtTermAfast>2026-12-01</dtTermAfast></fimAfastamento></infoAfastamento>")
        Arquivo("outro.xml", "evtMonit", "99999999999", Monit)
        Arquivo("cat.xml", "evtCAT", "52998224725", Cat)
        Dim f As f77ESOIntegraSST = AbreImportacao()
        f.Check1(1).Value = 0
        f.cmdImportar.PerformClick()
        Dim rs As ADODB.Recordset = Sql("SELECT * FROM ESO_AF_TEMPORARIO")
        ' The end of leave is stored as occurrence type 3 with reason "RT", and the end date
        ' becomes the return date.
        Assert.Equal({"3", "RT", "01/12/2026"}, {rs("TpOcrAfast").Value.ToString(), rs("codMotAfastamento").Value, Format(rs("dtRetorno").Value, "dd/MM/yyyy")})
        Dim linhas As List(Of String) = Enumerable.Range(0, f.lstProcessamento.ListCount).Select(Function(i) f.lstProcessamento.List(i)).ToList()
        Assert.Contains(linhas, Function(l) l.EndsWith("*** ATENÇÃO *** (Colaborador não identificado) Os dados não foram importados!"))
        Assert.Contains(linhas, Function(l) l.EndsWith("*** ARQUIVO NÃO IMPORTADO *** cat.xml"))
        ' The unknown worker's file and the unticked CAT both stay in the import folder.
        Assert.Equal(2, Directory.GetFiles(Pasta & "importa").Length)
        ' A later start of leave for another worker gets no return date, so the end read in the
        ' earlier run does not carry over.
        Arquivo("inicio.xml", "evtAfastTemp", "11144477735", Afast)
        f.Timer1_Timer()
        f.cmdImportar.PerformClick()
        Assert.True(IsDBNull(Sql("SELECT dtRetorno FROM ESO_AF_TEMPORARIO WHERE TpOcrAfast = 1")("dtRetorno").Value)) ' not the end of leave read before

        ' With branch parameter 630 missing, and then company parameter 1 missing, the import
        ' stops with the matching message. ESO_INTEGRA_SST still holds only the two earlier
        ' imports.
        Sql("DELETE FROM ESO_PARAMETRO_FILIAL WHERE FilNroSequencial = 630")
        f.cmdImportar.PerformClick()
        Assert.Equal("Informe o parametro de Filial nº 630", Mensagens.Last())
        Sql("DELETE FROM ESO_PARAMETRO_EMPRESA WHERE EmpNroSequencial = 1")
        f.cmdImportar.PerformClick()
        Assert.Equal("Defina a filial matriz/empregador em Parâmetros de Empresa eSocial (parâmetro nro. 1)!", Mensagens.Last())
        Assert.Equal(2, Conta("ESO_INTEGRA_SST"))
    End Sub

    <Fact>
    Public Sub Processados_ListsTheImportedFilesByEventDateAndPerson_AndARowShowsItsRunsLog()
        Arquivo("cat.xml", "evtCAT", "52998224725", Cat)
        Arquivo("monit.xml", "evtMonit", "52998224725", Monit)
        Dim f As f77ESOIntegraSST = AbreImportacao()
        f.cmdImportar.PerformClick()
        ' log keeps this run's line count. Clicking the run's row later must load the same number
        ' of lines into lstProcessado and leave lstProcessamento as it was.
        Dim log As Integer = f.lstProcessamento.ListCount
        f.SSTab1.Tab = 1
        ' The event combo offers only the events imported, S-2210 and S-2220. Choosing S-2220
        ' leaves one grid row, with the event in column 6, CPF in 8 and name in 9, and row 2
        ' empty.
        Assert.Equal({"S-2210", "S-2220"}, f.cboEvento.Items.Cast(Of String)().ToArray())
        f.cboEvento.SelectedIndex = 1
        Assert.Equal({"S-2220", "52998224725", "Ana Souza", ""}, {f.grdIntegra.TextMatrix(1, 6), f.grdIntegra.TextMatrix(1, 8), f.grdIntegra.TextMatrix(1, 9), f.grdIntegra.TextMatrix(2, 6)})
        f.cboEvento.SelectedIndex = -1
        ' A start date of tomorrow hides every row, and so does a person with no imports. The
        ' imported person shows both events, sorted here because the grid's row order is not
        ' checked.
        Digita(f.txeDataInicialHist, Format(Today.AddDays(1), "ddMMyyyy"))
        Assert.Equal("", f.grdIntegra.TextMatrix(1, 6))
        f.txeDataInicialHist.Text = ""
        f.CRMATR1.cbPessoa.SelectedIndex = f.CRMATR1.cbPessoa.Items.IndexOf("502 - Bruno Lima")
        Assert.Equal("", f.grdIntegra.TextMatrix(1, 6))
        f.CRMATR1.cbPessoa.SelectedIndex = f.CRMATR1.cbPessoa.Items.IndexOf("501 - Ana Souza")
        Assert.Equal({"S-2210", "S-2220"}, {f.grdIntegra.TextMatrix(1, 6), f.grdIntegra.TextMatrix(2, 6)}.OrderBy(Function(e) e).ToArray())
        ' The first line of the run's log reports manual XML generation, as company parameter 11
        ' is not set in this test.
        Clica(f.grdIntegra, 2)
        Assert.Equal(log, f.lstProcessado.ListCount)
        Assert.Equal(log, f.lstProcessamento.ListCount)
        Assert.EndsWith("Geração manual do XML ativada!", f.lstProcessado.List(0))
    End Sub

    <Fact>
    Public Sub Listas_ShowTheImportedRows_AndAnS2240RowOpensItsEnvironmentsAndActivities()
        ' The accident-and-leave list is opened before importing, so the rows seen afterwards show
        ' that an open list picks up the import.
        Dim listaAfast As Form = Abre("S-2210/S-2230 - Acidentes e Afastamentos Importados")
        Arquivo("cat.xml", "evtCAT", "52998224725", Cat)
        Arquivo("afast.xml", "evtAfastTemp", "52998224725", Afast)
        Arquivo("risco.xml", "evtExpRisco", "52998224725", Risco)
        Arquivo("monit.xml", "evtMonit", "52998224725", Monit)
        ' Opened directly instead of through AbreImportacao, so the timer handler is called to
        ' count the files before importing.
        Dim f As f77ESOIntegraSST = CType(Abre(Titulo), f77ESOIntegraSST)
        f.Timer1_Timer()
        f.cmdImportar.PerformClick()
        Dim lista As VBLibrary.VB6MSFlexGrid = CType(listaAfast, f77ESOSAfastLegais).grdLista
        Assert.Equal({"S-2210", "S-2230"}, {lista.TextMatrix(1, 2), lista.TextMatrix(2, 2)}.OrderBy(Function(e) e).ToArray())
        Assert.Equal("Ana Souza", lista.TextMatrix(1, 5))

        Dim listaMonit As f77ESOMonitSauTrab = CType(Abre("S-2220 - Monitoramento da Saúde Importado"), f77ESOMonitSauTrab)
        ' Column 6 shows the exam certificate date as dd/MM/yyyy.
        Assert.Equal("10/11/2026", listaMonit.grdLista.TextMatrix(1, 6))
        ' Copies the single imported environment row fourteen times with sequences 2 to 15, local
        ' type 2 and sector "Setor i". For example, i = 15 gives code 'A15', sequence 15 and
        ' "Setor 15", so the viewer must show 15 rows.
        For i As Integer = 2 To 15
            Sql("INSERT INTO ESO_CN_AM_TR_ATIV (DataGeracao, HoraGeracao, CodEmpresa, NroFilial, chvIdentificacao, CodAmbiente, nroSeql, localAmbiente, dscSetor) SELECT DataGeracao, HoraGeracao, CodEmpresa, NroFilial, chvIdentificacao, 'A" & i & "', " & i & ", 2, 'Setor " & i & "' FROM ESO_CN_AM_TR_ATIV WHERE nroSeql = 1")
        Next
        Dim riscos As f77ESOCondAmbFatRisco = CType(Abre("S-2240 - Condições Ambientais Importadas"), f77ESOCondAmbFatRisco)
        ' Clicking the first list row opens the environment viewer as an MDI child, and Single
        ' requires exactly one.
        Clica(riscos.grdLista, 1, True)
        Dim v As f77EsoCondAmbFatRiscoAtiv = CR77LibView.FMDI.MdiChildren.OfType(Of f77EsoCondAmbFatRiscoAtiv)().Single()
        ' Row 1 reads local type 1 as "1-Próprio", and the activity box stays empty until a row is
        ' clicked. Row 15 reads type 2 as "2-Terceiros".
        Assert.Equal({"1-Próprio", "Usinagem", ""}, {v.grdAmbAtiv.get_TextMatrix(1, 0), v.grdAmbAtiv.get_TextMatrix(1, 3), v.txAtivDesemp.Text})
        Assert.Equal({"2-Terceiros", "Setor 15"}, {v.grdAmbAtiv.get_TextMatrix(15, 0), v.grdAmbAtiv.get_TextMatrix(15, 3)})
        Assert.Equal("Matrícula: 501", v.stBar_Panel1.Text)
        Clica(v.grdAmbAtiv, 1)
        Assert.Equal("Opera o torno", v.txAtivDesemp.Text)
        ' Toolbar button 8 closes the viewer, and the assertion requires it to be disposed.
        v.CRTBAR1.CR_ClicaBotao(8)
        Assert.True(v.IsDisposed)
    End Sub
End Class
