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
  PRIMARY KEY (filCodEmpresa, filNroFilial));

CREATE TABLE PESSOA_FIS_FUNC (
  pffCodPessoa INTEGER PRIMARY KEY, pffCodCargo VARCHAR(20), pffESMatrESocial INTEGER, pffESMatrESocialTx VARCHAR(30));

-- Code tables by name (TPBNPRPP benefit types, TPCEBNPR cessation reasons ...), read by pick lists and descriptions.
CREATE TABLE CAD_CARACTERISTICA (
  carTabela VARCHAR(10) NOT NULL, carCodigo VARCHAR(10) NOT NULL, carDescricao VARCHAR(255),
  PRIMARY KEY (carTabela, carCodigo));

-- The audit log written by oAudit.CR_Registra.
CREATE TABLE AUDITORIA (audData DATETIME, audUsuario VARCHAR(30), audCodEmpresa VARCHAR(10), audTexto VARCHAR(500));

-- Event generation control: events whose data changed since they were generated.
CREATE TABLE ESO_CTR_GER_EVENTO (
  CodEmpresa VARCHAR(10) NOT NULL, Evento VARCHAR(10) NOT NULL, Alterado SMALLINT DEFAULT 0,
  PRIMARY KEY (CodEmpresa, Evento));

-- The states (code table ESTADO).
INSERT INTO CAD_CARACTERISTICA VALUES ('ESTADO', 'AC', 'Acre'), ('ESTADO', 'AL', 'Alagoas'), ('ESTADO', 'AP', 'Amapá'), ('ESTADO', 'AM', 'Amazonas'), ('ESTADO', 'BA', 'Bahia'), ('ESTADO', 'CE', 'Ceará'), ('ESTADO', 'DF', 'Distrito Federal'), ('ESTADO', 'ES', 'Espírito Santo'), ('ESTADO', 'GO', 'Goiás'), ('ESTADO', 'MA', 'Maranhão'), ('ESTADO', 'MT', 'Mato Grosso'), ('ESTADO', 'MS', 'Mato Grosso do Sul'), ('ESTADO', 'MG', 'Minas Gerais'), ('ESTADO', 'PA', 'Pará'), ('ESTADO', 'PB', 'Paraíba'), ('ESTADO', 'PR', 'Paraná'), ('ESTADO', 'PE', 'Pernambuco'), ('ESTADO', 'PI', 'Piauí'), ('ESTADO', 'RJ', 'Rio de Janeiro'), ('ESTADO', 'RN', 'Rio Grande do Norte'), ('ESTADO', 'RS', 'Rio Grande do Sul'), ('ESTADO', 'RO', 'Rondônia'), ('ESTADO', 'RR', 'Roraima'), ('ESTADO', 'SC', 'Santa Catarina'), ('ESTADO', 'SP', 'São Paulo'), ('ESTADO', 'SE', 'Sergipe'), ('ESTADO', 'TO', 'Tocantins');

-- Municipalities by state and IBGE code, for the process register's pick list.
CREATE TABLE CAD_MUNICIPIO (Estado VARCHAR(2), Denominacao VARCHAR(100), CodMunIBGE VARCHAR(7));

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
