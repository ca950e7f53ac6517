Option Strict Off
Option Explicit On

''' <summary>
''' What the S-2416, S-2418 and S-2420 benefit tables share (ESO_S24xx_BENEF_PREVID): one row per
''' benefit of a generation, keyed by DataGeracao, HoraGeracao, CodEmpresa, Competencia (yyyymm),
''' chvIdentificacao (the person), tpBenef and nrBenef. Each public field is a column.
''' </summary>
Friend MustInherit Class o77EsoBenPrevidEvento
    Inherits oTabelaBD

    Private ReadOnly mTabelaEvento As String

    Public DataGeracao, dtBenef As Object
    Public HoraGeracao, CodEmpresa, cpfTrab, nisTrab, chvIdentificacao, matricula, IndExportacao, Exportado, Evento, idEvento As String
    Public nrRecibo, verProc, nrInscricao, nomeTrab, cpfBenef, nrReciboRetorno, tpBenef, nrBenef As String
    Public Competencia, CodPessoa As Integer
    Public NroFilial, ESTipoCategoria, ESTipoVinculo, indRetificacao, tpAmb, procEmi, tpInscricao As Short

    Protected Sub New(ByVal pTabela As String)
        MyBase.New(pTabela, "DataGeracao", "HoraGeracao", "CodEmpresa", "Competencia", "chvIdentificacao", "tpBenef", "nrBenef")
        mTabelaEvento = pTabela
    End Sub

    '------------------------------------------------------------------------------------
    'MontaSet: os benefícios da geração (TotalSet) ou o benefício da chave
    '------------------------------------------------------------------------------------
    Public Sub MontaSet()
        Dim lsSql As String = "SELECT * FROM " & mTabelaEvento & " WHERE DataGeracao = ? AND HoraGeracao = ? AND CodEmpresa = ? AND Competencia = ?"
        Dim valores As New List(Of Object) From {CDate(DataGeracao), HoraGeracao, CodEmpresa, Competencia}
        ' gAbrirSomenteEvento, set by a caller that opens one event, limits the set to idEvento once.
        If CR77LibWS_eSocial.gAbrirSomenteEvento And idEvento & "" <> "" Then
            lsSql = lsSql & " AND idEvento = ?"
            valores.Add(idEvento)
            CR77LibWS_eSocial.gAbrirSomenteEvento = False
        End If
        If mTotalSet Then
            lsSql = lsSql & " ORDER BY NroFilial, nomeTrab, tpBenef, nrBenef"
        Else
            lsSql = lsSql & " AND chvIdentificacao = ? AND tpBenef = ? AND nrBenef = ?"
            valores.AddRange({chvIdentificacao, tpBenef, nrBenef})
        End If
        sMontaSet(lsSql, valores.ToArray())
    End Sub

    '------------------------------------------------------------------------------------
    'Exclui: sem chvIdentificacao, toda a geração; senão o benefício (exportados ficam)
    '------------------------------------------------------------------------------------
    Public Sub Exclui()

        On Error GoTo Erro_Exclui

        Dim lsSql As String = "DELETE FROM " & mTabelaEvento & " WHERE DataGeracao = ? AND HoraGeracao = ? AND CodEmpresa = ? AND Competencia = ? AND (Exportado IS NULL OR Exportado NOT IN ('S', 'E'))"
        Dim valores As New List(Of Object) From {CDate(DataGeracao), HoraGeracao, CodEmpresa, Competencia}
        If chvIdentificacao <> "" Then
            lsSql = lsSql & " AND chvIdentificacao = ? AND tpBenef = ? AND nrBenef = ?"
            valores.AddRange({chvIdentificacao, tpBenef, nrBenef})
        End If
        fComando(lsSql, valores.ToArray()).Execute()
        mRetorno = 0
        Exit Sub

Erro_Exclui:
        Call CR77Lib.oErr.CR_ExibeErros(Err.Number, Err.Description, 16, "Método: Exclui", 0)
        mRetorno = 2

    End Sub

    '------------------------------------------------------------------------------------
    'ExcluiVinc: exclui o benefício ainda não exportado de qualquer geração da competência
    '------------------------------------------------------------------------------------
    Public Sub ExcluiVinc()

        On Error GoTo Erro_ExcluiVinc

        fComando("DELETE FROM " & mTabelaEvento & " WHERE CodEmpresa = ? AND NroFilial = ? AND Competencia = ? AND chvIdentificacao = ? AND tpBenef = ? AND nrBenef = ?" & _
            " AND (Exportado IS NULL OR Exportado NOT IN ('S', 'E')) AND tpAmb = ?", _
            CodEmpresa, NroFilial, Competencia, chvIdentificacao, tpBenef, nrBenef, CR77LibWS_eSocial.gTipoAmbAtualeSocial).Execute()
        mRetorno = 0
        Exit Sub

Erro_ExcluiVinc:
        Call CR77Lib.oErr.CR_ExibeErros(Err.Number, Err.Description, 16, "Método: ExcluiVinc", 0)
        mRetorno = 2

    End Sub

    ''' <summary>
    ''' The latest return receipt of this benefit already sent (Exportado S or E) in the current
    ''' environment, of the competence when it is set; "" and False when there is none.
    ''' </summary>
    Public Function VerifExistenciaRecAnterior(ByRef pnrReciboRetorno As String) As Boolean

        On Error GoTo Erro_VerifExistenciaRecAnterior

        pnrReciboRetorno = ""
        Dim lsSql As String = "SELECT nrReciboRetorno FROM " & mTabelaEvento & " WHERE CodEmpresa = ? AND chvIdentificacao = ? AND tpBenef = ? AND nrBenef = ?" & _
            " AND Exportado IN ('S', 'E') AND tpAmb = ? AND nrReciboRetorno IS NOT NULL AND nrReciboRetorno <> ''"
        Dim valores As New List(Of Object) From {CodEmpresa, chvIdentificacao, tpBenef, nrBenef, CR77LibWS_eSocial.gTipoAmbAtualeSocial}
        If Competencia <> 0 Then
            lsSql = lsSql & " AND Competencia = ?"
            valores.Add(Competencia)
        End If
        Dim Rst As ADODB.Recordset = fComando(lsSql & " ORDER BY DataGeracao DESC, HoraGeracao DESC, nrReciboRetorno DESC", valores.ToArray()).Execute()
        If Not Rst.EOF Then pnrReciboRetorno = Rst.Fields("nrReciboRetorno").Value & ""
        Return pnrReciboRetorno <> ""

Erro_VerifExistenciaRecAnterior:
        Call CR77Lib.oErr.CR_ExibeErros(Err.Number, Err.Description, 16, "Método: VerifExistenciaRecAnterior", 0)
        mRetorno = 2

    End Function

End Class
