' Event handlers for a form that manages benefit events S-2410, S-2416, S-2418 and S-2420. Its
' main control is the grid GridHeader, where column 0 shows a mark picture. The select-all and
' clear buttons set or remove that mark. The exclusion button shows or hides the mark column. The
' generate button walks the marked rows and, for each one, flags the stored event as excluded and
' writes a matching S-3000 exclusion record through oExclEventos. Export calls the XML generator
' chosen by the opAlter options. The matricula picker adds the chosen person to lstDados(3) when
' the person's type appears in lstDados(2).
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports VBLibrary
Imports VBLibrary.DBLib
Imports VBLibrary.ADODBLib
Imports ADODB.CursorLocationEnum
Imports ADODB.LockTypeEnum
Imports ADODB.DataTypeEnum
Imports CR77Tabs
Imports CR77Glob

Partial Friend Class f77EsoS2410BeneficiosPrevid
	Inherits VB6Form

	''' <summary>
	''' Removes the mark from every grid row that has text in column 1; rows with an empty column 1
	''' are left as they are.
	''' </summary>
	Private Sub cmdDesmarcaTodos_Click() Handles cmdDesmarcaTodos.Click
		Dim I As Short
		
		' Row 0 is the header, so the loop starts at 1; a grid with only the header row runs zero
		' times.
		For I = 1 To GridHeader.Rows - 1
			GridHeader.Row = I
			
			GridHeader.Col = 1
			If GridHeader.Text <> "" Then
				GridHeader.Col = 0
				' cmdGeraExclEvento tests the cell by reference against picOk.Picture, so any
				' other picture object, such as the one LoadPicture6 returns with no arguments,
				' counts as unmarked.
				GridHeader.CellPicture = LoadPicture6()
			End If
		Next I
	End Sub
	
   ''' <summary>
   ''' Toggles exclusion mode, with idEvExcl holding the current state: entering the mode widens the
   ''' mark column and enables the three mark and exclude buttons, and leaving it does the reverse.
   ''' </summary>
   Private Sub cmdExcluiEvento_Click() Handles cmdExcluiEvento.Click
      If idEvExcl Then
         ' A width of 0 hides the mark column; marks already set stay in the cells.
         GridHeader.ColWidth(0) = 0
         cmdSelecionaTodos.Enabled = False
         cmdDesmarcaTodos.Enabled = False
         cmdGeraExclEvento.Enabled = False
         idEvExcl = False
      Else
         GridHeader.ColWidth(0) = 500
         cmdSelecionaTodos.Enabled = True
         cmdDesmarcaTodos.Enabled = True
         cmdGeraExclEvento.Enabled = True
         idEvExcl = True
      End If
   End Sub
	
	
	''' <summary>
	''' Runs only when CR_f76ChecaUsrPriv grants the alter privilege for lsUsrPrivInd; if no option
	''' is set, nothing is generated.
	''' </summary>
	Private Sub cmdExportacao_Click() Handles cmdExportacao.Click
		If CR77Lib.CR_f76ChecaUsrPriv(lsUsrPrivInd, CRSegMgr80.crEnumPrivilegios.crPrivAlterar, 0) Then
			' The option indexes are not in event order: 0 gives S-2410, 1 gives S-2416, 3 gives
			' S-2418 and 2 gives S-2420. Each branch shows a notice first and then calls that
			' event's generator.
			If opAlter(0).Value = True Then
				MsgBox6("Atenção - Serão gerados apenas os arquivos XML do Evento S-2410", MsgBoxStyle.Information)
				pGeraXML2410()
			ElseIf opAlter(1).Value = True Then 
				MsgBox6("Atenção - Serão gerados apenas os arquivos XML do Evento S-2416", MsgBoxStyle.Information)
				pGeraXML2416()
			ElseIf opAlter(3).Value = True Then 
				MsgBox6("Atenção - Serão gerados apenas os arquivos XML do Evento S-2418", MsgBoxStyle.Information)
				pGeraXML2418()
			ElseIf opAlter(2).Value = True Then 
				MsgBox6("Atenção - Serão gerados apenas os arquivos XML do Evento S-2420", MsgBoxStyle.Information)
				pGeraXML2420()
			End If
		End If
	End Sub
	
   ''' <summary>
   ''' For each marked row, loads the stored event selected by mTipoAlteracao, saves it with
   ''' Exportado "E", and then saves an S-3000 exclusion record that points at the event's return
   ''' receipt.
   ''' </summary>
   Private Sub cmdGeraExclEvento_Click() Handles cmdGeraExclEvento.Click
      Dim I As Short
      Dim ContEvtExclu As Short
      Dim sData As Date
      Dim sHora As String = ""
      Dim bBandGravExcl As Boolean = False

      ' Waits one second, so this run's hh:mm:ss stamp cannot equal the stamp taken by a previous
      ' click.
      System.Threading.Thread.Sleep(1000)
      ' The date and time are taken once, before the loop, so every exclusion record written by
      ' this click shares the same DataGeracao and HoraGeracao.
      sData = CDate(Format6(Today, "dd/mm/yyyy"))
      sHora = Format6(TimeOfDay, "hh:mm:ss")

      ' The mTipoAlteracao codes differ from the export option indexes: 1 is S-2410, 2 is S-2416,
      ' 3 is S-2420, and any other value falls to S-2418.
      If mTipoAlteracao = 1 Then 'S-2410
         ContEvtExclu = 0
         For I = 1 To GridHeader.Rows - 1
            GridHeader.Row = I
            GridHeader.Col = 0
            ' Uses a reference comparison, so a row counts as marked only when its cell holds the
            ' exact picOk.Picture object set by cmdSelecionaTodos.
            If GridHeader.CellPicture Is picOk.Picture Then
               ' ContEvtExclu counts marked rows, not successful saves, so the "none selected"
               ' message at the end appears only when no row was marked.
               ContEvtExclu += 1
               With oEsoS2410BnPrv
                  .DataGeracao = GridHeader.TextMatrix(GridHeader.RowSel, 1)
                  .HoraGeracao = GridHeader.TextMatrix(GridHeader.RowSel, 2)
                  .CodEmpresa = GridHeader.TextMatrix(GridHeader.RowSel, 3)
                  ' Builds the competence as the first four characters of column 4 followed by its
                  ' last two. For example, "1234/56" gives 123456. The text must yield digits, or
                  ' CInt fails.
                  .Competencia = CInt(VB.Left(GridHeader.TextMatrix(GridHeader.RowSel, 4), 4) & VB.Right(GridHeader.TextMatrix(GridHeader.RowSel, 4), 2))
                  .NroFilial = GridHeader.TextMatrix(GridHeader.RowSel, 5)
                  .chvIdentificacao = GridHeader.TextMatrix(GridHeader.RowSel, 10)
                  ' In the S-2410 layout, the benefit type and number are in columns 32 and 30.
                  ' The other three events read them from columns 29 and 27.
                  .tpBenef = GridHeader.TextMatrix(GridHeader.RowSel, 32)
                  .nrBenef = GridHeader.TextMatrix(GridHeader.RowSel, 30)

                  .TotalSet = False
                  ' TotalSet is reset before MontaSet loads the record keyed by the fields above.
                  ' The rest of the branch runs only when Retorno is 0 after that load.
                  .MontaSet()
                  If .Retorno = 0 Then
                     '----------------------------------------------------------------
                     '------ Grava o evento de Exclusão Logica o arquivo já
                     '------ exportado
                     '----------------------------------------------------------------
                     .BuscaChave()
                     ' "E" marks the original event as excluded; SalvaEvtExcl is the save mode
                     ' used only for this logical exclusion.
                     .Exportado = "E" 'Evento Excluído
                     .Salva(enumSalvaCriterio.SalvaEvtExcl)
                     '----------------------------------------------------------------
                     '------ Fim - Regra que grava o evento de Exclusão Logica 
                     '------ o arquivo já exportado
                     '----------------------------------------------------------------

                     '----------------------------------------------------------------
                     '------ Regra que prepara o evento de Exclusão Fisica
                     '----------------------------------------------------------------
                     With oExclEventos
                        ' sData is stored as text, so the date format of this field follows CStr's
                        ' conversion in the current culture.
                        .DataGeracao = CStr(sData)
                        .HoraGeracao = sHora
                        .CodEmpresa = oEsoS2410BnPrv.CodEmpresa
                        .NroFilial = oEsoS2410BnPrv.NroFilial
                        ' The new record is flagged for export but not yet exported; Exportado ""
                        ' keeps it pending for the S-3000 screen.
                        .IndExportacao = "S"
                        .Exportado = ""
                        .Evento = oEsoS2410BnPrv.Evento
                        .tpAmb = oEsoS2410BnPrv.tpAmb
                        .procEmi = oEsoS2410BnPrv.procEmi
                        .verProc = oEsoS2410BnPrv.verProc
                        .tpInscricao = oEsoS2410BnPrv.tpInscricao
                        .nrInscricao = oEsoS2410BnPrv.nrInscricao
                        ' The original event's return receipt becomes nrReciboEvento, which is how
                        ' the S-3000 record identifies the event being excluded.
                        .nrReciboEvento = oEsoS2410BnPrv.nrReciboRetorno
                        .cpfTrab = oEsoS2410BnPrv.cpfTrab
                        .nisTrab = oEsoS2410BnPrv.nisTrab
                        ' These events carry no apuração period, so the indicator is 0 and the
                        ' period is empty.
                        .indApuracao = 0
                        .perApuracao = ""

                        .BuscaChave()
                        ' The event id is requested for "S-3000" with the company's inscription
                        ' type and number, not for the original event code.
                        .idEvento = CR77Lib.oModObj.CR_f77GetIdEvento(.tpInscricao, .nrInscricao, "S-3000")
                        ' The receipt is cleared because this S-3000 has not been sent and so has
                        ' no return receipt yet.
                        .nrReciboRetorno = ""
                        .Salva(enumSalvaCriterio.SalvaPadrao)

                        ' One successful S-3000 save is enough to show the notice after the loop,
                        ' even if other rows failed.
                        If .Retorno = 0 Then bBandGravExcl = True
                     End With
                  End If
               End With
            End If
         Next I
      ElseIf mTipoAlteracao = 2 Then 'S-2416
         ContEvtExclu = 0
         For I = 1 To GridHeader.Rows - 1
            GridHeader.Row = I
            GridHeader.Col = 0
            If GridHeader.CellPicture Is picOk.Picture Then
               ContEvtExclu += 1
               With oEsoS2416BnPrv
                  .DataGeracao = GridHeader.TextMatrix(GridHeader.RowSel, 1)
                  .HoraGeracao = GridHeader.TextMatrix(GridHeader.RowSel, 2)
                  .CodEmpresa = GridHeader.TextMatrix(GridHeader.RowSel, 3)
                  .Competencia = CInt(VB.Left(GridHeader.TextMatrix(GridHeader.RowSel, 4), 4) & VB.Right(GridHeader.TextMatrix(GridHeader.RowSel, 4), 2))
                  .NroFilial = GridHeader.TextMatrix(GridHeader.RowSel, 5)
                  .chvIdentificacao = GridHeader.TextMatrix(GridHeader.RowSel, 10)
                  ' Same steps as the S-2410 branch, but the benefit type and number come from
                  ' columns 29 and 27.
                  .tpBenef = GridHeader.TextMatrix(GridHeader.RowSel, 29)
                  .nrBenef = GridHeader.TextMatrix(GridHeader.RowSel, 27)

                  .TotalSet = False
                  .MontaSet()
                  If .Retorno = 0 Then
                     '----------------------------------------------------------------
                     '------ Grava o evento de Exclusão Logica o arquivo já
                     '------ exportado
                     '----------------------------------------------------------------
                     .BuscaChave()
                     .Exportado = "E" 'Evento Excluído
                     .Salva(enumSalvaCriterio.SalvaEvtExcl)
                     '----------------------------------------------------------------
                     '------ Fim - Regra que grava o evento de Exclusão Logica 
                     '------ o arquivo já exportado
                     '----------------------------------------------------------------

                     '----------------------------------------------------------------
                     '------ Regra que prepara o evento de Exclusão Fisica
                     '----------------------------------------------------------------
                     With oExclEventos
                        .DataGeracao = CStr(sData)
                        .HoraGeracao = sHora
                        .CodEmpresa = oEsoS2416BnPrv.CodEmpresa
                        .NroFilial = oEsoS2416BnPrv.NroFilial
                        .IndExportacao = "S"
                        .Exportado = ""
                        .Evento = oEsoS2416BnPrv.Evento
                        .tpAmb = oEsoS2416BnPrv.tpAmb
                        .procEmi = oEsoS2416BnPrv.procEmi
                        .verProc = oEsoS2416BnPrv.verProc
                        .tpInscricao = oEsoS2416BnPrv.tpInscricao
                        .nrInscricao = oEsoS2416BnPrv.nrInscricao
                        .nrReciboEvento = oEsoS2416BnPrv.nrReciboRetorno
                        .cpfTrab = oEsoS2416BnPrv.cpfTrab
                        .nisTrab = oEsoS2416BnPrv.nisTrab
                        .indApuracao = 0
                        .perApuracao = ""

                        .BuscaChave()
                        .idEvento = CR77Lib.oModObj.CR_f77GetIdEvento(.tpInscricao, .nrInscricao, "S-3000")
                        .nrReciboRetorno = ""
                        .Salva(enumSalvaCriterio.SalvaPadrao)

                        If .Retorno = 0 Then bBandGravExcl = True
                     End With
                  End If
               End With
            End If
         Next I
      ElseIf mTipoAlteracao = 3 Then 'S-2420
         ContEvtExclu = 0
         For I = 1 To GridHeader.Rows - 1
            GridHeader.Row = I
            GridHeader.Col = 0
            If GridHeader.CellPicture Is picOk.Picture Then
               ContEvtExclu += 1
               With oEsoS2420BnPrv
                  .DataGeracao = GridHeader.TextMatrix(GridHeader.RowSel, 1)
                  .HoraGeracao = GridHeader.TextMatrix(GridHeader.RowSel, 2)
                  .CodEmpresa = GridHeader.TextMatrix(GridHeader.RowSel, 3)
                  .Competencia = CInt(VB.Left(GridHeader.TextMatrix(GridHeader.RowSel, 4), 4) & VB.Right(GridHeader.TextMatrix(GridHeader.RowSel, 4), 2))
                  .NroFilial = GridHeader.TextMatrix(GridHeader.RowSel, 5)
                  .chvIdentificacao = GridHeader.TextMatrix(GridHeader.RowSel, 10)
                  ' Same column layout as S-2416: the benefit type is in column 29 and the number
                  ' is in column 27.
                  .tpBenef = GridHeader.TextMatrix(GridHeader.RowSel, 29)
                  .nrBenef = GridHeader.TextMatrix(GridHeader.RowSel, 27)

                  .TotalSet = False
                  .MontaSet()
                  If .Retorno = 0 Then
                     '----------------------------------------------------------------
                     '------ Grava o evento de Exclusão Logica o arquivo já
                     '------ exportado
                     '----------------------------------------------------------------
                     .BuscaChave()
                     .Exportado = "E" 'Evento Excluído
                     .Salva(enumSalvaCriterio.SalvaEvtExcl)
                     '----------------------------------------------------------------
                     '------ Fim - Regra que grava o evento de Exclusão Logica 
                     '------ o arquivo já exportado
                     '----------------------------------------------------------------

                     '----------------------------------------------------------------
                     '------ Regra que prepara o evento de Exclusão Fisica
                     '----------------------------------------------------------------
                     With oExclEventos
                        .DataGeracao = CStr(sData)
                        .HoraGeracao = sHora
                        .CodEmpresa = oEsoS2420BnPrv.CodEmpresa
                        .NroFilial = oEsoS2420BnPrv.NroFilial
                        .IndExportacao = "S"
                        .Exportado = ""
                        .Evento = oEsoS2420BnPrv.Evento
                        .tpAmb = oEsoS2420BnPrv.tpAmb
                        .procEmi = oEsoS2420BnPrv.procEmi
                        .verProc = oEsoS2420BnPrv.verProc
                        .tpInscricao = oEsoS2420BnPrv.tpInscricao
                        .nrInscricao = oEsoS2420BnPrv.nrInscricao
                        .nrReciboEvento = oEsoS2420BnPrv.nrReciboRetorno
                        .cpfTrab = oEsoS2420BnPrv.cpfTrab
                        .nisTrab = oEsoS2420BnPrv.nisTrab
                        .indApuracao = 0
                        .perApuracao = ""

                        .BuscaChave()
                        .idEvento = CR77Lib.oModObj.CR_f77GetIdEvento(.tpInscricao, .nrInscricao, "S-3000")
                        .nrReciboRetorno = ""
                        .Salva(enumSalvaCriterio.SalvaPadrao)

                        If .Retorno = 0 Then bBandGravExcl = True
                     End With
                  End If
               End With
            End If
         Next I
      Else 'S-2418

         ContEvtExclu = 0
         For I = 1 To GridHeader.Rows - 1
            GridHeader.Row = I
            GridHeader.Col = 0
            If GridHeader.CellPicture Is picOk.Picture Then
               ContEvtExclu += 1
               With oEsoS2418BnPrv
                  .DataGeracao = GridHeader.TextMatrix(GridHeader.RowSel, 1)
                  .HoraGeracao = GridHeader.TextMatrix(GridHeader.RowSel, 2)
                  .CodEmpresa = GridHeader.TextMatrix(GridHeader.RowSel, 3)
                  .Competencia = CInt(VB.Left(GridHeader.TextMatrix(GridHeader.RowSel, 4), 4) & VB.Right(GridHeader.TextMatrix(GridHeader.RowSel, 4), 2))

                  .NroFilial = GridHeader.TextMatrix(GridHeader.RowSel, 5)
                  .chvIdentificacao = GridHeader.TextMatrix(GridHeader.RowSel, 10)
                  ' Same column layout as S-2416: the benefit type is in column 29 and the number
                  ' is in column 27.
                  .tpBenef = GridHeader.TextMatrix(GridHeader.RowSel, 29)
                  .nrBenef = GridHeader.TextMatrix(GridHeader.RowSel, 27)

                  .TotalSet = False
                  .MontaSet()
                  If .Retorno = 0 Then
                     '----------------------------------------------------------------
                     '------ Grava o evento de Exclusão Logica o arquivo já
                     '------ exportado
                     '----------------------------------------------------------------
                     .BuscaChave()
                     .Exportado = "E" 'Evento Excluído
                     .Salva(enumSalvaCriterio.SalvaEvtExcl)
                     '----------------------------------------------------------------
                     '------ Fim - Regra que grava o evento de Exclusão Logica 
                     '------ o arquivo já exportado
                     '----------------------------------------------------------------

                     '----------------------------------------------------------------
                     '------ Regra que prepara o evento de Exclusão Fisica
                     '----------------------------------------------------------------
                     With oExclEventos
                        .DataGeracao = CStr(sData)
                        .HoraGeracao = sHora
                        .CodEmpresa = oEsoS2418BnPrv.CodEmpresa
                        .NroFilial = oEsoS2418BnPrv.NroFilial
                        .IndExportacao = "S"
                        .Exportado = ""
                        .Evento = oEsoS2418BnPrv.Evento
                        .tpAmb = oEsoS2418BnPrv.tpAmb
                        .procEmi = oEsoS2418BnPrv.procEmi
                        .verProc = oEsoS2418BnPrv.verProc
                        .tpInscricao = oEsoS2418BnPrv.tpInscricao
                        .nrInscricao = oEsoS2418BnPrv.nrInscricao
                        .nrReciboEvento = oEsoS2418BnPrv.nrReciboRetorno
                        .cpfTrab = oEsoS2418BnPrv.cpfTrab
                        .nisTrab = oEsoS2418BnPrv.nisTrab
                        .indApuracao = 0
                        .perApuracao = ""

                        .BuscaChave()
                        .idEvento = CR77Lib.oModObj.CR_f77GetIdEvento(.tpInscricao, .nrInscricao, "S-3000")
                        .nrReciboRetorno = ""
                        .Salva(enumSalvaCriterio.SalvaPadrao)

                        If .Retorno = 0 Then bBandGravExcl = True
                     End With
                  End If
               End With
            End If
         Next I
      End If

      ' The two messages are independent, and at most one of them can appear: the notice needs at
      ' least one saved S-3000, which needs at least one marked row.
      If bBandGravExcl = True Then
         MsgBox6("Foi gerado o evento de exclusão, o procedimento de envio deve" & " ser executado na tela do evento S-3000!", MsgBoxStyle.Information)
      End If

      If ContEvtExclu = 0 Then
         MsgBox6("Não há nenhum evento selecionado para a exclusão!", MsgBoxStyle.Critical, "Crítica")
      End If

   End Sub
   ''' <summary>
   ''' Marks only rows whose export flag in column 15 is "S" and whose receipt column is filled.
   ''' Rows already marked stay marked even when they fail the test.
   ''' </summary>
   Private Sub cmdSelecionaTodos_Click() Handles cmdSelecionaTodos.Click
      Dim I As Short
      Dim bMsg_NaoSel As Boolean = False
      Dim lsRetImportTAF As String = ""

      For I = 1 To GridHeader.Rows - 1
         GridHeader.Row = I
         ' Column 19 holds the return receipt in every event's layout.
         GridHeader.Col = 19
         lsRetImportTAF = GridHeader.Text
         GridHeader.Col = 15
         ' Both conditions are needed. A row that was flagged for export but has no receipt, or
         ' one with a receipt but no "S" flag, is not marked.
         If GridHeader.Text = "S" And lsRetImportTAF <> "" Then
            GridHeader.Col = 0
            GridHeader.CellPicture = picOk.Picture
         Else
            GridHeader.Col = 1
            ' Rows with an empty column 1 are passed over silently. bMsg_NaoSel limits the warning
            ' to one per click, however many rows are rejected.
            If GridHeader.Text <> "" AndAlso bMsg_NaoSel = False Then
               MsgBox6("Somente registros com Recibo de Retorno do ambiente do eSocial podem ser selecionados!", MsgBoxStyle.Critical, "Crítica")
               bMsg_NaoSel = True
            End If
         End If
      Next I
   End Sub

   ''' <summary>
   ''' Clears every item in the lstDados list at Index through sMarcaDesmarcaTodos, with False
   ''' meaning unmark.
   ''' </summary>
   Private Sub cmdTodDes_Click(ByRef Index As Short)
      sMarcaDesmarcaTodos((lstDados(Index)), False)
	End Sub
	
	''' <summary>
	''' Marks every item in the lstDados list at Index through sMarcaDesmarcaTodos, with True
	''' meaning mark.
	''' </summary>
	Private Sub cmdTodSel_Click(ByRef Index As Short)		
      sMarcaDesmarcaTodos((lstDados(Index)), True)
	End Sub
	
	''' <summary>
	''' Forwards picker errors to CR_ExibeErros with style 16 (critical) and the caption for
	''' matricula selection.
	''' </summary>
	Private Sub CRMATR1_Erro(ByVal CodErro As Integer, ByVal Descricao As String, ByVal Onde As String, ByVal Tipo As Short) Handles CRMATR1.Erro
      Dim sMsgInd As Short
      sMsgInd = CShort(CR77Lib.oErr.CR_ExibeErros(CodErro, Descricao, 16, "Seleção de Matrícula", Tipo))
   End Sub

   ''' <summary>
   ''' After a matricula is chosen, checks that the person's type is among the allowed types in
   ''' lstDados(2). It then adds the person to lstDados(3) unless the same person code is already
   ''' listed.
   ''' </summary>
   Private Sub CRMATR1_Resposta(ByVal Status As Boolean) Handles CRMATR1.Resposta
      Dim I As Short
      Dim bAchouTpPes As Boolean

      '-------------------------------------------------------------------------
      '---- Regra que retorna se foi selecionada alguma matrícula válida ou não
      '-------------------------------------------------------------------------

      On Error Resume Next
      DoEvents6()
      If Status = True Then
         With CRMATR1
            bAchouTpPes = False
            For I = 0 To lstDados(2).ListCount - 1
               ' The type code is the trimmed text before the first "-" of each lstDados(2) item.
               ' For example, "3 - X" yields "3". An item with no "-" would make Left receive -1
               ' and raise an error, which On Error Resume Next ignores.
               If .CR_oTpPessoaCodigo = Trim(VB.Left(lstDados(2).List(I), InStr(lstDados(2).List(I), "-") - 1)) Then
                  bAchouTpPes = True
                  Exit For
               End If
            Next I

            If bAchouTpPes = False Then
               MsgBox6("Colaborador com tipo de pessoa não habilitado para este evento do eSocial!", MsgBoxStyle.Critical, "Crítica")
            Else

               For I = 0 To lstDados(3).ListCount - 1
                  If .CR_oCodPessoa = Val(VB.Right(lstDados(3).List(I), 10)) Then
                     ' A person who is already listed ends the handler without adding a duplicate.
                     Exit Sub
                  End If
               Next I
               lstDados(3).AddItem((CStr(.CR_oMatricula) & "  -  " & .CR_oNomePessoa & "  (Filial: " & CStr(.CR_oNroFilial) & ")" & Space(200) & CR77Lib.oLib.CR_fAjustaDireita(CStr(.CR_oCodPessoa), 10, "")))
            End If
         End With
      End If
	End Sub
End Class
