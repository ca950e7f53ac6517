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
  filCGCCompleto VARCHAR(14), filCPFNumero VARCHAR(11),
  PRIMARY KEY (filCodEmpresa, filNroFilial));

CREATE TABLE PESSOA_FIS_FUNC (
  pffCodPessoa INTEGER PRIMARY KEY, pffCodCargo VARCHAR(20), pffESMatrESocial INTEGER, pffESMatrESocialTx VARCHAR(30));

-- Code tables by name (TPBNPRPP benefit types, TPCEBNPR cessation reasons ...), read by pick lists and descriptions.
CREATE TABLE CAD_CARACTERISTICA (
  carTabela VARCHAR(10) NOT NULL, carCodigo VARCHAR(10) NOT NULL, carDescricao VARCHAR(255),
  PRIMARY KEY (carTabela, carCodigo));

-- The audit log written by oAudit.CR_Registra.
CREATE TABLE AUDITORIA (audData DATETIME, audUsuario VARCHAR(30), audCodEmpresa VARCHAR(10), audTexto VARCHAR(500));

-- Event generation control: events generated, events whose data changed since, the S-1000 receipt.
CREATE TABLE ESO_CTR_GER_EVENTO (
  CodEmpresa VARCHAR(10) NOT NULL, Evento VARCHAR(10) NOT NULL, Alterado SMALLINT DEFAULT 0, Gerado SMALLINT DEFAULT 0,
  nrReciboRetorno VARCHAR(40),
  PRIMARY KEY (CodEmpresa, Evento));

-- The states (code table ESTADO).
INSERT INTO CAD_CARACTERISTICA VALUES ('ESTADO', 'AC', 'Acre'), ('ESTADO', 'AL', 'Alagoas'), ('ESTADO', 'AP', 'Amapá'), ('ESTADO', 'AM', 'Amazonas'), ('ESTADO', 'BA', 'Bahia'), ('ESTADO', 'CE', 'Ceará'), ('ESTADO', 'DF', 'Distrito Federal'), ('ESTADO', 'ES', 'Espírito Santo'), ('ESTADO', 'GO', 'Goiás'), ('ESTADO', 'MA', 'Maranhão'), ('ESTADO', 'MT', 'Mato Grosso'), ('ESTADO', 'MS', 'Mato Grosso do Sul'), ('ESTADO', 'MG', 'Minas Gerais'), ('ESTADO', 'PA', 'Pará'), ('ESTADO', 'PB', 'Paraíba'), ('ESTADO', 'PR', 'Paraná'), ('ESTADO', 'PE', 'Pernambuco'), ('ESTADO', 'PI', 'Piauí'), ('ESTADO', 'RJ', 'Rio de Janeiro'), ('ESTADO', 'RN', 'Rio Grande do Norte'), ('ESTADO', 'RS', 'Rio Grande do Sul'), ('ESTADO', 'RO', 'Rondônia'), ('ESTADO', 'RR', 'Roraima'), ('ESTADO', 'SC', 'Santa Catarina'), ('ESTADO', 'SP', 'São Paulo'), ('ESTADO', 'SE', 'Sergipe'), ('ESTADO', 'TO', 'Tocantins');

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
