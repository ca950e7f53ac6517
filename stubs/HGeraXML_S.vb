' Stand-in for HGeraXML_S, the maker's eSocial XML writer: the xsd-style event classes, one
' namespace per event (ns_evtTabProcesso S-1070, ns_evtAdmPrelim S-2190, ns_evtAdmissao S-2200,
' ns_evtTSVInicio S-2300, ns_evtAltCadastral S-2205, ns_evtAltContratual S-2206, ns_evtTSVAltContr
' S-2306, ns_evtCdBenIn S-2410, ns_evtCdBenAlt S-2416, ns_evtReativBen S-2418, ns_evtCdBenTerm
' S-2420), and ClsGeraXML, whose
' GerarArquivo serialises an event with XmlSerializer into <CaminhoArquivo>Sxxxx_<Id>.xml.
Imports System.IO
Imports System.Text
Imports System.Xml.Serialization

Namespace HGeraXML_S

    ''' <summary>Writes an eSocial event object as its XML file.</summary>
    Public Class ClsGeraXML
        ''' <summary>The folder of the files, ending with a separator: the file name is appended as it is.</summary>
        Public CaminhoArquivo As String = ""

        ''' <summary>The layout the callers name; the file follows the event object whatever it is.</summary>
        Public Enum hTipoArquivoXSD
            xsdNone = 0
            eXSD_eSocial = 0
            hS2300 = 0
            taXML = 0
            S2205 = 0
            S2206 = 0
            Xsd_S_1_0 = 0
            hS_2418_ReativBeneficio = 0
            tpS2410 = 0
        End Enum

        ''' <summary>The file name prefix of each event, by the event's element under eSocial.</summary>
        Private Shared ReadOnly Eventos As New Dictionary(Of String, String) From {
            {"evtTabProcesso", "S1070"}, {"evtAdmPrelim", "S2190"}, {"evtAdmissao", "S2200"}, {"evtTSVInicio", "S2300"},
            {"evtAltCadastral", "S2205"}, {"evtAltContratual", "S2206"}, {"evtTSVAltContr", "S2306"},
            {"evtCdBenIn", "S2410"}, {"evtCdBenAlt", "S2416"}, {"evtReativBen", "S2418"}, {"evtCdBenTerm", "S2420"}}

        ''' <summary>
        ''' Serialises pEvento (an eSocial root object) into CaminhoArquivo &amp; "Sxxxx_" &amp; Id &amp; ".xml",
        ''' UTF-8 without BOM and without indentation, so that the signer finds it by the same name.
        ''' pTipoArquivo is the layout code the caller names (38 for S-1070); the file follows the object.
        ''' Returns 0 when written; 1 no object; 2 not a known eSocial event; 3 the XML could not be
        ''' made or written.
        ''' </summary>
        Public Function GerarArquivo(ByVal pTipoArquivo As Integer, ByVal pEvento As Object) As Short
            If pEvento Is Nothing Then Return 1

            Dim xml As Byte()
            Dim doc As New System.Xml.XmlDocument With {.PreserveWhitespace = True}
            Try
                Dim serializador As New XmlSerializer(pEvento.GetType())
                ' The event's schema is the default namespace, with no xsi/xsd declarations.
                Dim raiz As XmlRootAttribute = CType(Attribute.GetCustomAttribute(pEvento.GetType(), GetType(XmlRootAttribute)), XmlRootAttribute)
                Dim prefixos As New XmlSerializerNamespaces()
                prefixos.Add("", If(raiz Is Nothing, "", raiz.Namespace))
                Dim config As New System.Xml.XmlWriterSettings With {.Encoding = New UTF8Encoding(False), .Indent = False}
                Using ms As New MemoryStream()
                    Using w As System.Xml.XmlWriter = System.Xml.XmlWriter.Create(ms, config)
                        serializador.Serialize(w, pEvento, prefixos)
                    End Using
                    xml = ms.ToArray()
                End Using
                Using ms As New MemoryStream(xml)
                    doc.Load(ms)
                End Using
            Catch ex As InvalidOperationException
                Return 3
            End Try

            ' The event is the root's first element; its name gives the file's prefix, its Id the rest.
            Dim evento As System.Xml.XmlElement = TryCast(doc.DocumentElement.SelectSingleNode("*"), System.Xml.XmlElement)
            Dim prefixo As String = Nothing
            If doc.DocumentElement.LocalName <> "eSocial" OrElse evento Is Nothing OrElse Not Eventos.TryGetValue(evento.LocalName, prefixo) Then Return 2

            Try
                File.WriteAllBytes(CaminhoArquivo & prefixo & "_" & evento.GetAttribute("Id") & ".xml", xml)
            Catch ex As Exception When TypeOf ex Is IOException OrElse TypeOf ex Is UnauthorizedAccessException OrElse TypeOf ex Is ArgumentException OrElse TypeOf ex Is NotSupportedException
                Return 3
            End Try
            Return 0
        End Function
    End Class

End Namespace

Namespace HGeraXML_S.ns_evtTabProcesso

    ''' <summary>The schema of S-1070, eSocial layout S-1.2.</summary>
    Friend Module Esquema
        Friend Const NS As String = "http://www.esocial.gov.br/schema/evt/evtTabProcesso/v_S_01_02_00"
    End Module

    ''' <summary>The root; New makes the whole event, so the code fills its leaves at once.</summary>
    <XmlRoot("eSocial", Namespace:=Esquema.NS, IsNullable:=False)>
    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class eSocial
        Public evtTabProcesso As New EvtTabProcesso
    End Class

    ''' <summary>evtTabProcesso: the event, with its Id attribute (the signature's reference).</summary>
    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class EvtTabProcesso
        Public ideEvento As New T_ideEvento_evtTab
        Public ideEmpregador As New T_ideEmpregador
        Public infoProcesso As New EvtTabProcessoInfoProcesso
        <XmlAttribute("Id")>
        Public Id As String
    End Class

    <XmlType(Namespace:=Esquema.NS)>
    Public Class T_ideEvento_evtTab
        Public tpAmb As Integer
        Public procEmi As Integer
        Public verProc As String
    End Class

    <XmlType(Namespace:=Esquema.NS)>
    Public Class T_ideEmpregador
        Public tpInsc As Integer
        Public nrInsc As String
    End Class

    ''' <summary>infoProcesso: a choice of inclusao, alteracao or exclusao, by the type of Item.</summary>
    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class EvtTabProcessoInfoProcesso
        <XmlElement("inclusao", GetType(EvtTabProcessoInfoProcessoInclusao))>
        <XmlElement("alteracao", GetType(EvtTabProcessoInfoProcessoAlteracao))>
        <XmlElement("exclusao", GetType(EvtTabProcessoInfoProcessoExclusao))>
        Public Item As Object
    End Class

    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class EvtTabProcessoInfoProcessoInclusao
        Public ideProcesso As New T_ideProcesso
        Public dadosProc As New T_dadosProc
    End Class

    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class EvtTabProcessoInfoProcessoAlteracao
        Public ideProcesso As New T_ideProcesso
        Public dadosProc As New T_dadosProc
        Public novaValidade As New T_periodoValidade
    End Class

    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class EvtTabProcessoInfoProcessoExclusao
        Public ideProcesso As New T_ideProcesso
    End Class

    ''' <summary>ideProcesso; fimValid Nothing (Empty) leaves the element out.</summary>
    <XmlType(Namespace:=Esquema.NS)>
    Public Class T_ideProcesso
        Public tpProc As Integer
        Public nrProc As String
        Public iniValid As String
        Public fimValid As String
    End Class

    ''' <summary>dadosProc; dadosProcJud Nothing or infoSusp Nothing leaves that group out.</summary>
    <XmlType(Namespace:=Esquema.NS)>
    Public Class T_dadosProc
        Public indAutoria As Integer
        <XmlIgnore()>
        Public indAutoriaSpecified As Boolean
        Public indMatProc As Integer
        Public dadosProcJud As New T_dadosProcDadosProcJud
        <XmlElement("infoSusp")>
        Public infoSusp As T_dadosProcInfoSusp()
    End Class

    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class T_dadosProcDadosProcJud
        Public ufVara As String
        Public codMunic As String
        Public idVara As String
    End Class

    ''' <summary>
    ''' One infoSusp entry. A Structure, so that the elements of an array made by Redim6 or
    ''' RedimPreserve6 can be filled at once.
    ''' </summary>
    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Structure T_dadosProcInfoSusp
        Public codSusp As String
        Public indSusp As String
        Public dtDecisao As String
        Public indDeposito As String
    End Structure

    ''' <summary>novaValidade; fimValid Nothing (Empty) leaves the element out.</summary>
    <XmlType(Namespace:=Esquema.NS)>
    Public Class T_periodoValidade
        Public iniValid As String
        Public fimValid As String
    End Class

End Namespace

Namespace HGeraXML_S.ns_evtAdmPrelim

    ''' <summary>The schema of S-2190, eSocial layout S-1.2.</summary>
    Friend Module Esquema
        Friend Const NS As String = "http://www.esocial.gov.br/schema/evt/evtAdmPrelim/v_S_01_02_00"
    End Module

    <XmlRoot("eSocial", Namespace:=Esquema.NS, IsNullable:=False)>
    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class eSocial
        Public evtAdmPrelim As New EvtAdmPrelim
    End Class

    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class EvtAdmPrelim
        Public ideEvento As New T_ideEvento_trab
        Public ideEmpregador As New T_ideEmpregador
        Public infoRegPrelim As New EvtAdmPrelimInfoRegPrelim
        <XmlAttribute("Id")>
        Public Id As String
    End Class

    ''' <summary>ideEvento; nrRecibo Nothing (Empty) leaves it out.</summary>
    <XmlType(Namespace:=Esquema.NS)>
    Public Class T_ideEvento_trab
        Public indRetif As Integer
        Public nrRecibo As String
        Public tpAmb As Integer
        Public procEmi As Integer
        Public verProc As String
    End Class

    <XmlType(Namespace:=Esquema.NS)>
    Public Class T_ideEmpregador
        Public tpInsc As Integer
        Public nrInsc As String
    End Class

    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class EvtAdmPrelimInfoRegPrelim
        Public cpfTrab As String
        Public dtNascto As String
        Public dtAdm As String
        Public matricula As String
        Public codCateg As Integer
        Public natAtividade As Integer
        <XmlIgnore()>
        Public natAtividadeSpecified As Boolean
        Public infoRegCTPS As New EvtAdmPrelimInfoRegPrelimInfoRegCTPS
    End Class

    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class EvtAdmPrelimInfoRegPrelimInfoRegCTPS
        Public CBOCargo As String
        Public vrSalFx As Decimal
        Public undSalFixo As Integer
        Public tpContr As Integer
        Public dtTerm As String
        <XmlIgnore()>
        Public dtTermSpecified As Boolean
    End Class

End Namespace

Namespace HGeraXML_S.ns_evtAdmissao

    ''' <summary>The schema of S-2200, eSocial layout S-1.2. Dates are xs:date texts; a group or leaf left Nothing is not written.</summary>
    Friend Module Esquema
        Friend Const NS As String = "http://www.esocial.gov.br/schema/evt/evtAdmissao/v_S_01_02_00"
    End Module

    <XmlRoot("eSocial", Namespace:=Esquema.NS, IsNullable:=False)>
    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class eSocial
        Public evtAdmissao As New EvtAdmissao
    End Class

    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class EvtAdmissao
        Public ideEvento As New T_ideEvento_trab
        Public ideEmpregador As New T_ideEmpregador
        Public trabalhador As New EvtAdmissaoTrabalhador
        Public vinculo As New EvtAdmissaoVinculo
        <XmlAttribute("Id")>
        Public Id As String
    End Class

    <XmlType(Namespace:=Esquema.NS)>
    Public Class T_ideEvento_trab
        Public indRetif As Integer
        Public nrRecibo As String
        Public tpAmb, procEmi As Integer
        Public verProc As String
    End Class

    <XmlType(Namespace:=Esquema.NS)>
    Public Class T_ideEmpregador
        Public tpInsc As Integer
        Public nrInsc As String
    End Class

    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class EvtAdmissaoTrabalhador
        Public cpfTrab, nmTrab, sexo As String
        Public racaCor As Integer
        Public estCiv As Integer
        <XmlIgnore()>
        Public estCivSpecified As Boolean
        Public grauInstr, nmSoc As String
        Public nascimento As New EvtAdmissaoTrabalhadorNascimento
        Public endereco As New EvtAdmissaoTrabalhadorEndereco
        Public trabImig As New EvtAdmissaoTrabalhadorTrabImig
        Public infoDeficiencia As New EvtAdmissaoTrabalhadorInfoDeficiencia
        <XmlElement("dependente")>
        Public dependente As EvtAdmissaoTrabalhadorDependente()
        Public contato As New EvtAdmissaoTrabalhadorContato
    End Class

    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class EvtAdmissaoTrabalhadorNascimento
        Public dtNascto, paisNascto, paisNac As String
    End Class

    ''' <summary>endereco: brasil or exterior, by the type of Item.</summary>
    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class EvtAdmissaoTrabalhadorEndereco
        <XmlElement("brasil", GetType(T_endereco_brasil))>
        <XmlElement("exterior", GetType(T_endereco_exterior))>
        Public Item As Object
    End Class

    <XmlType(Namespace:=Esquema.NS)>
    Public Class T_endereco_brasil
        Public tpLograd, dscLograd, nrLograd, complemento, bairro, cep As String
        Public codMunic As Integer
        Public uf As String
    End Class

    <XmlType(Namespace:=Esquema.NS)>
    Public Class T_endereco_exterior
        Public paisResid, dscLograd, nrLograd, complemento, bairro, nmCid, codPostal As String
    End Class

    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class EvtAdmissaoTrabalhadorTrabImig
        Public tmpResid As Integer
        <XmlIgnore()>
        Public tmpResidSpecified As Boolean
        Public condIng As Integer
    End Class

    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class EvtAdmissaoTrabalhadorInfoDeficiencia
        Public defFisica, defVisual, defAuditiva, defMental, defIntelectual, reabReadap, infoCota As String
        <XmlIgnore()>
        Public infoCotaSpecified As Boolean
        Public observacao As String
    End Class

    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class EvtAdmissaoTrabalhadorDependente
        Public tpDep, nmDep, dtNascto, cpfDep, sexoDep, depIRRF, depSF, incTrab As String
    End Class

    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class EvtAdmissaoTrabalhadorContato
        Public fonePrinc, emailPrinc As String
    End Class

    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class EvtAdmissaoVinculo
        Public matricula As String
        Public tpRegTrab, tpRegPrev As Integer
        Public cadIni As String
        Public infoRegimeTrab As New EvtAdmissaoVinculoInfoRegimeTrab
        Public infoContrato As New EvtAdmissaoVinculoInfoContrato
        Public sucessaoVinc As New EvtAdmissaoVinculoSucessaoVinc
        Public transfDom As New EvtAdmissaoVinculoTransfDom
        Public mudancaCPF As New EvtAdmissaoVinculoMudancaCPF
        Public afastamento As New EvtAdmissaoVinculoAfastamento
        Public desligamento As New EvtAdmissaoVinculoDesligamento
        Public cessao As New EvtAdmissaoVinculoCessao
    End Class

    ''' <summary>infoRegimeTrab: infoCeletista or infoEstatutario, by the type of Item.</summary>
    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class EvtAdmissaoVinculoInfoRegimeTrab
        <XmlElement("infoCeletista", GetType(EvtAdmissaoVinculoInfoRegimeTrabInfoCeletista))>
        <XmlElement("infoEstatutario", GetType(EvtAdmissaoVinculoInfoRegimeTrabInfoEstatutario))>
        Public Item As Object
    End Class

    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class EvtAdmissaoVinculoInfoRegimeTrabInfoCeletista
        Public dtAdm As String
        Public tpAdmissao, indAdmissao As Integer
        Public nrProcTrab As String
        Public tpRegJor, natAtividade As Integer
        Public dtBase As Integer
        <XmlIgnore()>
        Public dtBaseSpecified As Boolean
        Public cnpjSindCategProf As String
        Public FGTS As New EvtAdmissaoVinculoInfoRegimeTrabInfoCeletistaFGTS
        Public trabTemporario As New EvtAdmissaoVinculoInfoRegimeTrabInfoCeletistaTrabTemporario
        Public aprend As New T_aprend
    End Class

    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class EvtAdmissaoVinculoInfoRegimeTrabInfoCeletistaFGTS
        Public dtOpcFGTS As String
    End Class

    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class EvtAdmissaoVinculoInfoRegimeTrabInfoCeletistaTrabTemporario
        Public hipLeg As Integer
        Public justContr As String
        Public ideEstabVinc As New T_ideEmpregador
        <XmlElement("ideTrabSubstituido")>
        Public ideTrabSubstituido As EvtAdmissaoVinculoInfoRegimeTrabInfoCeletistaTrabTemporarioIdeTrabSubstituido()
    End Class

    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class EvtAdmissaoVinculoInfoRegimeTrabInfoCeletistaTrabTemporarioIdeTrabSubstituido
        Public cpfTrabSubst As String
    End Class

    <XmlType(Namespace:=Esquema.NS)>
    Public Class T_aprend
        Public tpInsc As Integer
        Public nrInsc As String
    End Class

    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class EvtAdmissaoVinculoInfoRegimeTrabInfoEstatutario
        Public tpProv As Integer
        Public dtExercicio As String
        Public tpPlanRP As Integer
        <XmlIgnore()>
        Public tpPlanRPSpecified As Boolean
        Public indTetoRGPS, indAbonoPerm As String
        <XmlIgnore()>
        Public indAbonoPermSpecified As Boolean
        Public dtIniAbono As String
        <XmlIgnore()>
        Public dtIniAbonoSpecified As Boolean
    End Class

    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class EvtAdmissaoVinculoInfoContrato
        Public nmCargo, CBOCargo, dtIngrCargo, nmFuncao, CBOFuncao, acumCargo As String
        <XmlIgnore()>
        Public acumCargoSpecified As Boolean
        Public codCateg As Integer
        Public remuneracao As New EvtAdmissaoVinculoInfoContratoRemuneracao
        Public duracao As New EvtAdmissaoVinculoInfoContratoDuracao
        Public localTrabalho As New EvtAdmissaoVinculoInfoContratoLocalTrabalho
        Public horContratual As New EvtAdmissaoVinculoInfoContratoHorContratual
        Public alvaraJudicial As New EvtAdmissaoVinculoInfoContratoAlvaraJudicial
        <XmlElement("observacoes")>
        Public observacoes As EvtAdmissaoVinculoInfoContratoObservacoes()
        <XmlElement("treiCap")>
        Public treiCap As T_treiCap()
    End Class

    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class EvtAdmissaoVinculoInfoContratoRemuneracao
        Public vrSalFx As Decimal
        Public undSalFixo As Integer
        Public dscSalVar As String
    End Class

    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class EvtAdmissaoVinculoInfoContratoDuracao
        Public tpContr As Integer
        Public dtTerm As String
        <XmlIgnore()>
        Public dtTermSpecified As Boolean
        Public clauAssec As String
        <XmlIgnore()>
        Public clauAssecSpecified As Boolean
        Public objDet As String
    End Class

    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class EvtAdmissaoVinculoInfoContratoLocalTrabalho
        Public localTrabGeral As New T_localTrabGeral
        Public localTempDom As New T_endereco_brasil
    End Class

    <XmlType(Namespace:=Esquema.NS)>
    Public Class T_localTrabGeral
        Public tpInsc As Integer
        Public nrInsc, descComp As String
    End Class

    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class EvtAdmissaoVinculoInfoContratoHorContratual
        Public qtdHrsSem As Decimal
        <XmlIgnore()>
        Public qtdHrsSemSpecified As Boolean
        Public tpJornada, tmpParc As Integer
        Public horNoturno As String
        <XmlIgnore()>
        Public horNoturnoSpecified As Boolean
        Public dscJorn As String
    End Class

    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class EvtAdmissaoVinculoInfoContratoAlvaraJudicial
        Public nrProcJud As String
    End Class

    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class EvtAdmissaoVinculoInfoContratoObservacoes
        Public observacao As String
    End Class

    <XmlType(Namespace:=Esquema.NS)>
    Public Class T_treiCap
        Public codTreiCap As String
    End Class

    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class EvtAdmissaoVinculoSucessaoVinc
        Public tpInsc As Integer
        Public nrInsc, matricAnt, dtTransf, observacao As String
    End Class

    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class EvtAdmissaoVinculoTransfDom
        Public cpfSubstituido, matricAnt, dtTransf As String
    End Class

    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class EvtAdmissaoVinculoMudancaCPF
        Public cpfAnt, matricAnt, dtAltCPF, observacao As String
    End Class

    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class EvtAdmissaoVinculoAfastamento
        Public dtIniAfast, codMotAfast As String
    End Class

    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class EvtAdmissaoVinculoDesligamento
        Public dtDeslig As String
    End Class

    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class EvtAdmissaoVinculoCessao
        Public dtIniCessao As String
    End Class

End Namespace

Namespace HGeraXML_S.ns_evtTSVInicio

    ''' <summary>The schema of S-2300, eSocial layout S-1.2. Dates are xs:date texts; a group or leaf left Nothing is not written.</summary>
    Friend Module Esquema
        Friend Const NS As String = "http://www.esocial.gov.br/schema/evt/evtTSVInicio/v_S_01_02_00"
    End Module

    <XmlRoot("eSocial", Namespace:=Esquema.NS, IsNullable:=False)>
    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class eSocial
        Public evtTSVInicio As New EvtTSVInicio
    End Class

    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class EvtTSVInicio
        Public ideEvento As New T_ideEvento_trab
        Public ideEmpregador As New T_ideEmpregador
        Public trabalhador As New EvtTSVInicioTrabalhador
        Public infoTSVInicio As New EvtTSVInicioInfoTSVInicio
        <XmlAttribute("Id")>
        Public Id As String
    End Class

    <XmlType(Namespace:=Esquema.NS)>
    Public Class T_ideEvento_trab
        Public indRetif As Integer
        Public nrRecibo As String
        Public tpAmb, procEmi As Integer
        Public verProc As String
    End Class

    <XmlType(Namespace:=Esquema.NS)>
    Public Class T_ideEmpregador
        Public tpInsc As Integer
        Public nrInsc As String
    End Class

    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class EvtTSVInicioTrabalhador
        Public cpfTrab, nmTrab, sexo As String
        Public racaCor As Integer
        Public estCiv As Integer
        <XmlIgnore()>
        Public estCivSpecified As Boolean
        Public grauInstr, nmSoc As String
        Public nascimento As New EvtTSVInicioTrabalhadorNascimento
        Public endereco As New EvtTSVInicioTrabalhadorEndereco
        Public trabImig As New EvtTSVInicioTrabalhadorTrabImig
        Public infoDeficiencia As New EvtTSVInicioTrabalhadorInfoDeficiencia
        <XmlElement("dependente")>
        Public dependente As EvtTSVInicioTrabalhadorDependente()
        Public contato As New EvtTSVInicioTrabalhadorContato
    End Class

    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class EvtTSVInicioTrabalhadorNascimento
        Public dtNascto, paisNascto, paisNac As String
    End Class

    ''' <summary>endereco: brasil or exterior, by the type of Item.</summary>
    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class EvtTSVInicioTrabalhadorEndereco
        <XmlElement("brasil", GetType(T_endereco_brasil))>
        <XmlElement("exterior", GetType(T_endereco_exterior))>
        Public Item As Object
    End Class

    <XmlType(Namespace:=Esquema.NS)>
    Public Class T_endereco_brasil
        Public tpLograd, dscLograd, nrLograd, complemento, bairro, cep, codMunic, uf As String
    End Class

    <XmlType(Namespace:=Esquema.NS)>
    Public Class T_endereco_exterior
        Public paisResid, dscLograd, nrLograd, complemento, bairro, nmCid, codPostal As String
    End Class

    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class EvtTSVInicioTrabalhadorTrabImig
        Public tmpResid As Integer
        <XmlIgnore()>
        Public tmpResidSpecified As Boolean
        Public condIng As Integer
    End Class

    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class EvtTSVInicioTrabalhadorInfoDeficiencia
        Public defFisica, defVisual, defAuditiva, defMental, defIntelectual, reabReadap, observacao As String
    End Class

    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class EvtTSVInicioTrabalhadorDependente
        Public tpDep, nmDep, dtNascto, cpfDep, depIRRF, depSF, incTrab As String
    End Class

    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class EvtTSVInicioTrabalhadorContato
        Public fonePrinc, emailPrinc As String
    End Class

    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class EvtTSVInicioInfoTSVInicio
        Public cadIni, matricula As String
        Public codCateg As Integer
        Public dtInicio As String
        Public natAtividade As Integer
        <XmlIgnore()>
        Public natAtividadeSpecified As Boolean
        Public infoComplementares As New EvtTSVInicioInfoTSVInicioInfoComplementares
        Public mudancaCPF As New EvtTSVInicioInfoTSVInicioMudancaCPF
        Public afastamento As New EvtTSVInicioInfoTSVInicioAfastamento
        Public termino As New EvtTSVInicioInfoTSVInicioTermino
    End Class

    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class EvtTSVInicioInfoTSVInicioInfoComplementares
        Public cargoFuncao As New EvtTSVInicioInfoTSVInicioInfoComplementaresCargoFuncao
        Public remuneracao As New EvtTSVInicioInfoTSVInicioInfoComplementaresRemuneracao
        Public FGTS As New EvtTSVInicioInfoTSVInicioInfoComplementaresFGTS
        Public infoDirigenteSindical As New EvtTSVInicioInfoTSVInicioInfoComplementaresInfoDirigenteSindical
        Public infoTrabCedido As New EvtTSVInicioInfoTSVInicioInfoComplementaresInfoTrabCedido
        Public infoMandElet As New EvtTSVInicioInfoTSVInicioInfoComplementaresInfoMandElet
        Public infoEstagiario As New EvtTSVInicioInfoTSVInicioInfoComplementaresInfoEstagiario
    End Class

    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class EvtTSVInicioInfoTSVInicioInfoComplementaresCargoFuncao
        Public nmCargo, CBOCargo, nmFuncao, CBOFuncao As String
    End Class

    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class EvtTSVInicioInfoTSVInicioInfoComplementaresRemuneracao
        Public vrSalFx As Decimal
        Public undSalFixo As Integer
        Public dscSalVar As String
    End Class

    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class EvtTSVInicioInfoTSVInicioInfoComplementaresFGTS
        Public dtOpcFGTS As String
    End Class

    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class EvtTSVInicioInfoTSVInicioInfoComplementaresInfoDirigenteSindical
        Public categOrig As Integer
        Public tpInsc, nrInsc, dtAdmOrig, matricOrig As String
        Public tpRegTrab, tpRegPrev As Integer
    End Class

    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class EvtTSVInicioInfoTSVInicioInfoComplementaresInfoTrabCedido
        Public categOrig As Integer
        Public cnpjCednt, matricCed, dtAdmCed As String
        Public tpRegTrab, tpRegPrev As Integer
    End Class

    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class EvtTSVInicioInfoTSVInicioInfoComplementaresInfoMandElet
        Public indRemunCargo As String
        <XmlIgnore()>
        Public indRemunCargoSpecified As Boolean
        Public tpRegTrab, tpRegPrev As Integer
    End Class

    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class EvtTSVInicioInfoTSVInicioInfoComplementaresInfoEstagiario
        Public natEstagio, nivEstagio, areaAtuacao, nrApol, dtPrevTerm As String
        Public instEnsino As New EvtTSVInicioInfoTSVInicioInfoComplementaresInfoEstagiarioInstEnsino
        Public ageIntegracao As New EvtTSVInicioInfoTSVInicioInfoComplementaresInfoEstagiarioAgeIntegracao
        Public supervisorEstagio As New EvtTSVInicioInfoTSVInicioInfoComplementaresInfoEstagiarioSupervisorEstagio
    End Class

    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class EvtTSVInicioInfoTSVInicioInfoComplementaresInfoEstagiarioInstEnsino
        Public cnpjInstEnsino, nmRazao, dscLograd, nrLograd, bairro, cep, codMunic, uf As String
    End Class

    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class EvtTSVInicioInfoTSVInicioInfoComplementaresInfoEstagiarioAgeIntegracao
        Public cnpjAgntInteg As String
    End Class

    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class EvtTSVInicioInfoTSVInicioInfoComplementaresInfoEstagiarioSupervisorEstagio
        Public cpfSupervisor As String
    End Class

    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class EvtTSVInicioInfoTSVInicioMudancaCPF
        Public cpfAnt, matricAnt, dtAltCPF, observacao As String
    End Class

    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class EvtTSVInicioInfoTSVInicioAfastamento
        Public dtIniAfast, codMotAfast As String
    End Class

    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class EvtTSVInicioInfoTSVInicioTermino
        Public dtTerm As String
    End Class

End Namespace

Namespace HGeraXML_S.ns_evtAltCadastral

    ''' <summary>The schema of S-2205, eSocial layout S-1.2. Dates are xs:date texts; a group or leaf left Nothing is not written.</summary>
    Friend Module Esquema
        Friend Const NS As String = "http://www.esocial.gov.br/schema/evt/evtAltCadastral/v_S_01_02_00"
    End Module

    <XmlRoot("eSocial", Namespace:=Esquema.NS, IsNullable:=False)>
    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class eSocial
        Public evtAltCadastral As New EvtAltCadastral
    End Class

    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class EvtAltCadastral
        Public ideEvento As New T_ideEvento_trab
        Public ideEmpregador As New T_ideEmpregador
        Public ideTrabalhador As New EvtAltCadastralIdeTrabalhador
        Public alteracao As New EvtAltCadastralAlteracao
        <XmlAttribute("Id")>
        Public Id As String
    End Class

    <XmlType(Namespace:=Esquema.NS)>
    Public Class T_ideEvento_trab
        Public indRetif As Integer
        Public nrRecibo As String
        Public tpAmb, procEmi As Integer
        Public verProc As String
    End Class

    <XmlType(Namespace:=Esquema.NS)>
    Public Class T_ideEmpregador
        Public tpInsc As Integer
        Public nrInsc As String
    End Class

    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class EvtAltCadastralIdeTrabalhador
        Public cpfTrab As String
    End Class

    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class EvtAltCadastralAlteracao
        Public dtAlteracao As String
        Public dadosTrabalhador As New EvtAltCadastralAlteracaoDadosTrabalhador
    End Class

    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class EvtAltCadastralAlteracaoDadosTrabalhador
        Public nmTrab, sexo As String
        Public racaCor As Integer
        Public estCiv As Integer
        <XmlIgnore()>
        Public estCivSpecified As Boolean
        Public grauInstr, nmSoc, paisNac As String
        Public endereco As New EvtAltCadastralAlteracaoDadosTrabalhadorEndereco
        Public trabImig As New EvtAltCadastralAlteracaoDadosTrabalhadorTrabImig
        Public infoDeficiencia As New EvtAltCadastralAlteracaoDadosTrabalhadorInfoDeficiencia
        <XmlElement("dependente")>
        Public dependente As EvtAltCadastralAlteracaoDadosTrabalhadorDependente()
        Public contato As New EvtAltCadastralAlteracaoDadosTrabalhadorContato
    End Class

    ''' <summary>endereco: brasil or exterior, by the type of Item.</summary>
    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class EvtAltCadastralAlteracaoDadosTrabalhadorEndereco
        <XmlElement("brasil", GetType(T_endereco_brasil))>
        <XmlElement("exterior", GetType(T_endereco_exterior))>
        Public Item As Object
    End Class

    <XmlType(Namespace:=Esquema.NS)>
    Public Class T_endereco_brasil
        Public tpLograd, dscLograd, nrLograd, complemento, bairro, cep, codMunic, uf As String
    End Class

    <XmlType(Namespace:=Esquema.NS)>
    Public Class T_endereco_exterior
        Public paisResid, dscLograd, nrLograd, complemento, bairro, nmCid, codPostal As String
    End Class

    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class EvtAltCadastralAlteracaoDadosTrabalhadorTrabImig
        Public tmpResid As Integer
        <XmlIgnore()>
        Public tmpResidSpecified As Boolean
        Public condIng As Integer
    End Class

    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class EvtAltCadastralAlteracaoDadosTrabalhadorInfoDeficiencia
        Public defFisica, defVisual, defAuditiva, defMental, defIntelectual, reabReadap, infoCota As String
        <XmlIgnore()>
        Public infoCotaSpecified As Boolean
        Public observacao As String
    End Class

    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class EvtAltCadastralAlteracaoDadosTrabalhadorDependente
        Public tpDep, nmDep, dtNascto, cpfDep, sexoDep, depIRRF, depSF, incTrab As String
    End Class

    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class EvtAltCadastralAlteracaoDadosTrabalhadorContato
        Public fonePrinc, emailPrinc As String
    End Class

End Namespace

Namespace HGeraXML_S.ns_evtAltContratual

    ''' <summary>The schema of S-2206, eSocial layout S-1.2, in the writer's object model. A group or leaf left Nothing is not written.</summary>
    Friend Module Esquema
        Friend Const NS As String = "http://www.esocial.gov.br/schema/evt/evtAltContratual/v_S_01_02_00"
    End Module

    <XmlRoot("eSocial", Namespace:=Esquema.NS, IsNullable:=False)>
    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class eSocial
        Public evtAltContratual As New EvtAltContratual
    End Class

    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class EvtAltContratual
        Public ideEvento As New T_ideEvento_trab
        Public ideEmpregador As New T_ideEmpregador
        Public ideVinculo As New EvtAltContratualIdeVinculo
        Public altContratual As New EvtAltContratualAltContratual
        <XmlAttribute("Id")>
        Public Id As String
    End Class

    <XmlType(Namespace:=Esquema.NS)>
    Public Class T_ideEvento_trab
        Public indRetif As Short
        Public nrRecibo As String
        Public tpAmb, procEmi As Short
        Public verProc As String
    End Class

    <XmlType(Namespace:=Esquema.NS)>
    Public Class T_ideEmpregador
        Public tpInsc As Short
        Public nrInsc As String
    End Class

    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class EvtAltContratualIdeVinculo
        Public cpfTrab, matricula As String
    End Class

    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class EvtAltContratualAltContratual
        <XmlElement(DataType:="date")>
        Public dtAlteracao As Date
        <XmlElement(DataType:="date")>
        Public dtEf As Date
        <XmlIgnore()>
        Public dtEfSpecified As Boolean
        Public dscAlt As String
        Public vinculo As New EvtAltContratualAltContratualVinculo
    End Class

    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class EvtAltContratualAltContratualVinculo
        Public tpRegPrev As Short
        Public infoRegimeTrab As New EvtAltContratualAltContratualVinculoInfoRegimeTrab
        Public infoContrato As New EvtAltContratualAltContratualVinculoInfoContrato
    End Class

    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class EvtAltContratualAltContratualVinculoInfoRegimeTrab
        Public infoCeletista As New EvtAltContratualAltContratualVinculoInfoRegimeTrabInfoCeletista
        Public infoEstatutario As New EvtAltContratualAltContratualVinculoInfoRegimeTrabInfoEstatutario
    End Class

    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class EvtAltContratualAltContratualVinculoInfoRegimeTrabInfoCeletista
        Public tpRegJor, natAtividade As Short
        Public dtBase As Short
        <XmlIgnore()>
        Public dtBaseSpecified As Boolean
        Public cnpjSindCategProf As String
        Public trabTemporario As New EvtAltContratualAltContratualVinculoInfoRegimeTrabInfoCeletistaTrabTemporario
        Public aprend As New EvtAltContratualAltContratualVinculoInfoRegimeTrabInfoCeletistaAprend
    End Class

    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class EvtAltContratualAltContratualVinculoInfoRegimeTrabInfoCeletistaTrabTemporario
        Public justProrr As String
    End Class

    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class EvtAltContratualAltContratualVinculoInfoRegimeTrabInfoCeletistaAprend
        Public tpInsc As Short
        Public nrInsc As String
    End Class

    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class EvtAltContratualAltContratualVinculoInfoRegimeTrabInfoEstatutario
        Public tpPlanRP As Short
        Public indTetoRGPS, indAbonoPerm As String
    End Class

    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class EvtAltContratualAltContratualVinculoInfoContrato
        Public nmCargo, CBOCargo, nmFuncao, CBOFuncao, acumCargo As String
        <XmlIgnore()>
        Public acumCargoSpecified As Boolean
        Public codCateg As String
        Public remuneracao As New EvtAltContratualAltContratualVinculoInfoContratoRemuneracao
        Public duracao As New EvtAltContratualAltContratualVinculoInfoContratoDuracao
        Public localTrabalho As New EvtAltContratualAltContratualVinculoInfoContratoLocalTrabalho
        Public horContratual As New EvtAltContratualAltContratualVinculoInfoContratoHorContratual
        Public alvaraJudicial As New EvtAltContratualAltContratualVinculoInfoContratoAlvaraJudicial
        <XmlElement("observacoes")>
        Public observacoes As EvtAltContratualAltContratualVinculoInfoContratoObservacoes()
        <XmlElement("treiCap")>
        Public treiCap As T_treiCap()
    End Class

    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class EvtAltContratualAltContratualVinculoInfoContratoRemuneracao
        Public vrSalFx As Decimal
        Public undSalFixo As Short
        Public dscSalVar As String
    End Class

    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class EvtAltContratualAltContratualVinculoInfoContratoDuracao
        Public tpContr As Short
        <XmlElement(DataType:="date")>
        Public dtTerm As Date
        <XmlIgnore()>
        Public dtTermSpecified As Boolean
        Public objDet As String
    End Class

    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class EvtAltContratualAltContratualVinculoInfoContratoLocalTrabalho
        Public localTrabGeral As New T_localTrabGeral
        Public localTempDom As New T_endereco_brasil
    End Class

    <XmlType(Namespace:=Esquema.NS)>
    Public Class T_localTrabGeral
        Public tpInsc As Short
        Public nrInsc, descComp As String
    End Class

    <XmlType(Namespace:=Esquema.NS)>
    Public Class T_endereco_brasil
        Public tpLograd, dscLograd, nrLograd, complemento, bairro, cep, codMunic, uf As String
    End Class

    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class EvtAltContratualAltContratualVinculoInfoContratoHorContratual
        Public qtdHrsSem As Decimal
        <XmlIgnore()>
        Public qtdHrsSemSpecified As Boolean
        Public tpJornada, tmpParc As Short
        Public horNoturno As String
        <XmlIgnore()>
        Public horNoturnoSpecified As Boolean
        Public dscJorn As String
    End Class

    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class EvtAltContratualAltContratualVinculoInfoContratoAlvaraJudicial
        Public nrProcJud As String
    End Class

    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class EvtAltContratualAltContratualVinculoInfoContratoObservacoes
        Public observacao As String
    End Class

    <XmlType(Namespace:=Esquema.NS)>
    Public Class T_treiCap
        Public codTreiCap As String
    End Class

End Namespace

Namespace HGeraXML_S.ns_evtTSVAltContr

    ''' <summary>The schema of S-2306, eSocial layout S-1.2. Dates are xs:date texts; a group or leaf left Nothing is not written.</summary>
    Friend Module Esquema
        Friend Const NS As String = "http://www.esocial.gov.br/schema/evt/evtTSVAltContr/v_S_01_02_00"
    End Module

    <XmlRoot("eSocial", Namespace:=Esquema.NS, IsNullable:=False)>
    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class eSocial
        Public evtTSVAltContr As New EvtTSVAltContr
    End Class

    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class EvtTSVAltContr
        Public ideEvento As New T_ideEvento_trab
        Public ideEmpregador As New T_ideEmpregador
        Public ideTrabSemVinculo As New EvtTSVAltContrIdeTrabSemVinculo
        Public infoTSVAlteracao As New EvtTSVAltContrInfoTSVAlteracao
        <XmlAttribute("Id")>
        Public Id As String
    End Class

    <XmlType(Namespace:=Esquema.NS)>
    Public Class T_ideEvento_trab
        Public indRetif As Integer
        Public nrRecibo As String
        Public tpAmb, procEmi As Integer
        Public verProc As String
    End Class

    <XmlType(Namespace:=Esquema.NS)>
    Public Class T_ideEmpregador
        Public tpInsc As Integer
        Public nrInsc As String
    End Class

    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class EvtTSVAltContrIdeTrabSemVinculo
        Public cpfTrab, matricula, codCateg As String
    End Class

    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class EvtTSVAltContrInfoTSVAlteracao
        Public dtAlteracao As String
        Public natAtividade As Integer
        <XmlIgnore()>
        Public natAtividadeSpecified As Boolean
        Public infoComplementares As New EvtTSVAltContrInfoTSVAlteracaoInfoComplementares
    End Class

    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class EvtTSVAltContrInfoTSVAlteracaoInfoComplementares
        Public cargoFuncao As New EvtTSVAltContrInfoTSVAlteracaoInfoComplementaresCargoFuncao
        Public remuneracao As New EvtTSVAltContrInfoTSVAlteracaoInfoComplementaresRemuneracao
        Public infoDirigenteSindical As New EvtTSVAltContrInfoTSVAlteracaoInfoComplementaresRegime
        Public infoTrabCedido As New EvtTSVAltContrInfoTSVAlteracaoInfoComplementaresRegime
        Public infoMandElet As New EvtTSVAltContrInfoTSVAlteracaoInfoComplementaresInfoMandElet
        Public infoEstagiario As New EvtTSVAltContrInfoTSVAlteracaoInfoComplementaresInfoEstagiario
    End Class

    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class EvtTSVAltContrInfoTSVAlteracaoInfoComplementaresCargoFuncao
        Public nmCargo, CBOCargo, nmFuncao, CBOFuncao As String
    End Class

    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class EvtTSVAltContrInfoTSVAlteracaoInfoComplementaresRemuneracao
        Public vrSalFx As Decimal
        Public undSalFixo As Integer
        Public dscSalVar As String
    End Class

    ''' <summary>infoDirigenteSindical and infoTrabCedido: the social security regime.</summary>
    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class EvtTSVAltContrInfoTSVAlteracaoInfoComplementaresRegime
        Public tpRegPrev As Integer
    End Class

    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class EvtTSVAltContrInfoTSVAlteracaoInfoComplementaresInfoMandElet
        Public indRemunCargo As String
        <XmlIgnore()>
        Public indRemunCargoSpecified As Boolean
        Public tpRegPrev As Integer
    End Class

    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class EvtTSVAltContrInfoTSVAlteracaoInfoComplementaresInfoEstagiario
        Public natEstagio, nivEstagio, areaAtuacao, nrApol, dtPrevTerm As String
        Public instEnsino As New EvtTSVAltContrInfoTSVAlteracaoInfoComplementaresInfoEstagiarioInstEnsino
        Public ageIntegracao As New EvtTSVAltContrInfoTSVAlteracaoInfoComplementaresInfoEstagiarioAgeIntegracao
        Public supervisorEstagio As New EvtTSVAltContrInfoTSVAlteracaoInfoComplementaresInfoEstagiarioSupervisorEstagio
    End Class

    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class EvtTSVAltContrInfoTSVAlteracaoInfoComplementaresInfoEstagiarioInstEnsino
        Public cnpjInstEnsino, nmRazao, dscLograd, nrLograd, bairro, cep, codMunic, uf As String
    End Class

    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class EvtTSVAltContrInfoTSVAlteracaoInfoComplementaresInfoEstagiarioAgeIntegracao
        Public cnpjAgntInteg As String
    End Class

    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class EvtTSVAltContrInfoTSVAlteracaoInfoComplementaresInfoEstagiarioSupervisorEstagio
        Public cpfSupervisor As String
    End Class

End Namespace

Namespace HGeraXML_S.ns_evtCdBenIn

    ''' <summary>The schema of S-2410, eSocial layout S-1.2. Dates are xs:date texts; a group or leaf left Nothing is not written.</summary>
    Friend Module Esquema
        Friend Const NS As String = "http://www.esocial.gov.br/schema/evt/evtCdBenIn/v_S_01_02_00"
    End Module

    <XmlRoot("eSocial", Namespace:=Esquema.NS, IsNullable:=False)>
    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class eSocial
        Public evtCdBenIn As New EvtCdBenIn
    End Class

    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class EvtCdBenIn
        Public ideEvento As New T_ideEvento
        Public ideEmpregador As New T_ideEmpregador
        Public beneficiario As New EvtCdBenInBeneficiario
        Public infoBenInicio As New EvtCdBenInInfoBenInicio
        <XmlAttribute("Id")>
        Public Id As String
    End Class

    <XmlType(Namespace:=Esquema.NS)>
    Public Class T_ideEvento
        Public indRetif As Integer
        Public nrRecibo As String
        Public tpAmb, procEmi As Integer
        Public verProc As String
    End Class

    <XmlType(Namespace:=Esquema.NS)>
    Public Class T_ideEmpregador
        Public tpInsc As Integer
        Public nrInsc As String
    End Class

    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class EvtCdBenInBeneficiario
        Public cpfBenef, matricula, cnpjOrigem As String
    End Class

    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class EvtCdBenInInfoBenInicio
        Public cadIni As String
        Public indSitBenef As Integer
        Public nrBeneficio, dtIniBeneficio, dtPublic As String
        Public dadosBeneficio As New EvtCdBenInInfoBenInicioDadosBeneficio
        Public sucessaoBenef As New EvtCdBenInInfoBenInicioSucessaoBenef
        Public mudancaCPF As New EvtCdBenInInfoBenInicioMudancaCPF
        Public infoBenTermino As New EvtCdBenInInfoBenInicioInfoBenTermino
    End Class

    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class EvtCdBenInInfoBenInicioDadosBeneficio
        Public tpBeneficio As String
        Public tpPlanRP As Integer
        Public dsc, indDecJud As String
        Public infoPenMorte As New EvtCdBenInInfoBenInicioDadosBeneficioInfoPenMorte
    End Class

    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class EvtCdBenInInfoBenInicioDadosBeneficioInfoPenMorte
        Public tpPenMorte As Integer
        Public instPenMorte As New EvtCdBenInInfoBenInicioDadosBeneficioInfoPenMorteInstPenMorte
    End Class

    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class EvtCdBenInInfoBenInicioDadosBeneficioInfoPenMorteInstPenMorte
        Public cpfInst, dtInst As String
    End Class

    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class EvtCdBenInInfoBenInicioSucessaoBenef
        Public cnpjOrgaoAnt, nrBeneficioAnt, dtTransf, observacao As String
    End Class

    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class EvtCdBenInInfoBenInicioMudancaCPF
        Public cpfAnt, nrBeneficioAnt, dtAltCPF, observacao As String
    End Class

    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class EvtCdBenInInfoBenInicioInfoBenTermino
        Public dtTermBeneficio, mtvTermino As String
    End Class

End Namespace

Namespace HGeraXML_S.ns_evtCdBenAlt

    ''' <summary>The schema of S-2416, eSocial layout S-1.2. Dates are xs:date texts; a group or leaf left Nothing is not written.</summary>
    Friend Module Esquema
        Friend Const NS As String = "http://www.esocial.gov.br/schema/evt/evtCdBenAlt/v_S_01_02_00"
    End Module

    <XmlRoot("eSocial", Namespace:=Esquema.NS, IsNullable:=False)>
    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class eSocial
        Public evtCdBenAlt As New EvtCdBenAlt
    End Class

    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class EvtCdBenAlt
        Public ideEvento As New T_ideEvento
        Public ideEmpregador As New T_ideEmpregador
        Public ideBeneficio As New T_ideBeneficio
        Public infoBenAlteracao As New EvtCdBenAltInfoBenAlteracao
        <XmlAttribute("Id")>
        Public Id As String
    End Class

    <XmlType(Namespace:=Esquema.NS)>
    Public Class T_ideEvento
        Public indRetif As Integer
        Public nrRecibo As String
        Public tpAmb, procEmi As Integer
        Public verProc As String
    End Class

    <XmlType(Namespace:=Esquema.NS)>
    Public Class T_ideEmpregador
        Public tpInsc As Integer
        Public nrInsc As String
    End Class

    <XmlType(Namespace:=Esquema.NS)>
    Public Class T_ideBeneficio
        Public cpfBenef, nrBeneficio As String
    End Class

    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class EvtCdBenAltInfoBenAlteracao
        Public dtAltBeneficio As String
        Public dadosBeneficio As New EvtCdBenAltInfoBenAlteracaoDadosBeneficio
    End Class

    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class EvtCdBenAltInfoBenAlteracaoDadosBeneficio
        Public tpBeneficio As String
        Public tpPlanRP As Integer
        Public dsc, indSuspensao As String
        Public infoPenMorte As New EvtCdBenAltInfoBenAlteracaoDadosBeneficioInfoPenMorte
        Public suspensao As New EvtCdBenAltInfoBenAlteracaoDadosBeneficioSuspensao
    End Class

    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class EvtCdBenAltInfoBenAlteracaoDadosBeneficioInfoPenMorte
        Public tpPenMorte As Integer
    End Class

    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class EvtCdBenAltInfoBenAlteracaoDadosBeneficioSuspensao
        Public mtvSuspensao, dscSuspensao As String
    End Class

End Namespace

Namespace HGeraXML_S.ns_evtReativBen

    ''' <summary>The schema of S-2418, eSocial layout S-1.2. Dates are xs:date texts; a group or leaf left Nothing is not written.</summary>
    Friend Module Esquema
        Friend Const NS As String = "http://www.esocial.gov.br/schema/evt/evtReativBen/v_S_01_02_00"
    End Module

    <XmlRoot("eSocial", Namespace:=Esquema.NS, IsNullable:=False)>
    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class eSocial
        Public evtReativBen As New EvtReativBen
    End Class

    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class EvtReativBen
        Public ideEvento As New T_ideEvento
        Public ideEmpregador As New T_ideEmpregador
        Public ideBeneficio As New T_ideBeneficio
        Public infoReativ As New EvtReativBenInfoReativ
        <XmlAttribute("Id")>
        Public Id As String
    End Class

    <XmlType(Namespace:=Esquema.NS)>
    Public Class T_ideEvento
        Public indRetif As Integer
        Public nrRecibo As String
        Public tpAmb, procEmi As Integer
        Public verProc As String
    End Class

    <XmlType(Namespace:=Esquema.NS)>
    Public Class T_ideEmpregador
        Public tpInsc As Integer
        Public nrInsc As String
    End Class

    <XmlType(Namespace:=Esquema.NS)>
    Public Class T_ideBeneficio
        Public cpfBenef, nrBeneficio As String
    End Class

    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class EvtReativBenInfoReativ
        Public dtEfetReativ, dtEfeito As String
    End Class

End Namespace

Namespace HGeraXML_S.ns_evtCdBenTerm

    ''' <summary>The schema of S-2420, eSocial layout S-1.2. Dates are xs:date texts; a group or leaf left Nothing is not written.</summary>
    Friend Module Esquema
        Friend Const NS As String = "http://www.esocial.gov.br/schema/evt/evtCdBenTerm/v_S_01_02_00"
    End Module

    <XmlRoot("eSocial", Namespace:=Esquema.NS, IsNullable:=False)>
    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class eSocial
        Public evtCdBenTerm As New EvtCdBenTerm
    End Class

    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class EvtCdBenTerm
        Public ideEvento As New T_ideEvento
        Public ideEmpregador As New T_ideEmpregador
        Public ideBeneficio As New T_ideBeneficio
        Public infoBenTermino As New EvtCdBenTermInfoBenTermino
        <XmlAttribute("Id")>
        Public Id As String
    End Class

    <XmlType(Namespace:=Esquema.NS)>
    Public Class T_ideEvento
        Public indRetif As Integer
        Public nrRecibo As String
        Public tpAmb, procEmi As Integer
        Public verProc As String
    End Class

    <XmlType(Namespace:=Esquema.NS)>
    Public Class T_ideEmpregador
        Public tpInsc As Integer
        Public nrInsc As String
    End Class

    <XmlType(Namespace:=Esquema.NS)>
    Public Class T_ideBeneficio
        Public cpfBenef, nrBeneficio As String
    End Class

    <XmlType(AnonymousType:=True, Namespace:=Esquema.NS)>
    Public Class EvtCdBenTermInfoBenTermino
        Public dtTermBeneficio, mtvTermino As String
    End Class

End Namespace
