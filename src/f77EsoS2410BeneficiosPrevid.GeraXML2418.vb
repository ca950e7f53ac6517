' Builds one signed eSocial XML file for each S-2418 row in ESO_S2418_BENEF_PREVID that matches
' the generation date and time selected in lstLista and the current company. Each generated and
' signed row is then marked as exported. The routine first checks the user's privilege and reads
' the send parameter, which decides whether rows already exported are skipped. It counts the rows
' to size the progress bar, then loops over the recordset: fill a fresh evtReativBen object,
' generate the file with HGeraXML_S, sign it with HAssinaXML, and update Exportado only when both
' steps return 0. A summary message follows, and CR_f77CtrGerEventoSet is called only when every
' row succeeded.
Partial Friend Class f77EsoS2410BeneficiosPrevid
	Inherits VBLibrary.VB6Form
	
	Private Sub pGeraXML2418()
		
		On Error GoTo ERRO
		
		Dim iRetorno As Short
		Dim sTextoThread As String
		Dim oRegEvento As ADODB.Recordset
		Dim lValor As Double
		
		Dim oXML As HGeraXML_S.ns_evtReativBen.eSocial
		Dim oHGeraXML As New HGeraXML_S.ClsGeraXML
		Dim oHAssinaXML As New HAssinaXML.ClsAssinaXML
		Dim iGeraXML As Short
		Dim iAssinaXML As Short
		
		Dim bGerou As Boolean
		Dim sMensExists As String
		
		Dim iTotal As Integer
		Dim iProgresso As Short
		Dim sParamEnvio As String
		
		bGerou = False
		sMensExists = ""
		
		sTextoThread = ""
		
		If CR_f76ChecaUsrPriv((lsUsrPrivInd), CRSegMgr80.crEnumPrivilegios.crePrivTodas, 0) = False Then
			Exit Sub
		End If
		
		
		' The responsible branch comes from eSocial company parameter 1 and is needed to look up
		' branch parameter 630 below.
		iFilialResp = Val(oModObj.CR_f77GetParamEmpESocial(HSIS.CodEmpresa, 1))
		
		' -- Inclusão Parâmetro TP AMB. e Proc. Emissão - 08/09/2020
		
		oParFil.FilCodEmpresa = HSIS.CodEmpresa
		oParFil.FilNroFilial = iFilialResp
		oParFil.FilNroSequencial = 630
		oParFil.MontaSet()
		
		' A Retorno of 0 means the parameter was found. Otherwise the send mode falls back to "0",
		' which leaves exported rows in the selection.
		If oParFil.Retorno = 0 Then
			sParamEnvio = oParFil.FilConteudoParam
		Else
			sParamEnvio = "0"
		End If
		
		
		' The first 10 characters of the list text are the generation date and characters 14 to 21
		' are the time. The same slices are used in both the SELECT and the UPDATE.
		iTotal = ESO_ContaReg(Microsoft.VisualBasic.Left(lstLista.Text, 10), Mid(lstLista.Text, 14, 8), HSIS.CodEmpresa, "ESO_S2418_BENEF_PREVID", sParamEnvio)
		
		
		' Each row advances the progress bar by 100 / iTotal. With 4 rows, row 3 shows CShort(3 *
		' 25) = 75. When the count is 0, lValor stays 0.
		If iTotal Then lValor = 100 / iTotal
		
		' -- Seleção dos S-2418
		
		sTextoThread = vbNullString
		sTextoThread = sTextoThread & " SELECT * FROM ESO_S2418_BENEF_PREVID "
		
		sTextoThread = sTextoThread & " WHERE DataGeracao = " & "@" & Microsoft.VisualBasic.Left(lstLista.Text, 10)
		sTextoThread = sTextoThread & " AND HoraGeracao = " & "$[" & Mid(lstLista.Text, 14, 8) & "]"
		
		sTextoThread = sTextoThread & " AND CodEmpresa = " & "$[" & HSIS.CodEmpresa & "]"
		sTextoThread = sTextoThread & " AND Evento = $[S-2418]"
		
		' Only mode "1" leaves out rows already marked S. Null Exportado values still count as
		' pending.
		If sParamEnvio = "1" Then
			sTextoThread = sTextoThread & " AND (Exportado Is Null OR Exportado <> $[S]) "
		End If
		
		' The @ and $[...] markers are turned into SQL by CR_Traduz. If it fails, its message and
		' the generated SQL are shown as error 1019 and nothing is processed.
		If Not oSQL.CR_Traduz(sTextoThread, False) Then
			
			iRetorno = oErr.CR_ExibeErros(1019, oSQL.CR_MsgErro & vbNewLine & oSQL.CR_SQLGerado, 16, "Método: MontaSet", 0)
			Exit Sub
			
		End If
		
		oRegEvento = HSIS.BDConexao.Execute(oSQL.CR_SQLGerado, , 0)
		
		' The output folder is checked before any row is marked exported.
		If gCaminhoGeraXMLeSocial = "" Then
			VBLibrary.VB6Methods.MsgBox6("Informe o parâmetro de empresa nº 4", MsgBoxStyle.Information, Nothing)
			Exit Sub
		End If
		
		If Not oRegEvento.EOF Then
			
			
			bGerou = True
			iProgresso = 0
			
			Do While Not oRegEvento.EOF
				
				' A new object for each row keeps values from the previous event out of this file.
				oXML = New HGeraXML_S.ns_evtReativBen.eSocial
				
				iProgresso = iProgresso + 1
				
				' -- Atualiza Seção "Cabeçalho" do XML
				
				oXML.evtReativBen.Id = If(IsDBNull(oRegEvento("idEvento").Value), "", oRegEvento("idEvento").Value)
				oXML.evtReativBen.ideEvento.indRetif = If(IsDBNull(oRegEvento("indRetificacao").Value), 0, oRegEvento("indRetificacao").Value)
				
				' A receipt number is sent only when indRetificacao is 2. Null or any other value
				' leaves nrRecibo empty.
				If Not IsDBNull(oRegEvento("indRetificacao").Value) AndAlso oRegEvento("indRetificacao").Value = 2 Then
					oXML.evtReativBen.ideEvento.nrRecibo = If(IsDBNull(oRegEvento("nrRecibo").Value), "", oRegEvento("nrRecibo").Value)
				Else
					oXML.evtReativBen.ideEvento.nrRecibo = VBLibrary.VB6VariantMethods.Empty6
				End If
				
				oXML.evtReativBen.ideEvento.tpAmb = If(IsDBNull(oRegEvento("tpAmb").Value), 0, oRegEvento("tpAmb").Value)
				oXML.evtReativBen.ideEvento.procEmi = If(IsDBNull(oRegEvento("procEmi").Value), 0, oRegEvento("procEmi").Value)
				oXML.evtReativBen.ideEvento.verProc = If(IsDBNull(oRegEvento("verProc").Value), "", oRegEvento("verProc").Value)
				
				oXML.evtReativBen.ideEmpregador.tpInsc = If(IsDBNull(oRegEvento("tpInscricao").Value), 0, oRegEvento("tpInscricao").Value)
				oXML.evtReativBen.ideEmpregador.nrInsc = If(IsDBNull(oRegEvento("nrInscricao").Value), "", oRegEvento("nrInscricao").Value)
				
				oXML.evtReativBen.ideBeneficio.cpfBenef = If(IsDBNull(oRegEvento("cpfTrab").Value), "", oRegEvento("cpfTrab").Value)
				
				oXML.evtReativBen.ideBeneficio.nrBeneficio = If(IsDBNull(oRegEvento("nrbenef").Value), "", oRegEvento("nrbenef").Value)
				
				' -- atualiza campos Numéricos e Datas
				
				oXML.evtReativBen.infoReativ.dtEfetReativ = If(IsDBNull(oRegEvento("dtEfetReativ").Value), VBLibrary.VB6VariantMethods.Empty6, CR77Lib.ESO_Valida_Data(oRegEvento("dtEfetReativ").Value))
				
				oXML.evtReativBen.infoReativ.dtEfeito = If(IsDBNull(oRegEvento("dtEfeito").Value), VBLibrary.VB6VariantMethods.Empty6, CR77Lib.ESO_Valida_Data(oRegEvento("dtEfeito").Value))
				
				' -- Informaçoes para Geração de XML
				
				If VBLibrary.VB6Methods.Dir6(gCaminhoGeraXMLeSocial, FileAttribute.Directory) = "" Then
					MkDir(gCaminhoGeraXMLeSocial)
				End If
				
				' Chama Componente de Geração de XML S
				oHGeraXML.CaminhoArquivo = gCaminhoGeraXMLeSocial
				iGeraXML = oHGeraXML.GerarArquivo(HGeraXML_S.ClsGeraXML.hTipoArquivoXSD.hS_2418_ReativBeneficio, oXML)
				
				If iGeraXML = 0 Then
					' The file name is the folder path joined directly to "S2418_" plus idEvento,
					' so the configured path needs its trailing separator.
					iAssinaXML = oHAssinaXML.AssinarArquivo(gCaminhoGeraXMLeSocial & "S2418_" & If(IsDBNull(oRegEvento("idEvento").Value), "", oRegEvento("idEvento").Value) & ".xml", vSerialCertificado, vCaminhoCertificado)
				End If
				
				
				oProgresso.CR_iTituloProcesso = "Processando... "
				oProgresso.CR_iTituloJanela = "Gerando Dados para Emissão do XML"
				oProgresso.CR_SetProgresso("Gerando envio do Evento ao Ambiente do eSocial...", CShort(iProgresso * lValor))
				
				' On failure the idEvento and the failing component's return code are added to the
				' message, e.g. " X - HGERA 3". bGerou is never set back to True afterwards.
				If iGeraXML <> 0 Then
					bGerou = False
					sMensExists = sMensExists & " " & oRegEvento("idEvento").Value & " - HGERA " & iGeraXML
				ElseIf iAssinaXML <> 0 Then 
					bGerou = False
					sMensExists = sMensExists & " " & oRegEvento("idEvento").Value & " - HASSINA " & iAssinaXML
				Else
					' -- Update de Exportado
				
					sTextoThread = vbNullString
					sTextoThread = sTextoThread & " UPDATE ESO_S2418_BENEF_PREVID SET "
					sTextoThread = sTextoThread & " Exportado = $[S] "
				
					sTextoThread = sTextoThread & " WHERE DataGeracao = " & "@" & Microsoft.VisualBasic.Left(lstLista.Text, 10)
					sTextoThread = sTextoThread & " AND HoraGeracao = " & "$[" & Mid(lstLista.Text, 14, 8) & "]"
				
					sTextoThread = sTextoThread & " AND CodEmpresa = " & "$[" & HSIS.CodEmpresa & "]"
					sTextoThread = sTextoThread & " AND Evento = $[S-2418]"
				
					' Adding idEvento to the same filters as the SELECT limits the update to this
					' one row.
					sTextoThread = sTextoThread & " AND idEvento = " & "$[" & oRegEvento("idEvento").Value & "]"
				
					If Not oSQL.CR_Traduz(sTextoThread, False) Then
					
						iRetorno = oErr.CR_ExibeErros(1019, oSQL.CR_MsgErro & vbNewLine & oSQL.CR_SQLGerado, 16, "Método: MontaSet", 0)
						' Leaving here keeps the Exportado marks already written for earlier rows.
						Exit Sub
					
					End If
				
					HSIS.BDConexao.Execute(oSQL.CR_SQLGerado)
				End If
				
				
				oRegEvento.MoveNext()
				
			Loop 
			
		End If
		
		' The bar is forced to 100 and closed even when no rows were selected.
		oProgresso.CR_SetProgresso("Gerando envio do Evento ao Ambiente do eSocial...", 100)
		oProgresso.CR_Termina()
		
		VBLibrary.VB6Methods.DoEvents6()
		
		' bGerou is True only when at least one row existed and no row failed generation or
		' signing.
		If bGerou = True Then
			VBLibrary.VB6Methods.MsgBox6("Arquivos XML gerados com sucesso em " & gCaminhoGeraXMLeSocial & " ", MsgBoxStyle.Information, Nothing)
			oModObj.CR_f77CtrGerEventoSet("S-2418")
		Else
			VBLibrary.VB6Methods.MsgBox6("ATENÇÃO - Não houve geração de arquivos XML!" & sMensExists, MsgBoxStyle.Exclamation, Nothing)
		End If
		
		oRegEvento = Nothing
		Exit Sub
		
ERRO: 
		
		' Erl gives the numbered line that raised the error, and it is shown together with the
		' error number and description.
		iRetorno = oErr.CR_ExibeErros(Err.Number, Err.Description, 16, "Exportação XML ambiente eSocial Lin.: " & Erl(), 0)
		Exit Sub
		
		Resume
		
	End Sub
End Class
