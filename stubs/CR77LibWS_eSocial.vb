' Stand-in for CR77LibWS_eSocial, the maker's eSocial web-service module: the globals the event
' screens read. The XML folder is the company's eSocial parameter 4, the environment the branch
' parameter 630 of the responsible branch (company parameter 1); the certificate is set by the start.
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
            Dim pasta As String = CR77Lib.oModObj.CR_f77GetParamEmpESocial(HSIS.CodEmpresa, 4)
            If pasta <> "" AndAlso Not pasta.EndsWith("\") AndAlso Not pasta.EndsWith("/") Then pasta &= "\"
            Return pasta
        End Get
    End Property

    ''' <summary>The eSocial environment in use (1 production, 2 restricted).</summary>
    Public ReadOnly Property gTipoAmbAtualeSocial As Short
        Get
            Dim rs As ADODB.Recordset = CR77Lib.Consulta("SELECT FilConteudoParam FROM ESO_PARAMETRO_FILIAL WHERE FilCodEmpresa = ? AND FilNroFilial = ? AND FilNroSequencial = 630", HSIS.CodEmpresa, Val(CR77Lib.oModObj.CR_f77GetParamEmpESocial(HSIS.CodEmpresa, 1)))
            Return If(rs.EOF, 0S, CShort(Val(rs("FilConteudoParam").Value)))
        End Get
    End Property

End Module
