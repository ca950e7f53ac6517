' Stand-in for CR_IntegraSoc_S, the maker's eSocial integration library: the module L_LIB with the
' privilege keys and the globals an opener sets before opening a screen, and the reader of the
' incoming SST event files (ns_Desserializador) with the event classes it fills (ns_evt*), read
' with XmlSerializer whatever the namespace of the schema's version.
Imports System.Xml
Imports System.Xml.Serialization

Namespace CR_IntegraSoc_S

    ''' <summary>The privilege keys of the screens.</summary>
    Public Class ChavesPrivilegio
        Public PagDiver As String = "PagDiver"
        Public CadBenPrev As String = "CadBenPrev"
        Public Processo As String = "Processo"
        Public RegPrelim As String = "RegPrelim"
        Public CadIniVinc As String = "CadIniVinc"
        Public Admissao As String = "Admissao"
        Public TrabSVinc As String = "TrabSVinc"
        Public AdmPrelim As String = "AdmPrelim"
        Public AltCad As String = "AltCad"
    End Class

    Public Module L_LIB
        Public P_Priv As New ChavesPrivilegio
        ''' <summary>How f77ProcessoCadastroEdita opens: 0 a new process, other the process below.</summary>
        Public P_eprModoAbre As Short
        Public P_eprNroFilial As Short
        Public P_eprNrProcesso As String = ""
    End Module

    Namespace ns_Desserializador

        Public Class Desserializador

            ''' <summary>Reads the elements whatever their namespace, as the event classes have none.</summary>
            Private Class LeitorSemNamespace
                Inherits XmlTextReader

                Public Sub New(ByVal pArquivo As String)
                    MyBase.New(pArquivo)
                End Sub

                Public Overrides ReadOnly Property NamespaceURI As String
                    Get
                        Return ""
                    End Get
                End Property
            End Class

            ''' <summary>The event's element under the root (evtCAT, evtMonit ...); "" when the file is not XML.</summary>
            Public Function PegaNomeEvento(ByVal pArquivo As String) As String
                Try
                    Using r As New LeitorSemNamespace(pArquivo)
                        r.MoveToContent()
                        Do While r.Read()
                            If r.NodeType = XmlNodeType.Element Then Return r.LocalName
                        Loop
                    End Using
                Catch
                End Try
                Return ""
            End Function

            ''' <summary>Fills pEvento, of the event's class, from the file; True when the file does not fit it.</summary>
            Public Function Desserializar(ByVal pArquivo As String, ByRef pEvento As Object) As Boolean
                Try
                    Using r As New LeitorSemNamespace(pArquivo)
                        pEvento = New XmlSerializer(pEvento.GetType()).Deserialize(r)
                    End Using
                    Return False
                Catch
                    Return True
                End Try
            End Function

            ''' <summary>The repeated group's elements from index 0; True when it has none.</summary>
            Public Function TrataArray(ByVal pGrupo As Object, ByRef pVetor As Object()) As Boolean
                If Not TypeOf pGrupo Is Array OrElse CType(pGrupo, Array).Length = 0 Then Return True
                pVetor = CType(pGrupo, Array).Cast(Of Object)().ToArray()
                Return False
            End Function

        End Class

    End Namespace

    ''' <summary>The groups every incoming event has.</summary>
    Namespace ns_Entidades

        Public Class TIdeEvento
            Public indRetif, nrRecibo, tpAmb, procEmi, verProc As String
        End Class

        Public Class TIdeEmpregador
            Public tpInsc, nrInsc As String
        End Class

        Public Class TIdeVinculo
            Public cpfTrab, matricula As String
        End Class

        Public MustInherit Class TEvento
            <XmlAttribute()> Public Id As String
            Public ideEvento As New TIdeEvento
            Public ideEmpregador As New TIdeEmpregador
            Public ideVinculo As New TIdeVinculo
        End Class

    End Namespace

    ''' <summary>S-2210, the work accident (CAT).</summary>
    Namespace ns_evtCAT

        Public Class eSocial
            Public evtCAT As New TEvtCAT
        End Class

        Public Class TEvtCAT
            Inherits ns_Entidades.TEvento
            Public cat As New TCat
        End Class

        Public Class TCat
            Public dtAcid, tpAcid, hrAcid, hrsTrabAntesAcid, tpCat, indCatObito, indComunPolicia, codSitGeradora, iniciatCAT, obsCAT As String
            <XmlElement(DataType:="date")> Public dtObito As Date
            <XmlIgnore> Public dtObitoSpecified As Boolean
            Public localAcidente As New TLocalAcidente
            Public parteAtingida As New TParteAtingida
            Public agenteCausador As New TAgenteCausador
            Public atestado As TAtestado
            Public catOrigem As TCatOrigem
        End Class

        Public Class TLocalAcidente
            Public tpLocal, dscLocal, tpLograd, dscLograd, nrLograd, complemento, bairro, cep, codMunic, uf, pais, codPostal As String
            Public ideLocalAcid As ns_Entidades.TIdeEmpregador
        End Class

        Public Class TParteAtingida
            Public codParteAting, lateralidade As String
        End Class

        Public Class TAgenteCausador
            Public codAgntCausador As String
        End Class

        Public Class TAtestado
            Public dtAtendimento, hrAtendimento, indInternacao, durTrat, indAfast, dscLesao, dscCompLesao, diagProvavel, codCID, observacao As String
            Public emitente As New TEmitente
        End Class

        Public Class TEmitente
            Public nmEmit, ideOC, nrOC, ufOC As String
        End Class

        Public Class TCatOrigem
            Public nrRecCatOrig As String
        End Class

    End Namespace

    ''' <summary>S-2220, the health monitoring (ASO) with its exams.</summary>
    Namespace ns_evtMonit

        Public Class eSocial
            Public evtMonit As New TEvtMonit
        End Class

        Public Class TEvtMonit
            Inherits ns_Entidades.TEvento
            Public exMedOcup As New TExMedOcup
        End Class

        Public Class TExMedOcup
            Public tpExameOcup As String
            Public aso As New TAso
            Public respMonit As New TRespMonit
        End Class

        Public Class TAso
            Public dtAso, resAso As String
            <XmlElement("exame")> Public exame As TExame()
            Public medico As New TMedico
        End Class

        Public Class TExame
            Public dtExm, procRealizado, obsProc, ordExame, indResult As String
        End Class

        Public Class TMedico
            Public nmMed, nrCRM, ufCRM As String
        End Class

        Public Class TRespMonit
            Public cpfResp, nmResp, nrCRM, ufCRM As String
        End Class

    End Namespace

    ''' <summary>S-2230, the start or the end of a leave.</summary>
    Namespace ns_evtAfastTemp

        Public Class eSocial
            Public evtAfastTemp As New TEvtAfastTemp
        End Class

        Public Class TEvtAfastTemp
            Inherits ns_Entidades.TEvento
            Public infoAfastamento As New TInfoAfastamento
        End Class

        Public Class TInfoAfastamento
            Public iniAfastamento As New TIniAfastamento
            Public infoRetif As New TInfoRetif
            Public fimAfastamento As New TFimAfastamento
        End Class

        Public Class TIniAfastamento
            <XmlElement(DataType:="date")> Public dtIniAfast As Date
            Public codMotAfast, infoMesmoMtv, tpAcidTransito, observacao As String
            Public perAquis As TPerAquis
            Public infoCessao As TInfoCessao
            Public infoMandSind As TInfoMandSind
            Public infoMandElet As TInfoMandElet
        End Class

        Public Class TPerAquis
            <XmlElement(DataType:="date")> Public dtInicio As Date
            <XmlElement(DataType:="date")> Public dtFim As Date
        End Class

        Public Class TInfoCessao
            Public cnpjCess, infOnus As String
        End Class

        Public Class TInfoMandSind
            Public cnpjSind, infOnusRemun As String
        End Class

        Public Class TInfoMandElet
            Public cnpjMandElet, indRemunCargo As String
        End Class

        Public Class TInfoRetif
            Public origRetif As Short
            Public tpProc, nrProc As String
        End Class

        Public Class TFimAfastamento
            <XmlElement(DataType:="date")> Public dtTermAfast As Date
        End Class

    End Namespace

    ''' <summary>S-2240, the work-environment conditions: environment, activity, agents with their EPIs, responsibles.</summary>
    Namespace ns_evtExpRisco

        Public Class eSocial
            Public evtExpRisco As New TEvtExpRisco
        End Class

        Public Class TEvtExpRisco
            Inherits ns_Entidades.TEvento
            Public infoExpRisco As New TInfoExpRisco
        End Class

        Public Class TInfoExpRisco
            Public dtIniCondicao As String
            Public infoAmb As New TInfoAmb
            Public infoAtiv As New TInfoAtiv
            <XmlElement("agNoc")> Public agNoc As TAgNoc()
            <XmlElement("respReg")> Public respReg As TRespReg()
            Public obs As TObs
        End Class

        Public Class TInfoAmb
            Public localAmb, dscSetor, tpInsc, nrInsc As String
        End Class

        Public Class TInfoAtiv
            Public dscAtivDes As String
        End Class

        Public Class TAgNoc
            Public codAgNoc, dscAgNoc, tpAval, intConc, limTol, unMed, tecMedicao As String
            Public epcEpi As New TEpcEpi
        End Class

        Public Class TEpcEpi
            <XmlElement(Order:=1)> Public utilizEPC As String
            <XmlElement(Order:=2)> Public eficEpc As String
            <XmlElement(Order:=3)> Public utilizEPI As String
            <XmlElement(Order:=4)> Public eficEpi As String
            Private mEpi As TEpi()
            <XmlElement(Order:=6)> Public epiCompl As New TEpiCompl

            ''' <summary>The EPIs, each carrying the group's efficacy (eficEpi), which the import reads per EPI.</summary>
            <XmlElement("epi", Order:=5)> Public Property epi As TEpi()
                Get
                    If mEpi IsNot Nothing Then Array.ForEach(mEpi, Sub(e) e.eficEpi = eficEpi)
                    Return mEpi
                End Get
                Set(ByVal value As TEpi())
                    mEpi = value
                End Set
            End Property
        End Class

        Public Class TEpi
            Public docAval, dscEPI As String
            <XmlIgnore> Public eficEpi As String
        End Class

        Public Class TEpiCompl
            Public medProtecao, condFuncto, usoInint, przValid, periodicTroca, higienizacao As String
        End Class

        Public Class TRespReg
            Public cpfResp, ideOC, dscOC, nrOC, ufOC As String
        End Class

        Public Class TObs
            Public obsCompl As String
        End Class

    End Namespace

End Namespace
