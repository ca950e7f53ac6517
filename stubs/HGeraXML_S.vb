' Stand-in for HGeraXML_S, the maker's eSocial XML writer: the xsd-style event classes, one
' namespace per event (ns_evtTabProcesso S-1070, ns_evtAdmPrelim S-2190), and ClsGeraXML, whose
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
        End Enum

        ''' <summary>The file name prefix of each event, by the event's element under eSocial.</summary>
        Private Shared ReadOnly Eventos As New Dictionary(Of String, String) From {
            {"evtTabProcesso", "S1070"}, {"evtAdmPrelim", "S2190"}}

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
        <XmlElement(DataType:="date")>
        Public dtDecisao As Date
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
        <XmlElement(DataType:="date")>
        Public dtNascto As Date
        <XmlElement(DataType:="date")>
        Public dtAdm As Date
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
        <XmlElement(DataType:="date")>
        Public dtTerm As Date
        <XmlIgnore()>
        Public dtTermSpecified As Boolean
    End Class

End Namespace
