Imports VB = Microsoft.VisualBasic
Imports Microsoft.Win32
Imports VBLibrary
Partial Class f77ESOIntegraSST
    Inherits VB6Form
    '---------------------------------------------------------------------
    'Integra SST
    '---------------------------------------------------------------------
    '#########################################################################################################################################################
    Private Sub pImporta_S2210(ByVal vNomeArq As String)

        Dim evCAT As New CR_IntegraSoc_S.ns_evtCAT.eSocial
        Dim vTipoEmp As String = ""
        Dim vNrseq20 As String = ""
        Dim vNrseq630 As String = ""
        ' Callers read vImporta_S2210 to decide what to do with the file. Every early exit below
        ' leaves it False, and it turns True only after the main accident record is saved.
        On Error GoTo Trata_Erro
        vImporta_S2210 = False

        ' A True result from Desserializar counts as failure, so a file that does not match the
        ' eSocial schema stops the import before any record is written and stays in the processing
        ' folder.
        If IntegraSOC.Desserializar(vNomeArq, evCAT) Then
            ListLog("*** ERRO NA IMPORTAÇÃO DO ARQUIVO *** (XML em desconformidade com o eSocial)")
            ListLog("O Arquivo será mantido na pasta de processamento!")
            ListLog("-------------------------------------------------------------------------------------------------------------")
            Exit Sub
        End If

        With CR77Lib.oEmp
            .CR_CodEmpresa = CR77LibLogin.HSIS.CodEmpresa
            .CR_TotalSet = False
            .CR_BuscaEmpresas()
            ' A failed company lookup exits without a log line, so the file is left in place with
            ' no message.
            If .CR_Retorno <> 0 Then
                Exit Sub
            End If
            ' The company type decides which document identifies the employer: "1" selects the
            ' branch CNPJ, and any other value selects the CPF.
            vTipoEmp = .CR_TipoEmpresa
        End With
        ' Company eSocial parameter 1 holds the employer branch number. Val turns an empty or
        ' non-numeric value into 0, which the next check treats as not configured.
        Dim vFilial As Short = Val(CR77Lib.oModObj.CR_f77GetParamEmpESocial(CR77LibLogin.HSIS.CodEmpresa, 1))
        '
        If vFilial = 0 Then
            ' This check runs before anything is saved, so a missing branch parameter leaves the
            ' database untouched.
            MsgBox6("Defina a filial matriz/empregador em Parâmetros de Empresa eSocial (parâmetro nro. 1)!", vbCritical, "Crítica")
            Exit Sub
        End If
        '
        Dim vNrinsc As String
        With oFilial
            .CodEmpresa = CR77LibLogin.HSIS.CodEmpresa
            .NroFilial = vFilial
            ' The lookup uses Habilitado 9. The CNPJ or CPF read here is used again when the event
            ' ID is built further down.
            .Habilitado = 9
            .TotalSet = False
            .MontaSet()
            If .Retorno = 0 Then
                If Val(vTipoEmp) = 1 Then
                    vNrinsc = .CGCCompleto
                Else
                    vNrinsc = .CPFNumero
                End If
            End If
        End With
        '
        '
        With oParFil
            .FilCodEmpresa = oFilial.CodEmpresa
            .FilNroFilial = oFilial.NroFilial
            .FilNroSequencial = 1
            .MontaSet()
            If .Retorno = 0 Then
                vNrinsc = .FilConteudoParam
            End If
            '
            .FilCodEmpresa = CR77LibLogin.HSIS.CodEmpresa
            .FilNroFilial = vFilial
            ' Branch parameter 20 is passed to ESO_NrInsc_NatJur while the event ID is built. If
            ' it is missing, vNrseq20 stays empty and Val gives 0.
            .FilNroSequencial = 20
            .MontaSet()
            If .Retorno = 0 Then
                vNrseq20 = .FilConteudoParam
            End If
            '
            .FilCodEmpresa = CR77LibLogin.HSIS.CodEmpresa
            .FilNroFilial = vFilial
            ' Branch parameter 630 is required. Its value becomes the tpAmb of the accident
            ' record, while the integration header keeps the tpAmb read from the file.
            .FilNroSequencial = 630
            .MontaSet()
            If .Retorno = 0 Then
                vNrseq630 = .FilConteudoParam
            Else
                MsgBox6("Informe o parametro de Filial nº 630", vbInformation)
                Exit Sub
            End If
        End With

        '
        '############################################################################
        'Inclusão da Anotação de Acidente de Trabalho - SST
        With oEsoIntegraSST
            ' DataChave and HoraChave make up the shared time key. Every record saved by this
            ' routine (header, accident, injured part and causing agent) uses the same pair.
            .DataGeracao = DataChave
            .HoraGeracao = HoraChave
            .CodEmpresa = CR77LibLogin.HSIS.CodEmpresa
            .NroFilial = vFilial
            .Evento = "S-2210"
            ' The ID is built from the company type, parameter 20, the branch CNPJ or CPF and the
            ' event code. The accident record copies it, so both rows carry one ID.
            .idEvento = CR77Lib.oModObj.CR_f77GetIdEvento(Val(vTipoEmp), CR77Lib.ESO_NrInsc_NatJur(Val(vTipoEmp), Val(vNrseq20), VB6SpecialMethods.ByVal6(If(Val(vTipoEmp) = 1, oFilial.CGCCompleto, oFilial.CPFNumero))), VB6SpecialMethods.ByVal6(.Evento))
            .tpAmb = evCAT.evtCAT.ideEvento.tpAmb
            .procEmi = evCAT.evtCAT.ideEvento.procEmi
            .verProc = evCAT.evtCAT.ideEvento.verProc
            .idEventoTerc = evCAT.evtCAT.Id
            .cpfTrab = evCAT.evtCAT.ideVinculo.cpfTrab
            .matricula = evCAT.evtCAT.ideVinculo.matricula
            ' The person is matched on both the CPF and the registration number from the file.
            ' Zero means no match and stops the import.
            .CodPessoa = CR_77BuscaCodPessoaPeloCPFeMatricula(.cpfTrab, .matricula)
            .nroRecibo = ""
            '
            If .CodPessoa = 0 Then
                ListLog("*** ATENÇÃO *** (Colaborador não identificado) Os dados não foram importados!")
                ListLog("O Arquivo será mantido na pasta de processamento!")
                ListLog("-------------------------------------------------------------------------------------------------------------")
                Exit Sub
            End If
            ' The integration header is written only the first time its key is seen. A re-imported
            ' file reuses the existing header, and duplicates are caught on the accident record.
            If .BuscaChave = False Then
                .Salva(1)
            End If
            '
        End With
        '
        '
        '############################################################################
        'Popula dados pessoais como CPF, Externo
        With F_LEGAIS.oCadPes
            ' This step loads the personal and functional data of the matched person. It must come
            ' before oTpPess, which reads the person type, and before the accident record, which
            ' copies the name, category, birth date and job.
            .CR_iPessoaFisica = True
            .CR_EEMCodEmpresa = oFilial.CodEmpresa
            .CR_EEMCodPessoa = oEsoIntegraSST.CodPessoa
            .CR_BuscaDadosPessoais()
            .CR_BuscaDadosFuncionais()
        End With
        '
        With oTpPess
            ' The person-type lookup supplies the eSocial category and link type that are stored
            ' on the accident record at the end.
            .SetTotal = False
            .CodTipoPessoa = F_LEGAIS.oCadPes.CR_PESTipoPessoa
            .MontaSet()
        End With
        '############################################################################
        'Acidente - SST
        With oEsoS2210
            .idEvento = oEsoIntegraSST.idEvento
            .DataGeracao = DataChave
            .HoraGeracao = HoraChave
            .CodEmpresa = CR77LibLogin.HSIS.CodEmpresa
            .NroFilial = vFilial
            .cpfTrab = evCAT.evtCAT.ideVinculo.cpfTrab
            ' The accident record's CodPessoa holds the external registration, while the internal
            ' person code goes into chvIdentificacao. The child records later copy that key from
            ' here.
            .CodPessoa = CR77Lib.oModObj.CR_fGetMatrExterna(oEsoIntegraSST.CodPessoa)
            .chvIdentificacao = oEsoIntegraSST.CodPessoa
            .matricula = evCAT.evtCAT.ideVinculo.matricula
            .dtOcorrencia = evCAT.evtCAT.cat.dtAcid
            ' Para controle interno de pesquisa
            .DtInicioIntervGeracao = DataChave
            .DtFinalIntervGeracao = DataChave
            .DtGeracao = DataChave
            .indRetificacao = evCAT.evtCAT.ideEvento.indRetif
            .nrRecibo = evCAT.evtCAT.ideEvento.nrRecibo
            .tpAmb = vNrseq630
            .procEmi = evCAT.evtCAT.ideEvento.procEmi
            .verProc = evCAT.evtCAT.ideEvento.verProc
            .tpInscricao = evCAT.evtCAT.ideEmpregador.tpInsc
            .nrInscricao = evCAT.evtCAT.ideEmpregador.nrInsc
            .IndExportacao = "S"
            .Exportado = ""
            .Evento = "S-2210"
            .nomeTrab = F_LEGAIS.oCadPes.CR_EEMNomeExtenso
            .CodCateg = F_LEGAIS.oCadPes.CR_PFUESCodCateg
            .dtNascto = F_LEGAIS.oCadPes.CR_PFIDataNascimento
            .CodCargo = F_LEGAIS.oCadPes.CR_PFFCodCargo
            '
            .dtAcidente = evCAT.evtCAT.cat.dtAcid
            .tpAcidente = evCAT.evtCAT.cat.tpAcid
            .HoraAcidente = evCAT.evtCAT.cat.hrAcid
            .horasTrabAntesAcidente = evCAT.evtCAT.cat.hrsTrabAntesAcid
            .tpCat = evCAT.evtCAT.cat.tpCat
            .indCatObito = evCAT.evtCAT.cat.indCatObito
            ' A death date that reads "00:00:00" is stored as empty.
            .dtObito = If(evCAT.evtCAT.cat.dtObito = "00:00:00", "", evCAT.evtCAT.cat.dtObito)
            .indComunicPolicia = evCAT.evtCAT.cat.indComunPolicia
            .codSitGeradora = evCAT.evtCAT.cat.codSitGeradora
            .iniciatCAT = evCAT.evtCAT.cat.iniciatCAT
            ' The CAT notes are split into four 250-character slices covering positions 1 to 1000.
            ' Text beyond that is dropped. Mid returns empty past the end, so a 600-character note
            ' fills 250, 250, 100 and none.
            .observacaoCAT = Mid(evCAT.evtCAT.cat.obsCAT, 1, 250)
            .observacaoCAT1 = Mid(evCAT.evtCAT.cat.obsCAT, 251, 250)
            .observacaoCAT2 = Mid(evCAT.evtCAT.cat.obsCAT, 501, 250)
            .observacaoCAT3 = Mid(evCAT.evtCAT.cat.obsCAT, 751, 250)
            '
            .tpLocal = evCAT.evtCAT.cat.localAcidente.tpLocal
            .descLocal = evCAT.evtCAT.cat.localAcidente.dscLocal
            .tpLograd = evCAT.evtCAT.cat.localAcidente.tpLograd
            .descLogradouro = evCAT.evtCAT.cat.localAcidente.dscLograd
            .nrLogradouroLocal = evCAT.evtCAT.cat.localAcidente.nrLograd
            .complementoLocal = evCAT.evtCAT.cat.localAcidente.complemento
            .bairroLocal = evCAT.evtCAT.cat.localAcidente.bairro
            .cepLocal = evCAT.evtCAT.cat.localAcidente.cep
            .CodMunicipio = evCAT.evtCAT.cat.localAcidente.codMunic
            ' The UF in the file is converted by CR_f77GetUFeSocial before it is stored.
            .uf = CR77Lib.CR_f77GetUFeSocial(evCAT.evtCAT.cat.localAcidente.uf)
            .paisLocalAcid = evCAT.evtCAT.cat.localAcidente.pais
            .codPostalLocalAcid = evCAT.evtCAT.cat.localAcidente.codPostal
            '
            If Not evCAT.evtCAT.cat.localAcidente.ideLocalAcid Is Nothing Then
                .tpInscLocal = evCAT.evtCAT.cat.localAcidente.ideLocalAcid.tpInsc
                .nrInscLocal = evCAT.evtCAT.cat.localAcidente.ideLocalAcid.nrInsc
            Else
                .tpInscLocal = "" : .nrInscLocal = ""
            End If
        End With
        '
        '
        'Parte Atingida no Acidente de Trabalho
        With o77AcTrabPAtg
            .DataGeracao = DataChave
            .HoraGeracao = HoraChave
            ' Company, branch, CPF, key, date and registration are copied from oEsoS2210, so this
            ' block depends on the accident record having been filled first.
            .CodEmpresa = oEsoS2210.CodEmpresa
            .NroFilial = oEsoS2210.NroFilial
            .cpfTrab = oEsoS2210.cpfTrab
            .nisTrab = oEsoS2210.nisTrab
            .CodPessoa = oEsoIntegraSST.CodPessoa
            .chvIdentificacao = oEsoS2210.chvIdentificacao
            .DtOcorrencia = oEsoS2210.dtAcidente
            .matricula = oEsoS2210.matricula
            .codParteAtingida = evCAT.evtCAT.cat.parteAtingida.codParteAting
            ' The description is looked up from the code under the "LOCALATG" characteristic
            ' table.
            .nomeParteAtingida = CR77Lib.oModObj.CR_fGetDescrCarac("LOCALATG", .codParteAtingida)
            .lateralidade = evCAT.evtCAT.cat.parteAtingida.lateralidade
            ' This child row is saved when its key is new. It is written before the main record's
            ' duplicate check, so a later duplicate on the accident record does not undo it.
            If .BuscaChave = False Then
                .Salva(1)
            End If
        End With
        'Agente Causador no Acidente de Trabalho
        With o77AcTrabAgCaus
            .DataGeracao = DataChave
            .HoraGeracao = HoraChave
            .CodEmpresa = oEsoS2210.CodEmpresa
            .NroFilial = oEsoS2210.NroFilial
            .cpfTrab = oEsoS2210.cpfTrab
            .nisTrab = oEsoS2210.nisTrab
            .CodPessoa = oEsoIntegraSST.CodPessoa
            .chvIdentificacao = oEsoS2210.chvIdentificacao
            .DtOcorrencia = oEsoS2210.dtAcidente
            .matricula = oEsoS2210.matricula
            .codAgenteCausador = evCAT.evtCAT.cat.agenteCausador.codAgntCausador
            ' The agent description is looked up under the "AGCAUAC" characteristic table, in the
            ' same way as the injured part.
            .nomeAgenteCausador = CR77Lib.oModObj.CR_fGetDescrCarac("AGCAUAC", .codAgenteCausador)
            ' Like the injured part, this row is saved only when its key is absent, and an
            ' existing key is skipped with no log line.
            If .BuscaChave = False Then
                .Salva(1)
            End If
        End With
        ' Atestado / Emitente
        If Not evCAT.evtCAT.cat.atestado Is Nothing Then

            With oEsoS2210
                .dtAtendimento = evCAT.evtCAT.cat.atestado.dtAtendimento
                .hrAtendimento = evCAT.evtCAT.cat.atestado.hrAtendimento
                .indInternacao = evCAT.evtCAT.cat.atestado.indInternacao
                .durTratamento = evCAT.evtCAT.cat.atestado.durTrat
                .indAfastamento = evCAT.evtCAT.cat.atestado.indAfast
                .dscLesao = evCAT.evtCAT.cat.atestado.dscLesao
                .descLesao1 = evCAT.evtCAT.cat.atestado.dscCompLesao
                .diagProvavel1 = evCAT.evtCAT.cat.atestado.diagProvavel
                .codCID = evCAT.evtCAT.cat.atestado.codCID
                ' The certificate notes are split the same way as the CAT notes: four
                ' 250-character slices, with anything past 1000 characters lost.
                .Observacao1 = Mid(evCAT.evtCAT.cat.atestado.observacao, 1, 250)
                .Observacao2 = Mid(evCAT.evtCAT.cat.atestado.observacao, 251, 250)
                .Observacao3 = Mid(evCAT.evtCAT.cat.atestado.observacao, 501, 250)
                .Observacao4 = Mid(evCAT.evtCAT.cat.atestado.observacao, 751, 250)

                .nomeMedico = evCAT.evtCAT.cat.atestado.emitente.nmEmit
                .ideOC = evCAT.evtCAT.cat.atestado.emitente.ideOC
                .nrCRM = evCAT.evtCAT.cat.atestado.emitente.nrOC
                ' The professional council UF goes through the same UF conversion as the accident
                ' location.
                .ufCRM = CR77Lib.CR_f77GetUFeSocial(evCAT.evtCAT.cat.atestado.emitente.ufOC)
            End With
        Else
            ' A CAT without a medical certificate keeps none of the previous file's.
            With oEsoS2210
                .dtAtendimento = "" : .hrAtendimento = "" : .indInternacao = "" : .durTratamento = "" : .indAfastamento = ""
                .dscLesao = "" : .descLesao1 = "" : .diagProvavel1 = "" : .codCID = ""
                .Observacao1 = "" : .Observacao2 = "" : .Observacao3 = "" : .Observacao4 = ""
                .nomeMedico = "" : .ideOC = "" : .nrCRM = "" : .ufCRM = ""
            End With
        End If
        '
        '
        'Cat Origem
        If Not evCAT.evtCAT.cat.catOrigem Is Nothing Then

            With oEsoS2210
                .nrCatOrigem = evCAT.evtCAT.cat.catOrigem.nrRecCatOrig
            End With
        Else
            ' With no origin CAT group, the origin receipt is cleared so an earlier file's value
            ' does not remain.
            oEsoS2210.nrCatOrigem = ""
        End If
        '
        With oEsoS2210
            .nrReciboRetorno = ""      'Usado para conferência do recibo do SIGN
            ' Concatenating onto 0 gives a string with a leading zero, so category 1 becomes "01".
            .ESTipoCategoria = 0 & oTpPess.ESTipoCategoria
            .ESTipoVinculo = oTpPess.ESTipoVinculo  '########################################################################################
            ' An existing key means this accident was already imported. It is not saved again, and
            ' the flag stays False.
            If .BuscaChave = False Then
                .Salva(1)
                vImporta_S2210 = True
                ListLog("Dados importados com sucesso!")
            Else
                ListLog("*** ATENÇÃO *** (Chave duplicada) Os dados não foram importados!")
                ListLog("O Arquivo será mantido na pasta de processamento!")
                ListLog("-------------------------------------------------------------------------------------------------------------")
            End If
        End With
        '
Trata_Fim:
        Exit Sub
Trata_Erro:
        ' Any runtime error is shown, and the routine leaves through Trata_Fim. The flag stays
        ' False unless the error happens after the save.
        CR77Lib.oErr.CR_ExibeErros(Err.Number, Err.Description, vbCritical, "Operação", 0)
        Resume Trata_Fim
        Resume
    End Sub
    '#########################################################################################################################################################
    Private Sub pImporta_S2220(ByVal vNomeArq As String)

        ' vExames receives the exam list extracted by TrataArray. Its elements are read later by
        ' field name through late binding.
        Dim vExames() As Object
        Dim evMonit As New CR_IntegraSoc_S.ns_evtMonit.eSocial
        Dim vIdx As Integer
        Dim vTipoEmp As String = ""
        Dim vNrseq20 As String = ""
        Dim vTipoAmb As String = ""
        On Error GoTo Trata_Erro
        vImporta_S2220 = False

        If IntegraSOC.Desserializar(vNomeArq, evMonit) Then
            ListLog("*** ERRO NA IMPORTAÇÃO DO ARQUIVO *** (XML em desconformidade com o eSocial)")
            ListLog("O Arquivo será mantido na pasta de processamento!")
            ListLog("-------------------------------------------------------------------------------------------------------------")
            Exit Sub
        ElseIf IntegraSOC.TrataArray(evMonit.evtMonit.exMedOcup.aso.exame, vExames) Then
            ListLog("*** ERRO NA IMPORTAÇÃO DO ARQUIVO *** (XML em desconformidade com o eSocial)")
            ListLog("O Arquivo será mantido na pasta de processamento!")
            ListLog("-------------------------------------------------------------------------------------------------------------")
            Exit Sub
        End If

        With CR77Lib.oEmp
            .CR_CodEmpresa = CR77LibLogin.HSIS.CodEmpresa
            .CR_TotalSet = False
            .CR_BuscaEmpresas()
            If .CR_Retorno <> 0 Then
                Exit Sub
            End If
            vTipoEmp = .CR_TipoEmpresa
        End With
        ' Parameter 1 gives the branch in the same way as in the accident import. Zero stops the
        ' import before any record is written.
        Dim vFilial As Short = Val(CR77Lib.oModObj.CR_f77GetParamEmpESocial(CR77LibLogin.HSIS.CodEmpresa, 1))
        '
        If vFilial = 0 Then
            MsgBox6("Defina a filial matriz/empregador em Parâmetros de Empresa eSocial (parâmetro nro. 1)!", vbCritical, "Crítica")
            Exit Sub
        End If
        '
        Dim vNrinsc As String
        With oFilial
            .CodEmpresa = CR77LibLogin.HSIS.CodEmpresa
            .NroFilial = vFilial
            .Habilitado = 9
            .TotalSet = False
            .MontaSet()
            If .Retorno = 0 Then
                If Val(vTipoEmp) = 1 Then
                    vNrinsc = .CGCCompleto
                Else
                    vNrinsc = .CPFNumero
                End If
            End If
        End With
        '
        With oParFil
            .FilCodEmpresa = oFilial.CodEmpresa
            .FilNroFilial = oFilial.NroFilial
            .FilNroSequencial = 1
            .MontaSet()
            If .Retorno = 0 Then
                vNrinsc = .FilConteudoParam
            End If
            '
            .FilCodEmpresa = CR77LibLogin.HSIS.CodEmpresa
            .FilNroFilial = vFilial
            .FilNroSequencial = 20
            .MontaSet()
            If .Retorno = 0 Then
                vNrseq20 = .FilConteudoParam
            End If
            '
            .FilCodEmpresa = CR77LibLogin.HSIS.CodEmpresa
            .FilNroFilial = vFilial
            .FilNroSequencial = 630
            .MontaSet()
            ' The parameter 630 value goes into the monitoring record's tpAmb, while the header
            ' keeps the tpAmb from the file.
            If .Retorno = 0 Then
                vTipoAmb = .FilConteudoParam
            Else
                MsgBox6("Informe o parametro de Filial nº 630", vbInformation)
                Exit Sub
            End If
        End With

        With oEsoIntegraSST
            .DataGeracao = DataChave
            .HoraGeracao = HoraChave
            .CodEmpresa = CR77LibLogin.HSIS.CodEmpresa
            .NroFilial = vFilial
            .Evento = "S-2220"
            ' The ID is built from the same inputs as in the accident import, with event code
            ' S-2220. The monitoring record copies it.
            .idEvento = CR77Lib.oModObj.CR_f77GetIdEvento(Val(vTipoEmp), CR77Lib.ESO_NrInsc_NatJur(Val(vTipoEmp), Val(vNrseq20), VB6SpecialMethods.ByVal6(If(Val(vTipoEmp) = 1, oFilial.CGCCompleto, oFilial.CPFNumero))), VB6SpecialMethods.ByVal6(.Evento))
            .tpAmb = evMonit.evtMonit.ideEvento.tpAmb
            .procEmi = evMonit.evtMonit.ideEvento.procEmi
            .verProc = evMonit.evtMonit.ideEvento.verProc
            .idEventoTerc = evMonit.evtMonit.Id
            .cpfTrab = evMonit.evtMonit.ideVinculo.cpfTrab
            .matricula = evMonit.evtMonit.ideVinculo.matricula
            ' The person is matched on both CPF and registration number. Zero ends the import
            ' before the header is saved.
            .CodPessoa = CR_77BuscaCodPessoaPeloCPFeMatricula(.cpfTrab, .matricula)
            .nroRecibo = ""
            '
            If .CodPessoa = 0 Then
                ListLog("*** ATENÇÃO *** (Colaborador não identificado) Os dados não foram importados!")
                ListLog("O Arquivo será mantido na pasta de processamento!")
                ListLog("-------------------------------------------------------------------------------------------------------------")
                Exit Sub
            End If
            ' The header is saved only for a new key, and a re-imported file reuses it.
            If .BuscaChave = False Then
                .Salva(1)
            End If
            '
        End With

        ' The person data must be loaded before the type lookup and before the monitoring record
        ' copies the name and category.
        With F_LEGAIS.oCadPes
            .CR_iPessoaFisica = True
            .CR_EEMCodEmpresa = oFilial.CodEmpresa
            .CR_EEMCodPessoa = oEsoIntegraSST.CodPessoa
            .CR_BuscaDadosPessoais()
            .CR_BuscaDadosFuncionais()
        End With
        '
        With oTpPess
            .SetTotal = False
            .CodTipoPessoa = F_LEGAIS.oCadPes.CR_PESTipoPessoa
            .MontaSet()
        End With
        'Monitoramento de Saúde do Trabalhador - SST
        With oEsoMonitSau
            .idEvento = oEsoIntegraSST.idEvento
            .tpInscricao = evMonit.evtMonit.ideEmpregador.tpInsc
            .nrInscricao = evMonit.evtMonit.ideEmpregador.nrInsc
            .DataGeracao = DataChave
            .HoraGeracao = HoraChave
            .CodEmpresa = CR77LibLogin.HSIS.CodEmpresa
            .NroFilial = vFilial
            .cpfTrab = evMonit.evtMonit.ideVinculo.cpfTrab
            .CodPessoa = CR77Lib.oModObj.CR_fGetMatrExterna(oEsoIntegraSST.CodPessoa)
            .chvIdentificacao = oEsoIntegraSST.CodPessoa
            .matricula = evMonit.evtMonit.ideVinculo.matricula
            ' Concatenating onto 0 adds a leading zero, so category 1 is stored as "01".
            .ESTipoCategoria = 0 & oTpPess.ESTipoCategoria
            .ESTipoVinculo = oTpPess.ESTipoVinculo
            ' Para controle interno de pesquisa
            .DtInicioIntervGeracao = DataChave
            .DtFinalIntervGeracao = DataChave
            .DtGeracao = DataChave
            .IndExportacao = "S"
            .Exportado = ""
            .Evento = "S-2220"
            .indRetificacao = evMonit.evtMonit.ideEvento.indRetif
            .nrRecibo = evMonit.evtMonit.ideEvento.nrRecibo
            .tpAmb = vTipoAmb
            .procEmi = evMonit.evtMonit.ideEvento.procEmi
            .verProc = evMonit.evtMonit.ideEvento.verProc
            '
            .nomeTrab = F_LEGAIS.oCadPes.CR_EEMNomeExtenso
            .CodCateg = F_LEGAIS.oCadPes.CR_PFUESCodCateg
            '
            .tpASO = evMonit.evtMonit.exMedOcup.tpExameOcup
            .dtASO = evMonit.evtMonit.exMedOcup.aso.dtAso
            .resultadoASO = evMonit.evtMonit.exMedOcup.aso.resAso
            '
            If IsArray6(vExames) Then
                For vIdx = 0 To VB6ArrayMethods.UBound6(vExames, 1)
                    With oEsoMonitSauExames
                        'Monitoramento de Saúde do Trabalhador - SST Exames
                        .DataGeracao = DataChave
                        .HoraGeracao = HoraChave
                        .CodEmpresa = oEsoMonitSau.CodEmpresa
                        .NroFilial = oEsoMonitSau.NroFilial
                        .cpfTrab = oEsoMonitSau.cpfTrab
                        .nisTrab = oEsoMonitSau.nisTrab
                        .CodPessoa = oEsoIntegraSST.CodPessoa
                        .chvIdentificacao = oEsoMonitSau.chvIdentificacao
                        .matricula = oEsoMonitSau.matricula
                        .tpASO = oEsoMonitSau.tpASO
                        .dtASO = oEsoMonitSau.dtASO
                        ' The exam code is the element's zero-based position, trimmed, so the
                        ' first exam gets "0" and the second "1". An exam's key therefore depends
                        ' on its order in the file.
                        .codExame = Trim(Str6(vIdx))
                        .descExame = "(Registro importado da integração de SST)"
                        ' The elements are plain Objects, so dtExm, procRealizado, ObsProc,
                        ' ordexame and indresult are resolved by name at run time.
                        .dtExame = vExames(vIdx).dtExm
                        .procRealizado = vExames(vIdx).procRealizado
                        ' The procedure notes are split into four 250-character slices. For
                        ' example, a 300-character note fills 250 and 50, and the last two stay
                        ' empty.
                        .ObsProc = Mid(vExames(vIdx).ObsProc, 1, 250)
                        .ObsProc1 = Mid(vExames(vIdx).ObsProc, 251, 250)
                        .ObsProc2 = Mid(vExames(vIdx).ObsProc, 501, 250)
                        .ObsProc3 = Mid(vExames(vIdx).ObsProc, 751, 250)
                        .ordemExame = vExames(vIdx).ordexame
                        .indResultado = vExames(vIdx).indresult
                        ' Each exam row is saved only when its key is new, and before the main
                        ' record's duplicate check. A duplicate monitoring record therefore leaves
                        ' exam rows already written.
                        If .BuscaChave = False Then
                            .Salva(1)
                        End If
                        '
                    End With
                    '
                Next
            End If
            ' The examining doctor's UF and the monitoring lead's UF both go through
            ' CR_f77GetUFeSocial before they are stored.
            .nomeMedico = evMonit.evtMonit.exMedOcup.aso.medico.nmMed
            .nrCRM = evMonit.evtMonit.exMedOcup.aso.medico.nrCRM
            .ufCRM = CR77Lib.CR_f77GetUFeSocial(evMonit.evtMonit.exMedOcup.aso.medico.ufCRM)
            '
            .cpfResponsavelMonit = evMonit.evtMonit.exMedOcup.respMonit.cpfResp
            .nomeResponsavelMonit = evMonit.evtMonit.exMedOcup.respMonit.nmResp
            .nrCRMRespMonit = evMonit.evtMonit.exMedOcup.respMonit.nrCRM
            .ufCRMRespMonit = CR77Lib.CR_f77GetUFeSocial(evMonit.evtMonit.exMedOcup.respMonit.ufCRM)
            '
            .nrReciboRetorno = ""      'Usado para conferência do recibo do SIGN
            ' An existing key means this monitoring event was already imported. It is not saved
            ' again, and vImporta_S2220 stays False.
            If .BuscaChave = False Then
                .Salva(1)
                vImporta_S2220 = True
                ListLog("Dados importados com sucesso!")
            Else
                ListLog("*** ATENÇÃO *** (Chave duplicada) Os dados não foram importados!")
                ListLog("O Arquivo será mantido na pasta de processamento!")
                ListLog("-------------------------------------------------------------------------------------------------------------")
            End If
        End With
Trata_Fim:
        Exit Sub
Trata_Erro:
        ' The error is shown, and control leaves through Trata_Fim. The flag stays False unless
        ' the failure happens after the save.
        vIdx = CR77Lib.oErr.CR_ExibeErros(Err.Number, Err.Description, vbCritical, "Operação", 0)
        Resume Trata_Fim
        Resume

    End Sub
    '
    '------------------------------------------Fim INTEGRA - SST-----------------------------------------------
    '
End Class
