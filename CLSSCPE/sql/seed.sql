-- What a fresh install needs to log in: one city hall, a Supervisor and a "Nível 2" user.
INSERT INTO TbPrefeituraJU (Nome, Banner) VALUES ('PREFEITURA MUNICIPAL', 'Imagens/imagem.png');

INSERT INTO TbUsuarioJU (IDPrefeitura, Perfil, Login, Senha, Nome, Secretaria, Ativar, Celular, Email1)
VALUES (1, 'Supervisor', 'supervisor', 'supervisor123', 'SUPERVISOR DO SISTEMA', 'SECRETARIA DOS NEGÓCIOS JURÍDICOS', 'SIM', '11-99999-0001', 'supervisor@prefeitura.localhost');

INSERT INTO TbUsuarioJU (IDPrefeitura, Perfil, Login, Senha, Nome, Secretaria, Ativar, Celular, Email1)
VALUES (1, 'Nível 2', 'usuario', 'usuario123', 'USUÁRIO NÍVEL 2', 'SECRETARIA DOS NEGÓCIOS JURÍDICOS', 'SIM', '11-99999-0002', 'usuario@prefeitura.localhost');

-- The secretarias a new user of city hall 1 is placed in (the seeded users' one among them).
INSERT INTO TbSecretariaJU (IDPrefeitura, Secretaria) VALUES (1, 'SECRETARIA DOS NEGÓCIOS JURÍDICOS');
INSERT INTO TbSecretariaJU (IDPrefeitura, Secretaria) VALUES (1, 'SECRETARIA DE ADMINISTRAÇÃO');
INSERT INTO TbSecretariaJU (IDPrefeitura, Secretaria) VALUES (1, 'SECRETARIA DA FAZENDA');

-- The document species of city hall 1's correspondence (the five that internal documents number by themselves).
INSERT INTO TbEspecieDocJU (IDPrefeitura, EspecieDocto) VALUES (1, 'OFICIO');
INSERT INTO TbEspecieDocJU (IDPrefeitura, EspecieDocto) VALUES (1, 'MEMORANDO');
INSERT INTO TbEspecieDocJU (IDPrefeitura, EspecieDocto) VALUES (1, 'CIRCULAR');
INSERT INTO TbEspecieDocJU (IDPrefeitura, EspecieDocto) VALUES (1, 'REQUISIÇÃO');
INSERT INTO TbEspecieDocJU (IDPrefeitura, EspecieDocto) VALUES (1, 'ORDEM DE SERVIÇO');

-- Document types of ControleDeDocumentos (IDTipo 1 to 5, in this order).
INSERT INTO TbTipoDocumento (Documento) VALUES ('Ofício');
INSERT INTO TbTipoDocumento (Documento) VALUES ('Memorando');
INSERT INTO TbTipoDocumento (Documento) VALUES ('Circular');
INSERT INTO TbTipoDocumento (Documento) VALUES ('Requisição');
INSERT INTO TbTipoDocumento (Documento) VALUES ('Ordem de Serviço');

-- ControleDeDocumentos lets only the user IDs it names register and edit documents (11, 23 and 44
-- for every type): user 11 makes that job possible on a fresh install.
SET IDENTITY_INSERT TbUsuarioJU ON;
INSERT INTO TbUsuarioJU (IDUsuario, IDPrefeitura, Perfil, Login, Senha, Nome, Secretaria, Ativar)
VALUES (11, 1, 'Nível 1', 'documentos', 'documentos123', 'CONTROLE DE DOCUMENTOS', 'SECRETARIA DOS NEGÓCIOS JURÍDICOS', 'SIM');
SET IDENTITY_INSERT TbUsuarioJU OFF;

-- The providências a dispatch of city hall 1 chooses from (no screen registers them).
INSERT INTO TbProvidenciaJU (IDPrefeitura, Providencia) VALUES (1, 'PARA CONHECIMENTO');
INSERT INTO TbProvidenciaJU (IDPrefeitura, Providencia) VALUES (1, 'PARA MANIFESTAÇÃO');
INSERT INTO TbProvidenciaJU (IDPrefeitura, Providencia) VALUES (1, 'PARA PARECER');
INSERT INTO TbProvidenciaJU (IDPrefeitura, Providencia) VALUES (1, 'PARA PROVIDÊNCIAS');
INSERT INTO TbProvidenciaJU (IDPrefeitura, Providencia) VALUES (1, 'PARA ARQUIVAR');

-- The currencies a precatório's values are given in (no screen registers them).
INSERT INTO TbMoedaJU (TipoMoeda) VALUES ('R$');
INSERT INTO TbMoedaJU (TipoMoeda) VALUES ('UFESP');
INSERT INTO TbMoedaJU (TipoMoeda) VALUES ('UFIR');

-- A cartório user (TbUsuarioJU.Cartorio 'SIM'): only such a user may return processes in a batch
-- from the cartório search (LocalFisico/CartorioPesquisar).
INSERT INTO TbUsuarioJU (IDPrefeitura, Perfil, Login, Senha, Nome, Secretaria, Ativar, Cartorio)
VALUES (1, 'Nível 2', 'cartorio', 'cartorio123', 'USUÁRIO DO CARTÓRIO', 'SECRETARIA DOS NEGÓCIOS JURÍDICOS', 'SIM', 'SIM');

-- The Supervisor may send and receive on behalf of the other users (no screen sets this permission).
UPDATE TbUsuarioJU SET ReceberOutros = 'SIM' WHERE Login = 'supervisor';
