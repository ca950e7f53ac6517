' Imports a temporary-leave event (S-2230) from an eSocial XML file into two local records. The
' file is first deserialized. The company, the employer branch from company eSocial parameter 1,
' and branch parameters 1, 20 and 630 are then resolved. After that, an integration header row in
' oEsoIntegraSST and a leave detail row in o77AfTemp are written, and both carry the same
' idEvento. The header is saved before the leave row, so a duplicate leave key leaves the header
' in place. vImporta_S2230 becomes True only after the leave row is saved, and any runtime error
' goes to the handler at the end.
Imports CR_IntegraSoc_S.ns_evtRemun.DMLF_IN_65
Imports VBLibrary
Imports VBLibrary.VB6Methods


Partial Friend Class f77ESOIntegraSST
	Inherits VBLibrary.VB6Form

#Region " pImporta_S2230"

    Private Sub pImporta_S2230(ByVal vNomeArq As String)
        Dim objS2230 As New CR_IntegraSoc_S.ns_evtAfastTemp.eSocial
        Dim CR_TipoEmpresa As String = ""
		Dim lFilial As Short
        Dim CR_TipoAmbiente As String = ""
		Dim CR_CadastroOuNrInsc As String = ""
		Dim CR_ambEsoc As String = ""

        On Error GoTo ErrorHandler

        ' Reset first so that every early Exit Sub, and the error path, leaves the caller seeing a
        ' failed import.
        vImporta_S2230 = False

        ' A True return from Desserializar is treated as failure; the file stays in the processing
        ' folder and nothing is written.
        If IntegraSOC.Desserializar(vNomeArq, objS2230) Then
            ListLog("*** ERRO NA IMPORTAÇÃO DO ARQUIVO *** (XML em desconformidade com o eSocial)")
            ListLog("O Arquivo será mantido na pasta de processamento!")
            ListLog("-------------------------------------------------------------------------------------------------------------")
            Exit Sub
        End If

        With CR77Lib.oEmp
            .CR_CodEmpresa = CR77LibLogin.HSIS.CodEmpresa
            .CR_TotalSet = False
            .CR_BuscaEmpresas()
            ' A non-zero return from the company lookup ends the import without any log line.
            If .CR_Retorno <> 0 Then
                Exit Sub
            End If
            CR_TipoEmpresa = .CR_TipoEmpresa
        End With

		' Val turns a missing or non-numeric parameter into 0, which the next check rejects.
		lFilial = Val(CR77Lib.oModObj.CR_f77GetParamEmpESocial(CR77LibLogin.HSIS.CodEmpresa, 1))

        If lFilial = 0 Then
            MsgBox6("Defina a filial matriz/empregador em Parâmetros de Empresa eSocial (parâmetro nro. 1)!", vbCritical, "Crítica")
            Exit Sub
        End If

        With oFilial
            .CodEmpresa = CR77LibLogin.HSIS.CodEmpresa
            .NroFilial = lFilial
            .Habilitado = 9
            .TotalSet = False
            .MontaSet()
            If .Retorno = 0 Then
                ' A company type of 1 takes the branch CNPJ, and any other type takes its CPF.
                If Val(CR_TipoEmpresa) = 1 Then
                    CR_CadastroOuNrInsc = .CGCCompleto
                Else
                    CR_CadastroOuNrInsc = .CPFNumero
                End If
            End If
        End With

        With oParFil
            .FilCodEmpresa = oFilial.CodEmpresa
            .FilNroFilial = oFilial.NroFilial
            .FilNroSequencial = 1
            .MontaSet()
            ' When branch parameter 1 exists, its content replaces the CNPJ or CPF taken from the
            ' branch just above.
            If .Retorno = 0 Then
                CR_CadastroOuNrInsc = .FilConteudoParam
            End If

            .FilCodEmpresa = CR77LibLogin.HSIS.CodEmpresa
            .FilNroFilial = lFilial
            .FilNroSequencial = 20
            .MontaSet()
            ' The parameter 20 value feeds the idEvento built below; if the parameter is absent,
            ' it stays an empty string, which Val reads as 0.
            If .Retorno = 0 Then
                CR_TipoAmbiente = .FilConteudoParam
            End If

            .FilCodEmpresa = CR77LibLogin.HSIS.CodEmpresa
            .FilNroFilial = lFilial
            .FilNroSequencial = 630
            .MontaSet()
            ' Parameter 630 is mandatory because it becomes tpAmb on the leave row; without it the
            ' import stops before anything is saved.
            If .Retorno = 0 Then
                CR_ambEsoc = .FilConteudoParam
            Else
                MsgBox6("Informe o parametro de Filial nº 630", vbInformation, Nothing)
                Exit Sub
            End If
        End With

        With oEsoIntegraSST
            .DataGeracao = DataChave '--> Será partir da Data de arquivamento no dir. lógico
            .HoraGeracao = HoraChave
            .CodEmpresa = CR77LibLogin.HSIS.CodEmpresa
            .NroFilial = lFilial
            .Evento = "S-2230"

            ' This ID is built from the company type, the environment in parameter 20 and the
            ' branch CNPJ, or CPF for an individual employer. The leave record below reuses it, so both rows share one ID.
            .idEvento = CR77Lib.oModObj.CR_f77GetIdEvento(Val(CR_TipoEmpresa),
                                                            CR77Lib.ESO_NrInsc_NatJur(Val(CR_TipoEmpresa), Val(CR_TipoAmbiente), VB6SpecialMethods.ByVal6(If(Val(CR_TipoEmpresa) = 1, oFilial.CGCCompleto, oFilial.CPFNumero))),
                                                            VB6SpecialMethods.ByVal6(.Evento))

            ' The header copies tpAmb from the XML, while the leave row below takes it from
            ' parameter 630, so the two rows can differ.
            .tpAmb = objS2230.evtAfastTemp.ideEvento.tpAmb
            .procEmi = objS2230.evtAfastTemp.ideEvento.procEmi
            .verProc = objS2230.evtAfastTemp.ideEvento.verProc
            .idEventoTerc = objS2230.evtAfastTemp.Id
            .cpfTrab = objS2230.evtAfastTemp.ideVinculo.cpfTrab
            .matricula = objS2230.evtAfastTemp.ideVinculo.matricula
            ' The worker is matched by CPF plus registration number, and 0 means no match, which
            ' aborts the import with the file kept.
            .CodPessoa = CR_77BuscaCodPessoaPeloCPFeMatricula(.cpfTrab, .matricula)
            .nroRecibo = ""

            If .CodPessoa = 0 Then
                ListLog("*** ATENÇÃO *** (Colaborador não identificado) Os dados não foram importados!")
                ListLog("O Arquivo será mantido na pasta de processamento!")
                ListLog("-------------------------------------------------------------------------------------------------------------")
                Exit Sub
            End If

            ' The header is written only when no row with its key already exists, so re-importing
            ' the same file does not add a second header.
            If Not .BuscaChave Then .Salva(1)
        End With

        ' Personal and functional data are loaded for the matched person, to supply the name,
        ' category and person type used below.
        With F_LEGAIS.oCadPes
            .CR_iPessoaFisica = True
            .CR_EEMCodEmpresa = oFilial.CodEmpresa
            .CR_EEMCodPessoa = oEsoIntegraSST.CodPessoa
            .CR_BuscaDadosPessoais()
            .CR_BuscaDadosFuncionais()
        End With

        With oTpPess
            .SetTotal = False
            .CodTipoPessoa = F_LEGAIS.oCadPes.CR_PESTipoPessoa
            .MontaSet()
        End With

        With o77AfTemp
            .idEvento = oEsoIntegraSST.idEvento
            .DataGeracao = DataChave '--> Será partir da Data de arquivamento no dir. lógico
            .HoraGeracao = HoraChave
            .CodEmpresa = CR77LibLogin.HSIS.CodEmpresa
            .NroFilial = lFilial

            .cpfTrab = objS2230.evtAfastTemp.ideVinculo.cpfTrab
            ' CodPessoa on the leave row holds the external registration returned for the internal
            ' person code, while chvIdentificacao keeps the internal code.
            .CodPessoa = CR77Lib.oModObj.CR_fGetMatrExterna(oEsoIntegraSST.CodPessoa)
            .chvIdentificacao = oEsoIntegraSST.CodPessoa
            .matricula = objS2230.evtAfastTemp.ideVinculo.matricula
            ' String concatenation puts a leading zero in front of the category, for example 1
            ' becomes "01" and 101 becomes "0101".
            .ESTipoCategoria = 0 & oTpPess.ESTipoCategoria
            .ESTipoVinculo = oTpPess.ESTipoVinculo

            .DtInicioIntervGeracao = DataChave
            .DtFinalIntervGeracao = DataChave
            .DtGeracao = DataChave
            .IndExportacao = "S"
            .Exportado = ""
            .Evento = "S-2230"

            .indRetificacao = objS2230.evtAfastTemp.ideEvento.indRetif
            .nrRecibo = objS2230.evtAfastTemp.ideEvento.nrRecibo
            .tpAmb = CR_ambEsoc
            .procEmi = objS2230.evtAfastTemp.ideEvento.procEmi
            .verProc = objS2230.evtAfastTemp.ideEvento.verProc
            .tpInscricao = objS2230.evtAfastTemp.ideEmpregador.tpInsc
            .nrInscricao = objS2230.evtAfastTemp.ideEmpregador.nrInsc

            .nomeTrab = F_LEGAIS.oCadPes.CR_EEMNomeExtenso
            .codCateg = F_LEGAIS.oCadPes.CR_PFUESCodCateg


            'Info Afastamento
            If Year(objS2230.evtAfastTemp.infoAfastamento.iniAfastamento.dtIniAfast) > 1 Then
                .dtAfastamento = objS2230.evtAfastTemp.infoAfastamento.iniAfastamento.dtIniAfast
                .DtOcorrencia = objS2230.evtAfastTemp.infoAfastamento.iniAfastamento.dtIniAfast
                .codMotAfastamento = objS2230.evtAfastTemp.infoAfastamento.iniAfastamento.codMotAfast
                .infoMesmoMtv = objS2230.evtAfastTemp.infoAfastamento.iniAfastamento.infoMesmoMtv
                .tpAcidenteTransito = objS2230.evtAfastTemp.infoAfastamento.iniAfastamento.tpAcidTransito
                .observacaoAf1 = objS2230.evtAfastTemp.infoAfastamento.iniAfastamento.observacao
                .observacaoAf2 = ""
                .observacaoAf3 = ""
                .observacaoAf4 = ""
                .dtRetorno = ""
                ' Occurrence type 1 marks a leave start, and the retification branch below can
                ' raise it to 2, as can the end-of-leave block to 3.
                .TpOcrAfast = 1
                .CodMotivo = .codMotAfastamento

                'Período Aquisitivo
                If Not objS2230.evtAfastTemp.infoAfastamento.iniAfastamento.perAquis Is Nothing Then
                    ' Default dates with a year of 1 or less are stored as empty strings instead
                    ' of 01/01/0001.
                    .PerAqsDtInicio = IIf(Year(objS2230.evtAfastTemp.infoAfastamento.iniAfastamento.perAquis.dtInicio) <= 1, "", objS2230.evtAfastTemp.infoAfastamento.iniAfastamento.perAquis.dtInicio)
                    .PerAqsDtFim = IIf(Year(objS2230.evtAfastTemp.infoAfastamento.iniAfastamento.perAquis.dtFim) <= 1, "", objS2230.evtAfastTemp.infoAfastamento.iniAfastamento.perAquis.dtFim)
                Else
                    .PerAqsDtInicio = "" : .PerAqsDtFim = ""
                End If

                'infoCessao
                If Not objS2230.evtAfastTemp.infoAfastamento.iniAfastamento.infoCessao Is Nothing Then
                    .cnpjCessionario = objS2230.evtAfastTemp.infoAfastamento.iniAfastamento.infoCessao.cnpjCess
                    .infoOnus = objS2230.evtAfastTemp.infoAfastamento.iniAfastamento.infoCessao.infOnus
                Else
                    .cnpjCessionario = ""
                    .infoOnus = 0
                End If

                'infoMandSind
                If Not objS2230.evtAfastTemp.infoAfastamento.iniAfastamento.infoMandSind Is Nothing Then
                    .cnpjSindicato = objS2230.evtAfastTemp.infoAfastamento.iniAfastamento.infoMandSind.cnpjSind
                    .infoOnusRemuneracao = objS2230.evtAfastTemp.infoAfastamento.iniAfastamento.infoMandSind.infOnusRemun
                Else
                    .cnpjSindicato = ""
                    .infoOnusRemuneracao = 0
                End If

                'infoMandElet
                If Not objS2230.evtAfastTemp.infoAfastamento.iniAfastamento.infoMandElet Is Nothing Then
                    .MEcnpjMandElet = objS2230.evtAfastTemp.infoAfastamento.iniAfastamento.infoMandElet.cnpjMandElet
                    .MEindRemunCargo = objS2230.evtAfastTemp.infoAfastamento.iniAfastamento.infoMandElet.indRemunCargo
                Else
                    .MEcnpjMandElet = ""
                    .MEindRemunCargo = ""
                End If

                'infoRetif
                If objS2230.evtAfastTemp.infoAfastamento.infoRetif.origRetif <> 0 Then
                    .RetifOrigRetif = objS2230.evtAfastTemp.infoAfastamento.infoRetif.origRetif
                    .RetifTpProc = objS2230.evtAfastTemp.infoAfastamento.infoRetif.tpProc
                    .RetifNrProc = objS2230.evtAfastTemp.infoAfastamento.infoRetif.nrProc
                    .TpOcrAfast = 2
                    .CodMotivo = .codMotAfastamento
                Else
                    .RetifOrigRetif = 0
                    .RetifTpProc = 0
                    .RetifNrProc = ""
                End If
            End If

            'Ajuste (03/05/18) - conforme aumento do limite de dias, essa data de retorno ao trabalho
            'passou a ser gerada no tag do fim afastamento
            If Year(objS2230.evtAfastTemp.infoAfastamento.fimAfastamento.dtTermAfast) > 1 Then
                .DtOcorrencia = objS2230.evtAfastTemp.infoAfastamento.fimAfastamento.dtTermAfast
                .codMotAfastamento = "RT"
                .TpOcrAfast = 3
                .dtRetorno = IIf(Year(objS2230.evtAfastTemp.infoAfastamento.fimAfastamento.dtTermAfast) <= 1, "", objS2230.evtAfastTemp.infoAfastamento.fimAfastamento.dtTermAfast)
                .CodMotivo = .codMotAfastamento
                .dtAfastamento = ""
                .infoMesmoMtv = ""
                .tpAcidenteTransito = 0
                .observacaoAf1 = ""
                .observacaoAf2 = ""
                .observacaoAf3 = ""
                .observacaoAf4 = ""
                .PerAqsDtInicio = "" : .PerAqsDtFim = ""
                .cnpjCessionario = ""
                .infoOnus = 0
                .cnpjSindicato = ""
                .infoOnusRemuneracao = 0
                .MEcnpjMandElet = ""
                .MEindRemunCargo = ""
                .RetifOrigRetif = 0
                .RetifTpProc = 0
                .RetifNrProc = ""
            End If

            ' The return receipt is blanked on every import, since it is set only when the row is
            ' later exported.
            .nrReciboRetorno = ""

            ' The success flag and the success log are set only here, so a duplicate key leaves
            ' vImporta_S2230 False and keeps the file for processing.
            If Not .BuscaChave Then
                .Salva(1)
                vImporta_S2230 = True
                ListLog("Dados importados com sucesso!")
            Else
                ListLog("*** ATENÇÃO *** (Chave duplicada) Os dados não foram importados!")
                ListLog("O Arquivo será mantido na pasta de processamento!")
                ListLog("-------------------------------------------------------------------------------------------------------------")
            End If
        End With

Sair:
        Exit Sub
ErrorHandler:
        ' Resume Sair clears the error and leaves through the single exit, so vImporta_S2230 keeps
        ' whatever value it had when the error occurred.
        CR77Lib.oErr.CR_ExibeErros(Err.Number, Err.Description, 16, "Operação", 0)
        Resume Sair
    End Sub

#End Region

End Class
