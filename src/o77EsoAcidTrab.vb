Option Strict Off
Option Explicit On

''' <summary>The work accidents (CAT) imported from S-2210 files (ESO_ACID_TRAB), one per worker and accident date.</summary>
Friend Class o77EsoAcidTrab
    Inherits o77EsoSSTEvento

    ''' <summary>
    ''' The dates are Object. On save, a Date or dd/mm/yyyy text is written as a date and anything
    ''' else, such as "", as NULL. A NULL that is read back becomes "".
    ''' </summary>
    Public dtOcorrencia, dtAcidente, dtNascto, dtObito, dtAtendimento As Object
    Public CodCargo, tpAcidente, HoraAcidente, horasTrabAntesAcidente, tpCat, indCatObito, indComunicPolicia, codSitGeradora, iniciatCAT As String
    Public observacaoCAT, observacaoCAT1, observacaoCAT2, observacaoCAT3 As String
    Public tpLocal, descLocal, tpLograd, descLogradouro, nrLogradouroLocal, complementoLocal, bairroLocal, cepLocal, CodMunicipio, uf As String
    Public paisLocalAcid, codPostalLocalAcid, tpInscLocal, nrInscLocal As String
    Public hrAtendimento, indInternacao, durTratamento, indAfastamento, dscLesao, descLesao1, diagProvavel1, codCID As String
    Public Observacao1, Observacao2, Observacao3, Observacao4, nomeMedico, ideOC, nrCRM, ufCRM, nrCatOrigem As String

    Public Sub New()
        ' These key names must match the field names exactly, because BuscaChave looks each one up
        ' by name to build the WHERE that Salva's UPDATE reuses.
        MyBase.New("ESO_ACID_TRAB", "CodEmpresa", "NroFilial", "chvIdentificacao", "dtOcorrencia")
    End Sub

End Class
