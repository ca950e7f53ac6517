Imports System.IO
Imports System.Security.Cryptography.Xml
Imports System.Xml

''' <summary>The benefit events screen, f77EsoS2410BeneficiosPrevid, opened from the menu.</summary>
Public Class S2410Tests
    Inherits TesteBase

    ''' <summary>
    ''' The menu caption that Abre uses to open the benefit events screen.
    ''' </summary>
    Private Const Titulo As String = "S-2410/2416/2418/2420 - Benefícios Previdenciários"
    ''' <summary>
    ''' A separate temporary folder per instance, ending in "/" because file names are appended
    ''' directly.
    ''' </summary>
    Private ReadOnly PastaXml As String = Path.Combine(Path.GetTempPath(), "prvsoc30-xml-" & Guid.NewGuid().ToString("N")) & "/"
    ''' <summary>
    ''' The current month as yyyy-MM. It is used for seeding and to build dates such as Mes &amp;
    ''' "-03" that fall inside the competence being generated.
    ''' </summary>
    Private ReadOnly Mes As String = Format(Today, "yyyy-MM")

    ''' <summary>The employees, and a benefit of Ana's that began this month.</summary>
    Public Sub New()
        PessoasDeTeste.Insere(AddressOf Sql, PastaXml, Mes)
        ' Links branch 1 to company parameter 4. That is the parameter the export reports as
        ' missing when the ESO_PARAMETRO_EMPRESA row numbered 4 is deleted.
        Sql("INSERT INTO ESO_PARAMETRO_FILIAL VALUES ('1', 1, 4, '2024-01')")
        ' Person 10's benefit starts on the 3rd of this month, so generating the current
        ' competence yields one S-2410.
        Sql("INSERT INTO CAD_BENEF_PREVIDENCIA (cbpCodPessoa, cbpNroSeqlBenef, cbpNroBenef, cbpTipoBenef, cbpDataInicio, cbpTpPlanRP, cbpIndSitBenef, cbpTpPenMorte, cbpVlrBenef) VALUES (10, 1, '1234567890', '0101', '" & Mes & "-03', 0, 1, 0, 3000)")
    End Sub

    ''' <summary>
    ''' Unlike the S-2205 screen, generation here is filtered by a yyyyMM competence instead of a
    ''' reference date.
    ''' </summary>
    Private Function Gera() As f77EsoS2410BeneficiosPrevid
        Dim f As f77EsoS2410BeneficiosPrevid = CType(Abre(Titulo), f77EsoS2410BeneficiosPrevid)
        f.SSTab1.Tab = 1
        f.txeCompetFiltro.Text = Format(Today, "yyyyMM")
        f.cmdAtualizacao.PerformClick()
        Return f
    End Function

    <Fact>
    Public Sub Geracao_WritesAnS2410ForTheBenefitThatBegan_ItsSignedXml_AndACallerOpensIt()
        CR77LibWS_eSocial.vCaminhoCertificado = Certificado()
        Dim f As f77EsoS2410BeneficiosPrevid = Gera()
        Assert.Equal(1, Conta("ESO_S2410_BENEF_PREVID"))
        Dim rs As ADODB.Recordset = Sql("SELECT * FROM ESO_S2410_BENEF_PREVID")
        Assert.Equal("1234567890", rs("nrBenef").Value)
        ' nomeTrab is copied from the person's record at generation time.
        Assert.Equal("Ana Souza", rs("nomeTrab").Value)
        f.SSTab1.Tab = 0
        f.txeCompet.Text = Format(Today, "yyyyMM")
        f.lstLista.SelectedIndex = 0
        ' Grid column 30 shows the benefit number.
        Assert.Equal("1234567890", f.GridHeader.TextMatrix(1, 30))
        f.cmdExportacao.PerformClick()
        Assert.StartsWith("Arquivos XML gerados com sucesso em", Mensagens.Last())
        Dim idEvento As String = CStr(Sql("SELECT idEvento FROM ESO_S2410_BENEF_PREVID")("idEvento").Value)
        Dim xml As New XmlDocument With {.PreserveWhitespace = True}
        xml.Load(PastaXml & "S2410_" & idEvento & ".xml")
        Dim assinatura As New SignedXml(xml)
        assinatura.LoadXml(CType(xml.GetElementsByTagName("Signature", SignedXml.XmlDsigNamespaceUrl)(0), XmlElement))
        Assert.True(assinatura.CheckSignature())

        ' Opening the screen from a caller with an idEvento shows that event in row 1 once
        ' Activate and DoEvents have run.
        Dim g As f77EsoS2410BeneficiosPrevid = CType(PrivSoc30.AbreTela("f77EsoS2410BeneficiosPrevid", idEvento), f77EsoS2410BeneficiosPrevid)
        CType(g, Form).Activate()
        Application.DoEvents()
        Assert.Equal("1234567890", g.GridHeader.TextMatrix(1, 30))
    End Sub

    <Fact>
    Public Sub Geracao_WritesS2416S2420AndS2418_ForChangedEndedAndReactivatedBenefits_AndEachEventListsItsOwn()
        CR77LibWS_eSocial.vCaminhoCertificado = Certificado()
        ' Person 20's benefits all started in 2020, so none yields an S-2410. One has an
        ' alteration date this month (S-2416), one an end date and reason (S-2420), and one
        ' reactivation dates (S-2418).
        Sql("INSERT INTO CAD_BENEF_PREVIDENCIA (cbpCodPessoa, cbpNroSeqlBenef, cbpNroBenef, cbpTipoBenef, cbpDataInicio, cbpTpPlanRP, cbpIndSitBenef, cbpTpPenMorte, cbpDataAlteracao, cbpDataFim, cbpMotivoFim, cbpIndSuspensao) VALUES " &
            "(20, 1, '2222222222', '0101', '2020-01-01', 0, 1, 0, '" & Mes & "-04', NULL, NULL, 0), (20, 2, '3333333333', '0101', '2020-01-01', 0, 1, 0, NULL, '" & Mes & "-10', '01', 0)")
        Sql("INSERT INTO CAD_BENEF_PREVIDENCIA (cbpCodPessoa, cbpNroSeqlBenef, cbpNroBenef, cbpTipoBenef, cbpDataInicio, cbpTpPlanRP, cbpIndSitBenef, cbpTpPenMorte, cbpDtEfetivReativ, cbpDtEfeitoReativ) VALUES " &
            "(20, 3, '4444444444', '0101', '2020-01-01', 0, 1, 0, '" & Mes & "-12', '" & Mes & "-12')")
        Dim f As f77EsoS2410BeneficiosPrevid = Gera()
        ' Coluna sorts its values, so each one-element list shows which benefit landed in which
        ' event table.
        Assert.Equal({"1234567890"}, Coluna("ESO_S2410_BENEF_PREVID", "nrBenef"))
        Assert.Equal({"2222222222"}, Coluna("ESO_S2416_BENEF_PREVID", "nrBenef"))
        Assert.Equal({"3333333333"}, Coluna("ESO_S2420_BENEF_PREVID", "nrBenef"))
        Assert.Equal({"4444444444"}, Coluna("ESO_S2418_BENEF_PREVID", "nrBenef"))

        f.SSTab1.Tab = 0
        f.txeCompet.Text = Format(Today, "yyyyMM")
        ' Counts sent rows across the four event tables, so after n successful exports it returns
        ' n.
        Dim enviados As Func(Of Integer) = Function() {"2410", "2416", "2418", "2420"}.Sum(Function(e) Conta("ESO_S" & e & "_BENEF_PREVID", "Exportado = 'S'"))
        ' Each opAlter index lists one of the four events, and each must show exactly one
        ' generation.
        For Each evento As Integer In {0, 1, 2, 3}
            f.opAlter(evento).Value = True
            Assert.Equal(1, f.lstLista.ListCount)
            f.lstLista.SelectedIndex = 0
            ' Without company parameter 4 the export stops with a message and marks nothing, so
            ' the sent count still equals the passes already completed.
            Sql("DELETE FROM ESO_PARAMETRO_EMPRESA WHERE EmpNroSequencial = 4")
            f.cmdExportacao.PerformClick()
            Assert.Equal("Informe o parâmetro de empresa nº 4", Mensagens.Last())
            Assert.Equal(evento, enviados()) ' nothing marked
            ' Restores the parameter with PastaXml. The export succeeds, and its files are then
            ' read from that folder.
            Sql("INSERT INTO ESO_PARAMETRO_EMPRESA VALUES ('1', 4, '" & PastaXml & "')")
            f.cmdExportacao.PerformClick()
            Assert.StartsWith("Arquivos XML gerados com sucesso em", Mensagens.Last())
        Next
        Dim id2420 As String = CStr(Sql("SELECT idEvento FROM ESO_S2420_BENEF_PREVID")("idEvento").Value)
        Dim xml As New XmlDocument With {.PreserveWhitespace = True}
        xml.Load(PastaXml & "S2420_" & id2420 & ".xml")
        Dim ns As New XmlNamespaceManager(xml.NameTable)
        ns.AddNamespace("e", xml.DocumentElement.NamespaceURI)
        Assert.Equal("3333333333", xml.SelectSingleNode("//e:ideBeneficio/e:nrBeneficio", ns).InnerText)
        Assert.Equal(Mes & "-10", xml.SelectSingleNode("//e:infoBenTermino/e:dtTermBeneficio", ns).InnerText)
        Assert.Equal(0, Conta("ESO_S2416_BENEF_PREVID", "IFNULL(Exportado, '') <> 'S'"))
        Assert.Equal(0, Conta("ESO_S2418_BENEF_PREVID", "IFNULL(Exportado, '') <> 'S'"))

        f.txeCompet.Text = "202413"
        Assert.Equal("Competência inválida.", Mensagens.Last())
    End Sub

    <Fact>
    Public Sub ACallerOpensOneEventOfAnEarlierMonth_AndTheScreenShowsItAlone()
        ' Both benefits start last month, and generation is filtered to last month's competence.
        ' Only these two rows appear, so person 10's current-month benefit is left out.
        Dim anterior As String = Format(Today.AddMonths(-1), "yyyy-MM")
        Sql("INSERT INTO CAD_BENEF_PREVIDENCIA (cbpCodPessoa, cbpNroSeqlBenef, cbpNroBenef, cbpTipoBenef, cbpDataInicio, cbpTpPlanRP, cbpIndSitBenef, cbpTpPenMorte, cbpVlrBenef) VALUES " &
            "(20, 1, '5555555555', '0101', '" & anterior & "-03', 0, 1, 0, 2000), (10, 2, '6666666666', '0101', '" & anterior & "-04', 0, 1, 0, 1000)")
        Dim f As f77EsoS2410BeneficiosPrevid = CType(Abre(Titulo), f77EsoS2410BeneficiosPrevid)
        f.SSTab1.Tab = 1
        f.txeCompetFiltro.Text = Replace(anterior, "-", "")
        f.cmdAtualizacao.PerformClick()
        f.Close()
        Assert.Equal(2, Conta("ESO_S2410_BENEF_PREVID"))

        Dim idEvento As String = CStr(Sql("SELECT idEvento FROM ESO_S2410_BENEF_PREVID WHERE nrBenef = '6666666666'")("idEvento").Value)
        Dim g As f77EsoS2410BeneficiosPrevid = CType(PrivSoc30.AbreTela("f77EsoS2410BeneficiosPrevid", idEvento), f77EsoS2410BeneficiosPrevid)
        CType(g, Form).Activate()
        Application.DoEvents()
        ' Row 2 is empty, and export stays enabled for an event opened this way.
        Assert.Equal({"6666666666", ""}, {g.GridHeader.TextMatrix(1, 30), g.GridHeader.TextMatrix(2, 30)})
        Assert.True(g.cmdExportacao.Enabled)
    End Sub

    <Fact>
    Public Sub Geracao_ForPersonsPicked_ReadsTheBranchesUntilEachPersonIsFound_HoweverManyBenefitsTheyHave()
        ' Adds branch 2 and moves person 20 to it, so the picked persons sit in different
        ' branches.
        Sql("INSERT INTO FILIAL VALUES ('1', 2, 'Filial', 0, '12345678000276', '', ''); UPDATE MATRICULA_EXTERNA SET mteNroFilial = 2 WHERE mteCodPessoa = 20")
        Sql("INSERT INTO CAD_BENEF_PREVIDENCIA (cbpCodPessoa, cbpNroSeqlBenef, cbpNroBenef, cbpTipoBenef, cbpDataInicio, cbpTpPlanRP, cbpIndSitBenef, cbpTpPenMorte, cbpVlrBenef) VALUES " &
            "(10, 2, '6666666666', '0101', '" & Mes & "-04', 0, 1, 0, 1000), (20, 1, '5555555555', '0101', '" & Mes & "-03', 0, 1, 0, 2000)")
        Dim f As f77EsoS2410BeneficiosPrevid = CType(Abre(Titulo), f77EsoS2410BeneficiosPrevid)
        For Each pessoa As String In {"10", "20"}
            ' Each item is built as the code, 200 spaces, then the code right-aligned in ten
            ' characters, and is selected as soon as it is added.
            f.lstDados(3).AddItem(pessoa & Space(200) & Right(Space(10) & pessoa, 10))
            f.lstDados(3).Selected(f.lstDados(3).ListCount - 1) = True
        Next
        f.SSTab1.Tab = 1
        f.txeCompetFiltro.Text = Format(Today, "yyyyMM")
        f.cmdAtualizacao.PerformClick()
        ' All three benefits appear, including both of person 10's, whichever branch each person
        ' is in.
        Assert.Equal({"1234567890", "5555555555", "6666666666"}, Coluna("ESO_S2410_BENEF_PREVID", "nrBenef"))
    End Sub

    ''' <summary>
    ''' Returns one column sorted ascending, so assertions do not depend on insert order. Appending
    ''' "" turns a null value into an empty string.
    ''' </summary>
    Private Function Coluna(ByVal tabela As String, ByVal campo As String) As List(Of String)
        Dim r As New List(Of String)
        Dim rs As ADODB.Recordset = Sql("SELECT " & campo & " FROM " & tabela & " ORDER BY " & campo)
        Do While Not rs.EOF
            r.Add(rs(campo).Value & "")
            rs.MoveNext()
        Loop
        Return r
    End Function

    <Fact>
    Public Sub EditaSalva_S3000OfASentRow_ExcluiTheGeneration_AndF4()
        Dim f As f77EsoS2410BeneficiosPrevid = Gera()
        f.SSTab1.Tab = 0
        f.txeCompet.Text = Format(Today, "yyyyMM")
        f.lstLista.SelectedIndex = 0
        Clica(f.GridHeader, 1)
        f.CRTBAR1.CR_ClicaBotao(CRToolBar80.crEnumTBBotoes.tbbEDIT)
        ' The assertion shows that txCampo(9) is saved into nrRecibo, and that the save writes one
        ' audit row mentioning 2410.
        f.txCampo(9).Text = "1.9.1"
        f.CRTBAR1.CR_ClicaBotao(CRToolBar80.crEnumTBBotoes.crTbSalvar)
        Assert.Equal("1.9.1", Sql("SELECT nrRecibo FROM ESO_S2410_BENEF_PREVID")("nrRecibo").Value)
        Assert.Equal(1, Conta("AUDITORIA", "audTexto LIKE '%2410%'"))

        ' F4 exports the grid to S2410.csv in the system temporary directory.
        f.GridHeader.Row = 1
        f.GridHeader.Col = 2
        Tecla(f, Keys.F4)
        Assert.Contains("1234567890", File.ReadAllText(CR77LibLogin.HSIS.DiretorioTemp & "S2410.csv"))

        ' Marks the row as sent with a return receipt. The S-3000 then copies that receipt into
        ' nrReciboEvento and sets Exportado to 'E'.
        Sql("UPDATE ESO_S2410_BENEF_PREVID SET Exportado = 'S', nrReciboRetorno = '1.1.55'")
        f.SSTab1.Tab = 0
        f.lstLista.SelectedIndex = -1
        f.lstLista.SelectedIndex = 0
        Clica(f.GridHeader, 1)
        f.cmdExcluiEvento.PerformClick()
        Clica(f.GridHeader, 1)
        f.cmdGeraExclEvento.PerformClick()
        Assert.Equal("1.1.55", Sql("SELECT nrReciboEvento FROM ESO_EXCL_EVENTOS")("nrReciboEvento").Value)
        Assert.Equal("E", Sql("SELECT Exportado FROM ESO_S2410_BENEF_PREVID")("Exportado").Value)

        ' While Exportado is 'E' the toolbar delete leaves the row in place. Once Exportado is
        ' cleared, the same delete removes it.
        f.lstLista.SelectedIndex = -1
        f.lstLista.SelectedIndex = 0
        f.CRTBAR1.CR_ClicaBotao(CRToolBar80.crEnumTBBotoes.tbbDELETE)
        Assert.Equal(1, Conta("ESO_S2410_BENEF_PREVID"))
        Sql("UPDATE ESO_S2410_BENEF_PREVID SET Exportado = NULL")
        f.lstLista.SelectedIndex = -1
        f.lstLista.SelectedIndex = 0
        f.CRTBAR1.CR_ClicaBotao(CRToolBar80.crEnumTBBotoes.tbbDELETE)
        Assert.Equal(0, Conta("ESO_S2410_BENEF_PREVID"))
    End Sub
End Class
