Option Strict Off
Option Explicit On

''' <summary>
''' The environments and activities of an imported S-2240 (ESO_CN_AM_TR_ATIV). MontaSet reads the
''' rows of a run's worker (TotalSet True) or the row of one environment (TotalSet False).
''' </summary>
Friend Class o77EsoCnAmTrAtiv
    Inherits o77EsoSSTRegistro

    Public CodAmbiente, dscSetor, nrInsc, dscAtivDes, dscAtivDes1, dscAtivDes2, dscAtivDes3 As String
    Public nroSeql, localAmbiente, tpInsc As Short

    Public Sub New()
        MyBase.New("ESO_CN_AM_TR_ATIV", "DataGeracao", "HoraGeracao", "CodEmpresa", "NroFilial", "chvIdentificacao", "CodAmbiente")
    End Sub

    Public Sub MontaSet()
        Dim lsSql As String = "SELECT * FROM ESO_CN_AM_TR_ATIV WHERE DataGeracao = ? AND HoraGeracao = ? AND CodEmpresa = ? AND NroFilial = ? AND chvIdentificacao = ?"
        If mTotalSet Then
            sMontaSet(lsSql & " ORDER BY nroSeql", CDate(DataGeracao), HoraGeracao, CodEmpresa, NroFilial, chvIdentificacao)
        Else
            sMontaSet(lsSql & " AND CodAmbiente = ?", CDate(DataGeracao), HoraGeracao, CodEmpresa, NroFilial, chvIdentificacao, CodAmbiente)
        End If
    End Sub

End Class
