Option Strict Off
Option Explicit On

''' <summary>
''' The dependants sent with a worker's event (ESO_CAD_TRABALHADOR_DEP), one row per dependant,
''' keyed as the worker's event plus NroDependente. Each public field is a column; the H
''' properties hold the dependant's previous version (MontaSetAnt).
''' </summary>
Friend Class o77ESOCadTrabDEP
    Inherits oTabelaBD

    Public DataGeracao, dtNascto As Object
    Public HoraGeracao, CodEmpresa, chvIdentificacao, cpfTrab, nisTrab, matricula, tpDep, nomeDep, cpfDep As String
    Public sexoDep, depIRRF, depSF, depRPPS, depFinsPrev, depPlan, incTrab, ChaveAlteracao As String
    Public NroFilial, NroDependente As Short
    Public CodPessoa As Integer

    Public ReadOnly Property HtpDep As String
    Public ReadOnly Property HnomeDep As String
    Public ReadOnly Property HdtNascto As Object
    Public ReadOnly Property HcpfDep As String
    Public ReadOnly Property HdepIRRF As String
    Public ReadOnly Property HdepSF As String
    Public ReadOnly Property HsexoDep As String

    Public Sub New()
        MyBase.New("ESO_CAD_TRABALHADOR_DEP", "DataGeracao", "HoraGeracao", "CodEmpresa", "NroFilial", "chvIdentificacao", "NroDependente")
    End Sub

    '------------------------------------------------------------------------------------
    'MontaSetAnt: lê a versão anterior do dependente (mesma empresa, pessoa e número), do último
    'S-2205 enviado ou do S-2200/S-2300 (nunca de um evento pendente)
    '------------------------------------------------------------------------------------
    Public Sub MontaSetAnt()

        On Error GoTo Erro_MontaSetAnt

        Dim Rst As ADODB.Recordset = fComando("SELECT d.* FROM ESO_CAD_TRABALHADOR_DEP d JOIN ESO_CAD_TRABALHADOR t USING (DataGeracao, HoraGeracao, CodEmpresa, NroFilial, chvIdentificacao)" & _
            " WHERE d.CodEmpresa = ? AND d.CodPessoa = ? AND NroDependente = ? AND t.Evento IN (?, 'S-2200', 'S-2300') AND (t.Evento <> ? OR t.Exportado IN ('S', 'E'))" & _
            " AND (DataGeracao < ? OR (DataGeracao = ? AND HoraGeracao < ?)) ORDER BY DataGeracao DESC, HoraGeracao DESC", _
            CodEmpresa, CodPessoa, NroDependente, "S-2205", "S-2205", CDate(DataGeracao), CDate(DataGeracao), HoraGeracao).Execute()
        If Rst.EOF Then
            mRetorno = 1
            Exit Sub
        End If
        _HtpDep = Rst.Fields("tpDep").Value & ""
        _HnomeDep = Rst.Fields("nomeDep").Value & ""
        _HdtNascto = If(IsDBNull(Rst.Fields("dtNascto").Value), "", Rst.Fields("dtNascto").Value)
        _HcpfDep = Rst.Fields("cpfDep").Value & ""
        _HdepIRRF = Rst.Fields("depIRRF").Value & ""
        _HdepSF = Rst.Fields("depSF").Value & ""
        _HsexoDep = Rst.Fields("sexoDep").Value & ""
        mRetorno = 0
        Exit Sub

Erro_MontaSetAnt:
        Call CR77Lib.oErr.CR_ExibeErros(Err.Number, Err.Description, 16, "Método: MontaSetAnt", 0)
        mRetorno = 2

    End Sub

    '------------------------------------------------------------------------------------
    'ExcluiDependentes: exclui os dependentes do trabalhador nesta geração
    '------------------------------------------------------------------------------------
    Public Sub ExcluiDependentes()

        On Error GoTo Erro_ExcluiDependentes

        fComando("DELETE FROM ESO_CAD_TRABALHADOR_DEP WHERE DataGeracao = ? AND HoraGeracao = ? AND CodEmpresa = ? AND NroFilial = ? AND chvIdentificacao = ?", _
            CDate(DataGeracao), HoraGeracao, CodEmpresa, NroFilial, chvIdentificacao).Execute()
        mRetorno = 0
        Exit Sub

Erro_ExcluiDependentes:
        Call CR77Lib.oErr.CR_ExibeErros(Err.Number, Err.Description, 16, "Método: ExcluiDependentes", 0)
        mRetorno = 2

    End Sub

End Class
