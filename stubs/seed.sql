-- Stand-in data: what the rest of the school application would have entered (one school, its
-- school years, classes, teachers, students, enrolments, users and a few records). Load after
-- db/schema.sql. Explicit ids; sequences are reset at the end.
-- Mail settings point at the stand-in mail server (stubs/SmtpSink) on localhost port 2525.

INSERT INTO escola (id, nome, nif, email, smtp_host, smtp_login, smtp_password, smtp_port, smtp_ssl) VALUES
(1, 'Escola Básica de Vale Verde', '600080129', 'secretaria@valeverde.example', 'localhost', '', '', 2525, false);

-- 2025 = 2025/26 (older year), 2026 = 2026/27 (current year).
INSERT INTO ano_letivo (ano, inicio_1p, fim_1p, inicio_2p, fim_2p, inicio_3p, fim_3p) VALUES
(2025, '2025-09-15', '2025-12-17', '2026-01-05', '2026-03-27', '2026-04-13', '2026-06-30'),
(2026, '2026-09-14', '2026-12-18', '2027-01-05', '2027-03-27', '2027-04-12', '2027-06-30');

-- nivel: 3 = 2º ciclo, 4 = 3º ciclo (NivelEnsino).
INSERT INTO ano (id, designacao, nivel) VALUES
(5, '5º ano', 3),
(7, '7º ano', 4),
(8, '8º ano', 4);

INSERT INTO turma (id, escola_id, ano_letivo, ano_id, nome) VALUES
(1, 1, 2025, 7, 'A'),
(2, 1, 2026, 8, 'A'),
(3, 1, 2026, 8, 'B'),
(4, 1, 2026, 5, 'C');

INSERT INTO disciplina (id, nome) VALUES
(1, 'Português'),
(2, 'Matemática'),
(3, 'Inglês'),
(4, 'História');

-- 1 coordinates 2, 3 and 4 in 2026/27 (and 2 in 2025/26); 3 has no short name; 4 is inactive;
-- 5 has no NIF and no phone.
INSERT INTO professor (id, escola_id, nome, nome_reduzido, numero_contribuinte, telefone, ativo) VALUES
(1, 1, 'Ana Maria Ferreira Costa', 'Ana Costa', '212345670', '912000001', true),
(2, 1, 'Bruno Miguel Santos Lopes', 'Bruno Lopes', '223456789', '912000002', true),
(3, 1, 'Carla Sofia Pereira Dias', NULL, '234567898', '912000003', true),
(4, 1, 'Duarte Nuno Almeida Rocha', 'Duarte Rocha', '245678907', '912000004', false),
(5, 1, 'Eva Marques Silva', 'Eva Silva', NULL, NULL, true);

INSERT INTO professor_coordenacao (ano_letivo, coordenador_id, professor_id) VALUES
(2025, 1, 2),
(2026, 1, 2),
(2026, 1, 3),
(2026, 1, 4);

-- 1: both guardian addresses; 2: personal only; 3: none; 4: institutional only.
INSERT INTO aluno (id, numero_processo, nome, ee_nome, ee_email_pessoal, ee_email_institucional) VALUES
(1, 1001, 'João Pedro Martins', 'Maria Martins', 'maria.martins@correio.example', 'ee1001@valeverde.example'),
(2, 1002, 'Beatriz Sousa Lima', 'Paulo Lima', 'paulo.lima@correio.example', NULL),
(3, 1003, 'Tiago Gomes Reis', NULL, NULL, NULL),
(4, 1004, 'Inês Carvalho Nunes', 'Rita Nunes', NULL, 'ee1004@valeverde.example'),
(5, 1205, 'Rui Fonseca Pinto', 'Luís Pinto', 'luis.pinto@correio.example', NULL);

-- Student 1 has an enrolment in each year; student 3 enrolled late (2026-10-05).
INSERT INTO matricula (id, aluno_id, turma_id, data_inicio, data_fim) VALUES
(1, 1, 1, '2025-09-15', '2026-06-30'),
(2, 1, 2, '2026-09-14', NULL),
(3, 2, 2, '2026-09-14', NULL),
(4, 3, 2, '2026-10-05', NULL),
(5, 4, 3, '2026-09-14', NULL),
(6, 5, 4, '2026-09-14', NULL);

-- Line 8 (student 2, English) is "NF".
INSERT INTO matricula_linha (id, matricula_id, disciplina_id, nao_frequenta, data_inicio, data_fim) VALUES
(1, 1, 1, false, NULL, NULL),
(2, 1, 2, false, NULL, NULL),
(3, 2, 1, false, NULL, NULL),
(4, 2, 2, false, NULL, NULL),
(5, 2, 3, false, NULL, NULL),
(6, 3, 1, false, NULL, NULL),
(7, 3, 2, false, NULL, NULL),
(8, 3, 3, true, NULL, NULL),
(9, 4, 1, false, NULL, NULL),
(10, 4, 2, false, NULL, NULL),
(11, 5, 1, false, NULL, NULL),
(12, 5, 2, false, NULL, NULL),
(13, 6, 1, false, NULL, NULL),
(14, 6, 2, false, NULL, NULL);

INSERT INTO tempo_letivo_turma (id, turma_id, hora_inicio, hora_termo) VALUES
(1, 1, '08:30', '09:20'),
(2, 1, '09:20', '10:10'),
(3, 2, '08:30', '09:20'),
(4, 2, '09:20', '10:10'),
(5, 2, '10:25', '11:15'),
(6, 2, '11:15', '12:05'),
(7, 2, '13:30', '14:20'),
(8, 3, '08:30', '09:20'),
(9, 3, '09:20', '10:10'),
(10, 3, '10:25', '11:15'),
(11, 4, '08:30', '09:20'),
(12, 4, '09:20', '10:10');

-- Class 4 has no behaviour settings (the services give it an empty one).
INSERT INTO config_turma_comportamento (turma_id, docente_publica_comportamento, disponibiliza_enderecos) VALUES
(1, true, true),
(2, true, true),
(3, false, false);

-- In class 2 grade 2 is no longer active (behaviour 4 keeps it).
INSERT INTO config_turma_comportamento_grau (turma_id, grau, descricao, positiva, ativo) VALUES
(1, 1, 'Muito bom', true, true),
(1, 2, 'Bom', true, true),
(1, 3, 'Perturbador', false, true),
(1, 4, 'Grave', false, true),
(1, 5, 'Muito grave', false, true),
(2, 1, 'Muito bom', true, true),
(2, 2, 'Bom', true, false),
(2, 3, 'Perturbador', false, true),
(2, 4, 'Grave', false, true),
(2, 5, 'Muito grave', false, true),
(3, 1, 'Muito bom', true, true),
(3, 2, 'Bom', true, true),
(3, 3, 'Perturbador', false, true),
(3, 4, 'Grave', false, true),
(3, 5, 'Muito grave', false, false);

INSERT INTO config_turma_comportamento_email (turma_id, email) VALUES
(1, 'direcao@valeverde.example'),
(2, 'direcao@valeverde.example'),
(2, 'subdiretor@valeverde.example');

-- Motive 4 and measure 4 are used by no record, so they can be deleted.
INSERT INTO motivo_disciplinar (id, escola_id, codigo, descricao) VALUES
(1, 1, 'M01', 'Agressão física a colega'),
(2, 1, 'M02', 'Desrespeito ao professor'),
(3, 1, 'M03', 'Danos em material escolar'),
(4, 1, 'M04', 'Uso do telemóvel na sala de aula durante as atividades letivas sem autorização');

INSERT INTO pena_disciplinar (id, escola_id, codigo, descricao) VALUES
(1, 1, 'P01', 'Advertência'),
(2, 1, 'P02', 'Ordem de saída da sala de aula'),
(3, 1, 'P03', 'Suspensão até 3 dias úteis'),
(4, 1, 'P04', 'Transferência de escola');

-- app_item 2 (AppItem.ENSINO_BASICO). Records 3 and 5 are open (no measure).
INSERT INTO registo_disciplinar (id, matricula_id, app_item, num_processo, data_ocorrencia, observacoes_ocorrencia,
                                 motivo_id, pena_id, data_pena, observacoes_pena, relator_id) VALUES
(1, 1, 2, 'PD-2025/003', '2026-02-10', 'Respondeu de forma insolente à professora.', 2, 1, '2026-02-17', 'Advertência registada.', 1),
(2, 2, 2, 'PD-2026/001', '2026-10-20', 'Empurrou um colega nas escadas.', 1, 3, '2026-10-27', 'Dois dias de suspensão.', 1),
(3, 2, 2, 'PD-2026/004', '2026-12-02', 'Riscou a mesa da sala 12.', 3, NULL, NULL, '', 2),
(4, 5, 2, 'PD-2026/002', '2026-11-05', 'Recusou-se a sair do telemóvel.', 2, 2, '2026-11-06', '', 1),
(5, 3, 2, 'PD-2026/003', '2026-11-20', 'Discussão com colega no recreio.', 1, NULL, NULL, '', NULL);

INSERT INTO registo_disciplinar_ficheiro (id, id_file, registo_disciplinar_id, file_name, description, content) VALUES
(1, '8c0b5f8e-1d7e-4a57-9c3e-2f4a1b6d7e01', 2, 'participacao.txt', 'Participação da ocorrência',
 convert_to('Participação: o aluno empurrou um colega nas escadas do bloco B.', 'UTF8'));

-- Behaviour 3 was sent to the guardian (registo_dt 1).
INSERT INTO registo_dt (id, enviado_em, assunto, texto, utilizador_id, tipo_utilizador, utilizador_nome, professor_id, ip) VALUES
(1, '2026-11-26 10:00', 'Registo de Comportamento', 'Participou muito bem no trabalho de grupo.', 1, 1, 'ana.costa', 1, '127.0.0.1');

INSERT INTO registo_dt_destinatario (id, registo_dt_id, nome, email, tipo) VALUES
(1, 1, 'Maria Martins', 'maria.martins@correio.example', 'pessoal');

-- Behaviours 1, 6, 7 are linked to disciplinary records; 1, 2, 6, 7 are known to management.
INSERT INTO comportamento (id, matricula_id, professor_id, disciplina_id, app_item, data, hora_inicio, hora_termo, texto,
                           grau, grau_descricao, grau_positivo, disponivel_ee, conhecimento_direcao, registo_dt_id, registo_disciplinar_id) VALUES
(1, 2, 2, 2, 2, '2026-10-15', '10:25', '11:15', 'Perturbou a aula repetidamente e não acatou as indicações do professor.', 3, 'Perturbador', false, false, true, NULL, 2),
(2, 2, 1, 1, 2, '2026-11-03', '08:30', '09:20', 'Usou linguagem ofensiva para com um colega.', 4, 'Grave', false, false, true, NULL, NULL),
(3, 2, 3, 3, 2, '2026-11-25', '09:20', '10:10', 'Participou muito bem no trabalho de grupo.', 1, 'Muito bom', true, true, false, 1, NULL),
(4, 2, 2, 2, 2, '2026-12-10', '11:15', '12:05', 'Ajudou os colegas na resolução dos exercícios.', 2, 'Bom', true, false, false, NULL, NULL),
(5, 3, 1, 1, 2, '2026-12-01', '15:00', '', 'Chegou atrasada e interrompeu a aula.', 3, 'Perturbador', false, false, false, NULL, NULL),
(6, 1, 1, 1, 2, '2026-01-20', '08:30', '09:20', 'Faltou ao respeito à professora.', 4, 'Grave', false, false, true, NULL, 1),
(7, 5, 2, 2, 2, '2026-11-04', '09:20', '10:10', 'Usou o telemóvel e recusou entregá-lo.', 4, 'Grave', false, false, true, NULL, 4);

-- 1: teacher 1 (class director of 8º A, coordinator), every permission on (and not limited to consulting).
-- 2: teacher 2, few flags (consults, creates; cannot edit or delete).
INSERT INTO utilizador (id, nome, tipo, professor_id, coordenador_escola,
    acoes_disc_aluno_controlo_total, acoes_disc_aluno_turma_controlo_total, acoes_disc_aluno_turma_apenas_consulta,
    acoes_disc_relator_controlo_total, acoes_disc_relator_consulta,
    acoes_disc_add_edit_controlo_total, acoes_disc_add_edit_edicao_avancada, acoes_disc_add_edit_usa_comportamentos, acoes_disc_add_edit_usa_relator,
    comport_aluno_add_edit_controlo_total, comport_aluno_matric_controlo_total, pesquisa_docentes_controlo_total,
    p_criar, p_editar, p_apagar) VALUES
(1, 'ana.costa', 1, 1, true,
    true, true, false,
    true, true,
    true, true, true, true,
    true, true, true,
    true, true, true),
(2, 'bruno.lopes', 1, 2, false,
    false, false, true,
    false, true,
    false, false, true, false,
    false, false, false,
    true, false, false);

SELECT setval(pg_get_serial_sequence('escola', 'id'), (SELECT max(id) FROM escola));
SELECT setval(pg_get_serial_sequence('turma', 'id'), (SELECT max(id) FROM turma));
SELECT setval(pg_get_serial_sequence('disciplina', 'id'), (SELECT max(id) FROM disciplina));
SELECT setval(pg_get_serial_sequence('professor', 'id'), (SELECT max(id) FROM professor));
SELECT setval(pg_get_serial_sequence('aluno', 'id'), (SELECT max(id) FROM aluno));
SELECT setval(pg_get_serial_sequence('matricula', 'id'), (SELECT max(id) FROM matricula));
SELECT setval(pg_get_serial_sequence('matricula_linha', 'id'), (SELECT max(id) FROM matricula_linha));
SELECT setval(pg_get_serial_sequence('tempo_letivo_turma', 'id'), (SELECT max(id) FROM tempo_letivo_turma));
SELECT setval(pg_get_serial_sequence('motivo_disciplinar', 'id'), (SELECT max(id) FROM motivo_disciplinar));
SELECT setval(pg_get_serial_sequence('pena_disciplinar', 'id'), (SELECT max(id) FROM pena_disciplinar));
SELECT setval(pg_get_serial_sequence('registo_disciplinar', 'id'), (SELECT max(id) FROM registo_disciplinar));
SELECT setval(pg_get_serial_sequence('registo_disciplinar_ficheiro', 'id'), (SELECT max(id) FROM registo_disciplinar_ficheiro));
SELECT setval(pg_get_serial_sequence('registo_dt', 'id'), (SELECT max(id) FROM registo_dt));
SELECT setval(pg_get_serial_sequence('registo_dt_destinatario', 'id'), (SELECT max(id) FROM registo_dt_destinatario));
SELECT setval(pg_get_serial_sequence('comportamento', 'id'), (SELECT max(id) FROM comportamento));
SELECT setval(pg_get_serial_sequence('utilizador', 'id'), (SELECT max(id) FROM utilizador));
