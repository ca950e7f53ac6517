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
