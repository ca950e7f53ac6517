' Imports one eSocial S-2240 XML file (worker exposure to harmful agents) into the local eSocial
' tables. The file is deserialized into an object graph, and its lists of harmful agents and
' responsible persons are flattened into arrays. Employer type, the main branch and branch
' parameters are then read to build the event id. The worker is matched by CPF and matricula, and
' rows are written in order: integration record, activity, each agent with its EPIs, and the
' responsibles. The main record is saved last, and all rows share the DataChave/HoraChave key
' stamps. Only that final save sets vImporta_S2240 to True; every early exit or runtime error
' leaves it False.
Imports CR_IntegraSoc_S.ns_Desserializador
Imports VBLibrary

Partial Friend Class f77ESOIntegraSST
    Inherits VBLibrary.VB6Form



    Private Sub pImporta_S2240(ByVal vNomeArq As String)

        Dim vArray(), vArray1(), vArray2() As Object
        Dim eSocial2240 As New CR_IntegraSoc_S.ns_evtExpRisco.eSocial
        Dim vIdx1 As Integer
        Dim vIdx2 As Integer
        Dim TpEmp As String = ""
        Dim vFilial As Short
        Dim nat_jur As String = ""
        Dim TpAmb As String = ""
        Dim Emp As String

        ' Any runtime error jumps to L2, which reports it and resumes at L1 to leave the routine
        ' with the flag still False.
        On Error GoTo L2
        ' The flag is cleared first so every Exit Sub below reports failure; it becomes True only
        ' after the main record is saved at the end.
        vImporta_S2240 = False

        '-------------------------------------------------------------------------------
        '- Chama o RTI                                                                -
        '-------------------------------------------------------------------------------

        If IntegraSOC.Desserializar(vNomeArq, eSocial2240) OrElse IntegraSOC.TrataArray(eSocial2240.evtExpRisco.infoExpRisco.agNoc, vArray) OrElse IntegraSOC.TrataArray(eSocial2240.evtExpRisco.infoExpRisco.respReg, vArray1) Then
            ' Reached when the deserializer or either array conversion returns True, which is
            ' treated as failure. OrElse stops at the first True, so a file that fails to
            ' deserialize is not converted further.
            ListLog("*** ERRO NA IMPORTAÇÃO DO ARQUIVO *** (XML em desconformidade com o eSocial)")
            ListLog("O Arquivo será mantido na pasta de processamento!")
            ListLog("-------------------------------------------------------------------------------------------------------------")
            Exit Sub
        End If

        'Verifico o tipo de empregador
        With CR77Lib.oEmp
            .CR_CodEmpresa = HSIS.CodEmpresa
            .CR_TotalSet = False
            .CR_BuscaEmpresas()
            ' A return code of 0 means the company was found; otherwise the routine exits silently
            ' with nothing written.
            If .CR_Retorno = 0 Then
                TpEmp = .CR_TipoEmpresa
            Else
                Exit Sub
            End If
        End With

        'Recupera Empresa/Filial Matriz
        vFilial = Val(CR77Lib.oModObj.CR_f77GetParamEmpESocial(HSIS.CodEmpresa, on_f77ParamEmpEsocial.TRAB_EMPR_PRINCIPAL))
        If vFilial = 0 Then
            MsgBox6("Defina a filial matriz/empregador em Parâmetros de Empresa eSocial (parâmetro nro. 1)!", MsgBoxStyle.Critical, "Crítica")
            Exit Sub
        End If

        '** BUSCA DADOS DO EMPREGADOR
        oFilial.CodEmpresa = HSIS.CodEmpresa
        oFilial.NroFilial = vFilial
        oFilial.Habilitado = 9
        oFilial.TotalSet = False
        oFilial.MontaSet()
        If oFilial.Retorno = 0 Then
            ' An employer type of 1 uses the full CGC as the inscription; any other type uses the
            ' CPF number.
            If Val(TpEmp) = 1 Then
                Emp = oFilial.CGCCompleto
            Else
                Emp = oFilial.CPFNumero
            End If
        End If

        'Busca o Parâmetro
        oParFil.FilCodEmpresa = oFilial.CodEmpresa
        oParFil.FilNroFilial = oFilial.NroFilial
        ' Sequence 1 is read into TpAmb, but sequence 630 below also writes TpAmb, so the value
        ' stored later comes from 630 whenever that lookup succeeds.
        oParFil.FilNroSequencial = 1
        oParFil.MontaSet()
        If oParFil.Retorno = 0 Then
            TpAmb = oParFil.FilConteudoParam
        End If

        'Busca o Parâmetro
        oParFil.FilCodEmpresa = HSIS.CodEmpresa
        oParFil.FilNroFilial = vFilial
        ' Sequence 20 supplies the legal nature used for the event id; when it is missing nat_jur
        ' stays empty and Val passes 0.
        oParFil.FilNroSequencial = 20
        oParFil.MontaSet()
        If oParFil.Retorno = 0 Then
            nat_jur = oParFil.FilConteudoParam
        End If

        'Busca o Parâmetro
        oParFil.FilCodEmpresa = HSIS.CodEmpresa
        oParFil.FilNroFilial = vFilial
        ' Parameter 630 is mandatory: without it the routine stops before any row is written.
        oParFil.FilNroSequencial = 630
        oParFil.MontaSet()
        If oParFil.Retorno = 0 Then
            TpAmb = oParFil.FilConteudoParam
        Else
            MsgBox6("Informe o parametro de Filial nº 630", MsgBoxStyle.Information)
            Exit Sub
        End If

        'Montagem Modelo de Dados do usuário
        With oEsoIntegraSST
            ' DataChave and HoraChave stamp every row written by this import, tying the
            ' integration, main, activity, agent, EPI and responsible rows to one generation.
            .DataGeracao = DataChave
            .HoraGeracao = HoraChave

            .CodEmpresa = HSIS.CodEmpresa
            .NroFilial = vFilial
            .Evento = "S-2240"
            ' The event id is built from employer type, the inscription derived from legal nature
            ' and the full CGC or, for an individual employer, the CPF, and the event code.
            .idEvento = CR77Lib.oModObj.CR_f77GetIdEvento(Val(TpEmp), CR77Lib.ESO_NrInsc_NatJur(Val(TpEmp), Val(nat_jur), ByVal6(Emp)), ByVal6(.Evento))
            ' The integration record keeps the environment type from the file, while the main
            ' record further down uses the branch parameter instead.
            .tpAmb = eSocial2240.evtExpRisco.ideEvento.tpAmb
            .procEmi = eSocial2240.evtExpRisco.ideEvento.procEmi
            .verProc = eSocial2240.evtExpRisco.ideEvento.verProc
            'subistituido para mudar a chave de idEvento para idEventoTerc
            .idEventoTerc = eSocial2240.evtExpRisco.Id

            .cpfTrab = eSocial2240.evtExpRisco.ideVinculo.cpfTrab
            .matricula = eSocial2240.evtExpRisco.ideVinculo.matricula

            '     BUSCA CODPESSOA DO FUNCIONARIO
            .CodPessoa = CR_77BuscaCodPessoaPeloCPFeMatricula(.cpfTrab, .matricula)
            ' Nothing has been saved yet, so stopping here on an unmatched worker leaves the
            ' database untouched.
            .nroRecibo = "" 'Gravar vazio porque será atualizado quando importar id registro da esocial

            ' A CodPessoa of 0 means no person matched the file's CPF and matricula.
            If .CodPessoa = 0 Then
                ListLog("*** ATENÇÃO *** (Colaborador não identificado) Os dados não foram importados!")
                ListLog("O Arquivo será mantido na pasta de processamento!")
                ListLog("-------------------------------------------------------------------------------------------------------------")
                Exit Sub
            End If


            '    SE RTI JÁ RETORNADO!
            If .BuscaChave = False Then
                ' The integration row is inserted only when its key is absent, so re-reading the
                ' same file does not add a second row.
                .Salva(1)
            End If
        End With

        '    Define o Tipo de Pessoa do usuário
        With F_LEGAIS.oCadPes
            ' Loads the matched worker's personal and job data; the name, category, branch,
            ' lotacao and position read below come from here.
            .CR_iPessoaFisica = True
            .CR_EEMCodEmpresa = oFilial.CodEmpresa
            .CR_EEMCodPessoa = oEsoIntegraSST.CodPessoa
            .CR_BuscaDadosPessoais()
            .CR_BuscaDadosFuncionais()
        End With

        With oTpPess
            .SetTotal = False
            ' The person-type record supplies the eSocial category and link type copied into the
            ' main record.
            .CodTipoPessoa = F_LEGAIS.oCadPes.CR_PESTipoPessoa
            .MontaSet()
        End With


        '*** DADOS PRINCIPAIS DO PPP
        With oEsoCnAmTr
            .idEvento = oEsoIntegraSST.idEvento
            .DataGeracao = DataChave
            .HoraGeracao = HoraChave
            .CodEmpresa = HSIS.CodEmpresa
            .NroFilial = vFilial
            .cpfTrab = eSocial2240.evtExpRisco.ideVinculo.cpfTrab
            ' The main record's CodPessoa holds the external registration, while chvIdentificacao
            ' keeps the internal person code.
            .CodPessoa = CR77Lib.oModObj.CR_fGetMatrExterna(oEsoIntegraSST.CodPessoa)
            .chvIdentificacao = oEsoIntegraSST.CodPessoa
            .matricula = eSocial2240.evtExpRisco.ideVinculo.matricula

            ' Concatenating "0" turns an empty category into "0"; a category of 101 becomes
            ' "0101".
            .ESTipoCategoria = 0 & oTpPess.ESTipoCategoria
            .ESTipoVinculo = oTpPess.ESTipoVinculo

            ' Interval start, end and generation date are all the same key date.
            .DtInicioIntervGeracao = DataChave
            .DtFinalIntervGeracao = DataChave
            .DtGeracao = DataChave
            .IndExportacao = "S"
            .Exportado = ""

            .Evento = "S-2240"
            .indRetificacao = eSocial2240.evtExpRisco.ideEvento.indRetif
            .nrRecibo = eSocial2240.evtExpRisco.ideEvento.nrRecibo
            ' Uses the branch parameter value rather than the tpAmb field from the file.
            .tpAmb = TpAmb
            .procEmi = eSocial2240.evtExpRisco.ideEvento.procEmi
            .verProc = eSocial2240.evtExpRisco.ideEvento.verProc

            .tpInscricao = eSocial2240.evtExpRisco.ideEmpregador.tpInsc
            .nrInscricao = eSocial2240.evtExpRisco.ideEmpregador.nrInsc

            .nomeTrab = F_LEGAIS.oCadPes.CR_EEMNomeExtenso          'Campo descontuinuado pela nova versão S-2240 mantido apenas por compatibilidade
            .codCateg = F_LEGAIS.oCadPes.CR_PFUESCodCateg           'Campo descontuinuado pela nova versão S-2240 mantido apenas por compatibilidade
            .dtIniCondicao = eSocial2240.evtExpRisco.infoExpRisco.dtIniCondicao 'Campo descontuinuado pela nova versão S-2240 mantido apenas por compatibilidade

            ' The main, agent, EPI and responsible rows all use environment "0"; only the activity
            ' row gets a computed code.
            .CodAmbiente = "0"


        End With


        With oEsoCnAmTrAtiv
            .DataGeracao = DataChave
            .HoraGeracao = HoraChave

            .CodEmpresa = oEsoCnAmTr.CodEmpresa
            .NroFilial = oEsoCnAmTr.NroFilial
            .cpfTrab = oEsoCnAmTr.cpfTrab
            .nisTrab = oEsoCnAmTr.nisTrab
            .CodPessoa = oEsoCnAmTr.CodPessoa
            .chvIdentificacao = oEsoCnAmTr.chvIdentificacao
            .matricula = oEsoCnAmTr.matricula

            ' Branch number padded by "000#" to at least four digits, then lotacao, underscore and
            ' position: branch 7, lotacao ADM, position 12 gives "0007ADM_12".
            .CodAmbiente = Format6(F_LEGAIS.oCadPes.CR_EEMNroFilial, "000#") & F_LEGAIS.oCadPes.CR_PFUCodLotacao & "_" & F_LEGAIS.oCadPes.CR_PFFCodCargo

            .nroSeql = 1
            .localAmbiente = eSocial2240.evtExpRisco.infoExpRisco.infoAmb.localAmb
            .dscSetor = eSocial2240.evtExpRisco.infoExpRisco.infoAmb.dscSetor
            .tpInsc = eSocial2240.evtExpRisco.infoExpRisco.infoAmb.tpInsc
            .nrInsc = eSocial2240.evtExpRisco.infoExpRisco.infoAmb.nrInsc
            ' The description is split into four 250-character slices (1-250, 251-500, 501-750,
            ' 751-1000); text beyond 1000 characters is not kept. A 600-character text fills
            ' slices of 250, 250 and 100, and the fourth is empty.
            .dscAtivDes = Mid(eSocial2240.evtExpRisco.infoExpRisco.infoAtiv.dscAtivDes, 1, 250)
            .dscAtivDes1 = Mid(eSocial2240.evtExpRisco.infoExpRisco.infoAtiv.dscAtivDes, 251, 250)
            .dscAtivDes2 = Mid(eSocial2240.evtExpRisco.infoExpRisco.infoAtiv.dscAtivDes, 501, 250)
            .dscAtivDes3 = Mid(eSocial2240.evtExpRisco.infoExpRisco.infoAtiv.dscAtivDes, 751, 250)

            ' The activity row is inserted only when its key is not already stored.
            If .BuscaChave = False Then
                .Salva(1)
            End If
        End With


        '*** AGENTE NOCIVO
        If IsArray6(vArray) Then
            ' One risk row per harmful agent, indexes running from 0 to the array's upper bound.
            ' The responsible-person loop sits inside this same block, so it runs only when the
            ' agent list is an array.
            For vIdx1 = 0 To UBound6(vArray, 1)
                With oEsoCnAMTrRisco
                    .DataGeracao = DataChave
                    .HoraGeracao = HoraChave

                    .CodEmpresa = oEsoCnAmTr.CodEmpresa
                    .NroFilial = oEsoCnAmTr.NroFilial
                    .cpfTrab = oEsoCnAmTr.cpfTrab
                    .nisTrab = oEsoCnAmTr.nisTrab
                    .CodPessoa = oEsoCnAmTr.CodPessoa
                    .chvIdentificacao = oEsoCnAmTr.chvIdentificacao
                    .matricula = oEsoCnAmTr.matricula

                    .CodAmbiente = "0"
                    .codAgente = vArray(vIdx1).codAgNoc
                    ' No local risk group or risk is linked; agents are identified only by the
                    ' file's agent code.
                    .CodGrupoRisco = 0
                    .CodRisco = 0
                    ' Same four-slice split of up to 1000 characters as the activity description.
                    .dscFatRisc1 = Mid(vArray(vIdx1).dscAgNoc, 1, 250)
                    .dscFatRisc2 = Mid(vArray(vIdx1).dscAgNoc, 251, 250)
                    .dscFatRisc3 = Mid(vArray(vIdx1).dscAgNoc, 501, 250)
                    .dscFatRisc4 = Mid(vArray(vIdx1).dscAgNoc, 751, 250)
                    .tpAval = vArray(vIdx1).TpAval
                    .intensidConcentracao = vArray(vIdx1).IntConc
                    .limTolerancia = vArray(vIdx1).limTol
                    .unMed = vArray(vIdx1).UnMed
                    .tecMedicao = vArray(vIdx1).tecMedicao
                    .utilizacaoEPC = vArray(vIdx1).epcepi.utilizEPC
                    .eficaciaEpc = vArray(vIdx1).epcepi.eficEpc
                    .utilizacaoEPI = vArray(vIdx1).epcepi.utilizEPI

                    '*** EPI
                    If Not IntegraSOC.TrataArray(vArray(vIdx1).epcepi.Epi, vArray2) Then
                        ' TrataArray returning False means the agent's EPI list converted; each
                        ' EPI then becomes its own row under the agent code.
                        For vIdx2 = 0 To UBound6(vArray2, 1)
                            With oEsoCnAMTrEpi
                                .DataGeracao = DataChave
                                .HoraGeracao = HoraChave

                                .CodEmpresa = oEsoCnAmTr.CodEmpresa
                                .NroFilial = oEsoCnAmTr.NroFilial
                                .cpfTrab = oEsoCnAmTr.cpfTrab
                                .nisTrab = oEsoCnAmTr.nisTrab
                                .CodPessoa = oEsoCnAmTr.CodPessoa
                                .chvIdentificacao = oEsoCnAmTr.chvIdentificacao
                                .matricula = oEsoCnAmTr.matricula

                                .CodAmbiente = "0"
                                .codAgente = vArray(vIdx1).codAgNoc
                                .CodGrupoRisco = 0
                                .CodRisco = 0
                                ' The EPI's zero-based position as text, so codes restart at "0"
                                ' for each agent.
                                .CodEquipamento = Trim(Str6(vIdx2))
                                .caEPI = vArray2(vIdx2).docAval
                                .dscEpi1 = Mid(vArray2(vIdx2).dscEPI, 1, 250)
                                .dscEpi2 = Mid(vArray2(vIdx2).dscEPI, 251, 250)
                                .dscEpi3 = Mid(vArray2(vIdx2).dscEPI, 501, 250)
                                .dscEpi4 = Mid(vArray2(vIdx2).dscEPI, 751, 250)
                                .eficaciaEPI = vArray2(vIdx2).eficEpi
                                ' The complementary protection fields come from the agent, not the
                                ' individual EPI, so every EPI of one agent gets the same values.
                                .medProtecao = vArray(vIdx1).epcepi.epiCompl.medProtecao
                                .condFuncionamento = vArray(vIdx1).epcepi.epiCompl.condFuncto
                                .usoIninterrupto = vArray(vIdx1).epcepi.epiCompl.usoInint
                                .prazoValidade = vArray(vIdx1).epcepi.epiCompl.przValid
                                .periodicTroca = vArray(vIdx1).epcepi.epiCompl.periodicTroca
                                .higienizacao = vArray(vIdx1).epcepi.epiCompl.higienizacao

                                ' The EPI row is inserted only if its key is new.
                                If .BuscaChave = False Then
                                    .Salva(1)
                                End If
                            End With
                        Next
                    End If

                    ' The agent row is saved after its EPI rows, still on the agent object opened
                    ' above.
                    If .BuscaChave = False Then
                        .Salva(1)
                    End If
                End With
            Next


            If IsArray6(vArray1) Then
                ' One row per responsible person for the environmental records, indexed from 0.
                For vIdx1 = 0 To UBound6(vArray1, 1)
                    With oEsoCnAMTrResp
                        .DataGeracao = DataChave
                        .HoraGeracao = HoraChave

                        .CodEmpresa = oEsoCnAmTr.CodEmpresa
                        .NroFilial = oEsoCnAmTr.NroFilial
                        .cpfTrab = oEsoCnAmTr.cpfTrab
                        .nisTrab = oEsoCnAmTr.nisTrab
                        .CodPessoa = oEsoCnAmTr.CodPessoa
                        .chvIdentificacao = oEsoCnAmTr.chvIdentificacao
                        .matricula = oEsoCnAmTr.matricula
                        .CodAmbiente = "0"
                        .cpfResp = vArray1(vIdx1).cpfResp
                        .ideOC = vArray1(vIdx1).ideOC
                        .dscOC = vArray1(vIdx1).dscOC
                        .nrOcRegAmb = vArray1(vIdx1).nrOC
                        .ufOcRegAmb = vArray1(vIdx1).UfOC

                        ' obs is optional in the file; when absent no remark is stored.
                        If Not eSocial2240.evtExpRisco.infoExpRisco.obs Is Nothing Then
                            ' The same observation text is copied, in four 250-character slices,
                            ' onto every responsible row.
                            .observacao1 = Mid(eSocial2240.evtExpRisco.infoExpRisco.obs.obsCompl, 1, 250)
                            .observacao2 = Mid(eSocial2240.evtExpRisco.infoExpRisco.obs.obsCompl, 251, 250)
                            .observacao3 = Mid(eSocial2240.evtExpRisco.infoExpRisco.obs.obsCompl, 501, 250)
                            .Observacao4 = Mid(eSocial2240.evtExpRisco.infoExpRisco.obs.obsCompl, 751, 250)
                        Else
                            ' The responsible object is reused across rows and calls, so the
                            ' fields are cleared explicitly rather than left holding a previous
                            ' observation.
                            .observacao1 = "" : .observacao2 = "" : .observacao3 = "" : .Observacao4 = ""
                        End If

                        If .BuscaChave = False Then
                            .Salva(1)
                        End If
                    End With
                Next
            End If
        End If

        ' The main record is saved last. Rows written above stay saved even when this key already
        ' exists and the import is reported as not done.
        With oEsoCnAmTr
            ' The return receipt is stored empty.
            .nrReciboRetorno = ""
            If .BuscaChave = False Then
                .Salva(1)
                vImporta_S2240 = True
                ListLog("Dados importados com sucesso!")
            Else
                ListLog("*** ATENÇÃO *** (Chave duplicada) Os dados não foram importados!")
                ListLog("O Arquivo será mantido na pasta de processamento!")
                ListLog("-------------------------------------------------------------------------------------------------------------")
            End If
        End With

L1:
        Exit Sub
L2:
        ' Shows the error as critical and then resumes at L1, so the routine exits with the flag
        ' False.
        vIdx1 = CR77Lib.oErr.CR_ExibeErros(Err.Number, Err.Description, CR_Erro.CR_ERRO_CRITICA, "Operação", 0)
        Resume L1
        Resume
    End Sub

End Class
