' Stand-in for HAssinaXML, the maker's eSocial XML signer: AssinarArquivo signs an event file in
' place with an enveloped XML signature (System.Security.Cryptography.Xml: RSA-SHA256, SHA-256
' digest, reference to the event element's Id, the certificate in KeyInfo). The certificate is the
' .pfx file at CR77LibWS_eSocial.vCaminhoCertificado (opened without password) or the one whose
' serial is vSerialCertificado in the current user's personal store.
Imports System.IO
Imports System.Security.Cryptography
Imports System.Security.Cryptography.X509Certificates
Imports System.Security.Cryptography.Xml
Imports System.Text
Imports System.Xml

Namespace HAssinaXML

    ''' <summary>Signs eSocial event files.</summary>
    Public Class ClsAssinaXML

        ''' <summary>
        ''' Signs the file pArquivo in place: the Signature goes last in the root (eSocial) and
        ''' references the root's first element with an Id (the event). The certificate is taken from
        ''' the .pfx at pCaminhoCertificado (when pSerialCertificado is given, the one of that serial in
        ''' it), else from the current user's personal store by pSerialCertificado.
        ''' Returns 0 when signed; 1 the file is missing or not XML; 2 no certificate with a private
        ''' key; 3 no element with an Id; 4 the signature could not be made or written.
        ''' </summary>
        Public Function AssinarArquivo(ByVal pArquivo As String, ByVal pSerialCertificado As String, ByVal pCaminhoCertificado As String) As Short
            Dim doc As New XmlDocument With {.PreserveWhitespace = True}
            Try
                doc.Load(pArquivo)
            Catch ex As Exception When TypeOf ex Is IOException OrElse TypeOf ex Is XmlException OrElse TypeOf ex Is UnauthorizedAccessException OrElse TypeOf ex Is ArgumentException OrElse TypeOf ex Is NotSupportedException
                Return 1
            End Try

            Dim evento As XmlElement = Nothing
            For Each no As XmlNode In doc.DocumentElement.ChildNodes
                If TypeOf no Is XmlElement AndAlso CType(no, XmlElement).GetAttribute("Id") <> "" Then
                    evento = CType(no, XmlElement)
                    Exit For
                End If
            Next
            If evento Is Nothing Then Return 3

            Dim certificado As X509Certificate2 = fBuscaCertificado(pSerialCertificado, pCaminhoCertificado)
            If certificado Is Nothing Then Return 2

            Try
                Dim assinatura As New SignedXml(doc) With {.SigningKey = certificado.GetRSAPrivateKey()}
                assinatura.SignedInfo.CanonicalizationMethod = SignedXml.XmlDsigC14NTransformUrl
                assinatura.SignedInfo.SignatureMethod = SignedXml.XmlDsigRSASHA256Url

                Dim referencia As New Reference("#" & evento.GetAttribute("Id")) With {.DigestMethod = SignedXml.XmlDsigSHA256Url}
                referencia.AddTransform(New XmlDsigEnvelopedSignatureTransform())
                referencia.AddTransform(New XmlDsigC14NTransform())
                assinatura.AddReference(referencia)

                Dim chave As New KeyInfo()
                chave.AddClause(New KeyInfoX509Data(certificado))
                assinatura.KeyInfo = chave

                assinatura.ComputeSignature()
                doc.DocumentElement.AppendChild(doc.ImportNode(assinatura.GetXml(), True))

                Using w As XmlWriter = XmlWriter.Create(pArquivo, New XmlWriterSettings With {.Encoding = New UTF8Encoding(False)})
                    doc.Save(w)
                End Using
            Catch ex As Exception When TypeOf ex Is CryptographicException OrElse TypeOf ex Is IOException OrElse TypeOf ex Is UnauthorizedAccessException
                Return 4
            End Try
            Return 0
        End Function

        ''' <summary>The certificate with its private key: from the .pfx file first, then from the store.</summary>
        Private Function fBuscaCertificado(ByVal pSerial As String, ByVal pCaminho As String) As X509Certificate2
            Dim serial As String = fSerial(pSerial)

            If Not String.IsNullOrEmpty(pCaminho) AndAlso File.Exists(pCaminho) Then
                For Each senha As String In {"", Nothing}
                    Dim pfx As New X509Certificate2Collection()
                    Try
                        pfx.Import(pCaminho, senha, X509KeyStorageFlags.DefaultKeySet)
                    Catch ex As CryptographicException
                        Continue For
                    End Try
                    For Each c As X509Certificate2 In pfx
                        If c.HasPrivateKey AndAlso (serial = "" OrElse fSerial(c.SerialNumber) = serial) Then Return c
                    Next
                    Exit For
                Next
            End If

            If serial = "" Then Return Nothing
            Try
                Using loja As New X509Store(StoreName.My, StoreLocation.CurrentUser)
                    loja.Open(OpenFlags.ReadOnly Or OpenFlags.OpenExistingOnly)
                    For Each c As X509Certificate2 In loja.Certificates
                        If c.HasPrivateKey AndAlso fSerial(c.SerialNumber) = serial Then Return c
                    Next
                End Using
            Catch ex As CryptographicException
            End Try
            Return Nothing
        End Function

        ''' <summary>A serial number as hex digits only, upper case, without leading zeros.</summary>
        Private Function fSerial(ByVal pSerial As String) As String
            Dim sb As New StringBuilder
            For Each ch As Char In If(pSerial, "")
                If Uri.IsHexDigit(ch) Then sb.Append(Char.ToUpperInvariant(ch))
            Next
            Return sb.ToString().TrimStart("0"c)
        End Function
    End Class

End Namespace
