' Generates and signs one eSocial S-2420 benefit-termination XML file for each row of the
' generation batch selected in lstLista, reading the rows from ESO_S2420_BENEF_PREVID and mapping
' each one onto a fresh evtCdBenTerm object. ClsGeraXML writes the file to the configured folder,
' and ClsAssinaXML then signs it. A row is marked exported only when both steps return zero. The
' branch's environment parameter decides whether rows already exported are read again. Errors are
' gathered into one closing message, and the event control is updated only when every row
' succeeded.
Imports HGeraXML_S.ClsGeraXML
Imports HGeraXML_S.ns_evtCdBenTerm
Imports VBLibrary.VB6Methods

Partial Friend Class f77EsoS2410BeneficiosPrevid
    Inherits VBLibrary.VB6Form

    ''' <summary>
    ''' Characters 1–10 of the selected lstLista text are used as the generation date and characters
    ''' 14–21 as the time. Both act as keys in the count, the select and every update.
    ''' </summary>
    Private Sub pGeraXML2420()

        Dim lPercent As Double
        Dim rstDados As ADODB.Recordset
        Dim lsSQL As String = ""
        Dim iRetFun, iRetAss As Short
        Dim x As Integer
        Dim j As Short
        Dim oESOCIAL As HGeraXML_S.ns_evtCdBenTerm.eSocial
        Dim lbGeraEvento As Boolean
        Dim lsErro As String = ""
        Dim sTipoAmb As String = ""
        Dim oGeraXML As New HGeraXML_S.ClsGeraXML
        Dim oAssinaXML As New HAssinaXML.ClsAssinaXML

        On Error GoTo Err_

        If Not CR_f76ChecaUsrPriv(lsUsrPrivInd, CRSegMgr80.crEnumPrivilegios.crePrvInc, 0) Then Exit Sub

        'aqui devera trazer somente o estabelecimento, ja que esta rotina so funciona se 
        'tiver o registro R2210 que so eh informado na filial nao na empresa
        iFilialResp = Val(oModObj.CR_f77GetParamEmpESocial(HSIS.CodEmpresa, 1))

        'Trazendo o parametro de empresa
        oParFil.FilCodEmpresa = HSIS.CodEmpresa
        ' Parameter 630 of the responsible branch supplies the environment type. If the lookup
        ' fails, "0" is used, so already exported rows are not filtered out.
        oParFil.FilNroFilial = iFilialResp
        oParFil.FilNroSequencial = 630
        oParFil.MontaSet()
        If oParFil.Retorno = 0 Then
            sTipoAmb = oParFil.FilConteudoParam
        Else
            sTipoAmb = "0"
        End If

        ' x is the number of batch rows and lPercent is the progress step per row. For example, 4
        ' rows give 25, so row j = 3 reports 75. With x = 0, lPercent stays 0.
        x = ESO_ContaReg(Left(lstLista.Text, 10), Mid(lstLista.Text, 14, 8), HSIS.CodEmpresa, "ESO_S2420_BENEF_PREVID", sTipoAmb)
        If x <> 0 Then lPercent = 100 / x

        lsSQL = ""
        lsSQL = lsSQL & " SELECT * FROM ESO_S2420_BENEF_PREVID "
        lsSQL = lsSQL & " WHERE DataGeracao = @" & Left(lstLista.Text, 10)
        lsSQL = lsSQL & " AND HoraGeracao = $[" & Mid(lstLista.Text, 14, 8) & "]"
        lsSQL = lsSQL & " AND CodEmpresa = $[" & HSIS.CodEmpresa & "]"
        lsSQL = lsSQL & " AND Evento = $[S-2420]"
        ' Only environment "1" skips rows flagged Exported = S. Any other value regenerates the
        ' whole batch.
        If sTipoAmb = "1" Then
            lsSQL = lsSQL & " AND (Exportado Is Null OR Exportado <> $[S]) "
        End If

        ' CR_Traduz turns the @ and $[...] markers into SQL for the connection. If the translation
        ' fails, the error is shown and nothing is generated.
        If oSQL.CR_Traduz(lsSQL, False) Then
            rstDados = HSIS.BDConexao.Execute(oSQL.CR_SQLGerado, , 0)
        Else
            iRetFun = oErr.CR_ExibeErros(1019, oSQL.CR_MsgErro & vbCrLf & oSQL.CR_SQLGerado, vbCritical, "Método: " & "MontaSet", 0)
            Exit Sub
        End If
        ' The output folder is checked before any row is marked exported.
        If gCaminhoGeraXMLeSocial = "" Then
            MsgBox6("Informe o parâmetro de empresa nº 4", vbInformation, Nothing)
            Exit Sub
        End If
        ' lbGeraEvento becomes True only when rows exist. An empty batch therefore ends with the
        ' "no XML generated" message and an empty error list.
        If Not rstDados.EOF Then
            lbGeraEvento = True
            j = 0
            Do While Not rstDados.EOF

                ' A new object is built for each row, so fields from the previous event never
                ' carry into the next file.
                oESOCIAL = New HGeraXML_S.ns_evtCdBenTerm.eSocial

                j = j + 1

                oESOCIAL.evtCdBenTerm.Id = If(IsDBNull(rstDados.Fields("idEvento").Value), "", rstDados.Fields("idEvento").Value)

                oESOCIAL.evtCdBenTerm.ideEvento.indRetif = If(IsDBNull(rstDados.Fields("indRetificacao").Value), 0, rstDados.Fields("indRetificacao").Value)
                ' The receipt number is filled only for a rectification (indRetificacao = 2).
                ' Every other value, including null, sends Empty6.
                If Not IsDBNull(rstDados.Fields("indRetificacao").Value) AndAlso rstDados.Fields("indRetificacao").Value = 2 Then
                    oESOCIAL.evtCdBenTerm.ideEvento.nrRecibo = If(IsDBNull(rstDados.Fields("nrRecibo").Value), "", rstDados.Fields("nrRecibo").Value)
                Else
                    oESOCIAL.evtCdBenTerm.ideEvento.nrRecibo = VBLibrary.VB6VariantMethods.Empty6
                End If
                oESOCIAL.evtCdBenTerm.ideEvento.tpAmb = If(IsDBNull(rstDados.Fields("tpAmb").Value), 0, rstDados.Fields("tpAmb").Value)
                oESOCIAL.evtCdBenTerm.ideEvento.procEmi = If(IsDBNull(rstDados.Fields("procEmi").Value), 0, rstDados.Fields("procEmi").Value)
                oESOCIAL.evtCdBenTerm.ideEvento.verProc = If(IsDBNull(rstDados.Fields("verProc").Value), "", rstDados.Fields("verProc").Value)
                oESOCIAL.evtCdBenTerm.ideEmpregador.tpInsc = If(IsDBNull(rstDados.Fields("tpInscricao").Value), 0, rstDados.Fields("tpInscricao").Value)
                oESOCIAL.evtCdBenTerm.ideEmpregador.nrInsc = If(IsDBNull(rstDados.Fields("nrInscricao").Value), "", rstDados.Fields("nrInscricao").Value)
                oESOCIAL.evtCdBenTerm.ideBeneficio.cpfBenef = If(IsDBNull(rstDados.Fields("cpfTrab").Value), "", rstDados.Fields("cpfTrab").Value)
                oESOCIAL.evtCdBenTerm.ideBeneficio.nrBeneficio = If(IsDBNull(rstDados.Fields("nrbenef").Value), "", rstDados.Fields("nrbenef").Value)
                ' A null end date sends Empty6. Otherwise the value goes through ESO_Valida_Data
                ' before it is assigned.
                oESOCIAL.evtCdBenTerm.infoBenTermino.dtTermBeneficio = If(IsDBNull(rstDados.Fields("dtBenef").Value), VBLibrary.VB6VariantMethods.Empty6, ESO_Valida_Data(rstDados.Fields("dtBenef").Value))
                oESOCIAL.evtCdBenTerm.infoBenTermino.mtvTermino = If(IsDBNull(rstDados.Fields("mtvTermino").Value), "", rstDados.Fields("mtvTermino").Value)

                ' The output folder is checked, and created when it is missing, before each file
                ' is written.
                If Dir6(gCaminhoGeraXMLeSocial, vbDirectory) = "" Then
                    MkDir(gCaminhoGeraXMLeSocial)
                End If
                oGeraXML.CaminhoArquivo = gCaminhoGeraXMLeSocial

                'Gerando o XML
                iRetFun = oGeraXML.GerarArquivo(52, oESOCIAL)

                'Assinando o XML
                If iRetFun = 0 Then
                    ' The signed path is the folder, then "S2420_", then idEvento, then ".xml". No
                    ' separator is inserted, so the folder parameter must already end with one.
                    ' This path must match the name GerarArquivo gave the file.
                    iRetAss = oAssinaXML.AssinarArquivo(gCaminhoGeraXMLeSocial & "S2420_" & If(IsDBNull(rstDados.Fields("idEvento").Value), "", rstDados.Fields("idEvento").Value) & ".xml", vSerialCertificado, vCaminhoCertificado)
                End If

                oProgresso.CR_iTituloProcesso = "Processando... "
                oProgresso.CR_iTituloJanela = "Gerando Dados para Emissão do XML"
                oProgresso.CR_SetProgresso("Gerando envio do Evento ao Ambiente do eSocial...", j * lPercent)

                ' Any generation or signing failure clears lbGeraEvento for the whole batch and
                ' appends "idEvento - HGERA code" or "idEvento - HASSINA code". The loop still
                ' goes on to the remaining rows.
                If iRetFun <> 0 Then
                    lbGeraEvento = False
                    lsErro &= " " & rstDados.Fields("idEvento").Value & " - HGERA " & iRetFun
                ElseIf iRetAss <> 0 Then
                    lbGeraEvento = False
                    lsErro &= " " & rstDados.Fields("idEvento").Value & " - HASSINA " & iRetAss
                Else
                    ' The record is flagged as exported only once its XML is built and signed.
                    lsSQL = ""
                    lsSQL = lsSQL & " UPDATE ESO_S2420_BENEF_PREVID SET "
                    lsSQL = lsSQL & " Exportado = $[S] "
                    lsSQL = lsSQL & " WHERE DataGeracao = @" & Left(lstLista.Text, 10)
                    lsSQL = lsSQL & " AND HoraGeracao = $[" & Mid(lstLista.Text, 14, 8) & "]"
                    lsSQL = lsSQL & " AND CodEmpresa = $[" & HSIS.CodEmpresa & "]"
                    lsSQL = lsSQL & " AND Evento = $[S-2420]"
                    ' The idEvento filter limits the update to the current row, so rows that
                    ' failed remain unexported and are picked up on the next run.
                    lsSQL &= " AND idEvento = $[" & rstDados.Fields("idEvento").Value & "]"
                    If oSQL.CR_Traduz(lsSQL, False) Then
                        HSIS.BDConexao.Execute(oSQL.CR_SQLGerado, , -1)
                    Else
                        iRetFun = oErr.CR_ExibeErros(1019, oSQL.CR_MsgErro & vbCrLf & oSQL.CR_SQLGerado, vbCritical, "Método: " & "MontaSet", 0)
                        Exit Sub
                    End If
                End If

                rstDados.MoveNext()
            Loop
        End If
        oProgresso.CR_SetProgresso("Gerando envio do Evento ao Ambiente do eSocial...", 100)
        oProgresso.CR_Termina()
        DoEvents6()
        ' The S-2420 generation control is recorded only when no row failed. A single failure
        ' shows the accumulated error list instead.
        If lbGeraEvento = True Then
            MsgBox6("Arquivos XML gerados com sucesso em " & _
                   gCaminhoGeraXMLeSocial & " ", vbInformation, Nothing)
            oModObj.CR_f77CtrGerEventoSet("S-2420")
        Else
            MsgBox6("ATENÇÃO - Não houve geração de arquivos XML!" & lsErro, vbExclamation, Nothing)
        End If
        rstDados = Nothing
        Exit Sub

Err_:
        ' Erl() adds the failing line number to the reported error before the routine exits.
        iRetFun = oErr.CR_ExibeErros(Err.Number, Err.Description, vbCritical, "Exportação XML ambiente eSocial Lin.: " & Erl(), 0)
        Exit Sub
        Resume
    End Sub

    ''' <summary>
    ''' Once the form is displayed, it grows or shrinks to fit its controls.
    ''' </summary>
    Private Sub Me_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
        Me.AutoSize = True
        Me.AutoSizeMode = Windows.Forms.AutoSizeMode.GrowAndShrink
    End Sub

End Class
