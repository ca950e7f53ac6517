' Builds one signed eSocial S-2190 preliminary-admission XML file for each ESO_CAD_TRABALHADOR row
' tied to the current DataChave, HoraChave and company, and marks each signed row as exported.
' pGeraXML2190 checks the user's inclusion privilege and reads company parameter 630 to decide
' whether already-exported rows are skipped. It then fills an evtAdmPrelim object from each row,
' writes it with ClsGeraXML and signs the file with ClsAssinaXML. It relies on shared module
' state: DataChave, HoraChave, gCaminhoGeraXMLeSocial, the certificate serial and path, and the
' oSQL, oErr and oProgresso helpers.
Imports VB = Microsoft.VisualBasic
Imports VBLibrary
Imports HAssinaXML
Imports HGeraXML_S.ns_evtAdmPrelim
Imports ADODB

Partial Friend Class f77ESORegPrelimS2190
    Inherits VB6Form

    ''' <summary>
    ''' Form controls declared WithEvents so the form can handle their events.
    ''' </summary>
    Public WithEvents Label17_006 As VBLibrary.VB6Label
    Public WithEvents txCBO As VBLibrary.VB6TextBox
    Public WithEvents VB6Label2 As VBLibrary.VB6Label
    Public WithEvents cmdPlist_001 As VBLibrary.VB6CommandButton
    Public WithEvents txCodCargo As VBLibrary.VB6TextBox
    Public WithEvents lblCargo As VBLibrary.VB6Label
    Public WithEvents Label17_000 As VBLibrary.VB6Label
    Public WithEvents cbUnidPagto As VBLibrary.VB6ComboBox
    Public WithEvents VB6Label3 As VBLibrary.VB6Label
    Public WithEvents frTermino As VBLibrary.VB6Frame
    Public WithEvents txDtTermino As VBLibrary.VB6MaskEdBox
    Public WithEvents Label12_007 As VBLibrary.VB6Label
    Public WithEvents cmdGeraNvMatr As VBLibrary.VB6CommandButton

    ''' <summary>
    ''' Per row, the order is map fields, write the file, sign it, then update the row, so a row is
    ''' marked exported only after both steps return 0.
    ''' </summary>
    Private Sub pGeraXML2190()

        Dim rsGera As ADODB.Recordset
        Dim lsAtualiza As String = ""
        Dim iRetorno As Short
        Dim eGeraXML As New HGeraXML_S.ClsGeraXML
        Dim eAssinaXML As New HAssinaXML.ClsAssinaXML
        Dim Evento As HGeraXML_S.ns_evtAdmPrelim.eSocial
        Dim iRetornoAss As Short
        Dim vPorcentagem As Double
        Dim vMensagem As String = ""
        Dim iNroReg As Integer
        Dim bFlagErro As Boolean
        Dim cParEso As String = ""
        Dim vCaminhoOri As String
        Dim iNroRegProc As Short

        On Error GoTo TrataErro

        ' Without the inclusion privilege the routine returns without a message or any database
        ' change.
        If CR_f76ChecaUsrPriv(lsUsrPrivInd, CR_Priv_Inclusao, 0) = False Then
            Exit Sub
        End If

        ' The responsible branch number is taken from a text parameter through Val, so non-numeric
        ' text gives branch 0.
        iFilialResp = VB.Val(oModObj.CR_f77GetParamEmpESocial(HSIS.CodEmpresa, Parametro.PESOFilialMatriz))

        'Recuperando o parâmetro 630 do eSocial
        'Parametro 630 - Gerar dados somente para Registros Selecionados/Exportados para SEFIP
        With oParFil
            .FilCodEmpresa = HSIS.CodEmpresa
            .FilNroFilial = iFilialResp
            .FilNroSequencial = 630
            .MontaSet()
        End With
        ' If parameter 630 cannot be read, "0" is used, which leaves the export filter off.
        If oParFil.Retorno = 0 Then
            cParEso = oParFil.FilConteudoParam
        Else
            cParEso = "0"
        End If

        'Função que calcula nro de registros para o progresso do processamnto
        iNroReg = ESO_ContaReg(DataChave, HoraChave, HSIS.CodEmpresa, "ESO_CAD_TRABALHADOR", cParEso)

        'Inicializando o percentual de velocidade do progresso
        If iNroReg <> 0 Then
            ' Each processed row advances the bar by an equal share. With 4 rows this is 25, so
            ' row 3 shows 75. With 0 rows the value stays 0 and the loop does not run.
            vPorcentagem = 100 / iNroReg
        End If

        ' The query uses @ and $[ ] markers, which oSQL.CR_Traduz turns into the SQL text in
        ' CR_SQLGerado before it is executed.
        lsAtualiza = ""
        lsAtualiza = lsAtualiza & " SELECT * FROM ESO_CAD_TRABALHADOR "
        lsAtualiza = lsAtualiza & " WHERE DataGeracao = @" & DataChave
        lsAtualiza = lsAtualiza & " AND HoraGeracao = $[" & HoraChave & "]"
        lsAtualiza = lsAtualiza & " AND CodEmpresa = $[" & HSIS.CodEmpresa & "]"
        lsAtualiza = lsAtualiza & " AND Evento = $[S-2190]"

        'Inclusão de pergunta: O usuário deseja exportar apenas registros ainda não exportados pelo sistema (recupera pelo IdEvento em uma tabela / sql)? 1 = sim, 0 = Não.
        If cParEso = "1" Then
            ' With parameter 630 set to "1", rows already flagged 'S' are left out, so a second
            ' run sends only new or pending rows.
            lsAtualiza = lsAtualiza & " AND (Exportado Is Null OR Exportado <> $[S]) "
        End If

        ' If translation fails, error 1019 is shown with the generated SQL and nothing is
        ' processed.
        If oSQL.CR_Traduz(lsAtualiza, False) Then
            rsGera = HSIS.BDConexao.Execute(oSQL.CR_SQLGerado, , 0)
        Else
            iRetorno = oErr.CR_ExibeErros(1019, oSQL.CR_MsgErro & vbCrLf & oSQL.CR_SQLGerado, 16, "Método: MontaSet", 0)
            Exit Sub
        End If

        ' The output folder is checked before any row is marked exported.
        If gCaminhoGeraXMLeSocial = "" Then 'TRecebe o caminho do parâmetro de empresa Nº4
            MsgBox6("Informe o parâmetro de empresa nº 4", vbInformation)
            Exit Sub
        Else
            ' Dir6 with the Directory attribute returns an empty string when the folder is absent,
            ' and the folder is then created.
            vCaminhoOri = Dir6(gCaminhoGeraXMLeSocial, FileAttribute.Directory)
            If vCaminhoOri = "" Then
                MkDir(gCaminhoGeraXMLeSocial)
            End If
        End If

        ' bFlagErro here means success. It becomes True only when rows exist, so an empty result
        ' ends with the "no XML generated" warning.
        If Not rsGera.EOF Then

            bFlagErro = True

            iNroRegProc = 0

            Do While Not rsGera.EOF

                ' A fresh object per row keeps optional values from a previous row out of this
                ' file.
                Evento = New HGeraXML_S.ns_evtAdmPrelim.eSocial

                iNroRegProc = iNroRegProc + 1

                ' idEvento also names the output file and selects the row to update later, so a
                ' null value yields a file named "S2190_.xml".
                Evento.evtAdmPrelim.Id = If(IsDBNull(rsGera.Fields("idEvento").Value), "", rsGera.Fields("idEvento").Value)

                Evento.evtAdmPrelim.ideEvento.indRetif = If(IsDBNull(rsGera.Fields("indRetificacao").Value), 0, rsGera.Fields("indRetificacao").Value)

                ' A receipt number is sent only for a retification (indRetificacao = 2). Otherwise
                ' it is set to Empty6.
                If Not IsDBNull(rsGera.Fields("indRetificacao").Value) AndAlso rsGera.Fields("indRetificacao").Value = 2 Then
                    Evento.evtAdmPrelim.ideEvento.nrRecibo = If(IsDBNull(rsGera.Fields("nrRecibo").Value), "", rsGera.Fields("nrRecibo").Value)
                Else
                    Evento.evtAdmPrelim.ideEvento.nrRecibo = VB6VariantMethods.Empty6
                End If

                Evento.evtAdmPrelim.ideEvento.tpAmb = If(IsDBNull(rsGera.Fields("tpAmb").Value), 0, rsGera.Fields("tpAmb").Value)
                Evento.evtAdmPrelim.ideEvento.procEmi = If(IsDBNull(rsGera.Fields("procEmi").Value), 0, rsGera.Fields("procEmi").Value)
                Evento.evtAdmPrelim.ideEvento.verProc = If(IsDBNull(rsGera.Fields("verProc").Value), "", rsGera.Fields("verProc").Value)

                Evento.evtAdmPrelim.ideEmpregador.tpInsc = If(IsDBNull(rsGera.Fields("tpInscricao").Value), 0, rsGera.Fields("tpInscricao").Value)
                Evento.evtAdmPrelim.ideEmpregador.nrInsc = If(IsDBNull(rsGera.Fields("nrInscricao").Value), "", rsGera.Fields("nrInscricao").Value)


                Evento.evtAdmPrelim.infoRegPrelim.cpfTrab = If(IsDBNull(rsGera.Fields("cpfTrab").Value), "", rsGera.Fields("cpfTrab").Value)
                ' Dates pass through ESO_Valida_Data. A null birth date becomes Empty6, and a null
                ' admission date becomes an empty string.
                Evento.evtAdmPrelim.infoRegPrelim.dtNascto = If(IsDBNull(rsGera.Fields("dtNascto").Value), VB6VariantMethods.Empty6, ESO_Valida_Data(rsGera.Fields("dtNascto").Value))
                Evento.evtAdmPrelim.infoRegPrelim.dtAdm = If(IsDBNull(rsGera.Fields("DtAdmissao").Value), "", ESO_Valida_Data(rsGera.Fields("DtAdmissao").Value))

                Evento.evtAdmPrelim.infoRegPrelim.matricula = If(IsDBNull(rsGera.Fields("matricula").Value), "", rsGera.Fields("matricula").Value)
                Evento.evtAdmPrelim.infoRegPrelim.codCateg = If(IsDBNull(rsGera.Fields("CodCateg").Value), 0, rsGera.Fields("CodCateg").Value)
                ' natAtividade is written only when it is non-zero, because its Specified flag
                ' controls whether the serializer emits the element.
                If Not IsDBNull(rsGera.Fields("natAtividade").Value) AndAlso rsGera.Fields("natAtividade").Value <> 0 Then
                    Evento.evtAdmPrelim.infoRegPrelim.natAtividadeSpecified = True
                    Evento.evtAdmPrelim.infoRegPrelim.natAtividade = If(IsDBNull(rsGera.Fields("natAtividade").Value), 0, rsGera.Fields("natAtividade").Value)
                Else
                    Evento.evtAdmPrelim.infoRegPrelim.natAtividadeSpecified = False
                    Evento.evtAdmPrelim.infoRegPrelim.natAtividade = 0
                End If

                Evento.evtAdmPrelim.infoRegPrelim.infoRegCTPS.CBOCargo = If(IsDBNull(rsGera.Fields("CBOCargo").Value), "", rsGera.Fields("CBOCargo").Value)
                ' The fixed salary is formatted by ESO_Valida_Valor with 2 as its second argument.
                ' A null salary becomes 0.
                Evento.evtAdmPrelim.infoRegPrelim.infoRegCTPS.vrSalFx = If(IsDBNull(rsGera.Fields("vlrSalFixo").Value), 0, ESO_Valida_Valor(rsGera.Fields("vlrSalFixo").Value, 2))
                Evento.evtAdmPrelim.infoRegPrelim.infoRegCTPS.undSalFixo = If(IsDBNull(rsGera.Fields("unidSalFixo").Value), 0, rsGera.Fields("unidSalFixo").Value)
                Evento.evtAdmPrelim.infoRegPrelim.infoRegCTPS.tpContr = If(IsDBNull(rsGera.Fields("TpContrato").Value), 0, rsGera.Fields("TpContrato").Value)

                'Passar a usar a data de término da abas Contrato Admissão/Transferência
                If Not IsDBNull(rsGera.Fields("TpContrato").Value) AndAlso rsGera.Fields("TpContrato").Value = 2 Then
                    ' A termination date is included only for contract type 2. For other types,
                    ' dtTermSpecified stays False and no date is emitted.
                    Evento.evtAdmPrelim.infoRegPrelim.infoRegCTPS.dtTermSpecified = True
                    Evento.evtAdmPrelim.infoRegPrelim.infoRegCTPS.dtTerm = If(IsDBNull(rsGera.Fields("dtTermino").Value), VB6VariantMethods.Empty6, ESO_Valida_Data(rsGera.Fields("dtTermino").Value))
                Else
                    Evento.evtAdmPrelim.infoRegPrelim.infoRegCTPS.dtTermSpecified = False
                End If

                ' GerarArquivo writes into CaminhoArquivo, and a return of 0 is treated as
                ' success.
                eGeraXML.CaminhoArquivo = gCaminhoGeraXMLeSocial
                iRetorno = eGeraXML.GerarArquivo(HGeraXML_S.ClsGeraXML.hTipoArquivoXSD.xsdNone, Evento)
                If iRetorno = 0 Then

                    ' The signed file's name is built by plain concatenation of the folder,
                    ' "S2190_", idEvento and ".xml", with no separator added. It must therefore
                    ' match the name GerarArquivo produced.
                    iRetornoAss = eAssinaXML.AssinarArquivo(gCaminhoGeraXMLeSocial & "S2190_" & If(IsDBNull(rsGera.Fields("idEvento").Value), "", rsGera.Fields("idEvento").Value) & ".xml", vSerialCertificado, vCaminhoCertificado)
                    ' A signing failure leaves Exportado unchanged, so the row is picked up again
                    ' on the next filtered run.
                    If iRetornoAss = 0 Then
                        'Inclusão de pergunta: O usuário deseja exportar apenas registros ainda não exportados pelo sistema (recupera pelo IdEvento em uma tabela / sql)? 1 = sim, 0 = Não.
                        lsAtualiza = ""
                        ' The record is marked as exported once its file is written and signed.
                        lsAtualiza = lsAtualiza & " UPDATE ESO_CAD_TRABALHADOR SET "
                        lsAtualiza = lsAtualiza & " Exportado = $[S] "
                        lsAtualiza = lsAtualiza & " WHERE DataGeracao = @" & DataChave
                        lsAtualiza = lsAtualiza & " AND HoraGeracao = $[" & HoraChave & "]"
                        lsAtualiza = lsAtualiza & " AND CodEmpresa = $[" & HSIS.CodEmpresa & "]"
                        lsAtualiza = lsAtualiza & " AND Evento = $[S-2190]"
                        ' The idEvento condition limits the update to the row just signed rather
                        ' than the whole batch.
                        lsAtualiza = lsAtualiza & " AND idEvento = $[" & rsGera.Fields("idEvento").Value & "]"

                        If oSQL.CR_Traduz(lsAtualiza, False) Then
                            HSIS.BDConexao.Execute(oSQL.CR_SQLGerado, , -1)
                        Else
                            iRetorno = oErr.CR_ExibeErros(1019, oSQL.CR_MsgErro & vbCrLf & oSQL.CR_SQLGerado, 16, "Método: MontaSet", 0)
                            Exit Sub
                        End If
                    End If

                End If

                'Utilizando o Progresso
                oProgresso.CR_iTituloProcesso = "Processando... "
                oProgresso.CR_iTituloJanela = "Gerando Dados para Emissão do XML"
                ' The progress value is the processed count times the per-row share, for example 3
                ' × 25 = 75.
                oProgresso.CR_SetProgresso("Gerando envio do Evento ao Ambiente do eSocial...", iNroRegProc * vPorcentagem)

                ' Any single failure clears the success flag, so the final warning appears even if
                ' other rows were written and marked. Each failure appends an entry such as "
                ' <idEvento> - HGERA <code>".
                If iRetorno <> 0 Then
                    bFlagErro = False
                    vMensagem = vMensagem & " " & rsGera.Fields("idEvento").Value & " - " & "HGERA " & iRetorno
                ElseIf iRetornoAss <> 0 Then
                    bFlagErro = False
                    vMensagem = vMensagem & " " & rsGera.Fields("idEvento").Value & " - " & "HASSINA " & iRetornoAss
                End If

                rsGera.MoveNext()

            Loop
        End If

        ' The bar is forced to 100 at the end, which covers rounding and the empty case.
        oProgresso.CR_SetProgresso("Gerando envio do Evento ao Ambiente do eSocial...", 100)
        oProgresso.CR_Termina()

        ' DoEvents6 lets the form repaint after the progress window closes and before the message
        ' box opens.
        DoEvents6()

        If bFlagErro = True Then
            MsgBox6("Arquivos XML gerados com sucesso em " & gCaminhoGeraXMLeSocial & " ", vbInformation)
            ' The event control for S-2190 is updated only when every row was generated and
            ' signed.
            oModObj.CR_f77CtrGerEventoSet("S-2190")
        Else
            MsgBox6("ATENÇÃO - Não houve geração de arquivos XML!" & vMensagem, vbExclamation)
        End If

        ' The recordset is released only on the normal path.
        rsGera.Close()
        rsGera = Nothing

        Exit Sub

TrataErro:

        ' VB.Erl reports the numbered line where the runtime error occurred, and the routine then
        ' exits.
        iRetorno = oErr.CR_ExibeErros(Err.Number, Err.Description, 16, "Exportação XML ambiente eSocial Lin.: " & VB.Erl, 0)

        Exit Sub

        Resume
    End Sub

End Class
