' Prepares and launches the Seguridade Social certificate report for one payroll. It clears the
' Temp_NomeRel and per-group WRK_NumProg work tables, registers two processes and reads employer
' data through Verifica_Existencia_SubEst. It then passes parameters to one of two report objects,
' chosen by the new-model checkbox on frmEmite_Certificado_SS. For complementary rescissions it
' first requires a rescission document and forwards its pension, dismissal date and reason values.
' Early exits and errors before the database section return 1, while later errors only keep their
' message in stMsgErro.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System
Imports ADODB
Imports CR_IntegraSoc_S

Partial Module PrivSoc30

    Dim dsNumPIS As DataSet
    Dim sSQL_dsNumPIS As String
    Dim iMesesPIS As Integer

    Dim dsNumPASEP As DataSet

    'UPGRADE_NOTE: str foi atualizado para str_Renamed. Clique aqui para obter mais informações: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="A9E4979A-37FA-4718-9994-97DD76ED70A7"'
    Dim str_Renamed As String
    'UPGRADE_NOTE: rsDoc foi atualizado para rsDoc_Renamed. Clique aqui para obter mais informações: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="A9E4979A-37FA-4718-9994-97DD76ED70A7"'
    Dim rsDoc_Renamed As New ADODB.Recordset
    Dim sSQL_dsDoc As String
    Dim iCodDoc_Renamed As Integer
    'UPGRADE_NOTE: Piece foi atualizado para Piece_Renamed. Clique aqui para obter mais informações: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="A9E4979A-37FA-4718-9994-97DD76ED70A7"'
    Dim Piece_Renamed As String

    Dim vCodDoc() As Integer

    Dim rsNumPIS As New ADODB.Recordset

    Dim rsNumPASEP As New ADODB.Recordset
    Dim sSQL_dsPASEP As String

    Function Rotina_Certificado_SS(ByVal iGR_CodGR As Integer, ByVal iTpEmp_CodTpEmp As Integer, ByVal iEst_CodEst As Integer, ByVal sMesReferencia As String, ByVal iFolCodFol As Integer, ByVal sCodFol As String, ByVal iTipoEmissao As Integer, Optional ByVal iCodDocAverbacao_In As Integer = 0) As Integer

        'iTipoEmissao indica se o documento a ser emitido será o normal de FGTS ou somente parcial com Férias

        'Função para emissão do Certificado enviado à Seguridade Social

        'Chamadas:
        ' Priv_Rais_SS

        'Função para permitir que o usuário escolha o trabalhador que será
        'contemplado pela rotina

        Dim iAcertos As Integer
        Dim rsHistFunc As ADODB.Recordset
        Dim rsTipoSolic As ADODB.Recordset
        Dim lNumProg_Renamed As Integer
        Dim sNomeRel As String
        Dim sNomePrograma As String
        Dim sDtIniRel As String
        Dim sDtFimRel As String
        Dim sDirPadrao As String
        Dim iCodDoc As Integer
        Dim sCodDoc As String
        Dim sCodFunc As String
        Dim sDtSaida_Renamed As String
        Dim sMesAno As String
        Dim iCodPensaoEnvio As Short
        Dim sDtDemi As String
        Dim sDigPensao As String
        Dim iUF_CodUFTrib As Integer
        Dim dsNumPIS_Count As Integer
        Dim sNumPis As String
        Dim dSybase As RDS.DataSpace

        Dim vProcessos As Collection
        Dim sRegistros As String
        Dim sCodUsuario As String

        Dim oExecVB6DLL2 As HExecVB6DLL20.clsMetodosVB6

        Dim dtVCReal As Object
        Dim dtIntReal As Object

        Dim sSQL_Empresa As String
        Dim rsEmpresa As ADODB.Recordset

        Dim Rst_Aux As ADODB.Recordset

        Dim out_Integr As String
        Dim out_Imprimir As String
        Dim out_PensaoEnv As String
        Dim xid As String
        Dim iRegs As Integer
        Dim xout_Integr As String
        Dim xout_PensaoEnv As String

        Dim out_dtdemissao As String
        Dim out_Motivo As String

        On Error GoTo Erro_Rotina_Certificado_SS

        ' Both objects are created late-bound by ProgID, so a failure here goes to
        ' Erro_Rotina_Certificado_SS and the function returns 1.
        oExecVB6DLL2 = CreateObject("HExecVB6DLL20.clsMetodosVB6")
        'UPGRADE_NOTE: O objeto oSrvFile não pode ser destruído até que seja feita uma chamada a UnloadProgVB. Clique aqui para obter mais informações: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="E50E9E45-CB94-470C-A62C-17EE769E318D"'
        oSrvFile = CreateObject("HSrvFile.ClsSrvFile")

        vProcessos = New Collection

        sRegistros = ""

        ' The '-' and '?' values are the defaults handed to the lookup. The pension value it
        ' leaves is copied to xout_PensaoEnv for the Executar_Formula call further down. If no
        ' rescission document exists, the function returns 1.
        If iTipoEmissao = mdlRecisao.nRC_RecisaoComplementar Then
            out_PensaoEnv = "-"
            out_dtdemissao = "?"
            out_Motivo = "?"
            If Not mdlRecisao.Verifica_Existencia_Documento_Rescisorio(iFolCodFol, 10, out_PensaoEnv, out_dtdemissao, out_Motivo) Then
                Rotina_Certificado_SS = 1
                GoTo Fim_Rotina_Certificado_SS
            End If
            xout_PensaoEnv = out_PensaoEnv
        End If


        'Deleta a tabela Temp_NomeRel

        sSQL = ""
        ' Temp_NomeRel is emptied with no condition at the start of every run.
        sSQL = sSQL & "DELETE FROM Temp_NomeRel "

        Call ExecutarSQL(sSiglaSPessoal, sSQL)

        sSQL = ""
        ' Only the rows of this group in the work table named after stCgrCodigo are cleared here;
        ' the whole table is emptied later.
        sSQL = sSQL & " Update WRK_NumProg" & "_" & Trim(stCgrCodigo)
        sSQL = sSQL & " Set txt_CodFunc = Null," ' C005
        sSQL = sSQL & " txt_CodFil5 = Null," ' C006
        sSQL = sSQL & " Sel_codEst = Null," ' C003
        sSQL = sSQL & " txt_CodFol = Null," 'C001
        sSQL = sSQL & " txt_MesReferencia = Null," 'C002
        sSQL = sSQL & " FL00118 = Null," ' C118
        sSQL = sSQL & " FL00119 = Null," ' C119
        sSQL = sSQL & " FL00116 = Null," ' C116

        sSQL = sSQL & " Sel_GR_CodGr = Null"
        sSQL = sSQL & " Where Sel_GR_CodGR = " & iGR_CodGR

        Call ExecutarSQL(sSiglaSPessoal, sSQL)


        '-----------------------------------------------------------------------------------
        CodTpProcesso = ModProcessos.LeituraCodProcesso(0, IIf(frmEmite_RAIS_SS.optCertSS_Parc_13.Checked = True, 6, 3), sSiglaRelatorio, 101)
        iRet = ModProcessos.Processo_Cria("", sNomeRel, Nothing, CodTpProcesso)
        '----------------------------------------------------------------------------------------------------------------------------------
        sNumProg = CStr(iRet)

        iAcertos = 0

        lNumProg_Renamed = 0

        ' sMesReferencia is read as year then month: the first four characters become sAno and the
        ' next two become sMes.
        sAno = Mid(sMesReferencia, 1, 4)
        sMes = Mid(sMesReferencia, 5, 2)

        stMsgErro = ""

        sDtIniRel = ""
        sDtFimRel = ""

        ' From here on, errors go to Erro_DataBase. It stores Err.Description in stMsgErro and
        ' exits without setting the return value to 1.
        On Error GoTo Erro_DataBase

        '------------------
        Dim out_CNPJEmp As String
        Dim out_UFEmp As String
        Dim out_RazaoSocial As String
        Dim out_PensaoIPERGS As String
        Dim out_PensaoAliment As String

        'Captura de dados na tabela CAD_SubEst do empregador para o certificado
        '-----------------------------------------------------------
        out_CNPJEmp = "-"
        out_UFEmp = "-"
        out_PensaoAliment = "-"

        ' When Verifica_Existencia_SubEst returns False, the function exits with 1. Otherwise
        ' out_PensaoAliment feeds parameter 1 of the new model.
        If Not Verifica_Existencia_SubEst(iEst_CodEst, out_RazaoSocial, out_CNPJEmp, out_UFEmp, 4, out_PensaoAliment) Then
            Rotina_Certificado_SS = 1
            GoTo Fim_Rotina_Certificado_SS
        End If

        ' CheckState 0 means unchecked, so the old report oExecRptW81340 gets the rescission
        ' pension value. The new report oExecRptW82904 gets "1" when out_PensaoAliment is "S" and
        ' "2" otherwise.
        If frmEmite_Certificado_SS.chk_modelo_novo.CheckState = 0 Then
            oExecRptW81340.SetStoredProcValue(1, out_PensaoEnv, 10)
        Else
            oExecRptW82904.SetStoredProcValue(1, IIf(out_PensaoAliment = "S", "1", "2"), 10)
        End If

        If iTipoEmissao = mdlRecisao.nRC_RecisaoComplementar Then
            ' IIf returns the report object that matches the model choice above, so parameters 2
            ' and 3 reach the same report as parameter 1.
            IIf(frmEmite_Certificado_SS.chk_modelo_novo.CheckState = 0, oExecRptW81340, oExecRptW82904).SetStoredProcValue(2, out_dtdemissao, 10)
            IIf(frmEmite_Certificado_SS.chk_modelo_novo.CheckState = 0, oExecRptW81340, oExecRptW82904).SetStoredProcValue(3, out_Motivo, 10)
        End If

        '-------------------------------------------------------
        sSQL = ""
        ' This has no WHERE clause, so it empties the whole work table and not just the group's
        ' rows.
        sSQL = sSQL & "DELETE WRK_NumProg" & "_" & Trim(stCgrCodigo)

        Call ExecutarSQL(sSiglaSPessoal, sSQL)

        Call frmEmite_Certificado_SS.MousePointer.CrDefault()


        'Insere a data de corte do relatorio padrao de ASOs
        Call Considera_Admitido_Posterior(iFolCodFol, sDt_Limite)

        ' An empty cut-off date is passed to Executar_Formula as Nothing rather than as an empty
        ' string.
        If sDt_Limite = "" Then sDt_Limite = Nothing

        ' Ordering option 0 sets the group-name formula, and option 1 sorts by establishment and
        ' then by employee name. With neither option checked, stFormFile keeps its earlier value.
        Select Case IIf(frmEmite_Certificado_SS.option_ordenacao.Item(0).Checked = True, 1, IIf(frmEmite_Certificado_SS.option_ordenacao.Item(1).Checked = True, 2, 0))
            Case 1
                stFormFile = "2{GR_CodigoGR.GR_Nome}={?Pm-Sel.GR_CodigoGR}"
            Case 2
                stFormFile = "2{EST_Codigo.EST_Nome}, 2{Pessoal.txt_Nome}"
        End Select

        ' A second process is registered with code 102 in place of 101, and sNomePrograma is then
        ' passed to Executar_Formula.
        CodTpProcesso = ModProcessos.LeituraCodProcesso(0, IIf(frmEmite_RAIS_SS.optCertSS_Parc_13.Checked = True, 6, 3), sSiglaRelatorio, 102)
        iRet = ModProcessos.Processo_Cria("", sNomePrograma, Nothing, CodTpProcesso)

        gDescFormula = "Preenche cursor para o Certificado da Seguridade"


        ' Executar_Formula gets 1 for ordering option 0 and 7 otherwise. Only complementary
        ' rescissions pass the saved pension value; other runs pass Nothing. Its result becomes
        ' the function's return value.
        If frmEmite_Certificado_SS.chk_modelo_novo.CheckState = 0 Then 'modelo antigo
            If iTipoEmissao = nRC_RecisaoComplementar Then
                Rotina_Certificado_SS = oExecRptW81340.Executar_Formula(10, IIf(frmEmite_Certificado_SS.option_ordenacao.Item(0).Checked = True, 1, 7), iFolCodFol, xout_PensaoEnv, sDt_Limite, sNomePrograma)
            Else
                Rotina_Certificado_SS = oExecRptW81340.Executar_Formula(10, IIf(frmEmite_Certificado_SS.option_ordenacao.Item(0).Checked = True, 1, 7), iFolCodFol, Nothing, sDt_Limite, sNomePrograma)
            End If
        Else 'modelo novo
            If iTipoEmissao = nRC_RecisaoComplementar Then
                Rotina_Certificado_SS = oExecRptW82904.Executar_Formula(10, IIf(frmEmite_Certificado_SS.option_ordenacao.Item(0).Checked = True, 1, 7), iFolCodFol, xout_PensaoEnv, sDt_Limite, sNomePrograma)
            Else
                Rotina_Certificado_SS = oExecRptW82904.Executar_Formula(10, IIf(frmEmite_Certificado_SS.option_ordenacao.Item(0).Checked = True, 1, 7), iFolCodFol, Nothing, sDt_Limite, sNomePrograma)
            End If
        End If


        ' After the formula has run, column C005 is copied into txt_codFunc for every row of the
        ' work table.
        sSQL = "UPDATE WRK_NumProg_" & Trim(stCgrCodigo) & " Set txt_codFunc = C005"

        Call ExecutarSQL(sSiglaSPessoal, sSQL)

        GoTo Fim_Rotina_Certificado_SS
        '----------------------------------------------------------------------------
Erro_Rotina_Certificado_SS:

        ' Errors raised before the database section return 1 and resume at the common exit label.
        Rotina_Certificado_SS = 1

        Resume Fim_Rotina_Certificado_SS

Erro_DataBase:

        ' The return value stays as it was, so a database error after Executar_Formula still
        ' returns that call's result.
        stMsgErro = Err.Description

        GoTo Fim_Rotina_Certificado_SS

Fim_Rotina_Certificado_SS:

    End Function
End Module
