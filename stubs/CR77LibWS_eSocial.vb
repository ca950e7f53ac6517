' Stand-in for CR77LibWS_eSocial, the maker's eSocial web-service module: the globals the event
' screens read. The XML folder is the company's eSocial parameter 4, the folders of the SST files
' to import and imported its parameters 12 and 13, the environment the branch parameter 630 of the
' responsible branch (company parameter 1); the certificate is set by the start. pGeraXML22x0S10
' write the SST events of an import run as eSocial XML files into the XML folder.
Imports System.Xml.Linq
Imports CR77LibLogin

Public Module CR77LibWS_eSocial

    ''' <summary>The certificate that signs the XML: a serial in the user's store, or a .pfx file.</summary>
    Public vSerialCertificado As String = ""
    Public vCaminhoCertificado As String = ""

    ''' <summary>Set by a caller so that the next MontaSet reads only the event it opens.</summary>
    Public gAbrirSomenteEvento As Boolean

    ''' <summary>The folder the XML files go to, ending with a separator; "" when parameter 4 is absent.</summary>
    Public ReadOnly Property gCaminhoGeraXMLeSocial As String
        Get
            Return Pasta(4)
        End Get
    End Property

    Public ReadOnly Property gCaminhoImportaXMLSoc As String
        Get
            Return Pasta(12)
        End Get
    End Property

    Public ReadOnly Property gCaminhoImportadoXMLSoc As String
        Get
            Return Pasta(13)
        End Get
    End Property

    ''' <summary>The folder of company parameter n, ending with a separator; "" when it is absent.</summary>
    Private Function Pasta(ByVal pParametro As Integer) As String
        Dim caminho As String = CR77Lib.oModObj.CR_f77GetParamEmpESocial(HSIS.CodEmpresa, pParametro)
        If caminho <> "" AndAlso Not caminho.EndsWith("\") AndAlso Not caminho.EndsWith("/") Then caminho &= "\"
        Return caminho
    End Function

    ''' <summary>The number of XML files in the folder.</summary>
    Public Function CR_77ContaArquivosXML(ByVal pCaminho As String) As Integer
        Return IO.Directory.GetFiles(pCaminho, "*.xml").Length
    End Function

    Public Sub pGeraXML2210S10(ByVal pData As Date, ByVal pHora As String, ByVal pReenvio As Boolean)
        GeraXMLSST(pData, pHora, "ESO_ACID_TRAB", "evtCAT", "cat", "dtAcid=dtAcidente", "tpAcid=tpAcidente", "hrAcid=HoraAcidente", "tpCat=tpCat", "indCatObito=indCatObito", "indComunPolicia=indComunicPolicia", "codSitGeradora=codSitGeradora", "iniciatCAT=iniciatCAT", "obsCAT=observacaoCAT")
    End Sub

    Public Sub pGeraXML2220S10(ByVal pData As Date, ByVal pHora As String, ByVal pReenvio As Boolean)
        GeraXMLSST(pData, pHora, "ESO_MONIT_SAU_TRAB", "evtMonit", "exMedOcup", "tpExameOcup=tpASO", "aso/dtAso=dtASO", "aso/resAso=resultadoASO", "aso/medico/nmMed=nomeMedico", "aso/medico/nrCRM=nrCRM", "aso/medico/ufCRM=ufCRM")
    End Sub

    Public Sub pGeraXML2230S10(ByVal pData As Date, ByVal pHora As String, ByVal pReenvio As Boolean)
        GeraXMLSST(pData, pHora, "ESO_AF_TEMPORARIO", "evtAfastTemp", "infoAfastamento", "iniAfastamento/dtIniAfast=dtAfastamento", "iniAfastamento/codMotAfast=codMotAfastamento", "fimAfastamento/dtTermAfast=dtRetorno")
    End Sub

    Public Sub pGeraXML2240S10(ByVal pData As Date, ByVal pHora As String, ByVal pReenvio As Boolean)
        GeraXMLSST(pData, pHora, "ESO_CN_AM_TR", "evtExpRisco", "infoExpRisco", "dtIniCondicao=dtIniCondicao")
    End Sub

    ''' <summary>
    ''' One file per row of the run in the event's table: the event's identification groups and its
    ''' group with the fields "path=column" that have a value.
    ''' </summary>
    Private Sub GeraXMLSST(ByVal pData As Date, ByVal pHora As String, ByVal pTabela As String, ByVal pEvento As String, ByVal pGrupo As String, ByVal ParamArray pCampos() As String)
        Dim ns As XNamespace = "http://www.esocial.gov.br/schema/evt/" & pEvento & "/v_S_01_02_00"
        Dim rs As ADODB.Recordset = CR77Lib.Consulta("SELECT * FROM " & pTabela & " WHERE DataGeracao = ? AND HoraGeracao = ? AND CodEmpresa = ?", pData, pHora, HSIS.CodEmpresa)
        Do While Not rs.EOF
            Dim grupo As New XElement(ns + pGrupo)
            For Each campo As String In pCampos
                Dim partes() As String = campo.Split("="c)
                Dim valor As Object = rs(partes(1)).Value
                If IsDBNull(valor) OrElse valor & "" = "" Then Continue For
                Dim pai As XElement = grupo
                Dim nomes() As String = partes(0).Split("/"c)
                For i As Integer = 0 To nomes.Length - 2
                    If pai.Element(ns + nomes(i)) Is Nothing Then pai.Add(New XElement(ns + nomes(i)))
                    pai = pai.Element(ns + nomes(i))
                Next
                pai.Add(New XElement(ns + nomes(nomes.Length - 1), If(TypeOf valor Is Date, CDate(valor).ToString("yyyy-MM-dd"), valor & "")))
            Next
            Dim evento As New XElement(ns + pEvento, New XAttribute("Id", rs("idEvento").Value & ""),
                New XElement(ns + "ideEvento", New XElement(ns + "indRetif", rs("indRetificacao").Value & ""), New XElement(ns + "tpAmb", rs("tpAmb").Value & ""), New XElement(ns + "procEmi", rs("procEmi").Value & ""), New XElement(ns + "verProc", rs("verProc").Value & "")),
                New XElement(ns + "ideEmpregador", New XElement(ns + "tpInsc", rs("tpInscricao").Value & ""), New XElement(ns + "nrInsc", rs("nrInscricao").Value & "")),
                New XElement(ns + "ideVinculo", New XElement(ns + "cpfTrab", rs("cpfTrab").Value & ""), New XElement(ns + "matricula", rs("matricula").Value & "")),
                grupo)
            Call New XElement(ns + "eSocial", evento).Save(gCaminhoGeraXMLeSocial & Replace(rs("Evento").Value & "", "-", "") & "_" & rs("idEvento").Value & ".xml")
            rs.MoveNext()
        Loop
    End Sub

    ''' <summary>The eSocial environment in use (1 production, 2 restricted).</summary>
    Public ReadOnly Property gTipoAmbAtualeSocial As Short
        Get
            Dim rs As ADODB.Recordset = CR77Lib.Consulta("SELECT FilConteudoParam FROM ESO_PARAMETRO_FILIAL WHERE FilCodEmpresa = ? AND FilNroFilial = ? AND FilNroSequencial = 630", HSIS.CodEmpresa, Val(CR77Lib.oModObj.CR_f77GetParamEmpESocial(HSIS.CodEmpresa, 1)))
            Return If(rs.EOF, 0S, CShort(Val(rs("FilConteudoParam").Value)))
        End Get
    End Property

End Module
