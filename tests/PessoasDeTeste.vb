''' <summary>A company with its eSocial parameters and two complete employees (Ana admitted this month, Bruno in 2020), for the workers' events screens.</summary>
Friend Module PessoasDeTeste
    ''' <summary>
    ''' Callers pass in their own Sql function, so these rows go to whichever database the calling
    ''' test uses. pPastaXml becomes company parameter 4, the folder XML is written to. pMes must be
    ''' "yyyy-MM", because Ana's contract start is built as day 05 of that month while Bruno's is
    ''' fixed in 2020.
    ''' </summary>
    Friend Sub Insere(ByVal Sql As Func(Of String, ADODB.Recordset), ByVal pPastaXml As String, ByVal pMes As String)
        Sql("INSERT INTO EMPRESA VALUES ('1', 'Empresa Teste', '1'); INSERT INTO FILIAL VALUES ('1', 1, 'Matriz', 0, '12345678000195', '', '')")
        Sql("INSERT INTO ESO_PARAMETRO_EMPRESA VALUES ('1', 1, '1'), ('1', 4, '" & pPastaXml & "')")
        ' Branch parameters 1, 20 and 630 are seeded together; the S-1070 tests show that a
        ' missing 630 stops the calculation.
        Sql("INSERT INTO ESO_PARAMETRO_FILIAL VALUES ('1', 1, 1, '2024-01'), ('1', 1, 20, '2062'), ('1', 1, 630, '2')")
        ' Marks S-1000 as already generated, with a receipt, for the company.
        Sql("INSERT INTO ESO_CTR_GER_EVENTO (CodEmpresa, Evento, Gerado, nrReciboRetorno) VALUES ('1', 'S-1000', 1, '1.1.0000000000000000001')")
        Sql("INSERT INTO TIPO_PESSOA VALUES ('1', 'Empregado', 1, 1, 101), ('5', 'Estagiário', 1, 2, 901)")
        Sql("INSERT INTO LOTACAO VALUES ('1', '01', 'Fábrica', 0)")
        Sql("INSERT INTO GRPS (CodEmpresa, CodGRPS, ESTipoRecolhimento) VALUES ('1', 1, 1)")
        Sql("INSERT INTO CES_CARGO (CodEmpresa, CodCargo, Denominacao, CodCBO, Habilitado) VALUES ('1', '10', 'Analista', '252105', 0)")
        Sql("INSERT INTO CAD_CARACTERISTICA VALUES ('RACACOR', '1', 'Branca', '1'), ('ESTCIVIL', '1', 'Solteiro', '1'), ('GRAUINST', '7', 'Superior', '09'), ('NACIONAL', '10', 'Brasileira', '105'), ('TPLOGRAD', 'R', 'Rua', 'R')")
        Sql("INSERT INTO TIPO_CONTRATO VALUES ('1', 'Indeterminado', '1', 'N'); INSERT INTO TIPO_SALARIO VALUES ('5', 'Mensal', 5); INSERT INTO SINDICATO VALUES ('1', 'Sindicato', '11222333000181', 5)")
        ' Ana is code 10 with external number 501, and Bruno is code 20 with 502, both active in
        ' branch 1.
        Sql("INSERT INTO MATRICULA_EXTERNA (mteCodPessoa, mteCodEmpresa, mteNroFilial, mteNomeExtenso, mteNroMatrExterno, mteCandidato, mteUltSituacao) VALUES (10, '1', 1, 'Ana Souza', 501, 0, '1'), (20, '1', 1, 'Bruno Lima', 502, 0, '1')")
        Sql("INSERT INTO PESSOA_PESS (pesCodPessoa, pesTipoPessoa, pesEndRua, pesEndNumero, pesEndBairro, pesEndCEP, pesEndEstado, pesESEndCodMunicipio, pesESEndTpLogradouro, pesESResidExterior, pesTelefone, pesEmail) VALUES " &
            "(10, '1', 'das Flores', '10', 'Centro', '13010000', 'SP', '3509502', 'R', '0', '(19) 3333-4444', 'ana@x.com'), (20, '1', 'A', '1', 'B', '13010000', 'SP', '3509502', 'R', '0', '', '')")
        ' Bruno has an empty PIS and Ana a filled one, so each screen sees both cases.
        Sql("INSERT INTO PESSOA_FISICA (pfiCodPessoa, pfiCPFNumeroDigito, pfiPISNumeroDigito, pfiDataNascimento, pfiSexo, pfiEstadoCivil, pfiGrauInstrucao, pfiNacionalidade, pfiESNascCodPaisNascto) VALUES " &
            "(10, '52998224725', '12345678901', '1990-05-10', '0', '1', '7', '10', '105'), (20, '11144477735', '', '1985-01-02', '1', '1', '7', '10', '105')")
        Sql("INSERT INTO PESSOA_FIS_FUNC (pffCodPessoa, pffCodCargo, pffESMatrESocialTx, pffValorSalario, pffESTpAdmissao, pffESIndAdmissao, pffESTpRegimeJor, pffESNatAtividade, pffESTpRegimeTrab, pffESTpRegimePrev, pffRacaCor, pffCodSindicato) VALUES " &
            "(10, '10', 'ES-501', 2500.5, '1', '1', '1', '1', '1', '1', '1', '1'), (20, '10', 'ES-502', 1800, '1', '1', '1', '1', '1', '1', '1', '1')")
        ' Both people get schedule H1, defined on the next lines.
        Sql("UPDATE PESSOA_FIS_FUNC SET pffCodHorario = 'H1'")
        Sql("INSERT INTO HORARIO VALUES ('1', 'H1', 'G1', 'Comercial', '0', 2, 0, 0, 0); INSERT INTO GRUPO_HORARIO VALUES ('1', 'G1', 44)")
        ' H1 has two weekday rows (2 and 3), each 08:00–12:00 and 13:00–17:00, with a duration of
        ' 480 minutes.
        Sql("INSERT INTO HORARIO_DIA (CodEmpresa, CodHorario, DiaVariavel, DiaSemana, HoraInicioTurno1, HoraFimTurno1, HoraInicioTurno2, HoraFimTurno2, ESdurJornada, ESTipoIntervalo0) VALUES " &
            "('1', 'H1', 0, 2, '0800', '1200', '1300', '1700', 480, 1), ('1', 'H1', 0, 3, '0800', '1200', '1300', '1700', 480, 1)")
        ' Both use lotação 01, GPS 1, category 101 and salary type 5, which the rows above set up.
        Sql("INSERT INTO PESSOA_FUNC (pfuCodPessoa, pfuCodLotacao, pfuDtInicioContrato, pfuTipoContrato, pfuESCodCateg, pfuCodGRPS, pfuTipoSalario) VALUES " &
            "(10, '01', '" & pMes & "-05', '1', '101', 1, '5'), (20, '01', '2020-03-01', '1', '101', 1, '5')")
    End Sub
End Module
