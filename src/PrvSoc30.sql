-- The program's database schema (SQLite). The start runs it when the database file is absent.

CREATE TABLE MATRICULA_EXTERNA (
  mteCodPessoa INTEGER PRIMARY KEY, mteCodEmpresa VARCHAR(10), mteNroFilial SMALLINT, mteNomeExtenso VARCHAR(100),
  mteNroMatrExterno INTEGER, mteCandidato SMALLINT DEFAULT 0, mteUltSituacao VARCHAR(1));

CREATE TABLE CAD_BENEF_PREVIDENCIA (
  cbpCodPessoa INTEGER NOT NULL, cbpNroSeqlBenef SMALLINT NOT NULL, cbpMatrESocial VARCHAR(30), cbpCnpjOrigem VARCHAR(14),
  cbpNroBenef VARCHAR(20), cbpTipoBenef VARCHAR(10), cbpDataInicio DATETIME, cbpVlrBenef FLOAT, cbpTpPlanRP SMALLINT,
  cbpDescrSitOrigem VARCHAR(255), cbpIndDecJud SMALLINT, cbpIndHomologTC SMALLINT, cbpDtHomologTC DATETIME,
  cbpNrAtoLegal VARCHAR(20), cbpTpPenMorte SMALLINT, cbpPenMorteCpfInst VARCHAR(11), cbpPenMorteDtObito DATETIME,
  cbpPenMorteAposentado SMALLINT, cbpIndSuspensao SMALLINT, cbpMtvSuspensao SMALLINT, cbpDescrSuspensao VARCHAR(255),
  cbpDataAlteracao DATETIME, cbpDataFim DATETIME, cbpMotivoFim VARCHAR(10), cbpDtTermBenefIn DATETIME,
  cbpMtvTermBenefIn VARCHAR(10), cbpDtEfetivReativ DATETIME, cbpDtEfeitoReativ DATETIME, cbpIndSitBenef SMALLINT,
  cbpDtPublic DATETIME, cbpSACnpjOrgaoAnt VARCHAR(14), cbpSANrBeneficioAnt VARCHAR(20), cbpSADtTransf DATETIME,
  cbpSAObservacao VARCHAR(255), cbpMDCpfAnt VARCHAR(11), cbpMDNrBeneficioAnt VARCHAR(20), cbpMDDtAltCpf DATETIME,
  cbpMDObservacao VARCHAR(255), cbpSUCnpjOrgaoSuc VARCHAR(14), cbpSUNovoCpf VARCHAR(11),
  PRIMARY KEY (cbpCodPessoa, cbpNroSeqlBenef));

CREATE TABLE FILIAL (
  filCodEmpresa VARCHAR(10) NOT NULL, filNroFilial SMALLINT NOT NULL, filNomeFilial VARCHAR(100), filHabilitado SMALLINT DEFAULT 0,
  filCGCCompleto VARCHAR(14), filCPFNumero VARCHAR(11), filCAEPFNumero VARCHAR(14),
  PRIMARY KEY (filCodEmpresa, filNroFilial));

CREATE TABLE PESSOA_FIS_FUNC (
  pffCodPessoa INTEGER PRIMARY KEY, pffCodCargo VARCHAR(20), pffESMatrESocial INTEGER, pffESMatrESocialTx VARCHAR(30),
  pffValorSalario DOUBLE, pffNroRegistro INTEGER, pffDtRescisao DATE, pffESAdmissaoCedente DATE,
  pffESInicioVinculo DATE, pffESMSDtAdmissaoOrigem DATE, pffFGTSDataOpcao DATE, pffESDtAbPerman DATE,
  pffESDtExercicio DATE, pffESESDtPrevistaTermino DATE, pffESdtAltCPFMdCpf DATE, pffCodHorario VARCHAR(255),
  pffCodSindicato VARCHAR(255), pffESCECategOrigem VARCHAR(255), pffESCNPJCedente VARCHAR(255),
  pffESCNPJEmpregadorAnterior VARCHAR(255), pffESESAreaAtuacao VARCHAR(255),
  pffESESCodAgenteIntegracao VARCHAR(255), pffESESCodInstEnsino VARCHAR(255),
  pffESESCoordEstagioCPF VARCHAR(255), pffESESNatEstagio SMALLINT, pffESESNivEstagio VARCHAR(255),
  pffESESNrApolice VARCHAR(255), pffESIdAbPerman SMALLINT, pffESIdRemCrgCedente SMALLINT,
  pffESIdTetoRegGeral SMALLINT, pffESIndAdmissao SMALLINT, pffESMSCNPJOrigem VARCHAR(255),
  pffESMSCategOrigem VARCHAR(255), pffESMSMatricOrigem VARCHAR(255), pffESMatriculaAnterior VARCHAR(255),
  pffESMatriculaCedente VARCHAR(255), pffESNatAtividade SMALLINT, pffESObsVincAnterior VARCHAR(255),
  pffESProcJud VARCHAR(255), pffESTpAdmissao SMALLINT, pffESTpProvim SMALLINT,
  pffESTpRegimeJor SMALLINT, pffESTpRegimePrev SMALLINT, pffESTpRegimeTrab SMALLINT,
  pffESUnidSalVariavel VARCHAR(255), pffEScpfAntMdCpf VARCHAR(255), pffEScpfSubstituido VARCHAR(255),
  pffESmatricAntMdCpf VARCHAR(255), pffESmotivoContratacao SMALLINT, pffESobservacaoMdCpf VARCHAR(255),
  pffRacaCor VARCHAR(255), pffESJustifContr VARCHAR(255), pffESNrInscrEstabVinc VARCHAR(255),
  pffESNrProcJudEstat VARCHAR(255), pffESTAprdNrInscr VARCHAR(255), pffESTAprdTpInscr VARCHAR(255),
  pffESTTpPlanRP SMALLINT, pffESTpInscrEstabVinc SMALLINT, pffESJustifProrrogContr VARCHAR(255));

-- Code tables by name (TPBNPRPP benefit types, TPCEBNPR cessation reasons ...), read by pick lists and descriptions.
CREATE TABLE CAD_CARACTERISTICA (
  carTabela VARCHAR(10) NOT NULL, carCodigo VARCHAR(10) NOT NULL, carDescricao VARCHAR(255), carCodPonte VARCHAR(10),
  PRIMARY KEY (carTabela, carCodigo));

-- The audit log written by oAudit.CR_Registra.
CREATE TABLE AUDITORIA (audData DATETIME, audUsuario VARCHAR(30), audCodEmpresa VARCHAR(10), audTexto VARCHAR(500));

-- Event generation control: events generated, events whose data changed since, the S-1000 receipt.
CREATE TABLE ESO_CTR_GER_EVENTO (
  CodEmpresa VARCHAR(10) NOT NULL, Evento VARCHAR(10) NOT NULL, Alterado SMALLINT DEFAULT 0, Gerado SMALLINT DEFAULT 0,
  nrReciboRetorno VARCHAR(40),
  PRIMARY KEY (CodEmpresa, Evento));

-- The states (code table ESTADO).
INSERT INTO CAD_CARACTERISTICA (carTabela, carCodigo, carDescricao) VALUES ('ESTADO', 'AC', 'Acre'), ('ESTADO', 'AL', 'Alagoas'), ('ESTADO', 'AP', 'Amapá'), ('ESTADO', 'AM', 'Amazonas'), ('ESTADO', 'BA', 'Bahia'), ('ESTADO', 'CE', 'Ceará'), ('ESTADO', 'DF', 'Distrito Federal'), ('ESTADO', 'ES', 'Espírito Santo'), ('ESTADO', 'GO', 'Goiás'), ('ESTADO', 'MA', 'Maranhão'), ('ESTADO', 'MT', 'Mato Grosso'), ('ESTADO', 'MS', 'Mato Grosso do Sul'), ('ESTADO', 'MG', 'Minas Gerais'), ('ESTADO', 'PA', 'Pará'), ('ESTADO', 'PB', 'Paraíba'), ('ESTADO', 'PR', 'Paraná'), ('ESTADO', 'PE', 'Pernambuco'), ('ESTADO', 'PI', 'Piauí'), ('ESTADO', 'RJ', 'Rio de Janeiro'), ('ESTADO', 'RN', 'Rio Grande do Norte'), ('ESTADO', 'RS', 'Rio Grande do Sul'), ('ESTADO', 'RO', 'Rondônia'), ('ESTADO', 'RR', 'Roraima'), ('ESTADO', 'SC', 'Santa Catarina'), ('ESTADO', 'SP', 'São Paulo'), ('ESTADO', 'SE', 'Sergipe'), ('ESTADO', 'TO', 'Tocantins');

-- Municipalities by state and IBGE code, for the process register's pick list; the postal
-- localities (LOC_IN_TIPO_LOC 'M' the municipalities) serve it instead when module 1 option 5 says so.
CREATE TABLE CAD_MUNICIPIO (Estado VARCHAR(2), Denominacao VARCHAR(100), CodMunIBGE VARCHAR(7));
CREATE TABLE CAD_END_LOCALIDADE (LOC_IN_TIPO_LOC VARCHAR(1), UFE_SG VARCHAR(2), LOC_NO VARCHAR(100), MUN_NU VARCHAR(7));

-- The edit masks by kind (4 CNPJ, 6 CPF, 12 IBGE municipality code) and scope.
CREATE TABLE MASCARA_EDICAO (
  mscTipo SMALLINT NOT NULL, mscEscopo VARCHAR(10) NOT NULL, mscMascara VARCHAR(30), mscFormato VARCHAR(30),
  PRIMARY KEY (mscTipo, mscEscopo));
INSERT INTO MASCARA_EDICAO VALUES (4, 'global', '00\.000\.000\/0000\-00', '00\.000\.000\/0000\-00'),
  (6, 'global', '000\.000\.000\-00', '000\.000\.000\-00'), (12, 'global', '0000000', '0000000');

-- The company's eSocial parameters by number (1 the responsible branch, 4 the XML folder ...).
CREATE TABLE ESO_PARAMETRO_EMPRESA (
  EmpCodEmpresa VARCHAR(10) NOT NULL, EmpNroSequencial SMALLINT NOT NULL, EmpConteudoParam VARCHAR(255),
  PRIMARY KEY (EmpCodEmpresa, EmpNroSequencial));

-- The modules' options by module and number.
CREATE TABLE OPCAO_MODULO (
  opmCodModulo SMALLINT NOT NULL, opmNroSequencial SMALLINT NOT NULL, opmConteudo VARCHAR(255),
  PRIMARY KEY (opmCodModulo, opmNroSequencial));

CREATE TABLE ESO_PROCESSO_ESOCIAL (
  eprCodEmpresa VARCHAR(10) NOT NULL,
  eprNroFilial SMALLINT NOT NULL,
  eprNrProcesso VARCHAR(21) NOT NULL,
  eprTpProcesso SMALLINT,
  eprDtInicio DATETIME,
  eprDtEncerramento DATETIME,
  eprIndDecisao SMALLINT,
  eprDtDecisao DATETIME,
  eprIndDeposito SMALLINT,
  eprIndDecisao1 SMALLINT, eprDtDecisao1 DATETIME, eprIndDeposito1 SMALLINT, eprCodSusp1 VARCHAR(14),
  eprIndDecisao2 SMALLINT, eprDtDecisao2 DATETIME, eprIndDeposito2 SMALLINT, eprCodSusp2 VARCHAR(14),
  eprIndDecisao3 SMALLINT, eprDtDecisao3 DATETIME, eprIndDeposito3 SMALLINT, eprCodSusp3 VARCHAR(14),
  eprIndDecisao4 SMALLINT, eprDtDecisao4 DATETIME, eprIndDeposito4 SMALLINT, eprCodSusp4 VARCHAR(14),
  eprIndDecisao5 SMALLINT, eprDtDecisao5 DATETIME, eprIndDeposito5 SMALLINT, eprCodSusp5 VARCHAR(14),
  eprIndDecisao6 SMALLINT, eprDtDecisao6 DATETIME, eprIndDeposito6 SMALLINT, eprCodSusp6 VARCHAR(14),
  eprIndDecisao7 SMALLINT, eprDtDecisao7 DATETIME, eprIndDeposito7 SMALLINT, eprCodSusp7 VARCHAR(14),
  eprIndDecisao8 SMALLINT, eprDtDecisao8 DATETIME, eprIndDeposito8 SMALLINT, eprCodSusp8 VARCHAR(14),
  eprIndDecisao9 SMALLINT, eprDtDecisao9 DATETIME, eprIndDeposito9 SMALLINT, eprCodSusp9 VARCHAR(14),
  eprIndDecisao10 SMALLINT, eprDtDecisao10 DATETIME, eprIndDeposito10 SMALLINT, eprCodSusp10 VARCHAR(14),
  eprIndDecisao11 SMALLINT, eprDtDecisao11 DATETIME, eprIndDeposito11 SMALLINT, eprCodSusp11 VARCHAR(14),
  eprIndDecisao12 SMALLINT, eprDtDecisao12 DATETIME, eprIndDeposito12 SMALLINT, eprCodSusp12 VARCHAR(14),
  eprIndDecisao13 SMALLINT, eprDtDecisao13 DATETIME, eprIndDeposito13 SMALLINT, eprCodSusp13 VARCHAR(14),
  eprIndDecisao14 SMALLINT, eprDtDecisao14 DATETIME, eprIndDeposito14 SMALLINT, eprCodSusp14 VARCHAR(14),
  eprIndDecisao15 SMALLINT, eprDtDecisao15 DATETIME, eprIndDeposito15 SMALLINT, eprCodSusp15 VARCHAR(14),
  eprIndDecisao16 SMALLINT, eprDtDecisao16 DATETIME, eprIndDeposito16 SMALLINT, eprCodSusp16 VARCHAR(14),
  eprIndDecisao17 SMALLINT, eprDtDecisao17 DATETIME, eprIndDeposito17 SMALLINT, eprCodSusp17 VARCHAR(14),
  eprIndDecisao18 SMALLINT, eprDtDecisao18 DATETIME, eprIndDeposito18 SMALLINT, eprCodSusp18 VARCHAR(14),
  eprIndDecisao19 SMALLINT, eprDtDecisao19 DATETIME, eprIndDeposito19 SMALLINT, eprCodSusp19 VARCHAR(14),
  eprIndDecisao20 SMALLINT, eprDtDecisao20 DATETIME, eprIndDeposito20 SMALLINT, eprCodSusp20 VARCHAR(14),
  eprUFVaraProcJud VARCHAR(2),
  eprCodMunicProcJud VARCHAR(7),
  eprIdVaraProcJud VARCHAR(4),
  eprIndAutoriaProcJud SMALLINT,
  eprObservacao1 VARCHAR(128),
  eprObservacao2 VARCHAR(128),
  eprHabilitado SMALLINT,
  eprCodSusp VARCHAR(14),
  eprIndMatProc SMALLINT,
  PRIMARY KEY (eprCodEmpresa, eprNroFilial, eprNrProcesso));

-- The companies: empTipoEmpresa 1 CNPJ, other CPF.
CREATE TABLE EMPRESA (empCodEmpresa VARCHAR(10) PRIMARY KEY, empNome VARCHAR(100), empTipoEmpresa VARCHAR(1));

-- The branches' eSocial parameters by number (1 first eSocial month, 20 legal nature, 630 environment).
CREATE TABLE ESO_PARAMETRO_FILIAL (
  FilCodEmpresa VARCHAR(10) NOT NULL, FilNroFilial SMALLINT NOT NULL, FilNroSequencial SMALLINT NOT NULL, FilConteudoParam VARCHAR(255),
  PRIMARY KEY (FilCodEmpresa, FilNroFilial, FilNroSequencial));

-- S-1070 events (process table), one row per process and operation of a generation.
CREATE TABLE ESO_S1070_TAB_PROCESSO (
  DataGeracao DATETIME NOT NULL,
  HoraGeracao VARCHAR(8) NOT NULL,
  CodEmpresa VARCHAR(10) NOT NULL,
  NroFilial SMALLINT NOT NULL,
  IdentProcesso VARCHAR(22) NOT NULL,
  idChvProcesso VARCHAR(10) NOT NULL,
  Operacao VARCHAR(1) NOT NULL,
  IndExportacao VARCHAR(1),
  Exportado VARCHAR(1),
  Evento VARCHAR(6),
  versao VARCHAR(10),
  idEvento VARCHAR(36),
  tpAmb SMALLINT,
  procEmi SMALLINT,
  verProc VARCHAR(20),
  tpInscricao SMALLINT,
  nrInscricao VARCHAR(14),
  dtIniValidade VARCHAR(7),
  dtFimValidade VARCHAR(7),
  tpProcesso VARCHAR(1),
  nrProcesso VARCHAR(21),
  indSusp SMALLINT,
  dtDecisao DATETIME,
  indDeposito SMALLINT,
  ufVara VARCHAR(2),
  codMunicipio VARCHAR(7),
  idVara VARCHAR(14),
  indAuditoria SMALLINT,
  nroRecibo VARCHAR(40),
  dtIniNovaValidadeAlt VARCHAR(7),
  dtFimNovaValidadeAlt VARCHAR(7),
  indMatProc SMALLINT,
  codSusp VARCHAR(14),
  observacao VARCHAR(255),
  codSusp1 VARCHAR(14), indSusp1 SMALLINT, dtDecisao1 DATETIME, indDeposito1 SMALLINT,
  codSusp2 VARCHAR(14), indSusp2 SMALLINT, dtDecisao2 DATETIME, indDeposito2 SMALLINT,
  codSusp3 VARCHAR(14), indSusp3 SMALLINT, dtDecisao3 DATETIME, indDeposito3 SMALLINT,
  codSusp4 VARCHAR(14), indSusp4 SMALLINT, dtDecisao4 DATETIME, indDeposito4 SMALLINT,
  codSusp5 VARCHAR(14), indSusp5 SMALLINT, dtDecisao5 DATETIME, indDeposito5 SMALLINT,
  codSusp6 VARCHAR(14), indSusp6 SMALLINT, dtDecisao6 DATETIME, indDeposito6 SMALLINT,
  codSusp7 VARCHAR(14), indSusp7 SMALLINT, dtDecisao7 DATETIME, indDeposito7 SMALLINT,
  codSusp8 VARCHAR(14), indSusp8 SMALLINT, dtDecisao8 DATETIME, indDeposito8 SMALLINT,
  codSusp9 VARCHAR(14), indSusp9 SMALLINT, dtDecisao9 DATETIME, indDeposito9 SMALLINT,
  codSusp10 VARCHAR(14), indSusp10 SMALLINT, dtDecisao10 DATETIME, indDeposito10 SMALLINT,
  codSusp11 VARCHAR(14), indSusp11 SMALLINT, dtDecisao11 DATETIME, indDeposito11 SMALLINT,
  codSusp12 VARCHAR(14), indSusp12 SMALLINT, dtDecisao12 DATETIME, indDeposito12 SMALLINT,
  codSusp13 VARCHAR(14), indSusp13 SMALLINT, dtDecisao13 DATETIME, indDeposito13 SMALLINT,
  codSusp14 VARCHAR(14), indSusp14 SMALLINT, dtDecisao14 DATETIME, indDeposito14 SMALLINT,
  codSusp15 VARCHAR(14), indSusp15 SMALLINT, dtDecisao15 DATETIME, indDeposito15 SMALLINT,
  codSusp16 VARCHAR(14), indSusp16 SMALLINT, dtDecisao16 DATETIME, indDeposito16 SMALLINT,
  codSusp17 VARCHAR(14), indSusp17 SMALLINT, dtDecisao17 DATETIME, indDeposito17 SMALLINT,
  codSusp18 VARCHAR(14), indSusp18 SMALLINT, dtDecisao18 DATETIME, indDeposito18 SMALLINT,
  codSusp19 VARCHAR(14), indSusp19 SMALLINT, dtDecisao19 DATETIME, indDeposito19 SMALLINT,
  codSusp20 VARCHAR(14), indSusp20 SMALLINT, dtDecisao20 DATETIME, indDeposito20 SMALLINT,
  ChaveAlteracao VARCHAR(40),
  PRIMARY KEY (DataGeracao, HoraGeracao, CodEmpresa, NroFilial, IdentProcesso, idChvProcesso, Operacao));

-- Preliminary admission registrations (S-2190).
CREATE TABLE ESO_REG_PRELIMINAR (
  Codigo INTEGER PRIMARY KEY, CodEmpresa VARCHAR(10), NroFilial SMALLINT, NomeExtenso VARCHAR(70), NroCPF VARCHAR(11),
  DtNascimento DATE, DtAdmissao DATE, Gerado SMALLINT, Desabilitado SMALLINT, Admitido SMALLINT, matriculaESocial VARCHAR(30),
  codCateg VARCHAR(3), natAtividade SMALLINT, codCargo VARCHAR(10), CBOCargo VARCHAR(12), vlrSalFixo DOUBLE, unidSalFixo SMALLINT,
  tpContrato SMALLINT, dtTermino DATE);

-- Global eSocial parameters by number (1 how registration numbers are made: 1 generated, other typed).
CREATE TABLE ESO_PARAMETRO_GLOBAL (GloNroSequencial SMALLINT PRIMARY KEY, GloConteudoParam VARCHAR(255));

-- Jobs of a company, with their CBO code.
CREATE TABLE CES_CARGO (
  CodEmpresa VARCHAR(10) NOT NULL, CodCargo VARCHAR(10) NOT NULL, Denominacao VARCHAR(100), CodCBO VARCHAR(12), Habilitado SMALLINT, AcumCargo VARCHAR(1),
  PRIMARY KEY (CodEmpresa, CodCargo));

-- eSocial worker events (S-2190, S-2200, S-2205, S-2206, S-2300, S-2306), one row per worker and event of a generation.
CREATE TABLE ESO_CAD_TRABALHADOR (
  DataGeracao DATE NOT NULL, HoraGeracao VARCHAR(8) NOT NULL, CodEmpresa VARCHAR(10) NOT NULL,
  NroFilial SMALLINT NOT NULL, chvIdentificacao VARCHAR(30) NOT NULL, cpfTrab VARCHAR(255),
  nisTrab VARCHAR(255), matricula VARCHAR(255), IndExportacao VARCHAR(255), Exportado VARCHAR(255),
  Evento VARCHAR(255), versao VARCHAR(255), idEvento VARCHAR(255), nrRecibo VARCHAR(255), verProc VARCHAR(255),
  nrInscricao VARCHAR(255), nomeTrab VARCHAR(255), Sexo VARCHAR(255), codMunicipioNascto VARCHAR(255),
  ufNascto VARCHAR(255), paisNascto VARCHAR(255), paisNacionalidade VARCHAR(255), NomeMae VARCHAR(255),
  nomePai VARCHAR(255), nrCtps VARCHAR(255), serieCtps VARCHAR(255), ufCtps VARCHAR(255), nrRIC VARCHAR(255),
  orgaoEmissorRIC VARCHAR(255), nrRG VARCHAR(255), orgaoEmissorRG VARCHAR(255), nrRNE VARCHAR(255),
  orgaoEmissorRNE VARCHAR(255), nrOC VARCHAR(255), orgaoEmissorOC VARCHAR(255), nrCNH VARCHAR(255),
  ufCNH VARCHAR(255), categoriaCNH VARCHAR(255), tpLogradouroEndBR VARCHAR(255),
  descLogradouroEndBR VARCHAR(255), nrLogradouroEndBR VARCHAR(255), complementoEndBR VARCHAR(255),
  bairroEndBR VARCHAR(255), cepEndBR VARCHAR(255), codMunicipioEndBR VARCHAR(255), ufEndBR VARCHAR(255),
  paisResidenciaEndExt VARCHAR(255), descLogradouroEndExt VARCHAR(255), nrLogradouroEndExt VARCHAR(255),
  complementoEndExt VARCHAR(255), bairroEndExt VARCHAR(255), nomeCidadeEndExt VARCHAR(255),
  codPostalEndExt VARCHAR(255), casadoBrEstrang VARCHAR(255), filhosBrEstrang VARCHAR(255),
  defMotoraInfoDefic VARCHAR(255), defVisualInfoDefic VARCHAR(255), defAuditivaInfoDefic VARCHAR(255),
  defMentalInfoDefic VARCHAR(255), defIntelectualInfoDefic VARCHAR(255), reabilitacaoInfoDefic VARCHAR(255),
  ObservacaoInfoDefic VARCHAR(255), trabAposentado VARCHAR(255), fonePrincipalContato VARCHAR(255),
  foneAlternativoContato VARCHAR(255), emaiPrincipalContato VARCHAR(255), emaiAlternativoContato VARCHAR(255),
  nrRecINfPrelim VARCHAR(255), cadIni VARCHAR(255), indPrimeiroEmprego VARCHAR(255),
  cnpjSindCategProf VARCHAR(255), nrInscrAlocTemp VARCHAR(255), cpfTrabSubstituidoTemp VARCHAR(255),
  matricTrabSubstituidoTemp VARCHAR(255), CodCargo VARCHAR(255), CodFuncao VARCHAR(255), codCateg VARCHAR(255),
  CBOCargo VARCHAR(255), descSalVariavel VARCHAR(255), nrInscricaoLocTrab VARCHAR(255),
  tpLogradLocTrabDom VARCHAR(255), dscLogradLocTrabDom VARCHAR(255), nrLogradLocTrabDom VARCHAR(255),
  complementoLocTrabDom VARCHAR(255), bairroLocTrabDom VARCHAR(255), cepLocTrabDom VARCHAR(255),
  codMunicLocTrabDom VARCHAR(255), ufLocTrabDom VARCHAR(255), cpfSubstituidoDom VARCHAR(255),
  matricAntDom VARCHAR(255), dscTpJornadaTF VARCHAR(255), codJornadaSegTFix VARCHAR(255),
  codJornadaTerTFix VARCHAR(255), codJornadaQuaTFix VARCHAR(255), codJornadaQuiTFix VARCHAR(255),
  codJornadaSexTFix VARCHAR(255), codJornadaSabTFix VARCHAR(255), codJornadaDomTFix VARCHAR(255),
  codJornadaDiaVarTFix VARCHAR(255), cnpjSindTrabalhador VARCHAR(255), nrProcJudAlvJud VARCHAR(255),
  cnpjEmpregadorAnterior VARCHAR(255), matriculaEmpregadorAnterior VARCHAR(255),
  observacaoEmprAnterior VARCHAR(255), codCategOrigemTSVDS VARCHAR(255), cnpjOrigemTSVDS VARCHAR(255),
  matricOrigemTSVDS VARCHAR(255), categOrigemCedente VARCHAR(255), cnpjCedente VARCHAR(255),
  matriculaCedente VARCHAR(255), natEstagioTSVES VARCHAR(255), nivEstagioTSVES VARCHAR(255),
  areaAtuacaoTSVES VARCHAR(255), nrApoliceTSVES VARCHAR(255), cnpjInstEnsinoTSVES VARCHAR(255),
  nomeRazaoInstEnsTSVES VARCHAR(255), descLogradouroInstEnsTSVES VARCHAR(255),
  nrLogradouroInstEnsTSVES VARCHAR(255), bairroInstEnsTSVES VARCHAR(255), cepInstEnsTSVES VARCHAR(255),
  codMunicipioInstEnsTSVES VARCHAR(255), ufInstEnsTSVES VARCHAR(255), cnpjAgIntTSVES VARCHAR(255),
  nomeRazaoAgIntTSVES VARCHAR(255), descLogradouroAgIntTSVES VARCHAR(255), nrLogradouroAgIntTSVES VARCHAR(255),
  bairroAgIntTSVES VARCHAR(255), cepAgIntTSVES VARCHAR(255), codMunicipioAgIntTSVES VARCHAR(255),
  ufAgIntTSVES VARCHAR(255), cpfCoordenadorTSVES VARCHAR(255), nomeCoordenadorTSVES VARCHAR(255),
  nrReciboRetorno VARCHAR(255), nomeSoc VARCHAR(70), infoCota VARCHAR(255), justContr1 VARCHAR(255),
  justContr2 VARCHAR(255), justContr3 VARCHAR(255), justContr4 VARCHAR(255), nrInscrTomaServ VARCHAR(255),
  nrProcJud VARCHAR(255), codCarreira VARCHAR(255), DtGeracao DATE, DtInicioIntervGeracao DATE,
  DtFinalIntervGeracao DATE, DtAdmissao DATE, dtAlteracao DATE, dtNascto DATE, dtExpedicaoRIC DATE,
  dtExpedicaoRG DATE, dtExpedicaoRNE DATE, dtExpedicaoOC DATE, dtValidadeOC DATE, dtExpedicaoCNH DATE,
  dtValidadeCNH DATE, dtPriHab DATE, dtChegadaEstrang DATE, dtOpcaoFGTS DATE, dtNomeacaoEstat DATE,
  dtPosseEstat DATE, dtExercicioEstat DATE, dtTermino DATE, dtTransfDom DATE, dtInicioVinculoEmprAnterior DATE,
  dtAdmissaoOrigemTSVDS DATE, dtAdmissaoCedente DATE, dtPrevistoTerminoTSVES DATE, dtIniAfast DATE,
  dtDeslig DATE, dtIngrCarr DATE, ESTipoCategoria SMALLINT, ESTipoVinculo SMALLINT, indRetificacao SMALLINT,
  tpAmb SMALLINT, procEmi SMALLINT, tpInscricao SMALLINT, RacaCor SMALLINT, EstadoCivil SMALLINT,
  grauInstrucao SMALLINT, classTrabEstrang SMALLINT, tpRegimeTrab SMALLINT, tpRegimePrev SMALLINT,
  tpAdmissao SMALLINT, indAdmissao SMALLINT, tpRegimeJor SMALLINT, natAtividade SMALLINT, mesdataBase SMALLINT,
  optanteFGTS SMALLINT, hipLeg SMALLINT, tpInscrAlocTemp SMALLINT, indProvimEstat SMALLINT,
  tpProvEstat SMALLINT, unidSalFixo SMALLINT, TpContrato SMALLINT, tpInscricaoLocTrab SMALLINT,
  tpJornadaTF SMALLINT, infoOnusCedente SMALLINT, tpInscrTomaServ SMALLINT, tpPlanRP SMALLINT,
  CodPessoa INTEGER, vlrSalFixo DOUBLE, qtdHorasTF DOUBLE, vlrBolsaTSVES DOUBLE,
  CBOFuncao VARCHAR(255), ChaveAlteracao VARCHAR(255), CodMotAfast VARCHAR(255), acumCargo VARCHAR(255),
  clauAsseg VARCHAR(255), codTreiCap1 VARCHAR(255), codTreiCap2 VARCHAR(255), cpfAntMD VARCHAR(255),
  descCompLocTrab VARCHAR(255), descSalVariavel1 VARCHAR(255), descSalVariavel2 VARCHAR(255),
  descSalVariavel3 VARCHAR(255), dscJorn1 VARCHAR(255), dscJorn2 VARCHAR(255), dscJorn3 VARCHAR(255),
  dscJorn4 VARCHAR(255), horNoturno VARCHAR(255), indAbonoPerm VARCHAR(255), indParcRemun VARCHAR(255),
  indRemunCargo VARCHAR(255), indTetoRGPS VARCHAR(255), matricAntMD VARCHAR(255), nmCargo VARCHAR(255),
  nmFuncao VARCHAR(255), nrInscrAprend VARCHAR(255), objDet VARCHAR(255), observacaoMD VARCHAR(255),
  tmpParc VARCHAR(255), obsContrTrab0 VARCHAR(255), obsContrTrab1 VARCHAR(255), obsContrTrab2 VARCHAR(255),
  obsContrTrab3 VARCHAR(255), obsContrTrab4 VARCHAR(255), obsContrTrab5 VARCHAR(255),
  obsContrTrab6 VARCHAR(255), obsContrTrab7 VARCHAR(255), obsContrTrab8 VARCHAR(255),
  obsContrTrab9 VARCHAR(255), obsContrTrab10 VARCHAR(255), obsContrTrab11 VARCHAR(255),
  obsContrTrab12 VARCHAR(255), obsContrTrab13 VARCHAR(255), obsContrTrab14 VARCHAR(255),
  obsContrTrab15 VARCHAR(255), obsContrTrab16 VARCHAR(255), obsContrTrab17 VARCHAR(255),
  obsContrTrab18 VARCHAR(255), obsContrTrab19 VARCHAR(255), obsContrTrab20 VARCHAR(255), dtAltCPFMD DATE,
  dtIngSvPub DATE, dtIngrCargo DATE, dtIniAbono DATE, dtIniCessao DATE, dtIniParc DATE, tmpResid SMALLINT,
  tpInscAnt SMALLINT, tpInscOrigemTSVDS SMALLINT, tpInscrAprend SMALLINT,
  justprorr1 VARCHAR(255), justprorr2 VARCHAR(255), justprorr3 VARCHAR(255), justprorr4 VARCHAR(255), dscAlt VARCHAR(255), dtEf DATE,
  PRIMARY KEY (DataGeracao, HoraGeracao, CodEmpresa, NroFilial, chvIdentificacao));

-- The dependants sent with a worker's event.
CREATE TABLE ESO_CAD_TRABALHADOR_DEP (
  DataGeracao DATE NOT NULL, HoraGeracao VARCHAR(8) NOT NULL, CodEmpresa VARCHAR(10) NOT NULL, NroFilial SMALLINT NOT NULL,
  chvIdentificacao VARCHAR(30) NOT NULL, NroDependente SMALLINT NOT NULL, cpfTrab VARCHAR(11), nisTrab VARCHAR(11), CodPessoa INTEGER,
  matricula VARCHAR(30), tpDep VARCHAR(2), nomeDep VARCHAR(60), dtNascto DATE, cpfDep VARCHAR(11), sexoDep VARCHAR(1), depIRRF VARCHAR(1),
  depSF VARCHAR(1), depRPPS VARCHAR(1), depFinsPrev VARCHAR(1), depPlan VARCHAR(1), incTrab VARCHAR(1), ChaveAlteracao VARCHAR(1),
  PRIMARY KEY (DataGeracao, HoraGeracao, CodEmpresa, NroFilial, chvIdentificacao, NroDependente));

-- The people's lotação, and the company's lotações (hierarchical codes).
CREATE TABLE PESSOA_FUNC (
  pfuCodPessoa INTEGER PRIMARY KEY, pfuCodLotacao VARCHAR(20),
  pfuDtInicioContrato DATE, pfuDtTermProrrogContr DATE, pfuDtTerminoContrato DATE, pfuCodGRPS SMALLINT,
  pfuESCodCateg VARCHAR(255), pfuESDesMotCtrPrazo VARCHAR(255), pfuObservacao VARCHAR(255),
  pfuTipoContrato VARCHAR(255), pfuTipoSalario VARCHAR(255));
CREATE TABLE LOTACAO (
  lotCodEmpresa VARCHAR(10) NOT NULL, lotCodLotacao VARCHAR(20) NOT NULL, lotDenominacao VARCHAR(100), lotHabilitado SMALLINT,
  PRIMARY KEY (lotCodEmpresa, lotCodLotacao));

-- The company's GPS: how contributions are collected and the collection's registration numbers.
CREATE TABLE GRPS (
  CodEmpresa VARCHAR(10) NOT NULL, CodGRPS SMALLINT NOT NULL, ESTipoRecolhimento SMALLINT, CodCEIRecolhCEI VARCHAR(14), CodCAEPF VARCHAR(14),
  CodCgcTomador VARCHAR(14), ESTipoEmpresaTomador VARCHAR(1), ESCPFTomador VARCHAR(11), CodTipoLogradouro VARCHAR(4), EndRuaCEI VARCHAR(100),
  EndNumeroCEI VARCHAR(10), EndComplemCEI VARCHAR(30), EndBairroCEI VARCHAR(60), EndCEPCEI VARCHAR(8), CodMunIBGE VARCHAR(7), EndEstadoCEI VARCHAR(2),
  PRIMARY KEY (CodEmpresa, CodGRPS));

-- The risk map (occupational health): risk records of the company by branch (0 all), lotação prefix and cargo ("0" all).
CREATE TABLE SAU_MAPA_RISCO (
  CodEmpresa VARCHAR(10) NOT NULL, NroFilial SMALLINT NOT NULL, CodLotacao VARCHAR(20) NOT NULL, CodCargo VARCHAR(20) NOT NULL,
  CodGrupoRisco VARCHAR(10) NOT NULL, CodRisco VARCHAR(10) NOT NULL, DataRegistro DATE NOT NULL, codAgente VARCHAR(20),
  GerCodGpsVinculada VARCHAR(10), GerLocalAmbiente SMALLINT, PrestServTercTpInscr VARCHAR(1), PrestServTercNrInscr VARCHAR(14),
  GerNomeAmbiente VARCHAR(100), GerDescrAmbiente1 VARCHAR(255), GerDescrAmbiente2 VARCHAR(255), GerDescrAmbiente3 VARCHAR(255),
  GerDescrAmbiente4 VARCHAR(255), GerDescrAmbiente5 VARCHAR(255), GerDescrAmbiente6 VARCHAR(255), GerDescrAmbiente7 VARCHAR(255),
  GerDescrAmbiente8 VARCHAR(255), GerDescrAmbiente9 VARCHAR(255), GerDescrAmbiente10 VARCHAR(255), GerDescrAmbiente11 VARCHAR(255),
  GerDescrAmbiente12 VARCHAR(255), GerDescrAmbiente13 VARCHAR(255), GerDescrAmbiente14 VARCHAR(255), GerDescrAmbiente15 VARCHAR(255),
  GerDescrAmbiente16 VARCHAR(255), GerDescrAmbiente17 VARCHAR(255), GerDescrAmbiente18 VARCHAR(255), GerDescrAmbiente19 VARCHAR(255),
  GerDescrAmbiente20 VARCHAR(255), GerDescrAmbiente21 VARCHAR(255), GerDescrAmbiente22 VARCHAR(255), GerDescrAmbiente23 VARCHAR(255),
  GerDescrAmbiente24 VARCHAR(255), GerDescricaoRisco VARCHAR(255), GerDescricaoRisco1 VARCHAR(255), GerDescricaoRisco2 VARCHAR(255),
  GerDescricaoRisco3 VARCHAR(255), GerEpiNaoUsado SMALLINT, GerProtecaoEpiEpc SMALLINT, GerIntensConcentracao VARCHAR(20),
  GerTecnicaUtilizada VARCHAR(255), GerLimiteTolerancia VARCHAR(20), HierarquiaMedProtColetiva SMALLINT, Insalubridade SMALLINT,
  Periculosidade SMALLINT, AposEspecial SMALLINT, GerDataEliminacaoRisco DATE,
  PRIMARY KEY (CodEmpresa, NroFilial, CodLotacao, CodCargo, CodGrupoRisco, CodRisco, DataRegistro));

-- The EPI/EPC equipment of a risk map record.
CREATE TABLE SAU_MP_RS_EQP (
  CodEmpresa VARCHAR(10) NOT NULL, NroFilial SMALLINT NOT NULL, CodLotacao VARCHAR(20) NOT NULL, CodCargo VARCHAR(20) NOT NULL,
  CodGrupoRisco VARCHAR(10) NOT NULL, CodRisco VARCHAR(10) NOT NULL, DataRegistro DATE NOT NULL, codEquipamento VARCHAR(20) NOT NULL,
  tpEpiEpc SMALLINT, ESEficaciaEpiEpc SMALLINT, NroCaEpi VARCHAR(20), Denominacao VARCHAR(255), DescrEquipamento1 VARCHAR(255),
  DescrEquipamento2 VARCHAR(255), DescrEquipamento3 VARCHAR(255), DescrEquipamento4 VARCHAR(255), ESReqEPIMedProtecao VARCHAR(1),
  ESReqEPICodFuncionamento VARCHAR(1), ESReqEPIPrazoValidade VARCHAR(1), ESReqEPIPeriodoTroca VARCHAR(1), ESReqEPIHigienizacao VARCHAR(1),
  ESReqEPIManutencao VARCHAR(1), ESReqEPIUsoIninterrupto VARCHAR(1),
  PRIMARY KEY (CodEmpresa, NroFilial, CodLotacao, CodCargo, CodGrupoRisco, CodRisco, DataRegistro, codEquipamento));

-- The eSocial work environments by risk that the risk-map generators write (code 000F + lotação [+ _cargo]).
CREATE TABLE ESO_SAU_LOT_CRG_RISCO (
  CodEmpresa VARCHAR(10) NOT NULL, NroFilial SMALLINT NOT NULL, CodLotacao VARCHAR(20) NOT NULL, CodCargo VARCHAR(20) NOT NULL,
  CodAmbiente VARCHAR(50) NOT NULL, CodGrupoRisco VARCHAR(10) NOT NULL, CodRisco VARCHAR(10) NOT NULL, DataRegistro DATE NOT NULL,
  NomeAmbiente VARCHAR(100), DescrAmbiente0 VARCHAR(255), DescrAmbiente1 VARCHAR(255), DescrAmbiente2 VARCHAR(255), DescrAmbiente3 VARCHAR(255),
  DescrAmbiente4 VARCHAR(255), DescrAmbiente5 VARCHAR(255), DescrAmbiente6 VARCHAR(255), DescrAmbiente7 VARCHAR(255), DescrAmbiente8 VARCHAR(255),
  DescrAmbiente9 VARCHAR(255), DescrAmbiente10 VARCHAR(255), DescrAmbiente11 VARCHAR(255), DescrAmbiente12 VARCHAR(255),
  DescrAmbiente13 VARCHAR(255), DescrAmbiente14 VARCHAR(255), DescrAmbiente15 VARCHAR(255), DescrAmbiente16 VARCHAR(255),
  DescrAmbiente17 VARCHAR(255), DescrAmbiente18 VARCHAR(255), DescrAmbiente19 VARCHAR(255), DescrAmbiente20 VARCHAR(255),
  DescrAmbiente21 VARCHAR(255), DescrAmbiente22 VARCHAR(255), DescrAmbiente23 VARCHAR(255), dscFatRisc1 VARCHAR(255),
  dscFatRisc2 VARCHAR(255), dscFatRisc3 VARCHAR(255), dscFatRisc4 VARCHAR(255), LocalAmbiente SMALLINT, TpInscr SMALLINT,
  NrInscr VARCHAR(14), codLotacaoAmbiente VARCHAR(20), CodFtRiscoAmb VARCHAR(20), UtilizaEPC SMALLINT, eficaciaEpc VARCHAR(1),
  IntConc VARCHAR(20), tecMedicao VARCHAR(255), IntConcVlrDbl DOUBLE, GerLimiteTolerancia VARCHAR(20), UtilizaEPI SMALLINT,
  HierarquiaMedProtColetiva VARCHAR(1), Insalubridade VARCHAR(1), Periculosidade VARCHAR(1), AposentEsp VARCHAR(1),
  CodFtRiscoInsPer VARCHAR(1), CodFtRiscoApEsp VARCHAR(1), DataEliminacaoRisco DATE, CodEmpresaOrig VARCHAR(10),
  NroFilialOrig SMALLINT, codLotacaoOrig VARCHAR(20), CodCargoOrig VARCHAR(20), CodGrupoRiscoOrig VARCHAR(10), CodRiscoOrig VARCHAR(10),
  DataRegistroOrig DATE,
  PRIMARY KEY (CodEmpresa, NroFilial, CodLotacao, CodCargo, CodAmbiente, CodGrupoRisco, CodRisco, DataRegistro));

-- The EPI/EPC equipment of an eSocial work environment's risk.
CREATE TABLE ESO_SAU_LOT_CRG_RS_EPI (
  CodEmpresa VARCHAR(10) NOT NULL, CodAmbiente VARCHAR(50) NOT NULL, CodGrupoRisco VARCHAR(10) NOT NULL, CodRisco VARCHAR(10) NOT NULL,
  CodEquipamento VARCHAR(20) NOT NULL, CodAgente VARCHAR(20), EStpEpiEpc SMALLINT, ESeficaciaEpi VARCHAR(1), ESeficaciaEpc VARCHAR(1),
  NroCA VARCHAR(20), ESdscEpc VARCHAR(255), ESdscEpi1 VARCHAR(255), ESdscEpi2 VARCHAR(255), ESdscEpi3 VARCHAR(255), ESdscEpi4 VARCHAR(255),
  ESReqEPIMedProtecao VARCHAR(1), ESReqEPICodFuncionamento VARCHAR(1), ESReqEPIPrazoValidade VARCHAR(1), ESReqEPIPeriodoTroca VARCHAR(1),
  ESReqEPIHigienizacao VARCHAR(1), ESReqEPIManutencao VARCHAR(1), ESReqEPIUsoIninterrupto VARCHAR(1),
  PRIMARY KEY (CodEmpresa, CodAmbiente, CodGrupoRisco, CodRisco, CodEquipamento));

-- Work schedules and their days (DiaVariavel 0 the week days, 1 the variable days; hours as HHMM).
CREATE TABLE HORARIO (
  CodEmpresa VARCHAR(10) NOT NULL, CodHorario VARCHAR(10) NOT NULL, CodGrupo VARCHAR(10), Descricao VARCHAR(100), TipoJornada VARCHAR(1),
  ESTipoJornada SMALLINT, ESHorNoturno SMALLINT, ESHorDiaVariavel SMALLINT, ESperHorFlexivel SMALLINT, PRIMARY KEY (CodEmpresa, CodHorario));
CREATE TABLE HORARIO_DIA (
  CodEmpresa VARCHAR(10) NOT NULL, CodHorario VARCHAR(10) NOT NULL, DiaVariavel SMALLINT NOT NULL, DiaSemana SMALLINT NOT NULL,
  HoraInicioTurno1 VARCHAR(4), HoraFimTurno1 VARCHAR(4), HoraInicioTurno2 VARCHAR(4), HoraFimTurno2 VARCHAR(4), ESdurJornada SMALLINT,
  ESTipoIntervalo0 SMALLINT, ESTipoIntervalo1 SMALLINT, ESTipoIntervalo2 SMALLINT, ESTipoIntervalo3 SMALLINT, ESTipoIntervalo4 SMALLINT,
  ESTipoIntervalo5 SMALLINT, ESTipoIntervalo6 SMALLINT, ESTipoIntervalo7 SMALLINT, ESTipoIntervalo8 SMALLINT,
  ESTpIntervFx1Ini VARCHAR(4), ESTpIntervFx1Fim VARCHAR(4), ESTpIntervFx2Ini VARCHAR(4), ESTpIntervFx2Fim VARCHAR(4),
  ESTpIntervFx3Ini VARCHAR(4), ESTpIntervFx3Fim VARCHAR(4), ESTpIntervFx4Ini VARCHAR(4), ESTpIntervFx4Fim VARCHAR(4),
  ESTpIntervFx5Ini VARCHAR(4), ESTpIntervFx5Fim VARCHAR(4), ESTpIntervFx6Ini VARCHAR(4), ESTpIntervFx6Fim VARCHAR(4),
  ESTpIntervFx7Ini VARCHAR(4), ESTpIntervFx7Fim VARCHAR(4), ESTpIntervFx8Ini VARCHAR(4), ESTpIntervFx8Fim VARCHAR(4),
  ESdurInterv1 SMALLINT, ESdurInterv2 SMALLINT, ESdurInterv3 SMALLINT, ESdurInterv4 SMALLINT, ESdurInterv5 SMALLINT,
  ESdurInterv6 SMALLINT, ESdurInterv7 SMALLINT, ESdurInterv8 SMALLINT, PRIMARY KEY (CodEmpresa, CodHorario, DiaVariavel, DiaSemana));

-- A person's dependants.
CREATE TABLE DEPENDENTE (
  CodPessoa INTEGER NOT NULL, NroDepend SMALLINT NOT NULL, ESTpDepESocial VARCHAR(2), NomeDepend VARCHAR(60), DataNascDep DATE,
  CPFNumeroDigito VARCHAR(11), SexoDepend VARCHAR(1), ValidoIRRF SMALLINT, IdadeLimiteIRRF SMALLINT, ValidoSalFam SMALLINT,
  IdadeLimiteSF SMALLINT, ESIncapFisicaMental SMALLINT, PRIMARY KEY (CodPessoa, NroDepend));

-- Internships: teaching institutions and integration agents.
CREATE TABLE ESO_INST_ENSINO (
  CodInstEnsino VARCHAR(10) PRIMARY KEY, CNPJInstEnsino VARCHAR(14), NomeInstEnsino VARCHAR(100), DescLogradouroInst VARCHAR(100),
  NrLogradouroInst VARCHAR(10), BairroInst VARCHAR(60), CEPInst VARCHAR(8), CodMunicipioInst VARCHAR(7), UFInst VARCHAR(2));
CREATE TABLE ESO_AG_INTEGRACAO (CodAgenteIntegr VARCHAR(10) PRIMARY KEY, CNPJAgenteIntegr VARCHAR(14));

-- S-3000 exclusions of sent events.
CREATE TABLE ESO_EXCL_EVENTOS (
  DataGeracao DATE NOT NULL, HoraGeracao VARCHAR(8) NOT NULL, CodEmpresa VARCHAR(10) NOT NULL, NroFilial SMALLINT NOT NULL,
  Evento VARCHAR(10) NOT NULL, nrReciboEvento VARCHAR(40) NOT NULL, IndExportacao VARCHAR(1), Exportado VARCHAR(1), versao VARCHAR(10),
  tpAmb SMALLINT, procEmi SMALLINT, verProc VARCHAR(20), tpInscricao SMALLINT, nrInscricao VARCHAR(14), cpfTrab VARCHAR(11),
  nisTrab VARCHAR(11), indApuracao SMALLINT, perApuracao VARCHAR(7), idEvento VARCHAR(40), nrReciboRetorno VARCHAR(40),
  PRIMARY KEY (DataGeracao, HoraGeracao, CodEmpresa, NroFilial, Evento, nrReciboEvento));

-- The people's personal data (address, contact, kind of person) and natural-person data (documents, birth, disability).
CREATE TABLE PESSOA_PESS (
  pesCodPessoa INTEGER PRIMARY KEY,
  pesESEndCodMunicipio VARCHAR(255), pesESEndTpLogradouro VARCHAR(255), pesESExtBairro VARCHAR(255),
  pesESExtCodPostal VARCHAR(255), pesESExtComplemento VARCHAR(255), pesESExtDescLogradouro VARCHAR(255),
  pesESExtNomeCidade VARCHAR(255), pesESExtNrLogradouro VARCHAR(255), pesESExtPaisResidencia VARCHAR(255),
  pesESResidExterior SMALLINT, pesEmail VARCHAR(255), pesEndBairro VARCHAR(255), pesEndCEP VARCHAR(255),
  pesEndComplem VARCHAR(255), pesEndEstado VARCHAR(255), pesEndNumero VARCHAR(255), pesEndRua VARCHAR(255),
  pesTelefone VARCHAR(255), pesTipoPessoa VARCHAR(255));
CREATE TABLE PESSOA_FISICA (
  pfiCodPessoa INTEGER PRIMARY KEY, pfiPISNumeroDigito VARCHAR(11), pfiESCotaPNE VARCHAR(1),
  pfiDataNascimento DATE, pfiCPFNumeroDigito VARCHAR(255), pfiESDeficDeAuditiva SMALLINT,
  pfiESDeficDeIntelectual SMALLINT, pfiESDeficDeMental SMALLINT, pfiESDeficDeMotora SMALLINT,
  pfiESDeficDeVisual SMALLINT, pfiESDeficObservacao VARCHAR(255), pfiESDeficReabilitado SMALLINT,
  pfiESEstrClassifCond SMALLINT, pfiESEstrTmpResid SMALLINT, pfiESNascCodPaisNascto VARCHAR(255),
  pfiEstadoCivil VARCHAR(255), pfiGrauInstrucao VARCHAR(255), pfiNacionalidade VARCHAR(255),
  pfiSexo VARCHAR(255), pfiNomeSocial VARCHAR(255));

-- Contract and salary types with their eSocial codes, unions, schedule groups and toxicological exams.
CREATE TABLE TIPO_CONTRATO (tcoTipoContrato VARCHAR(10) PRIMARY KEY, tcoDenominacao VARCHAR(100), tcoESTipoContrato VARCHAR(1), tcoESClauAsseg VARCHAR(1));
CREATE TABLE TIPO_SALARIO (tsaTipoSalario VARCHAR(10) PRIMARY KEY, tsaDenominacao VARCHAR(100), tsaESUnidSalFixo SMALLINT);
CREATE TABLE SINDICATO (sinCodSindicato VARCHAR(10) PRIMARY KEY, sinNome VARCHAR(100), sinCNPJ VARCHAR(14), sinMesDataBase SMALLINT);
CREATE TABLE GRUPO_HORARIO (CodEmpresa VARCHAR(10) NOT NULL, CodGrupo VARCHAR(10) NOT NULL, QtdHorasSemanais DOUBLE, PRIMARY KEY (CodEmpresa, CodGrupo));
CREATE TABLE SAU_EXAME_TOXICOLOGICO (CodPessoa INTEGER NOT NULL, DataExame DATE NOT NULL, Resultado VARCHAR(100), PRIMARY KEY (CodPessoa, DataExame));

-- Kinds of person (employee, apprentice, intern ...) with their eSocial category and bond.
CREATE TABLE TIPO_PESSOA (
  tppCodTipoPessoa VARCHAR(10) PRIMARY KEY, tppDenominacao VARCHAR(100), tppESParticipaESocial SMALLINT, tppESTipoVinculo SMALLINT,
  tppESTipoCategoria SMALLINT);

-- Trainings: course attendances, events and courses with their eSocial training code, and regulatory trainings.
CREATE TABLE TRN_CURSO (crsCodEmpresa VARCHAR(10) NOT NULL, crsCodCurso VARCHAR(10) NOT NULL, crsDenominacao VARCHAR(100), crscodTreiCap VARCHAR(4), PRIMARY KEY (crsCodEmpresa, crsCodCurso));
CREATE TABLE TRN_EVENTO (eveCodEmpresa VARCHAR(10) NOT NULL, eveCodEvento VARCHAR(10) NOT NULL, eveCodCurso VARCHAR(10) NOT NULL, PRIMARY KEY (eveCodEmpresa, eveCodEvento, eveCodCurso));
CREATE TABLE CRL_TREINAMENTO (CodEmpresa VARCHAR(10) NOT NULL, CodEvento VARCHAR(10) NOT NULL, CodCurso VARCHAR(10) NOT NULL, CodPessoa INTEGER NOT NULL, PRIMARY KEY (CodEmpresa, CodEvento, CodCurso, CodPessoa));
CREATE TABLE CRL_CURSO (CodPessoa INTEGER NOT NULL, codTreiCap VARCHAR(4) NOT NULL, PRIMARY KEY (CodPessoa, codTreiCap));
CREATE TABLE TREINAM_NR (tnrCodPessoa INTEGER NOT NULL, tnrcodTreiCap VARCHAR(4) NOT NULL, PRIMARY KEY (tnrCodPessoa, tnrcodTreiCap));

-- Leaves, their kinds with the eSocial code, and the people's situations (2 away).
CREATE TABLE TIPO_AFASTAMENTO (tafTipoAfastamento VARCHAR(10) PRIMARY KEY, tafDenominacao VARCHAR(100), tafESCodESocial VARCHAR(2), tafESIntegraeSocial SMALLINT);
CREATE TABLE HIST_AFASTAMENTO (hafCodPessoa INTEGER NOT NULL, hafTipoAfastamento VARCHAR(10), hafDataInicioAfast DATE NOT NULL, hafDataRetorno DATE, PRIMARY KEY (hafCodPessoa, hafDataInicioAfast));
CREATE TABLE SITUACAO_PESSOA (sitCodPessoa INTEGER NOT NULL, sitCodSituacao VARCHAR(2), sitDataInicio DATE NOT NULL, sitDataFim DATE, PRIMARY KEY (sitCodPessoa, sitDataInicio));

-- Salary and bonus history with the reasons of change (HSTSALAR) and the bonus tables' values.
CREATE TABLE HSTSALAR (cadCodDetAssunto VARCHAR(10) PRIMARY KEY, cadDenominacao VARCHAR(100), cadCodRAIS INTEGER);
CREATE TABLE RGL_HISTORICO_SALARIAL (codPessoa INTEGER NOT NULL, codMotivo VARCHAR(10), ValorSalario DOUBLE, DataAlteracao DATE NOT NULL, PRIMARY KEY (codPessoa, DataAlteracao));
CREATE TABLE RGL_HISTORICO_GRATIFICACAO (
  codPessoa INTEGER NOT NULL, codMotivo VARCHAR(10), DataAlteracao DATE NOT NULL, CodEmpresaGratificacao VARCHAR(10), CodTabela VARCHAR(10),
  DataVigencia DATE, CodGratificacao VARCHAR(10), PRIMARY KEY (codPessoa, DataAlteracao));
CREATE TABLE GRATIF_VALOR (
  gvlCodEmpresa VARCHAR(10) NOT NULL, gvlCodTabela VARCHAR(10) NOT NULL, gvlDataVigencia DATE NOT NULL, gvlCodGratificacao VARCHAR(10) NOT NULL,
  gvlCodCBO VARCHAR(12), gvlDenominacao VARCHAR(100), PRIMARY KEY (gvlCodEmpresa, gvlCodTabela, gvlDataVigencia, gvlCodGratificacao));

-- The benefit events S-2410 (start), S-2416 (change), S-2418 (reactivation) and S-2420 (termination) of a generation.
CREATE TABLE ESO_S2410_BENEF_PREVID (
  DataGeracao DATE NOT NULL, HoraGeracao VARCHAR(8) NOT NULL, CodEmpresa VARCHAR(10) NOT NULL, Competencia INTEGER NOT NULL, NroFilial SMALLINT,
  cpfTrab VARCHAR(11), nisTrab VARCHAR(11), CodPessoa INTEGER, chvIdentificacao VARCHAR(30) NOT NULL, matricula VARCHAR(30), ESTipoCategoria SMALLINT,
  ESTipoVinculo SMALLINT, IndExportacao VARCHAR(1), Exportado VARCHAR(1), Evento VARCHAR(10), idEvento VARCHAR(40), indRetificacao SMALLINT,
  nrRecibo VARCHAR(40), tpAmb SMALLINT, procEmi SMALLINT, verProc VARCHAR(20), tpInscricao SMALLINT, nrInscricao VARCHAR(14), nomeTrab VARCHAR(70),
  cpfBenef VARCHAR(11), matrOrigem VARCHAR(30), cnpjOrigem VARCHAR(14), cadIni VARCHAR(1), nrBenef VARCHAR(20) NOT NULL, dtBenef DATE,
  tpBenef VARCHAR(4) NOT NULL, vrBenef DOUBLE, tpPlanRP SMALLINT, dscSit VARCHAR(255), indDecJud VARCHAR(1), indHomologTC VARCHAR(1),
  tpPenMorte SMALLINT, cpfInst VARCHAR(11), dtInst DATE, indAposentado VARCHAR(1), dtHomol DATE, nrAtoLegal VARCHAR(20),
  nrReciboRetorno VARCHAR(40), dtTermBeneficio DATE, mtvBeneficio VARCHAR(2), IndSitBenef SMALLINT, DtPublic DATE, SACnpjOrgaoAnt VARCHAR(14),
  SANrBeneficioAnt VARCHAR(20), SADtTransf DATE, SAObservacao VARCHAR(255), MDCpfAnt VARCHAR(11), MDNrBeneficioAnt VARCHAR(20),
  MDDtAltCpf DATE, MDObservacao VARCHAR(255),
  PRIMARY KEY (DataGeracao, HoraGeracao, CodEmpresa, Competencia, chvIdentificacao, tpBenef, nrBenef));
CREATE TABLE ESO_S2416_BENEF_PREVID (
  DataGeracao DATE NOT NULL, HoraGeracao VARCHAR(8) NOT NULL, CodEmpresa VARCHAR(10) NOT NULL, Competencia INTEGER NOT NULL, NroFilial SMALLINT,
  cpfTrab VARCHAR(11), nisTrab VARCHAR(11), CodPessoa INTEGER, chvIdentificacao VARCHAR(30) NOT NULL, matricula VARCHAR(30), ESTipoCategoria SMALLINT,
  ESTipoVinculo SMALLINT, IndExportacao VARCHAR(1), Exportado VARCHAR(1), Evento VARCHAR(10), idEvento VARCHAR(40), indRetificacao SMALLINT,
  nrRecibo VARCHAR(40), tpAmb SMALLINT, procEmi SMALLINT, verProc VARCHAR(20), tpInscricao SMALLINT, nrInscricao VARCHAR(14), nomeTrab VARCHAR(70),
  cpfBenef VARCHAR(11), nrReciboRetorno VARCHAR(40), tpBenef VARCHAR(4) NOT NULL, nrBenef VARCHAR(20) NOT NULL, dtBenef DATE,
  tpPlanRP SMALLINT, dscSit VARCHAR(255), indDecJud VARCHAR(1), indHomologTC VARCHAR(1), indSuspensao VARCHAR(1), tpPenMorte SMALLINT,
  nrAtoLegal VARCHAR(20), mtvSuspensao VARCHAR(2), dscSuspensao VARCHAR(255),
  PRIMARY KEY (DataGeracao, HoraGeracao, CodEmpresa, Competencia, chvIdentificacao, tpBenef, nrBenef));
CREATE TABLE ESO_S2418_BENEF_PREVID (
  DataGeracao DATE NOT NULL, HoraGeracao VARCHAR(8) NOT NULL, CodEmpresa VARCHAR(10) NOT NULL, Competencia INTEGER NOT NULL, NroFilial SMALLINT,
  cpfTrab VARCHAR(11), nisTrab VARCHAR(11), CodPessoa INTEGER, chvIdentificacao VARCHAR(30) NOT NULL, matricula VARCHAR(30), ESTipoCategoria SMALLINT,
  ESTipoVinculo SMALLINT, IndExportacao VARCHAR(1), Exportado VARCHAR(1), Evento VARCHAR(10), idEvento VARCHAR(40), indRetificacao SMALLINT,
  nrRecibo VARCHAR(40), tpAmb SMALLINT, procEmi SMALLINT, verProc VARCHAR(20), tpInscricao SMALLINT, nrInscricao VARCHAR(14), nomeTrab VARCHAR(70),
  cpfBenef VARCHAR(11), nrReciboRetorno VARCHAR(40), tpBenef VARCHAR(4) NOT NULL, nrBenef VARCHAR(20) NOT NULL, dtBenef DATE,
  dtEfetReativ DATE, dtEfeito DATE,
  PRIMARY KEY (DataGeracao, HoraGeracao, CodEmpresa, Competencia, chvIdentificacao, tpBenef, nrBenef));
CREATE TABLE ESO_S2420_BENEF_PREVID (
  DataGeracao DATE NOT NULL, HoraGeracao VARCHAR(8) NOT NULL, CodEmpresa VARCHAR(10) NOT NULL, Competencia INTEGER NOT NULL, NroFilial SMALLINT,
  cpfTrab VARCHAR(11), nisTrab VARCHAR(11), CodPessoa INTEGER, chvIdentificacao VARCHAR(30) NOT NULL, matricula VARCHAR(30), ESTipoCategoria SMALLINT,
  ESTipoVinculo SMALLINT, IndExportacao VARCHAR(1), Exportado VARCHAR(1), Evento VARCHAR(10), idEvento VARCHAR(40), indRetificacao SMALLINT,
  nrRecibo VARCHAR(40), tpAmb SMALLINT, procEmi SMALLINT, verProc VARCHAR(20), tpInscricao SMALLINT, nrInscricao VARCHAR(14), nomeTrab VARCHAR(70),
  cpfBenef VARCHAR(11), nrReciboRetorno VARCHAR(40), tpBenef VARCHAR(4) NOT NULL, nrBenef VARCHAR(20) NOT NULL, dtBenef DATE,
  mtvTermino VARCHAR(2), SUCnpjOrgaoSuc VARCHAR(14), SUNovoCpf VARCHAR(11),
  PRIMARY KEY (DataGeracao, HoraGeracao, CodEmpresa, Competencia, chvIdentificacao, tpBenef, nrBenef));

-- The SST event files imported (S-2210, S-2220, S-2230, S-2240), one row per file, and the log lines of each import run.
CREATE TABLE ESO_INTEGRA_SST (
  DataGeracao DATE, HoraGeracao VARCHAR(255), CodEmpresa VARCHAR(255) NOT NULL, Evento VARCHAR(255), idEvento VARCHAR(255),
  tpAmb VARCHAR(255), procEmi VARCHAR(255), verProc VARCHAR(255), idEventoTerc VARCHAR(255) NOT NULL, cpfTrab VARCHAR(255),
  matricula VARCHAR(255), nroRecibo VARCHAR(255), NroFilial SMALLINT, CodPessoa INTEGER, PRIMARY KEY (CodEmpresa, idEventoTerc));

CREATE TABLE ESO_INTEGRA_SST_LOG (
  DataGeracao DATE NOT NULL, HoraGeracao VARCHAR(255) NOT NULL, CodEmpresa VARCHAR(255) NOT NULL, textoLog VARCHAR(255),
  NroFilial SMALLINT NOT NULL, indexSeq INTEGER NOT NULL,
  PRIMARY KEY (DataGeracao, HoraGeracao, CodEmpresa, NroFilial, indexSeq));

-- The imported SST events: work accidents (CAT) with body parts and agents, health exams with their exams, leaves,
-- and work-environment conditions with their environments and activities, agents, EPIs and responsibles.
CREATE TABLE ESO_ACID_TRAB (
  DataGeracao DATE, HoraGeracao VARCHAR(255), CodEmpresa VARCHAR(255) NOT NULL, cpfTrab VARCHAR(255), nisTrab VARCHAR(255),
  CodPessoa VARCHAR(255), chvIdentificacao VARCHAR(255) NOT NULL, matricula VARCHAR(255), NroFilial SMALLINT NOT NULL,
  DtInicioIntervGeracao DATE, DtFinalIntervGeracao DATE, DtGeracao DATE, idEvento VARCHAR(255), IndExportacao VARCHAR(255),
  Exportado VARCHAR(255), Evento VARCHAR(255), nrRecibo VARCHAR(255), tpAmb VARCHAR(255), procEmi VARCHAR(255),
  verProc VARCHAR(255), tpInscricao VARCHAR(255), nrInscricao VARCHAR(255), nomeTrab VARCHAR(255), codCateg VARCHAR(255),
  nrReciboRetorno VARCHAR(255), indRetificacao SMALLINT, ESTipoCategoria SMALLINT, ESTipoVinculo SMALLINT,
  dtOcorrencia DATE NOT NULL, dtAcidente DATE, dtNascto DATE, dtObito DATE, dtAtendimento DATE, CodCargo VARCHAR(255),
  tpAcidente VARCHAR(255), HoraAcidente VARCHAR(255), horasTrabAntesAcidente VARCHAR(255), tpCat VARCHAR(255),
  indCatObito VARCHAR(255), indComunicPolicia VARCHAR(255), codSitGeradora VARCHAR(255), iniciatCAT VARCHAR(255),
  observacaoCAT VARCHAR(255), observacaoCAT1 VARCHAR(255), observacaoCAT2 VARCHAR(255), observacaoCAT3 VARCHAR(255),
  tpLocal VARCHAR(255), descLocal VARCHAR(255), tpLograd VARCHAR(255), descLogradouro VARCHAR(255),
  nrLogradouroLocal VARCHAR(255), complementoLocal VARCHAR(255), bairroLocal VARCHAR(255), cepLocal VARCHAR(255),
  CodMunicipio VARCHAR(255), uf VARCHAR(255), paisLocalAcid VARCHAR(255), codPostalLocalAcid VARCHAR(255),
  tpInscLocal VARCHAR(255), nrInscLocal VARCHAR(255), hrAtendimento VARCHAR(255), indInternacao VARCHAR(255),
  durTratamento VARCHAR(255), indAfastamento VARCHAR(255), dscLesao VARCHAR(255), descLesao1 VARCHAR(255),
  diagProvavel1 VARCHAR(255), codCID VARCHAR(255), Observacao1 VARCHAR(255), Observacao2 VARCHAR(255), Observacao3 VARCHAR(255),
  Observacao4 VARCHAR(255), nomeMedico VARCHAR(255), ideOC VARCHAR(255), nrCRM VARCHAR(255), ufCRM VARCHAR(255),
  nrCatOrigem VARCHAR(255), PRIMARY KEY (CodEmpresa, NroFilial, chvIdentificacao, dtOcorrencia));

CREATE TABLE ESO_ACID_TRAB_PATING (
  DataGeracao DATE, HoraGeracao VARCHAR(255), CodEmpresa VARCHAR(255) NOT NULL, cpfTrab VARCHAR(255), nisTrab VARCHAR(255),
  CodPessoa VARCHAR(255), chvIdentificacao VARCHAR(255) NOT NULL, matricula VARCHAR(255), NroFilial SMALLINT NOT NULL,
  DtOcorrencia DATE NOT NULL, codParteAtingida VARCHAR(255) NOT NULL, nomeParteAtingida VARCHAR(255), lateralidade VARCHAR(255),
  PRIMARY KEY (CodEmpresa, NroFilial, chvIdentificacao, DtOcorrencia, codParteAtingida));

CREATE TABLE ESO_ACID_TRAB_AGCAUS (
  DataGeracao DATE, HoraGeracao VARCHAR(255), CodEmpresa VARCHAR(255) NOT NULL, cpfTrab VARCHAR(255), nisTrab VARCHAR(255),
  CodPessoa VARCHAR(255), chvIdentificacao VARCHAR(255) NOT NULL, matricula VARCHAR(255), NroFilial SMALLINT NOT NULL,
  DtOcorrencia DATE NOT NULL, codAgenteCausador VARCHAR(255) NOT NULL, nomeAgenteCausador VARCHAR(255),
  PRIMARY KEY (CodEmpresa, NroFilial, chvIdentificacao, DtOcorrencia, codAgenteCausador));

CREATE TABLE ESO_MONIT_SAU_TRAB (
  DataGeracao DATE, HoraGeracao VARCHAR(255), CodEmpresa VARCHAR(255) NOT NULL, cpfTrab VARCHAR(255), nisTrab VARCHAR(255),
  CodPessoa VARCHAR(255), chvIdentificacao VARCHAR(255) NOT NULL, matricula VARCHAR(255), NroFilial SMALLINT NOT NULL,
  DtInicioIntervGeracao DATE, DtFinalIntervGeracao DATE, DtGeracao DATE, idEvento VARCHAR(255), IndExportacao VARCHAR(255),
  Exportado VARCHAR(255), Evento VARCHAR(255), nrRecibo VARCHAR(255), tpAmb VARCHAR(255), procEmi VARCHAR(255),
  verProc VARCHAR(255), tpInscricao VARCHAR(255), nrInscricao VARCHAR(255), nomeTrab VARCHAR(255), codCateg VARCHAR(255),
  nrReciboRetorno VARCHAR(255), indRetificacao SMALLINT, ESTipoCategoria SMALLINT, ESTipoVinculo SMALLINT, dtASO DATE NOT NULL,
  tpASO VARCHAR(255) NOT NULL, resultadoASO VARCHAR(255), nomeMedico VARCHAR(255), nrCRM VARCHAR(255), ufCRM VARCHAR(255),
  cpfResponsavelMonit VARCHAR(255), nomeResponsavelMonit VARCHAR(255), nrCRMRespMonit VARCHAR(255), ufCRMRespMonit VARCHAR(255),
  PRIMARY KEY (CodEmpresa, NroFilial, chvIdentificacao, dtASO, tpASO));

CREATE TABLE ESO_MONIT_SAU_EXAMES (
  DataGeracao DATE, HoraGeracao VARCHAR(255), CodEmpresa VARCHAR(255) NOT NULL, cpfTrab VARCHAR(255), nisTrab VARCHAR(255),
  CodPessoa VARCHAR(255), chvIdentificacao VARCHAR(255) NOT NULL, matricula VARCHAR(255), NroFilial SMALLINT NOT NULL,
  dtASO DATE NOT NULL, dtExame DATE, tpASO VARCHAR(255) NOT NULL, codExame VARCHAR(255) NOT NULL, descExame VARCHAR(255),
  procRealizado VARCHAR(255), ObsProc VARCHAR(255), ObsProc1 VARCHAR(255), ObsProc2 VARCHAR(255), ObsProc3 VARCHAR(255),
  ordemExame VARCHAR(255), indResultado VARCHAR(255),
  PRIMARY KEY (CodEmpresa, NroFilial, chvIdentificacao, dtASO, tpASO, codExame));

CREATE TABLE ESO_AF_TEMPORARIO (
  DataGeracao DATE, HoraGeracao VARCHAR(255), CodEmpresa VARCHAR(255) NOT NULL, cpfTrab VARCHAR(255), nisTrab VARCHAR(255),
  CodPessoa VARCHAR(255), chvIdentificacao VARCHAR(255) NOT NULL, matricula VARCHAR(255), NroFilial SMALLINT NOT NULL,
  DtInicioIntervGeracao DATE, DtFinalIntervGeracao DATE, DtGeracao DATE, idEvento VARCHAR(255), IndExportacao VARCHAR(255),
  Exportado VARCHAR(255), Evento VARCHAR(255), nrRecibo VARCHAR(255), tpAmb VARCHAR(255), procEmi VARCHAR(255),
  verProc VARCHAR(255), tpInscricao VARCHAR(255), nrInscricao VARCHAR(255), nomeTrab VARCHAR(255), codCateg VARCHAR(255),
  nrReciboRetorno VARCHAR(255), indRetificacao SMALLINT, ESTipoCategoria SMALLINT, ESTipoVinculo SMALLINT, dtAfastamento DATE,
  DtOcorrencia DATE NOT NULL, PerAqsDtInicio DATE, PerAqsDtFim DATE, dtRetorno DATE, codMotAfastamento VARCHAR(255),
  CodMotivo VARCHAR(255), infoMesmoMtv VARCHAR(255), observacaoAf1 VARCHAR(255), observacaoAf2 VARCHAR(255),
  observacaoAf3 VARCHAR(255), observacaoAf4 VARCHAR(255), cnpjCessionario VARCHAR(255), cnpjSindicato VARCHAR(255),
  MEcnpjMandElet VARCHAR(255), MEindRemunCargo VARCHAR(255), RetifNrProc VARCHAR(255), TpOcrAfast SMALLINT NOT NULL,
  tpAcidenteTransito SMALLINT, infoOnus SMALLINT, infoOnusRemuneracao SMALLINT, RetifOrigRetif SMALLINT, RetifTpProc SMALLINT,
  PRIMARY KEY (CodEmpresa, NroFilial, chvIdentificacao, DtOcorrencia, TpOcrAfast));

CREATE TABLE ESO_CN_AM_TR (
  DataGeracao DATE, HoraGeracao VARCHAR(255), CodEmpresa VARCHAR(255) NOT NULL, cpfTrab VARCHAR(255), nisTrab VARCHAR(255),
  CodPessoa VARCHAR(255), chvIdentificacao VARCHAR(255) NOT NULL, matricula VARCHAR(255), NroFilial SMALLINT NOT NULL,
  DtInicioIntervGeracao DATE, DtFinalIntervGeracao DATE, DtGeracao DATE, idEvento VARCHAR(255), IndExportacao VARCHAR(255),
  Exportado VARCHAR(255), Evento VARCHAR(255), nrRecibo VARCHAR(255), tpAmb VARCHAR(255), procEmi VARCHAR(255),
  verProc VARCHAR(255), tpInscricao VARCHAR(255), nrInscricao VARCHAR(255), nomeTrab VARCHAR(255), codCateg VARCHAR(255),
  nrReciboRetorno VARCHAR(255), indRetificacao SMALLINT, ESTipoCategoria SMALLINT, ESTipoVinculo SMALLINT,
  dtIniCondicao DATE NOT NULL, CodAmbiente VARCHAR(255), PRIMARY KEY (CodEmpresa, NroFilial, chvIdentificacao, dtIniCondicao));

CREATE TABLE ESO_CN_AM_TR_ATIV (
  DataGeracao DATE NOT NULL, HoraGeracao VARCHAR(255) NOT NULL, CodEmpresa VARCHAR(255) NOT NULL, cpfTrab VARCHAR(255),
  nisTrab VARCHAR(255), CodPessoa VARCHAR(255), chvIdentificacao VARCHAR(255) NOT NULL, matricula VARCHAR(255),
  NroFilial SMALLINT NOT NULL, CodAmbiente VARCHAR(255) NOT NULL, dscSetor VARCHAR(255), nrInsc VARCHAR(255),
  dscAtivDes VARCHAR(255), dscAtivDes1 VARCHAR(255), dscAtivDes2 VARCHAR(255), dscAtivDes3 VARCHAR(255), nroSeql SMALLINT,
  localAmbiente SMALLINT, tpInsc SMALLINT,
  PRIMARY KEY (DataGeracao, HoraGeracao, CodEmpresa, NroFilial, chvIdentificacao, CodAmbiente));

CREATE TABLE ESO_CN_AM_TR_RISCO (
  DataGeracao DATE NOT NULL, HoraGeracao VARCHAR(255) NOT NULL, CodEmpresa VARCHAR(255) NOT NULL, cpfTrab VARCHAR(255),
  nisTrab VARCHAR(255), CodPessoa VARCHAR(255), chvIdentificacao VARCHAR(255) NOT NULL, matricula VARCHAR(255),
  NroFilial SMALLINT NOT NULL, CodAmbiente VARCHAR(255) NOT NULL, codAgente VARCHAR(255) NOT NULL, dscFatRisc1 VARCHAR(255),
  dscFatRisc2 VARCHAR(255), dscFatRisc3 VARCHAR(255), dscFatRisc4 VARCHAR(255), intensidConcentracao VARCHAR(255),
  limTolerancia VARCHAR(255), unMed VARCHAR(255), tecMedicao VARCHAR(255), utilizacaoEPC VARCHAR(255), eficaciaEpc VARCHAR(255),
  utilizacaoEPI VARCHAR(255), CodGrupoRisco SMALLINT, CodRisco SMALLINT, tpAval SMALLINT,
  PRIMARY KEY (DataGeracao, HoraGeracao, CodEmpresa, NroFilial, chvIdentificacao, CodAmbiente, codAgente));

CREATE TABLE ESO_CN_AM_TR_EPI (
  DataGeracao DATE NOT NULL, HoraGeracao VARCHAR(255) NOT NULL, CodEmpresa VARCHAR(255) NOT NULL, cpfTrab VARCHAR(255),
  nisTrab VARCHAR(255), CodPessoa VARCHAR(255), chvIdentificacao VARCHAR(255) NOT NULL, matricula VARCHAR(255),
  NroFilial SMALLINT NOT NULL, CodAmbiente VARCHAR(255) NOT NULL, codAgente VARCHAR(255) NOT NULL,
  CodEquipamento VARCHAR(255) NOT NULL, caEPI VARCHAR(255), dscEpi1 VARCHAR(255), dscEpi2 VARCHAR(255), dscEpi3 VARCHAR(255),
  dscEpi4 VARCHAR(255), eficaciaEPI VARCHAR(255), medProtecao VARCHAR(255), condFuncionamento VARCHAR(255),
  usoIninterrupto VARCHAR(255), prazoValidade VARCHAR(255), periodicTroca VARCHAR(255), higienizacao VARCHAR(255),
  CodGrupoRisco SMALLINT, CodRisco SMALLINT,
  PRIMARY KEY (DataGeracao, HoraGeracao, CodEmpresa, NroFilial, chvIdentificacao, CodAmbiente, codAgente, CodEquipamento));

CREATE TABLE ESO_CN_AM_TR_RESP (
  DataGeracao DATE NOT NULL, HoraGeracao VARCHAR(255) NOT NULL, CodEmpresa VARCHAR(255) NOT NULL, cpfTrab VARCHAR(255),
  nisTrab VARCHAR(255), CodPessoa VARCHAR(255), chvIdentificacao VARCHAR(255) NOT NULL, matricula VARCHAR(255),
  NroFilial SMALLINT NOT NULL, CodAmbiente VARCHAR(255) NOT NULL, cpfResp VARCHAR(255) NOT NULL, dscOC VARCHAR(255),
  nrOcRegAmb VARCHAR(255), ufOcRegAmb VARCHAR(255), observacao1 VARCHAR(255), observacao2 VARCHAR(255), observacao3 VARCHAR(255),
  Observacao4 VARCHAR(255), ideOC SMALLINT,
  PRIMARY KEY (DataGeracao, HoraGeracao, CodEmpresa, NroFilial, chvIdentificacao, CodAmbiente, cpfResp));
-- The Social Security certificate (PrivSoc30.Rotina_Certificado_SS): the report names, the work
-- table of the configured code (setting CgrCodigo), the sub-establishments, the payrolls' cutoff
-- dates, the rescission documents, and the processes with their types.
CREATE TABLE Temp_NomeRel (NomeRel VARCHAR(100));
CREATE TABLE WRK_NumProg_1 (
  Sel_GR_CodGr INTEGER, Sel_codEst INTEGER, txt_CodFol INTEGER, txt_MesReferencia VARCHAR(6), txt_CodFunc VARCHAR(20),
  txt_CodFil5 VARCHAR(20), FL00116 VARCHAR(50), FL00118 VARCHAR(50), FL00119 VARCHAR(50), C005 VARCHAR(20));
CREATE TABLE CAD_SubEst (
  Est_CodEst INTEGER, SubEst_Tipo SMALLINT, SubEst_RazaoSocial VARCHAR(100), SubEst_CNPJ VARCHAR(14), SubEst_UF VARCHAR(2),
  SubEst_PensaoAliment VARCHAR(1));
CREATE TABLE CAD_Folha (Fol_CodFol INTEGER PRIMARY KEY, Fol_DtLimite DATETIME);
CREATE TABLE DOC_RESCISORIO (
  Fol_CodFol INTEGER, Doc_Tipo SMALLINT, Doc_PensaoEnv VARCHAR(1), Doc_DtDemissao DATETIME, Doc_Motivo VARCHAR(50));
CREATE TABLE TIPO_PROCESSO (
  TpP_CodTpProcesso INTEGER PRIMARY KEY, TpP_Sistema SMALLINT, TpP_Tipo SMALLINT, TpP_Sigla VARCHAR(20), TpP_Sequencia SMALLINT,
  TpP_NomeRel VARCHAR(100));
CREATE TABLE PROCESSO (Proc_Numero INTEGER PRIMARY KEY, TpP_CodTpProcesso INTEGER, Proc_Descricao VARCHAR(100));
