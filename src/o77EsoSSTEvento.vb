Option Strict Off
Option Explicit On

''' <summary>
''' The columns every row of the imported SST events carries (S-2210/2220/2230/2240 and their
''' detail tables): the run (DataGeracao, HoraGeracao), company, branch and worker. CodPessoa and
''' chvIdentificacao are the person's external and internal codes.
''' </summary>
Friend MustInherit Class o77EsoSSTRegistro
    Inherits oTabelaBD

    Public DataGeracao As Object
    Public HoraGeracao, CodEmpresa, cpfTrab, nisTrab, CodPessoa, chvIdentificacao, matricula As String
    Public NroFilial As Short

    Protected Sub New(ByVal pTabela As String, ByVal ParamArray pChave() As String)
        MyBase.New(pTabela, pChave)
    End Sub

End Class

''' <summary>The event columns of an imported SST event's main table, ready to be sent (IndExportacao "S").</summary>
Friend MustInherit Class o77EsoSSTEvento
    Inherits o77EsoSSTRegistro

    Public DtInicioIntervGeracao, DtFinalIntervGeracao, DtGeracao As Object
    Public idEvento, IndExportacao, Exportado, Evento, nrRecibo, tpAmb, procEmi, verProc, tpInscricao, nrInscricao As String
    Public nomeTrab, codCateg, nrReciboRetorno As String
    Public indRetificacao, ESTipoCategoria, ESTipoVinculo As Short

    Protected Sub New(ByVal pTabela As String, ByVal ParamArray pChave() As String)
        MyBase.New(pTabela, pChave)
    End Sub

End Class
