' Lists the S-1070 process records of the generation chosen in lstLista in the GridHeader grid.
' CmdBusca_Click reads date, time and branch from fixed positions of the list text and hands them
' to oEsoS1070. MontaSet and LeProximo then walk its records one at a time. Each record becomes
' one tab-separated row, with codes turned into Portuguese labels and flagged cells highlighted.
' Export is enabled or disabled from the row count and then from an S-1000 check, and errors
' resume at L0.
Option Strict Off
Option Explicit On

Partial Friend Class f77ESOS1070TabProcessos
	Inherits VBLibrary.VB6Form
	
    Private dtIniValidade As Object

    Private Sub CmdBusca_Click() Handles CmdBusca.Click
        Dim iCont As Short

        Dim I As Short
        Dim J As String
        Dim K As String
        Dim L As String
        Dim M As String
        Dim N As String
        J = ""
        K = ""
        L = ""
        M = ""
        N = ""

        On Error GoTo L1

        ' An empty selection leaves the grid untouched.
        If lstLista.Text = "" Then Exit Sub

        Call sMontaGrid()

        iCont = 0

        '.................................................................... Cadastro
        'Acessa o SET.
        With oEsoS1070

            ' lstLista.Text layout: characters 1–10 are the date, 14–21 the time and 25–28 the
            ' branch. A non-numeric branch makes CShort fail and jumps to L1.
            .DataGeracao = Left(lstLista.Text, 10)
            .HoraGeracao = Mid(lstLista.Text, 14, 8)
            .CodEmpresa = CR77LibLogin.HSIS.CodEmpresa
            .NroFilial = CShort(Mid(lstLista.Text, 25, 4))
            .TotalSet = True

            ' The event id filter is set only when midEvento is non-empty.
            If midEvento <> "" Then
                .idEvento = midEvento
            End If

            Call .MontaSet()

            ' When no record is found, this skips the S-1000 check and disables cmdExportacao.
            If .Retorno Then
                Me.cmdExportacao.Enabled = False
                GoTo L0
            End If

            Call sAlinhaCamposDetalhe()

            ' Carrega Items nas Linhas da Grid
            GridHeader.Rows = 1
            ' A Retorno of 0 means a record is loaded. LeProximo at the end of the body advances
            ' the cursor, and without it the loop never ends.
            Do While .Retorno = 0

                iCont = iCont + 1

                ' These labels are cleared for each record so none carries over from the previous
                ' one. N is assigned in every branch and needs no reset.
                J = ""
                K = ""
                L = ""
                M = ""

                ' Any other tpProcesso code leaves the process type column empty.
                If .tpProcesso = "1" Then
                    J = "Administrativo"

                ElseIf .tpProcesso = "2" Then
                    J = "Judicial"

                ElseIf .tpProcesso = "4" Then
                    J = "FAP"

                End If

                L = If(.indDeposito = 1, "Sim", "Não")

                M = If(.indAuditoria = 1, "Contribuinte", "Outra Entidade")

                ' vtESTipoDecisao is read from index 1 to its end. K stays empty when no code matches.
                For I = 1 To UBound(vtESTipoDecisao)

                    'Se Existe o Tipo de Decisão com Decisão Judicial, verifica se Suspensão deve ser demonstrada
                    If .indSusp = vtESTipoDecisao(I).CodTipo Then
                        K = vtESTipoDecisao(I).DenTipo
                        Exit For
                    End If
                Next

                If .IndMatProc = 1 Then
                    N = "1 - Exclusivamente Trib. ou trib. e FGTS"

                ElseIf .IndMatProc = 7 Then
                    N = "7 - Exclusivamente FGTS e/ou Contrib.Social Rescisória(Lei Compl. 110/2001)"

                Else
                    N = ""

                End If

                ' Column order here defines the grid layout. ChaveAlteracao's position in it lines
                ' up with the flag loop below.
                GridHeader.AddItem(.DataGeracao & " " & Chr(9) & .HoraGeracao & Chr(9) & .CodEmpresa & Chr(9) & .NroFilial & Chr(9) & CR77Lib.oModObj.CR_f77GetNomeFilial(.CodEmpresa, .NroFilial) & Chr(9) & .Operacao & Chr(9) & .IndExportacao & Chr(9) & .Exportado & Chr(9) & .Evento & Chr(9) & .versao & Chr(9) & .idEvento & Chr(9) & .tpAmb & Chr(9) & .procEmi & Chr(9) & .indSegmento & Chr(9) & .verProc & Chr(9) & .tpInscricao & Chr(9) & .nrInscricao & Chr(9) & .dtIniValidade & Chr(9) & .dtFimValidade & Chr(9) & J & Chr(9) & .nrProcesso & Chr(9) & K & Chr(9) & VBLibrary.VB6Methods.Format6(.dtDecisao, "dd/mm/yyyy", 0, 0) & Chr(9) & L & Chr(9) & .ufVara & Chr(9) & .CodMunicipio & Chr(9) & .idVara & Chr(9) & M & Chr(9) & .CodSusp & Chr(9) & N & Chr(9) & .Observacao & Chr(9) & .nroRecibo & Chr(9) & .dtIniNovaValidadeAlt & Chr(9) & .dtFimNovaValidadeAlt & Chr(9) & .ChaveAlteracao & Chr(9) & .IdentProcesso, -1)

                For I = 1 To 40
                    If Mid(.ChaveAlteracao, I, 1) = "1" Then
                        'LIBERÁ PARA ALTERAR
                        GridHeader.Col = I
                        GridHeader.Row = iCont
                        GridHeader.CellBackColor = VBLibrary.VB6Support.FromOleColor6(65535)
                    End If
                Next

                Call .LeProximo()

            Loop

            'Se o grid nao esta cheio, diminui a altura para nao ficar linha extra.
            If iCont < 14 Then
                ' Fits the row count to the grid height. For example, a height of 2300 gives 2300
                ' / 230 = 10 rows.
                GridHeader.Rows = (GridHeader.Height / 230)
            End If

            If iCont > 0 Then
                Me.cmdExportacao.Enabled = True
            Else
                Me.cmdExportacao.Enabled = False
            End If

        End With

        '.................................................................... FIM Cadastro

        If Not CR77Lib.ESO_Valida_Sem_Retorno_S1000() Then
            ' This check sets the final button state and overrides the row-count result above. A
            ' False result enables export even when no rows were found.
            cmdExportacao.Enabled = True
        Else
            cmdExportacao.Enabled = False

            Call VBLibrary.VB6Methods.MsgBox6("ATENÇÃO - Não existe retorno do EVENTO S-1000!", MsgBoxStyle.Information, Nothing)
        End If

L0:
        ' Reached by both the normal and the error path, so the mouse pointer is always restored.
        MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        Exit Sub
L1:
        ' Shows the error with this procedure's name, then resumes at L0.
        X = CR77Lib.oErr.CR_ExibeErros(Err.Number, Err.Description, System.Windows.Forms.MessageBoxIcon.Error, "CmdBusca_Click", 0)
        Resume L0
        Resume
    End Sub
End Class
