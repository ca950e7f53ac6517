' Imports eSocial SST event XML files from the configured import folder one file at a time,
' routing each by its event name to the S-2210, S-2220, S-2230 or S-2240 import routine when that
' event's checkbox is ticked. When an import succeeds, the file is copied to the imported folder
' and deleted from the source once the copy's size matches. In automatic mode the outgoing XML for
' that event is generated right away. Every step is logged to lstProcessamento, whose lines are
' then stored through oEsoIntegraLOG and shown in a summary report. Form_Load must run first to
' set the paths, the mode, the enabled checkboxes and the database connection on the business
' objects.
Imports VB = Microsoft.VisualBasic
Imports VB6 = VBLibrary.VB6Methods
Partial Friend Class f77ESOIntegraSST
   Inherits VBLibrary.VB6Form



   ''' <summary>
   ''' Runs one whole import pass over the import folder, logs each decision, then persists and
   ''' displays the log; the per-file outcome is decided by event name, the matching checkbox and
   ''' the import routine's result flag.
   ''' </summary>
   Private Sub cmdImportar_Click() Handles cmdImportar.Click
      Dim fs As VBLibrary.VB6FileSystemObject
      Dim f As VBLibrary.VB6File
      Dim ArquivoName As String
      Dim nomeEvento As String
      Dim ArquivosDir As Object
      Dim i, j, x, y, n As Integer
      Dim itimer As Integer
      Dim vTamanhoOriginal As Integer
      Dim vTamanhoCopia As Integer
      Dim naoImportado As Boolean

      fs = New VBLibrary.VB6FileSystemObject
      ArquivoName = ""
      nomeEvento = ""
      ArquivosDir = Nothing
      ' From here any runtime error jumps to Trata_Erro and ends the sub, so files not yet
      ' reached, log saving and the summary are all skipped for that run.
      On Error GoTo Trata_Erro

      ' txCampo(7) holds the XML file count reported in the log below; a count of zero ends the
      ' run before the list is cleared or anything is logged.
      If Trim(txCampo(7).Text) = 0 Then Exit Sub
      ' Date and time are fixed once per run and passed to every XML generation call and stored
      ' with every log row, so all output of one run shares the same stamp.
      DataChave = VB6.Format6(Today, "dd/mm/yyyy", 0, 0)
      HoraChave = VB6.Format6(TimeOfDay, "hh:mm:ss", 0, 0)

      lstProcessamento.Clear()

      If optAuto.Value = True Then
         ListLog("Geração automática do XML ativada!")
      Else
         ListLog("Geração manual do XML ativada!")
      End If

      If Check1(1).Value = 1 Then
         ListLog("Habilitada a importação de eventos S-2210, " & Trim(txCampo(1).Text) & " arquivo(s) encontrado(s)")
      End If



      If Check1(2).Value = 1 Then
         ListLog("Habilitada a importação de eventos S-2220, " & Trim(txCampo(2).Text) & " arquivo(s) encontrado(s)")
      End If

      If Check1(4).Value = 1 Then
         ListLog("Habilitada a importação de eventos S-2230, " & Trim(txCampo(4).Text) & " arquivo(s) encontrado(s)")
      End If

      If Check1(5).Value = 1 Then
         ListLog("Habilitada a importação de eventos S-2240, " & Trim(txCampo(5).Text) & " arquivo(s) encontrado(s)")
      End If

      ListLog("Importando arquivos para empresa: " & CR77LibLogin.HSIS.CodEmpresa & " - " & CR77LibLogin.HSIS.NomeEmpresa)
      ListLog("Data da geração dos eventos: " & DataChave)
      ListLog("Hora da geração dos eventos: " & HoraChave)

      ListLog("Inicio do processo de importação em " & CR77LibWS_eSocial.gCaminhoImportaXMLSoc)
      ListLog(Trim(txCampo(7).Text) & " Arquivo(s) XML encontrado(s) na pasta de importação")

      ' y counts files handed to an import routine, whether or not that import succeeded; n counts
      ' files whose event name was not recognized.
      y = 0
      n = 0

      naoImportado = False

      ' The array starts empty (upper bound -1), so if the folder is missing the UBound check
      ' below skips the whole block, including log saving and the summary.
      VBLibrary.VB6ArrayMethods.Redim6(ArquivosDir, New Integer() {0, -1})

      ' //Checando a existencia de diretório e contando os arquivos XML para efeito de log
      If VB6.Dir6(CR77LibWS_eSocial.gCaminhoImportaXMLSoc, FileAttribute.Directory) <> "" Then
         CR77LibWS_eSocial.CR_77ContaArquivosXML(CR77LibWS_eSocial.gCaminhoImportaXMLSoc)
         ArquivosDir = CR_77CarregaVetorFiles(CR77LibWS_eSocial.gCaminhoImportaXMLSoc)
      End If

      ListLog("-------------------------------------------------------------------------------------------------------------")

      If VBLibrary.VB6ArrayMethods.UBound6(ArquivosDir, 1) <> -1 Then
         ' Indexing starts at 1, so element 0 of the array returned by CR_77CarregaVetorFiles is
         ' never read.
         x = 1
         Do While x <= VBLibrary.VB6ArrayMethods.UBound6(ArquivosDir, 1)
            ArquivoName = ArquivosDir(x)
            ' The event name picks the branch: evtCAT goes with S-2210 and Check1(1), evtMonit
            ' with S-2220 and Check1(2), evtAfastTemp with S-2230 and Check1(4), evtExpRisco with
            ' S-2240 and Check1(5).
            nomeEvento = IntegraSOC.PegaNomeEvento(CR77LibWS_eSocial.gCaminhoImportaXMLSoc & ArquivoName)
            If nomeEvento = "evtCAT" Then
               ListLog("Identificado evento (S-2210) " & nomeEvento)

               ' // Checando se o evento é permitido importar. Param. Permite Importação S-2210
               If Check1(1).Value = 1 Then
                  ListLog("Importando arquivo " & ArquivoName)
                  y = y + 1
                  pImporta_S2210(CR77LibWS_eSocial.gCaminhoImportaXMLSoc & ArquivoName)
                  ' The routine's result is read from vImporta_S2210; when False the file skips
                  ' the copy-and-delete step and stays in the import folder. XML generation
                  ' happens only in automatic mode.
                  If vImporta_S2210 = True Then
                     If optAuto.Value = True Then
                        CR77LibWS_eSocial.pGeraXML2210S10(DataChave, HoraChave, False)
                        ListLog("O Arquivo XML do evento S-2210 foi gerado automaticamente em " & CR77LibWS_eSocial.gCaminhoGeraXMLeSocial)
                     End If
                  Else
                     GoTo proximo
                  End If
               Else
                  ' A recognized event whose checkbox is off is left in place and counted in
                  ' neither y nor n.
                  ListLog("*** ARQUIVO NÃO IMPORTADO *** " & ArquivoName)
                  ListLog("Opção de importação desabilitada para o evento (S-2210)")
                  ListLog("O Arquivo será mantido na pasta de processamento!")
                  ListLog("-------------------------------------------------------------------------------------------------------------")
                  GoTo proximo
               End If

            ElseIf nomeEvento = "evtMonit" Then
               ListLog("Identificado evento (S-2220) " & nomeEvento)
               If Check1(2).Value = 1 Then
                  ListLog("Importando arquivo " & ArquivoName)
                  y = y + 1
                  pImporta_S2220(CR77LibWS_eSocial.gCaminhoImportaXMLSoc & ArquivoName)

                  If vImporta_S2220 = True Then
                     If optAuto.Value = True Then
                        CR77LibWS_eSocial.pGeraXML2220S10(DataChave, HoraChave, False)
                        ListLog("O Arquivo XML do evento S-2220 foi gerado automaticamente em " & CR77LibWS_eSocial.gCaminhoGeraXMLeSocial)
                     End If
                  Else
                     GoTo proximo
                  End If

               Else
                  ListLog("*** ARQUIVO NÃO IMPORTADO *** " & ArquivoName)
                  ListLog("Opção de importação desabilitada para o evento (S-2220)")
                  ListLog("O Arquivo será mantido na pasta de processamento!")
                  ListLog("-------------------------------------------------------------------------------------------------------------")
                  GoTo proximo
               End If

            ElseIf nomeEvento = "evtAfastTemp" Then
               ListLog("Identificado evento (S-2230) " & nomeEvento)
               If Check1(4).Value = 1 Then
                  ListLog("Importando arquivo " & ArquivoName)
                  y = y + 1
                  pImporta_S2230(CR77LibWS_eSocial.gCaminhoImportaXMLSoc & ArquivoName)

                  If vImporta_S2230 = True Then
                     If optAuto.Value = True Then
                        CR77LibWS_eSocial.pGeraXML2230S10(DataChave, HoraChave, False)
                        ListLog("O Arquivo XML do evento S-2230 foi gerado automaticamente em " & CR77LibWS_eSocial.gCaminhoGeraXMLeSocial)

                     End If
                  Else
                     GoTo proximo
                  End If

               Else
                  ListLog("*** ARQUIVO NÃO IMPORTADO *** " & ArquivoName)
                  ListLog("Opção de importação desabilitada para o evento (S-2230)")
                  ListLog("O Arquivo será mantido na pasta de processamento!")
                  ListLog("-------------------------------------------------------------------------------------------------------------")
                  GoTo proximo
               End If

            ElseIf nomeEvento = "evtExpRisco" Then
               ListLog("Identificado evento (S-2240) " & nomeEvento)
               If Check1(5).Value = 1 Then
                  ListLog("Importando arquivo " & ArquivoName)
                  y = y + 1
                  pImporta_S2240(CR77LibWS_eSocial.gCaminhoImportaXMLSoc & ArquivoName)

                  If vImporta_S2240 = True Then
                     If optAuto.Value = True Then
                        CR77LibWS_eSocial.pGeraXML2240S10(DataChave, HoraChave, False)
                        ListLog("O Arquivo XML do evento S-2240 foi gerado automaticamente em " & CR77LibWS_eSocial.gCaminhoGeraXMLeSocial)
                     End If
                  Else
                     GoTo proximo
                  End If

               Else
                  ListLog("*** ARQUIVO NÃO IMPORTADO *** " & ArquivoName)
                  ListLog("Opção de importação desabilitada para o evento (S-2240)")
                  ListLog("O Arquivo será mantido na pasta de processamento!")
                  ListLog("-------------------------------------------------------------------------------------------------------------")
                  GoTo proximo
               End If
            Else
               ' Only unrecognized event names raise naoImportado and count in n, which drive the
               ' critical message shown after the loop.
               ListLog("*** ARQUIVO FORA DE PADRÃO *** Evento não identificado!")
               ListLog("Falha na importação do arquivo " & ArquivoName)
               ListLog("O Arquivo será mantido na pasta de processamento!")
               ListLog("-------------------------------------------------------------------------------------------------------------")
               n = n + 1

               naoImportado = True
               GoTo proximo
            End If

            ' Reached only by files whose import routine reported success; every other branch
            ' jumps to proximo.
            vTamanhoOriginal = 0
            vTamanhoCopia = 0

            f = fs.GetFile(CR77LibWS_eSocial.gCaminhoImportaXMLSoc & ArquivoName)
            vTamanhoOriginal = f.Size

            ' The copy is made only when no same-named file is already in the imported folder;
            ' otherwise the size check below compares against that existing file, and a matching
            ' size leads straight to deleting the source.
            If VB6.Dir6(CR77LibWS_eSocial.gCaminhoImportadoXMLSoc & ArquivoName, FileAttribute.Normal) = "" Then
               FileCopy(CR77LibWS_eSocial.gCaminhoImportaXMLSoc & ArquivoName, CR77LibWS_eSocial.gCaminhoImportadoXMLSoc & ArquivoName)
               ListLog("Copiando arquivo " & ArquivoName & " para " & CR77LibWS_eSocial.gCaminhoImportadoXMLSoc)
            End If

            ' Timer6 gives seconds, so waiting is bounded at about 60 seconds: with itimer 100 the
            ' loop gives up once the timer passes 160. DoEvents6 keeps the form responsive while
            ' polling.
            itimer = CInt(VB6.Timer6())

            Do
               f = fs.GetFile(CR77LibWS_eSocial.gCaminhoImportadoXMLSoc & ArquivoName)
               vTamanhoCopia = f.Size

               ' The source is deleted only after the copy reaches the original's byte size, so a
               ' partial copy never leads to removal.
               If vTamanhoCopia = vTamanhoOriginal Then
                  ListLog("Arquivo copiado com sucesso para " & CR77LibWS_eSocial.gCaminhoImportadoXMLSoc)
                  Kill(CR77LibWS_eSocial.gCaminhoImportaXMLSoc & ArquivoName)
                  ListLog("Arquivo " & ArquivoName & " removido da pasta de origem!")
                  ListLog("-------------------------------------------------------------------------------------------------------------")

                  Exit Do
               End If

               VB6.DoEvents6()
               ' On timeout the source file is kept, a message is shown, and processing continues
               ' with the next file.
               If VB6.Timer6() > itimer + (60) Then
                  VB6.MsgBox6("ATENÇÃO - Não foi possível copiar o arquivo " & ArquivoName, MsgBoxStyle.Information, Nothing)
                  Exit Do
               End If

            Loop

proximo:
            x = x + 1
            ' Updated after every file, including skipped ones, so the field tracks y as the loop
            ' runs.
            txCampo(10).Text = CStr(y)

            VB6.DoEvents6()

         Loop

         ' The field text is compared with "1" to choose singular or plural wording.
         If Trim(txCampo(10).Text) = "1" Then
            ListLog("Foi processado " & Trim(txCampo(10).Text) & " arquivo")
         Else
            ListLog("Foram processados " & Trim(txCampo(10).Text) & " arquivos")
         End If

         If naoImportado = True Then
            ListLog("Exite(m) " & n & " arquivo(s) não reconhecido(s) na importação!")
            VB6.MsgBox6("Exite(m) " & n & " arquivo(s) não reconhecido(s) na importação!", MsgBoxStyle.Critical, "Integração SST")
         End If

         ' Date, time, company and branch are set once and shared by every log row; NroFilial
         ' comes from company eSocial parameter 1, and Val yields 0 for non-numeric text.
         With oEsoIntegraLOG
            .DataGeracao = DataChave
            .HoraGeracao = HoraChave
            .CodEmpresa = CR77LibLogin.HSIS.CodEmpresa
            .NroFilial = Val(CR77Lib.oModObj.CR_f77GetParamEmpESocial(CR77LibLogin.HSIS.CodEmpresa, 1))

            ' Each list line is saved with its list position as indexSeq; lines for which
            ' BuscaChave reports a match are not saved again.
            For i = 0 To lstProcessamento.ListCount - 1
               .indexSeq = i
               .textoLog = lstProcessamento.List(i)
               If Not .BuscaChave Then
                  .Salva(1)
               End If
            Next i
         End With

         ' Because of ElseIf, only one form is refreshed: the first ticked checkbox in the order
         ' 1, 2, 4, 5 decides it. Check1(1) and Check1(4) both refresh f77ESOSAfastLegais.
         If optManual.Value = True Then 'Se opção for manual, atualiza botão de reenviar 3.6.59
            If Check1(1).Value = 1 Then
               My.Forms.f77ESOSAfastLegais.sCarregaLista()
            ElseIf Check1(2).Value = 1 Then
               My.Forms.f77ESOMonitSauTrab.sCarregaLista()
            ElseIf Check1(4).Value = 1 Then
               My.Forms.f77ESOSAfastLegais.sCarregaLista()
            ElseIf Check1(5).Value = 1 Then
               My.Forms.f77ESOCondAmbFatRisco.sCarregaLista()
            End If
         End If

         oResumo = New CRResMgr80.CRGerenciadorResumos

         With oResumo
            .CR_DirTemp = CR77LibLogin.HSIS.DiretorioTemp
            .CR_Formato = CRResMgr80.crEnumRESNomeArquivo.crNomeAuto
            ' Month and day are zero-padded with Right("0" & value, 2), so month 3 becomes "03"
            ' while 11 stays "11"; colons are removed from the time text.
            Dim vNomeResumo As String = "IntegraSST_" & Year(Now) & "_" & VB.Right("0" & CStr(Month(Now)), 2) & "_" & VB.Right("0" & CStr(VB.Day(Now)), 2) & "_" & Replace(CStr(TimeOfDay), ":", "")
            .CR_NomeArquivo = vNomeResumo
            .CR_NroEstacao = CR77LibLogin.HSIS.NroEstacao
            .CR_Titulo = "Log de importação dos eventos de SST"

            ' The report receives the same lines that were stored in the database, in list order,
            ' followed by an end marker and the file path.
            For j = 0 To lstProcessamento.ListCount - 1
               .CR_GravaTexto(lstProcessamento.List(j))
            Next j
            .CR_GravaTexto("------------------------------------------------------------------------------------------------------------------------------" & "Fim")
            ' The file name is reused from the value given to CR_NomeArquivo.
            .CR_GravaTexto("Arquivo: " & CR77LibLogin.HSIS.DiretorioTemp & vNomeResumo & ".txt")

            .CR_ExibeResumo(True)
         End With
      End If

Trata_Erro_Label:
      Exit Sub
Trata_Erro:
      ' Shows the error through the shared error display, then resumes at the label, which only
      ' exits.
      i = CR77Lib.oErr.CR_ExibeErros(Err.Number, Err.Description, CRErro80.crEnumERRTipoMsgExib.crerrTipoMsgCritica, "Operação", CRErro80.crEnumERRObjGerou.crerrObjVB)
      Resume Trata_Erro_Label
   End Sub

   ''' <summary>
   ''' Handles toolbar buttons by key: SAI and CANCELA both restore the default pointer and unload
   ''' the form, SALVA re-triggers the toolbar's own save button, and any other key does nothing.
   ''' </summary>
   Private Sub CRTBAR1_Clicado(ByVal Button As Object) Handles CRTBAR1.Clicado
      On Error GoTo trata_Erro
      Select Case Button.Key
         Case "SAI"
            Me.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
            VB6.Unload6(Me)
         Case "SALVA" : CRTBAR1.CR_ClicaBotao(CRToolBar80.crEnumTBBotoes.crTBSalva)
         Case "CANCELA"
            Me.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
            VB6.Unload6(Me)
      End Select

trata_Erro_Label:
      Exit Sub
trata_Erro:
      Dim i As Short
      i = CR77Lib.oErr.CR_ExibeErros(Err.Number, Err.Description, CRErro80.crEnumERRTipoMsgExib.crerrTipoMsgCritica, "Operação", CRErro80.crEnumERRObjGerou.crerrObjVB)
      Resume trata_Erro_Label

   End Sub

   ''' <summary>
   ''' Prepares the form before any import: it shows the configured folders, gates the import
   ''' button, picks the generation mode, enables the event checkboxes, and gives each business
   ''' object the session's database connection.
   ''' </summary>
   Private Sub Form_Load() Handles MyBase.Load
      CR77Lib.setaHelpContextID(Me)

      Me.Icon = CR77LibView.FMDI.Icon
      Me.Top = 45
      Me.Left = 45

      CRTBAR1.CR_MostraTitulo(CR77LibLogin.HSIS.MostraTituloTBar)
      CRTBAR1.CR_SetBarra("0000000")
      SSTab1.Tab = 0

      ' The same folder paths used by cmdImportar_Click are shown in txCampo(8) and txCampo(9) and
      ' as frame tooltips.
      Me.txCampo(8).Text = CR77LibWS_eSocial.gCaminhoImportaXMLSoc
      Me.txCampo(9).Text = CR77LibWS_eSocial.gCaminhoImportadoXMLSoc

      Me.Frame1.ToolTipText = CR77LibWS_eSocial.gCaminhoImportaXMLSoc
      Me.Frame3.ToolTipText = CR77LibWS_eSocial.gCaminhoImportadoXMLSoc

      ' //Checando a existencia da tabela de log
      If CR77Lib.oModObj.CR_fGetExisteTabela("ESO_INTEGRA_SST", "") = False Then
         VB6.MsgBox6("Por favor, execute o serviço de atualização número 815!", MsgBoxStyle.Critical, "Crítica")
         ' Without the ESO_INTEGRA_SST table the import button stays disabled, so no import can
         ' start until the table exists.
         Me.cmdImportar.Enabled = False
      Else
         Me.cmdImportar.Enabled = True
      End If

      'Buscando se deve gerar o XML de forma automática
      If Trim(CR77Lib.oModObj.CR_f77GetParamEmpESocial(CR77LibLogin.HSIS.CodEmpresa, 11)) = "S" Then
         ' Only company eSocial parameter 11 equal to "S" after trimming selects automatic
         ' generation; any other value, including empty, selects manual.
         optAuto.Value = True
      Else
         optManual.Value = True
      End If

      ' All four event checkboxes start unticked and disabled, so only those chosen by midEvento
      ' below can be used during import.
      Me.Check1(1).Value = 0
      Me.Check1(1).Enabled = False
      Me.Check1(2).Value = 0
      Me.Check1(2).Enabled = False
      Me.Check1(4).Value = 0
      Me.Check1(4).Enabled = False
      Me.Check1(5).Value = 0
      Me.Check1(5).Enabled = False

      ' An empty midEvento enables all four events; a value matching none of the branches leaves
      ' all four off, so every recognized file would be logged as not imported.
      If midEvento = "" Then
         ' x runs from 0 to 6, but only indices 1, 2, 4 and 5 are touched, matching the checkboxes
         ' used in cmdImportar_Click.
         For x = 0 To 6
            If x = 1 Or x = 2 Or x = 4 Or x = 5 Then
               Me.Check1(x).Value = 1
               Me.Check1(x).Enabled = True
            End If
         Next x
      ElseIf midEvento = "S2210" Then
         Me.Check1(1).Value = 1
         Me.Check1(1).Enabled = True
      ElseIf midEvento = "S2220" Then
         Me.Check1(2).Value = 1
         Me.Check1(2).Enabled = True
      ElseIf midEvento = "S2230" Then
         Me.Check1(4).Value = 1
         Me.Check1(4).Enabled = True
      ElseIf midEvento = "S2240" Then
         Me.Check1(5).Value = 1
         Me.Check1(5).Enabled = True

      End If

      Dim vOK As Boolean

      vOK = CRLibMatric.CR_fStartMATRIC(Me.CRMATR1)

      ' oEsoIntegraLOG receives its connection here and cmdImportar_Click uses it to store the
      ' log, so this setup has to run before any import.
      With oEsoIntegraSST
         .BDConexao = CR77LibLogin.HSIS.BDConexao
         .BDClasse = CR77LibLogin.HSIS.BDClasse
      End With

      With oEsoIntegraLOG
         .BDConexao = CR77LibLogin.HSIS.BDConexao
         .BDClasse = CR77LibLogin.HSIS.BDClasse
      End With

      ' oParFil and oTpPess use BD and TipoBanco names rather than BDConexao and BDClasse; oTpPess
      ' receives only the connection.
      With oParFil
         .BD = CR77LibLogin.HSIS.BDConexao
         .TipoBanco = CR77LibLogin.HSIS.BDClasse
      End With

      ' The company object also receives the session's temporary directory, the same folder used
      ' for the summary report.
      With CR77Lib.oEmp
         .CR_BDClasse = CR77LibLogin.HSIS.BDClasse
         .CR_BDConexao = CR77LibLogin.HSIS.BDConexao
         .CR_TempPath = CR77LibLogin.HSIS.DiretorioTemp
      End With

      With oFilial
         .BDConexao = CR77LibLogin.HSIS.BDConexao
         .BDClasse = CR77LibLogin.HSIS.BDClasse

      End With

      With oEsoS2210
         .BDConexao = CR77LibLogin.HSIS.BDConexao
         .BDClasse = CR77LibLogin.HSIS.BDClasse
      End With

      With oTpPess
         .BD = CR77LibLogin.HSIS.BDConexao
      End With

      With o77AcTrabAgCaus
         .BDConexao = CR77LibLogin.HSIS.BDConexao
         .BDClasse = CR77LibLogin.HSIS.BDClasse
      End With

      With o77AcTrabPAtg
         .BDConexao = CR77LibLogin.HSIS.BDConexao
         .BDClasse = CR77LibLogin.HSIS.BDClasse
      End With

      With oEsoMonitSau '3.6.59
         .BDConexao = CR77LibLogin.HSIS.BDConexao
         .BDClasse = CR77LibLogin.HSIS.BDClasse
      End With

      With oEsoMonitSauExames '3.6.59
         .BDConexao = CR77LibLogin.HSIS.BDConexao
         .BDClasse = CR77LibLogin.HSIS.BDClasse
      End With

      With o77AfTemp
         .BDConexao = CR77LibLogin.HSIS.BDConexao
         .BDClasse = CR77LibLogin.HSIS.BDClasse
      End With

      With oEsoCnAmTr
         .BDConexao = CR77LibLogin.HSIS.BDConexao
         .BDClasse = CR77LibLogin.HSIS.BDClasse
      End With

      With oEsoCnAmTrAtiv
         .BDConexao = CR77LibLogin.HSIS.BDConexao
         .BDClasse = CR77LibLogin.HSIS.BDClasse
      End With

      With oEsoCnAMTrRisco
         .BDConexao = CR77LibLogin.HSIS.BDConexao
         .BDClasse = CR77LibLogin.HSIS.BDClasse
      End With

      With oEsoCnAMTrEpi
         .BDConexao = CR77LibLogin.HSIS.BDConexao
         .BDClasse = CR77LibLogin.HSIS.BDClasse
      End With

      With oEsoCnAMTrResp
         .BDConexao = CR77LibLogin.HSIS.BDConexao
         .BDClasse = CR77LibLogin.HSIS.BDClasse
      End With
   End Sub

End Class
