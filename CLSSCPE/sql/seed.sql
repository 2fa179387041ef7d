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
