Imports System.IO
Imports System.Security.Cryptography.Xml
Imports System.Xml

''' <summary>The benefit events screen, f77EsoS2410BeneficiosPrevid, opened from the menu.</summary>
Public Class S2410Tests
    Inherits TesteBase

    Private Const Titulo As String = "S-2410/2416/2418/2420 - Benefícios Previdenciários"
    Private ReadOnly PastaXml As String = Path.Combine(Path.GetTempPath(), "prvsoc30-xml-" & Guid.NewGuid().ToString("N")) & "/"
    Private ReadOnly Mes As String = Format(Today, "yyyy-MM")

    ''' <summary>The employees, and a benefit of Ana's that began this month.</summary>
    Public Sub New()
        PessoasDeTeste.Insere(AddressOf Sql, PastaXml, Mes)
        Sql("INSERT INTO ESO_PARAMETRO_FILIAL VALUES ('1', 1, 4, '2024-01')")
        Sql("INSERT INTO CAD_BENEF_PREVIDENCIA (cbpCodPessoa, cbpNroSeqlBenef, cbpNroBenef, cbpTipoBenef, cbpDataInicio, cbpTpPlanRP, cbpIndSitBenef, cbpTpPenMorte, cbpVlrBenef) VALUES (10, 1, '1234567890', '0101', '" & Mes & "-03', 0, 1, 0, 3000)")
    End Sub

    Private Function Gera() As f77EsoS2410BeneficiosPrevid
        Dim f As f77EsoS2410BeneficiosPrevid = CType(Abre(Titulo), f77EsoS2410BeneficiosPrevid)
        f.SSTab1.Tab = 1
        f.txeCompetFiltro.Text = Format(Today, "yyyyMM")
        f.cmdAtualizacao.PerformClick()
        Return f
    End Function

    <Fact>
    Public Sub Geracao_WritesAnS2410ForTheBenefitThatBegan_AndItsSignedXml()
        CR77LibWS_eSocial.vCaminhoCertificado = Certificado()
        Dim f As f77EsoS2410BeneficiosPrevid = Gera()
        Assert.Equal(1, Conta("ESO_S2410_BENEF_PREVID"))
        Dim rs As ADODB.Recordset = Sql("SELECT * FROM ESO_S2410_BENEF_PREVID")
        Assert.Equal("1234567890", rs("nrBenef").Value)
        f.SSTab1.Tab = 0
        f.txeCompet.Text = Format(Today, "yyyyMM")
        f.lstLista.SelectedIndex = 0
        Assert.Equal("1234567890", f.GridHeader.TextMatrix(1, 30))
        f.cmdExportacao.PerformClick()
        Assert.StartsWith("Arquivos XML gerados com sucesso em", Mensagens.Last())
        Dim idEvento As String = CStr(Sql("SELECT idEvento FROM ESO_S2410_BENEF_PREVID")("idEvento").Value)
        Dim xml As New XmlDocument With {.PreserveWhitespace = True}
        xml.Load(PastaXml & "S2410_" & idEvento & ".xml")
        Dim assinatura As New SignedXml(xml)
        assinatura.LoadXml(CType(xml.GetElementsByTagName("Signature", SignedXml.XmlDsigNamespaceUrl)(0), XmlElement))
        Assert.True(assinatura.CheckSignature())
    End Sub
End Class
