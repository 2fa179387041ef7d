-- Database of the legal-process control system (T-SQL).

CREATE TABLE TbPrefeituraJU (
    IDPrefeitura INT IDENTITY(1,1) PRIMARY KEY,
    Nome VARCHAR(100) NOT NULL DEFAULT '',
    Banner VARCHAR(200) NOT NULL DEFAULT ''
);

CREATE TABLE TbUsuarioJU (
    IDUsuario INT IDENTITY(1,1) PRIMARY KEY,
    IDPrefeitura INT NOT NULL,
    Perfil VARCHAR(20) NOT NULL DEFAULT '',
    Login VARCHAR(50) NOT NULL DEFAULT '',
    Senha VARCHAR(50) NOT NULL DEFAULT '',
    Nome VARCHAR(100) NOT NULL DEFAULT '',
    Cargo VARCHAR(100) NOT NULL DEFAULT '',
    RG VARCHAR(20) NOT NULL DEFAULT '',
    RGOrgao VARCHAR(20) NOT NULL DEFAULT '',
    OAB VARCHAR(20) NOT NULL DEFAULT '',
    Endereco VARCHAR(100) NOT NULL DEFAULT '',
    Numero VARCHAR(10) NOT NULL DEFAULT '',
    Complemento VARCHAR(50) NOT NULL DEFAULT '',
    CEP VARCHAR(10) NOT NULL DEFAULT '',
    Bairro VARCHAR(50) NOT NULL DEFAULT '',
    Cidade VARCHAR(50) NOT NULL DEFAULT '',
    Estado VARCHAR(2) NOT NULL DEFAULT '',
    Celular VARCHAR(20) NOT NULL DEFAULT '',
    Fone VARCHAR(20) NOT NULL DEFAULT '',
    FoneRecado VARCHAR(20) NOT NULL DEFAULT '',
    Email1 VARCHAR(100) NOT NULL DEFAULT '',
    Email2 VARCHAR(100) NOT NULL DEFAULT '',
    Secretaria VARCHAR(100) NOT NULL DEFAULT '',
    Ativar VARCHAR(3) NOT NULL DEFAULT 'SIM',
    UsuarioAssessor VARCHAR(3) NOT NULL DEFAULT 'NÃO',
    Cartorio VARCHAR(3) NOT NULL DEFAULT 'NÃO',
    ReceberOutros VARCHAR(3) NOT NULL DEFAULT 'NÃO'
);

CREATE TABLE TbAuditoriaJU (
    IDAuditoria INT IDENTITY(1,1) PRIMARY KEY,
    IDPrefeitura INT NOT NULL,
    IDUsuario INT NOT NULL,
    Acao VARCHAR(1000) NOT NULL DEFAULT '',
    DataHora DATETIME NOT NULL
);

CREATE TABLE TbEnvioSMSJU (
    IDEnvio INT IDENTITY(1,1) PRIMARY KEY,
    IDPrefeitura INT NOT NULL,
    Tipo VARCHAR(10) NOT NULL DEFAULT '',
    IDProcesso INT NOT NULL,
    Numero VARCHAR(50) NOT NULL DEFAULT '',
    IDAuditoria INT NOT NULL
);

CREATE TABLE TbRito (
    IDRito INT IDENTITY(1,1) PRIMARY KEY,
    IDPrefeitura INT NOT NULL,
    Rito VARCHAR(100) NOT NULL DEFAULT ''
);

CREATE TABLE TbEvento (
    IDEvento INT IDENTITY(1,1) PRIMARY KEY,
    IDPrefeitura INT NOT NULL,
    Evento VARCHAR(100) NOT NULL DEFAULT ''
);

CREATE TABLE TbPrognostico (
    IDPrognostico INT IDENTITY(1,1) PRIMARY KEY,
    IDPrefeitura INT NOT NULL,
    Prognostico VARCHAR(100) NOT NULL DEFAULT ''
);

-- Subjects (Assunto), courts (Vara) and forums (Forum).
CREATE TABLE TbAssuntoJU (
    IDAssunto INT IDENTITY(1,1) PRIMARY KEY,
    IDPrefeitura INT NOT NULL,
    Assunto VARCHAR(200) NOT NULL DEFAULT '',
    Ativo VARCHAR(3) NOT NULL DEFAULT 'SIM'
);

CREATE TABLE TbVaraJU (
    IDVara INT IDENTITY(1,1) PRIMARY KEY,
    NomeVara VARCHAR(100) NOT NULL DEFAULT ''
);

CREATE TABLE TbForumJU (
    IDForum INT IDENTITY(1,1) PRIMARY KEY,
    IDPrefeitura INT NOT NULL,
    NomeForum VARCHAR(100) NOT NULL DEFAULT ''
);

CREATE TABLE TbSecretariaJU (
    IDSecretaria INT IDENTITY(1,1) PRIMARY KEY,
    IDPrefeitura INT NOT NULL,
    Secretaria VARCHAR(100) NOT NULL DEFAULT ''
);

CREATE TABLE TbParteJU (
    IDParte INT IDENTITY(1,1) PRIMARY KEY,
    IDPrefeitura INT NOT NULL,
    TipoPessoa VARCHAR(10) NOT NULL DEFAULT '',
    Nome VARCHAR(150) NOT NULL DEFAULT '',
    NomeContato VARCHAR(100) NOT NULL DEFAULT '',
    RG VARCHAR(20) NOT NULL DEFAULT '',
    CPF VARCHAR(20) NOT NULL DEFAULT '',
    Endereco VARCHAR(100) NOT NULL DEFAULT '',
    Numero VARCHAR(10) NOT NULL DEFAULT '',
    Complemento VARCHAR(50) NOT NULL DEFAULT '',
    CEP VARCHAR(10) NOT NULL DEFAULT '',
    Bairro VARCHAR(50) NOT NULL DEFAULT '',
    Cidade VARCHAR(50) NOT NULL DEFAULT '',
    Estado VARCHAR(2) NOT NULL DEFAULT '',
    Celular VARCHAR(20) NOT NULL DEFAULT '',
    Fone VARCHAR(20) NOT NULL DEFAULT '',
    FoneRecado VARCHAR(20) NOT NULL DEFAULT '',
    Email VARCHAR(100) NOT NULL DEFAULT '',
    Ativo VARCHAR(3) NOT NULL DEFAULT 'SIM',
    Obs VARCHAR(1000) NOT NULL DEFAULT '',
    Permite VARCHAR(3) NOT NULL DEFAULT '',
    Extra1 VARCHAR(100) NOT NULL DEFAULT '',
    Extra2 VARCHAR(100) NOT NULL DEFAULT ''
);

CREATE TABLE TbAdvogadoJU (
    IDAdvogado INT IDENTITY(1,1) PRIMARY KEY,
    IDPrefeitura INT NOT NULL,
    Nome VARCHAR(150) NOT NULL DEFAULT '',
    CPF VARCHAR(20) NOT NULL DEFAULT '',
    RG VARCHAR(20) NOT NULL DEFAULT '',
    OAB VARCHAR(20) NOT NULL DEFAULT '',
    Endereco VARCHAR(100) NOT NULL DEFAULT '',
    Numero VARCHAR(10) NOT NULL DEFAULT '',
    Complemento VARCHAR(50) NOT NULL DEFAULT '',
    CEP VARCHAR(10) NOT NULL DEFAULT '',
    Bairro VARCHAR(50) NOT NULL DEFAULT '',
    Cidade VARCHAR(50) NOT NULL DEFAULT '',
    Estado VARCHAR(2) NOT NULL DEFAULT '',
    Celular VARCHAR(20) NOT NULL DEFAULT '',
    Fone VARCHAR(20) NOT NULL DEFAULT '',
    FoneRecado VARCHAR(20) NOT NULL DEFAULT '',
    Email VARCHAR(100) NOT NULL DEFAULT '',
    Ativo VARCHAR(3) NOT NULL DEFAULT 'SIM',
    AdvogadoPrefeitura VARCHAR(3) NOT NULL DEFAULT 'NÃO'
);

CREATE TABLE TbArquivoAnexo (
    IDArquivo INT IDENTITY(1,1) PRIMARY KEY,
    Tipo INT NOT NULL,
    IDRegistro INT NOT NULL,
    Nome VARCHAR(255) NOT NULL DEFAULT '',
    Arquivo VARCHAR(255) NOT NULL DEFAULT ''
);

-- Correspondence (ofício, memorando, circular...), its document species and its dispatches to users.
CREATE TABLE TbEspecieDocJU (
    IDEspecie INT IDENTITY(1,1) PRIMARY KEY,
    IDPrefeitura INT NOT NULL,
    EspecieDocto VARCHAR(100) NOT NULL DEFAULT ''
);

CREATE TABLE TbCorrespondenciaJU (
    IDCorrespondencia INT IDENTITY(1,1) PRIMARY KEY,
    IDPrefeitura INT NOT NULL,
    IDUsuario INT NOT NULL,
    IDRemetente INT NOT NULL,
    Especie VARCHAR(100) NOT NULL DEFAULT '',
    Numero VARCHAR(50) NOT NULL DEFAULT '',
    Data DATETIME,
    DataRecebimento DATETIME,
    Assunto VARCHAR(1000) NOT NULL DEFAULT '',
    TemProcAdmin VARCHAR(3) NOT NULL DEFAULT 'NÃO',
    NumProcAdmin VARCHAR(50) NOT NULL DEFAULT '',
    NumProcJud VARCHAR(50) NOT NULL DEFAULT '',
    AnoProcAdmin INT NOT NULL DEFAULT 0,
    Autor VARCHAR(150) NOT NULL DEFAULT '',
    Destinatario VARCHAR(150) NOT NULL DEFAULT '',
    DocInterno VARCHAR(3) NOT NULL DEFAULT '',
    Andamento VARCHAR(1000) NOT NULL DEFAULT '',
    NumProcJudicial VARCHAR(50) NOT NULL DEFAULT ''
);

CREATE TABLE TbRemessaCJU (
    IDRemessa INT IDENTITY(1,1) PRIMARY KEY,
    IDCorrespondencia INT NOT NULL,
    IDOrigem INT NOT NULL,
    IDDestino INT NOT NULL,
    Providencia VARCHAR(200) NOT NULL DEFAULT '',
    Prazo INT NOT NULL DEFAULT 0,
    PrazoData DATETIME,
    DataHoraEnvio DATETIME NOT NULL,
    Lido VARCHAR(3) NOT NULL DEFAULT 'NÃO',
    Recebido VARCHAR(3) NOT NULL DEFAULT 'NÃO',
    DataHoraRecebimento DATETIME
);

-- Document control (ControleDeDocumentos): the five types and the documents, numbered per type.
CREATE TABLE TbTipoDocumento (
    IDTipo INT IDENTITY(1,1) PRIMARY KEY,
    Documento VARCHAR(50) NOT NULL DEFAULT ''
);

CREATE TABLE TbDocumento (
    IDDocumento INT IDENTITY(1,1) PRIMARY KEY,
    IDTipo INT NOT NULL,
    Numero INT NOT NULL,
    Data DATETIME,
    Assunto VARCHAR(500) NOT NULL DEFAULT '',
    IDUsuario INT NOT NULL,
    Destinatario VARCHAR(200) NOT NULL DEFAULT '',
    Andamento VARCHAR(1000) NOT NULL DEFAULT '',
    Referencia VARCHAR(200) NOT NULL DEFAULT '',
    Recebido VARCHAR(200) NOT NULL DEFAULT '',
    Orgao VARCHAR(100) NOT NULL DEFAULT ''
);

-- Judicial processes (ProcJudicial), their parties and lawyers, and the classifications some city halls use.
CREATE TABLE TbProcessoJJU (
    IDProcessoJ INT IDENTITY(1,1) PRIMARY KEY,
    IDPrefeitura INT NOT NULL,
    IDUsuario INT NOT NULL,
    DataHora DATETIME NOT NULL,
    Numero VARCHAR(50) NOT NULL DEFAULT '',
    DataDistribuicao DATETIME NULL,
    QtdeVolume VARCHAR(20) NOT NULL DEFAULT '',
    TipoProcesso VARCHAR(20) NOT NULL DEFAULT '',
    NumProcessoOrigem VARCHAR(50) NOT NULL DEFAULT '',
    AnoProcessoOrigem INT NOT NULL DEFAULT 0,
    NumOrdem VARCHAR(50) NOT NULL DEFAULT '',
    AnoOrdem INT NOT NULL DEFAULT 0,
    NomeForum VARCHAR(100) NOT NULL DEFAULT '',
    CartorioVara VARCHAR(150) NOT NULL DEFAULT '',
    Assunto VARCHAR(200) NOT NULL DEFAULT '',
    Obs VARCHAR(2000) NOT NULL DEFAULT '',
    Classificacao VARCHAR(100) NOT NULL DEFAULT '',
    TemProcAdmin VARCHAR(3) NOT NULL DEFAULT 'NÃO',
    NumProcAdmin VARCHAR(50) NOT NULL DEFAULT '',
    AnoProcAdmin INT NOT NULL DEFAULT 0,
    ValorCausa DECIMAL(18,2) NOT NULL DEFAULT 0,
    TemAnexos VARCHAR(3) NOT NULL DEFAULT 'NÃO',
    PrefeituraComo VARCHAR(20) NOT NULL DEFAULT '',
    NossoNumero VARCHAR(50) NOT NULL DEFAULT '',
    AnoNovoNumero INT NOT NULL DEFAULT 0,
    IDOrigem INT NOT NULL DEFAULT 0,
    Setor VARCHAR(100) NOT NULL DEFAULT '',
    Rito VARCHAR(100) NOT NULL DEFAULT '',
    Classificacao1 VARCHAR(100) NOT NULL DEFAULT '',
    Arquivado VARCHAR(3) NOT NULL DEFAULT 'NÃO',
    Importado VARCHAR(3) NOT NULL DEFAULT 'NÃO',
    Assessor VARCHAR(50) NOT NULL DEFAULT ''
);

CREATE TABLE TbRequerenteJU (
    IDRequerente INT IDENTITY(1,1) PRIMARY KEY,
    IDProcessoJ INT NOT NULL,
    IDParte INT NOT NULL
);

CREATE TABLE TbRequeridoJU (
    IDRequerido INT IDENTITY(1,1) PRIMARY KEY,
    IDProcessoJ INT NOT NULL,
    IDParte INT NOT NULL
);

CREATE TABLE TbProcAdvogadoJU (
    IDProcAdvogado INT IDENTITY(1,1) PRIMARY KEY,
    IDProcessoJ INT NOT NULL,
    IDAdvogado INT NOT NULL,
    Tipo INT NOT NULL
);

CREATE TABLE TbClassificacaoJU (
    IDClassificacao INT IDENTITY(1,1) PRIMARY KEY,
    IDPrefeitura INT NOT NULL,
    Classificacao VARCHAR(100) NOT NULL DEFAULT ''
);

-- Administrative processes: the process (IDAtual = the user holding it; Cartorio 'NÃO' = not in the
-- cartório), its interested parties, its dispatches (Recebido 'NÃO' until the recipient receives it)
-- and the providências a dispatch chooses from.
CREATE TABLE TbProcessoAJU (
    IDProcessoA INT IDENTITY(1,1) PRIMARY KEY,
    IDPrefeitura INT NOT NULL,
    IDUsuario INT NOT NULL,
    IDAtual INT NOT NULL,
    Numero VARCHAR(20) NOT NULL DEFAULT '',
    Data DATETIME,
    DataHora DATETIME NOT NULL,
    QtdeVolume VARCHAR(10) NOT NULL DEFAULT '',
    Tipo VARCHAR(10) NOT NULL DEFAULT '',
    NumProcPrincipal VARCHAR(20) NOT NULL DEFAULT '',
    AnoProcPrincipal INT NOT NULL DEFAULT 0,
    Assunto VARCHAR(200) NOT NULL DEFAULT '',
    Obs VARCHAR(1000) NOT NULL DEFAULT '',
    Classificacao VARCHAR(50) NOT NULL DEFAULT '',
    TemProcJudicial VARCHAR(3) NOT NULL DEFAULT '',
    NumProcJudicial VARCHAR(30) NOT NULL DEFAULT '',
    AnoProcJudicial INT NOT NULL DEFAULT 0,
    TemAnexo VARCHAR(3) NOT NULL DEFAULT '',
    ExpAviso VARCHAR(10) NOT NULL DEFAULT '',
    NumOrdem VARCHAR(20) NOT NULL DEFAULT '',
    AssessorResp VARCHAR(50) NOT NULL DEFAULT '',
    Importado VARCHAR(3) NOT NULL DEFAULT 'NÃO',
    ArqInterno VARCHAR(3) NOT NULL DEFAULT 'NÃO',
    Cartorio VARCHAR(3) NOT NULL DEFAULT 'NÃO'
);

CREATE TABLE TbInteressadoJU (
    IDInteressado INT IDENTITY(1,1) PRIMARY KEY,
    IDProcessoA INT NOT NULL,
    IDParte INT NOT NULL
);

CREATE TABLE TbRemessaAJU (
    IDRemessa INT IDENTITY(1,1) PRIMARY KEY,
    IDProcessoA INT NOT NULL,
    IDOrigem INT NOT NULL,
    IDDestino INT NOT NULL,
    Providencia VARCHAR(200) NOT NULL DEFAULT '',
    Prazo INT NOT NULL DEFAULT 0,
    PrazoData DATETIME,
    ExpAviso VARCHAR(3) NOT NULL DEFAULT '',
    ExpDocs VARCHAR(3) NOT NULL DEFAULT '',
    Lido VARCHAR(3) NOT NULL DEFAULT 'NÃO',
    DataHoraEnvio DATETIME NOT NULL,
    Recebido VARCHAR(3) NOT NULL DEFAULT 'NÃO',
    DataHoraRecebimento DATETIME
);

CREATE TABLE TbProvidenciaJU (
    IDProvidencia INT IDENTITY(1,1) PRIMARY KEY,
    IDPrefeitura INT NOT NULL,
    Providencia VARCHAR(200) NOT NULL DEFAULT ''
);

-- Precatórios: the precatório, its creditors (interested parties), its instalments and the
-- currencies its three values are given in.
CREATE TABLE TbPrecatorioJU (
    IDPrecatorio INT IDENTITY(1,1) PRIMARY KEY,
    IDPrefeitura INT NOT NULL,
    IDUsuario INT NOT NULL,
    DataHora DATETIME NOT NULL,
    NumOrdem VARCHAR(20) NOT NULL DEFAULT '',
    Natureza VARCHAR(20) NOT NULL DEFAULT '',
    NumOrdemTribunal VARCHAR(20) NOT NULL DEFAULT '',
    AnoOrdemTribunal INT NOT NULL DEFAULT 0,
    NumExecucao VARCHAR(30) NOT NULL DEFAULT '',
    AnoExecucao INT NOT NULL DEFAULT 0,
    NumProcJudicial VARCHAR(30) NOT NULL DEFAULT '',
    AnoProcJudicial INT NOT NULL DEFAULT 0,
    NumOrdemProcJudicial VARCHAR(20) NOT NULL DEFAULT '',
    AnoOrdemProcJudicial INT NOT NULL DEFAULT 0,
    NumProcAdmin VARCHAR(30) NOT NULL DEFAULT '',
    AnoProcAdmin INT NOT NULL DEFAULT 0,
    Obs VARCHAR(1000) NOT NULL DEFAULT '',
    ValorCondenacao FLOAT NOT NULL DEFAULT 0,
    ValorRequisitado FLOAT NOT NULL DEFAULT 0,
    ValorDevidoAtualizado FLOAT NOT NULL DEFAULT 0,
    DataValorAtualizado DATETIME,
    Assunto VARCHAR(200) NOT NULL DEFAULT '',
    TipoMoedaCond VARCHAR(20) NOT NULL DEFAULT '',
    TipoMoedaReq VARCHAR(20) NOT NULL DEFAULT '',
    TipoMoedaDev VARCHAR(20) NOT NULL DEFAULT '',
    Quitado VARCHAR(3) NOT NULL DEFAULT 'NÃO'
);

CREATE TABLE TbInteressadoPrecatorioJU (
    IDInteressadoPrecatorio INT IDENTITY(1,1) PRIMARY KEY,
    IDPrecatorio INT NOT NULL,
    IDParte INT NOT NULL
);

CREATE TABLE TbParcelaPrecatorioJU (
    IDParcela INT IDENTITY(1,1) PRIMARY KEY,
    IDPrecatorio INT NOT NULL,
    Item INT NOT NULL,
    AnoPgto INT NOT NULL DEFAULT 0,
    ValorPago FLOAT NOT NULL DEFAULT 0,
    DataPgto DATETIME,
    ValorDep FLOAT NOT NULL DEFAULT 0,
    NumDocto VARCHAR(50) NOT NULL DEFAULT ''
);

CREATE TABLE TbMoedaJU (
    IDMoeda INT IDENTITY(1,1) PRIMARY KEY,
    TipoMoeda VARCHAR(20) NOT NULL DEFAULT ''
);

-- Phases (andamentos) of a judicial process: the text (Providencia), the deadline in days and its
-- date, whether an alert was asked for, and the date of the phase (DataHoraEnvio).
CREATE TABLE TbFasesJU (
    IDFase INT IDENTITY(1,1) PRIMARY KEY,
    IDProcessoJ INT NOT NULL,
    IDUsuario INT NOT NULL,
    Providencia VARCHAR(2000) NOT NULL DEFAULT '',
    PrazoDias INT NOT NULL DEFAULT 0,
    PrazoData DATETIME,
    ExpAviso VARCHAR(3) NOT NULL DEFAULT 'NÃO',
    Email VARCHAR(3) NOT NULL DEFAULT 'NÃO',
    DataHoraEnvio DATETIME
);

-- Court publications linked to a judicial process (IDProcessoJ; Numero = the process number as
-- published): the publication date (Data), when it was registered (DataCadastrado), its text (Teor),
-- and whether it was read (Lida 'NÃO' until read, by IDUsuarioLeitura at DataHoraLeitura).
CREATE TABLE TbPublicacaoJU (
    IDPublicacao INT IDENTITY(1,1) PRIMARY KEY,
    IDPrefeitura INT NOT NULL,
    IDProcessoJ INT NOT NULL DEFAULT 0,
    Numero VARCHAR(50) NOT NULL DEFAULT '',
    Data DATETIME,
    DataCadastrado DATETIME,
    Teor VARCHAR(8000) NOT NULL DEFAULT '',
    Lida VARCHAR(3) NOT NULL DEFAULT 'NÃO',
    IDUsuarioLeitura INT NOT NULL DEFAULT 0,
    DataHoraLeitura DATETIME
);

CREATE TABLE TbMensagemJU (
    IDMensagem INT IDENTITY(1,1) PRIMARY KEY,
    IDPrefeitura INT NOT NULL,
    IDRemetente INT NOT NULL,
    IDDestinatario INT NOT NULL,
    Assunto VARCHAR(200) NOT NULL DEFAULT '',
    Mensagem VARCHAR(4000) NOT NULL DEFAULT '',
    DataEnvio DATETIME,
    Status VARCHAR(10) NOT NULL DEFAULT 'NÃO LIDA'
);

CREATE TABLE TbAgendaJU (
    IDAgenda INT IDENTITY(1,1) PRIMARY KEY,
    IDUsuario INT NOT NULL,
    Assunto VARCHAR(200) NOT NULL DEFAULT '',
    Referencia VARCHAR(200) NOT NULL DEFAULT '',
    Providencia VARCHAR(500) NOT NULL DEFAULT '',
    DataHora DATETIME
);

-- Dispatches of administrative processes to the cartório (Recebido 'NÃO' until a cartório user
-- receives them) and the cartório's returns to the user holding the process (Recebido 'NÃO' until
-- that user receives it).
CREATE TABLE TbRemessaCartorioJU (
    IDRemessaCartorio INT IDENTITY(1,1) PRIMARY KEY,
    IDProcessoA INT NOT NULL,
    IDUsuario INT NOT NULL,
    DataHoraEnvio DATETIME NOT NULL,
    Recebido VARCHAR(3) NOT NULL DEFAULT 'NÃO',
    IDUsuarioCartorio INT NOT NULL DEFAULT 0,
    DataHoraRecebimento DATETIME
);

CREATE TABLE TbCartorioDevolveJU (
    IDDevolve INT IDENTITY(1,1) PRIMARY KEY,
    IDProcessoA INT NOT NULL,
    IDUsuario INT NOT NULL,
    DataHora DATETIME NOT NULL,
    Recebido VARCHAR(3) NOT NULL DEFAULT 'NÃO'
);

-- Deadline-extension requests: the user holding an administrative process asks for more days on
-- the deadline of the dispatch (IDRemessa) that brought it to him; a supervisor authorizes them
-- (Status 'AUTORIZADA', possibly with other days, moving that dispatch's deadline) or refuses them
-- ('RECUSADA'), with a note (Obs).
CREATE TABLE TbSolicitacaoJU (
    IDSolicitacao INT IDENTITY(1,1) PRIMARY KEY,
    IDPrefeitura INT NOT NULL,
    IDProcessoA INT NOT NULL,
    IDRemessa INT NOT NULL,
    IDUsuario INT NOT NULL,
    DataHora DATETIME NOT NULL,
    Motivo VARCHAR(1000) NOT NULL DEFAULT '',
    DiasPrazoAtual INT NOT NULL DEFAULT 0,
    DataPrazoAtual DATETIME,
    DiasNovoPrazo INT NOT NULL DEFAULT 0,
    DataNovoPrazo DATETIME,
    Status VARCHAR(10) NOT NULL DEFAULT 'PENDENTE',
    Obs VARCHAR(1000) NOT NULL DEFAULT ''
);

-- Publications imported from the publications service (Consultas/ArquivoPublicacoes): one row per
-- publication (CodPublicacao/AnoPublicacao as the service numbers it), its day (DataPublicacao), the
-- process number as published (NumeroProcesso), the diário, órgão and vara, its text (Teor), the
-- note users add (Observacao), whether it was read (Lida), and the judicial process it is linked to
-- (IDProcessoJ, 0 = none) with the TbPublicacaoJU row that link created (IDPublicacao, 0 = none).
CREATE TABLE TbDetalhesArquivoPublicacaoJU (
    IDDetalhe INT IDENTITY(1,1) PRIMARY KEY,
    IDPrefeitura INT NOT NULL,
    CodPublicacao INT NOT NULL,
    AnoPublicacao INT NOT NULL,
    DataPublicacao DATETIME NOT NULL,
    NumeroProcesso VARCHAR(50) NOT NULL DEFAULT '',
    Diario VARCHAR(200) NOT NULL DEFAULT '',
    Orgao VARCHAR(200) NOT NULL DEFAULT '',
    Vara VARCHAR(200) NOT NULL DEFAULT '',
    Cidade VARCHAR(100) NOT NULL DEFAULT '',
    Teor VARCHAR(8000) NOT NULL DEFAULT '',
    Observacao VARCHAR(2000) NOT NULL DEFAULT '',
    Lida VARCHAR(3) NOT NULL DEFAULT 'NÃO',
    IDProcessoJ INT NOT NULL DEFAULT 0,
    IDPublicacao INT NOT NULL DEFAULT 0,
    DataImportacao DATETIME NOT NULL
);
