' Loads and formats the generation-history view for the S1070 process table. sAlinhaCamposDetalhe
' sets a fixed alignment for each column of GridHeader. sCarregaLista checks the competence typed
' in txeCompet and turns it into the month's first and last day. It then queries the distinct
' generation date, time and branch for the current company and environment, newest first, and
' lists them in lstLista. It stops after the first batch dated before that month. Export is
' disabled on every reload, and an error is reported through oErr before the recordset is closed.
Partial Class f77ESOS1070TabProcessos
    Inherits VBLibrary.VB6Form

#Region " Windows Form Designer generated code "

#End Region

#Region "Declaração de Variáveis"

#End Region

#Region "Procedimentos de módulo"

    ''' <summary>
    ''' Column indexes 0 to 35 must match the column order of GridHeader, so adding or moving a
    ''' column shifts every later index. Most columns are centred; the description columns are
    ''' left-aligned and the time and money columns right-aligned.
    ''' </summary>
    Public Sub sAlinhaCamposDetalhe()
        GridHeader.set_ColAlignment(0, VBLibrary.MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter) 'CodFilial
        GridHeader.set_ColAlignment(1, VBLibrary.MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter) 'tpAmb
        GridHeader.set_ColAlignment(2, VBLibrary.MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter) 'Tipo Empregado
        GridHeader.set_ColAlignment(3, VBLibrary.MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter) 'TabEmpresa
        GridHeader.set_ColAlignment(4, VBLibrary.MSFlexGridLib.AlignmentSettings.flexAlignLeftCenter) 'TabEmpresa Desc
        GridHeader.set_ColAlignment(5, VBLibrary.MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter) 'Processo
        GridHeader.set_ColAlignment(6, VBLibrary.MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter) 'IdeProcesso
        GridHeader.set_ColAlignment(7, VBLibrary.MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter) 'tpProcesso
        GridHeader.set_ColAlignment(8, VBLibrary.MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter) 'nrProcesso
        GridHeader.set_ColAlignment(9, VBLibrary.MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter) 'origemSentInc
        GridHeader.set_ColAlignment(10, VBLibrary.MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter) 'indMultiplosInfo
        GridHeader.set_ColAlignment(11, VBLibrary.MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter) 'codEvento
        GridHeader.set_ColAlignment(12, VBLibrary.MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter) 'DataGeracao
        GridHeader.set_ColAlignment(13, VBLibrary.MSFlexGridLib.AlignmentSettings.flexAlignRightCenter) 'HoraGeracao
        GridHeader.set_ColAlignment(14, VBLibrary.MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter) 'status
        GridHeader.set_ColAlignment(15, VBLibrary.MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter) 'hashEventResp
        GridHeader.set_ColAlignment(16, VBLibrary.MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter) 'DataTransm
        GridHeader.set_ColAlignment(17, VBLibrary.MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter) 'HoraTransm
        GridHeader.set_ColAlignment(18, VBLibrary.MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter) 'nrReciboEvt
        GridHeader.set_ColAlignment(19, VBLibrary.MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter) 'nrReciboEvt
        GridHeader.set_ColAlignment(20, VBLibrary.MSFlexGridLib.AlignmentSettings.flexAlignLeftCenter) 'tpEvento
        GridHeader.set_ColAlignment(21, VBLibrary.MSFlexGridLib.AlignmentSettings.flexAlignLeftCenter) 'Sequencial
        GridHeader.set_ColAlignment(22, VBLibrary.MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter) 'NumeroRps
        GridHeader.set_ColAlignment(23, VBLibrary.MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter) 'indAtividade
        GridHeader.set_ColAlignment(24, VBLibrary.MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter) 'nrBeneficio
        GridHeader.set_ColAlignment(25, VBLibrary.MSFlexGridLib.AlignmentSettings.flexAlignLeftCenter) 'CodRubr
        GridHeader.set_ColAlignment(26, VBLibrary.MSFlexGridLib.AlignmentSettings.flexAlignLeftCenter) 'IdeTabRubr
        GridHeader.set_ColAlignment(27, VBLibrary.MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter) 'ideApuração
        GridHeader.set_ColAlignment(28, VBLibrary.MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter) 'vrlRubr
        GridHeader.set_ColAlignment(29, VBLibrary.MSFlexGridLib.AlignmentSettings.flexAlignLeftCenter) 'qtdRubr
        GridHeader.set_ColAlignment(30, VBLibrary.MSFlexGridLib.AlignmentSettings.flexAlignLeftCenter) 'fatorRubr
        GridHeader.set_ColAlignment(31, VBLibrary.MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter) 'base Fgts
        GridHeader.set_ColAlignment(32, VBLibrary.MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter) 'Penal Min
        GridHeader.set_ColAlignment(33, VBLibrary.MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter) 'Penal Max
        GridHeader.set_ColAlignment(34, VBLibrary.MSFlexGridLib.AlignmentSettings.flexAlignRightCenter) 'Valor IRRF
        GridHeader.set_ColAlignment(35, VBLibrary.MSFlexGridLib.AlignmentSettings.flexAlignRightCenter) 'Valor bPC
    End Sub

    Private Sub sCarregaLista()

        ' Any runtime error jumps to TrataErro, which reports it and resumes at Saida, so the
        ' recordset is closed and the mouse pointer reset on every path.
        On Error GoTo TrataErro

        Dim rRecordset As ADODB.Recordset
        Dim sSql As String = ""
        Dim iCont As Short
        Dim sCompet As String = ""
        Dim iUltimoDiaMes As Short
        Dim iMes As Short
        Dim iAno As Short
        Dim sDataInicio As Object = Nothing
        Dim sDataFinal As Object = Nothing

        ' Both are reset before any validation, so even a rejected competence leaves export
        ' disabled until something else re-enables it.
        cmdExportacao.Enabled = False
        iExclGeracao = False

        ' Any other length silently leaves the list unchanged. Example: "202403" gives Left 4
        ' "2024" and Right 2 "03", so sCompet becomes "202403".
        If VBLibrary.VB6Methods.Len6(CRLib80.CRBiblioteca.GetTextBoxValue(txeCompet)) = 6 Then

            sCompet = Strings.Left(CRLib80.CRBiblioteca.GetTextBoxValue(txeCompet), 4) & Strings.Right(CRLib80.CRBiblioteca.GetTextBoxValue(txeCompet), 2)

            ' A True result from CR_fValidaCompetencia is treated as a rejection: message 535 is
            ' shown, focus returns to the field and the list is not cleared.
            If oLib.CR_fValidaCompetencia(sCompet) Then
                X = oErr.CR_Msg(535, 16, "Crítica")
                txeCompet.SetFocus()
            Else

                ' These are implicit string-to-Short conversions; non-numeric text raises an error
                ' that ends in TrataErro.
                iAno = Strings.Left(CRLib80.CRBiblioteca.GetTextBoxValue(txeCompet), 4)
                iMes = Strings.Right(CRLib80.CRBiblioteca.GetTextBoxValue(txeCompet), 2)

                ' Example: iMes 3 and iAno 2024 give "01/03/2024"; if CR_fUltimoDiaMes returns 31,
                ' sDataFinal becomes "31/03/2024".
                sDataInicio = VBLibrary.VB6Methods.Format6("01/" & VBLibrary.VB6Methods.Format6(iMes, "0#", 0, 0) & "/" & iAno, "dd/mm/yyyy", 0, 0)
                iUltimoDiaMes = oLib.CR_fUltimoDiaMes(iMes, iAno)
                sDataFinal = VBLibrary.VB6Methods.Format6(iUltimoDiaMes & "/" & VBLibrary.VB6Methods.Format6(iMes, "0#", 0, 0) & "/" & iAno, "dd/mm/yyyy", 0, 0)

                ' The list is cleared only after validation passes.
                lstLista.Clear()

                ' DISTINCT collapses the many rows of one generation run into a single date, time
                ' and branch entry.
                sSql = "SELECT distinct DataGeracao, HoraGeracao, NroFilial"
                sSql = sSql & " FROM ESO_S1070_TAB_PROCESSO"
                ' Single quotes in the company code are doubled so the literal stays well formed.
                sSql = sSql & " WHERE CodEmpresa = '" & Replace(HSIS.CodEmpresa, "'", "''") & "'"
                ' Only the upper bound is filtered in SQL; the lower bound is enforced by the
                ' early exit in the loop below.
                sSql = sSql & " AND DataGeracao  <= " & oLib.CR_FormatData(sDataFinal, HSIS.BDClasse)
                sSql = sSql & " AND tpAmb = " & gTipoAmbAtualeSocial
                ' The descending order is what lets the loop stop at the first row older than the
                ' month.
                sSql = sSql & " ORDER BY DataGeracao DESC, HoraGeracao DESC"

                rRecordset = HSIS.BDConexao.Execute(sSql, , 0)

                If rRecordset.EOF = False Then
                    iCont = 0
                    Do While rRecordset.EOF = False
                        Me.lstLista.AddItem(rRecordset.Fields("DataGeracao").Value & " - " & rRecordset.Fields("HoraGeracao").Value & " - " & VBLibrary.VB6Methods.Format6(rRecordset.Fields("NroFilial").Value, "000#", 0, 0), -1)
                        ' A positive day difference means the batch was generated before the
                        ' month's first day. That row has already been added, so the list holds
                        ' every batch in the month plus the newest earlier one. Example: rows
                        ' dated 15/03, 02/03, 28/02 and 10/02 list the first three.
                        If VBLibrary.VB6VariantMethods.DateDiff6("d", rRecordset.Fields("DataGeracao").Value, sDataInicio, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) > 0 Then
                            Exit Do
                        End If
                        rRecordset.MoveNext()
                        iCont = iCont + 1
                    Loop
                End If

            End If

        End If

Saida:
        ' The recordset is Nothing when validation failed or Execute raised an error.
        If Not rRecordset Is Nothing Then
            If rRecordset.State = ADODB.ObjectStateEnum.adStateOpen Then rRecordset.Close()
        End If
        MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        Exit Sub

TrataErro:
        ' 16 and "Competência" are passed through to oErr as the message style and title.
        X = oErr.CR_ExibeErros(Err.Number, Err.Description, 16, "Competência", 0)
        Resume Saida

    End Sub

#End Region

End Class
