Partial Class f77EsoS2410BeneficiosPrevid
    Inherits VBLibrary.VB6Form

    ''' <summary>
    ''' Loads the generation chosen in lstLista ("dd/mm/yyyy - hh:mm:ss - 0000") of the month in
    ''' txeCompet from the table of the event in mTipoAlteracao (1 S-2410, 2 S-2416, 3 S-2420, other
    ''' S-2418) into GridHeader, in sMontaGrid's layout; the export is enabled when rows came.
    ''' </summary>
    Private Sub CmdBusca_Click()

        Dim oBen As Object
        Dim vColunas As String()
        Dim iLinha As Integer

        On Error GoTo L_Err

        ' With nothing selected the method returns before sMontaGrid, so the grid keeps its
        ' previous contents.
        If lstLista.Text = "" Then Exit Sub

        Call sMontaGrid()
        ' Repaints stay off while rows are filled, and L_Sai turns them back on after both success
        ' and errors.
        GridHeader.Redraw = False

        ' Each layout: the property shown in column 1, 2, 3 ... ("" leaves the column empty).
        Const ctComum As String = "DataGeracao,HoraGeracao,CodEmpresa,Competencia,NroFilial,,,,CodPessoa,chvIdentificacao,,ESTipoCategoria,ESTipoVinculo,,Exportado,Evento,idEvento,indRetificacao,nrReciboRetorno,tpAmb,procEmi,verProc,tpInscricao,nrInscricao,nomeTrab,cpfBenef"
        If mTipoAlteracao = 1 Then
            oBen = oEsoS2410BnPrv
            ' These entries follow the 26 common ones, so nrBenef lands in column 30 and tpBenef
            ' in column 32, the cells Salva and Exclui read for S-2410.
            vColunas = (ctComum & ",matrOrigem,cnpjOrigem,cadIni,nrBenef,dtBenef,tpBenef,,tpPlanRP,dscSit,indDecJud,,tpPenMorte,cpfInst,dtInst,,dtTermBeneficio,mtvBeneficio,nrRecibo,IndSitBenef,DtPublic,SACnpjOrgaoAnt,SANrBeneficioAnt,SADtTransf,SAObservacao,MDCpfAnt,MDNrBeneficioAnt,MDDtAltCpf,MDObservacao").Split(","c)
        ElseIf mTipoAlteracao = 2 Then
            oBen = oEsoS2416BnPrv
            ' Here nrBenef is column 27 and tpBenef column 29, the same cells as in the S-2420 and
            ' S-2418 layouts.
            vColunas = (ctComum & ",nrBenef,dtBenef,tpBenef,tpPlanRP,dscSit,,,indSuspensao,tpPenMorte,,mtvSuspensao,dscSuspensao,nrRecibo").Split(","c)
        ElseIf mTipoAlteracao = 3 Then
            oBen = oEsoS2420BnPrv
            vColunas = (ctComum & ",nrBenef,dtBenef,tpBenef,mtvTermino,nrRecibo,SUCnpjOrgaoSuc,SUNovoCpf").Split(","c)
        Else
            oBen = oEsoS2418BnPrv
            vColunas = (ctComum & ",nrBenef,dtEfetReativ,tpBenef,dtEfeito,nrRecibo").Split(","c)
        End If

        With oBen
            .DataGeracao = Strings.Left(lstLista.Text, 10)
            .HoraGeracao = Mid(lstLista.Text, 14, 8)
            .CodEmpresa = HSIS.CodEmpresa
            ' A non-numeric competence makes CInt raise, which lands in L_Err.
            .Competencia = CInt(CRLib80.CRBiblioteca.GetTextBoxValue(txeCompet))
            .idEvento = midEvento
            .TotalSet = True
            .MontaSet()

            iLinha = 0
            ' Rows are read while Retorno is 0. LeProximo moves to the next row, and a non-zero
            ' Retorno ends the loop.
            Do While .Retorno = 0
                iLinha = iLinha + 1
                ' Row 0 is the header, so data row n needs Rows of n + 1.
                If iLinha > GridHeader.Rows - 1 Then GridHeader.Rows = iLinha + 1
                For iCol As Integer = 0 To vColunas.Length - 1
                    If vColunas(iCol) <> "" Then
                        Dim vValor As Object = CallByName(oBen, vColunas(iCol), CallType.Get)
                        ' Array index iCol fills grid column iCol + 1. Dates become dd/mm/yyyy,
                        ' and a Nothing value becomes an empty cell.
                        GridHeader.TextMatrix(iLinha, iCol + 1) = If(TypeOf vValor Is Date, Format6(vValor, "dd/mm/yyyy"), CStr(vValor & ""))
                    End If
                Next
                ' Column 4 is rewritten, for example 202403 as "2024/03", which Salva and Exclui
                ' turn back into 202403.
                GridHeader.TextMatrix(iLinha, 4) = Strings.Left(CStr(.Competencia), 4) & "/" & Strings.Right(CStr(.Competencia), 2)
                ' Column 6 is blank in every layout and gets the branch name instead.
                GridHeader.TextMatrix(iLinha, 6) = oModObj.CR_f77GetNomeFilial(.CodEmpresa, .NroFilial)
                .LeProximo()
            Loop
        End With

        ' iLinha equals the number of rows read. After an error this line is skipped, so the
        ' button keeps its state.
        cmdExportacao.Enabled = iLinha > 0

L_Sai:
        GridHeader.Redraw = True
        Exit Sub

L_Err:
        Call oErr.CR_ExibeErros(Err.Number, Err.Description, 16, "Busca da Geração", 0)
        Resume L_Sai
    End Sub

End Class
