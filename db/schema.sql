-- Tables read and written by the services of the disciplinary-actions and behaviour module
-- (lib/InovarServices), plus the host-side tables the example reads to build the signed-in
-- user's context (escola mail settings, ano_letivo, utilizador).
-- Load into an empty database. A foreign key the module passes as 0 is stored as NULL.

-- School, with the mail settings the host hands to the services (ConfigEmail).
CREATE TABLE escola (
    id            serial PRIMARY KEY,
    nome          text NOT NULL,
    nif           varchar(9) NOT NULL,
    email         text,
    smtp_host     text,
    smtp_login    text,
    smtp_password text,
    smtp_port     integer,
    smtp_ssl      boolean NOT NULL DEFAULT false
);

-- School year (ano = 2026 for 2026/27) with the dates of its three periods.
CREATE TABLE ano_letivo (
    ano       integer PRIMARY KEY,
    inicio_1p date NOT NULL,
    fim_1p    date NOT NULL,
    inicio_2p date NOT NULL,
    fim_2p    date NOT NULL,
    inicio_3p date NOT NULL,
    fim_3p    date NOT NULL
);

-- Grade year ("8º ano") and its teaching level (values of InovarServices.EnsinoBasico.NivelEnsino).
CREATE TABLE ano (
    id         integer PRIMARY KEY,
    designacao text NOT NULL,
    nivel      smallint NOT NULL
);

CREATE TABLE turma (
    id         serial PRIMARY KEY,
    escola_id  integer NOT NULL REFERENCES escola,
    ano_letivo integer NOT NULL REFERENCES ano_letivo,
    ano_id     integer NOT NULL REFERENCES ano,
    nome       text NOT NULL
);

CREATE TABLE disciplina (
    id   serial PRIMARY KEY,
    nome text NOT NULL
);

CREATE TABLE professor (
    id                  serial PRIMARY KEY,
    escola_id           integer NOT NULL REFERENCES escola,
    nome                text NOT NULL,
    nome_reduzido       text,
    numero_contribuinte text,
    telefone            text,
    ativo               boolean NOT NULL DEFAULT true
);

-- Teachers coordinated by a coordinator in a school year.
CREATE TABLE professor_coordenacao (
    ano_letivo     integer NOT NULL REFERENCES ano_letivo,
    coordenador_id integer NOT NULL REFERENCES professor,
    professor_id   integer NOT NULL REFERENCES professor,
    PRIMARY KEY (ano_letivo, coordenador_id, professor_id)
);

-- Student, with the guardian's name and e-mail addresses.
CREATE TABLE aluno (
    id                     serial PRIMARY KEY,
    numero_processo        integer NOT NULL,
    nome                   text NOT NULL,
    ee_nome                text,
    ee_email_pessoal       text,
    ee_email_institucional text
);

-- Enrolment of a student in a class (the class gives the school year).
CREATE TABLE matricula (
    id          serial PRIMARY KEY,
    aluno_id    integer NOT NULL REFERENCES aluno,
    turma_id    integer NOT NULL REFERENCES turma,
    data_inicio date NOT NULL,
    data_fim    date
);

-- Enrolment line: the student in one subject; nao_frequenta marks an "NF" line.
CREATE TABLE matricula_linha (
    id            serial PRIMARY KEY,
    matricula_id  integer NOT NULL REFERENCES matricula,
    disciplina_id integer NOT NULL REFERENCES disciplina,
    nao_frequenta boolean NOT NULL DEFAULT false,
    data_inicio   date,
    data_fim      date
);

-- Lesson slots of a class ("HH:mm").
CREATE TABLE tempo_letivo_turma (
    id          serial PRIMARY KEY,
    turma_id    integer NOT NULL REFERENCES turma,
    hora_inicio varchar(5) NOT NULL,
    hora_termo  varchar(5) NOT NULL
);

-- Behaviour settings of a class, its grades and the school-management addresses notified.
CREATE TABLE config_turma_comportamento (
    turma_id                      integer PRIMARY KEY REFERENCES turma,
    docente_publica_comportamento boolean NOT NULL DEFAULT false,
    disponibiliza_enderecos       boolean NOT NULL DEFAULT false
);

CREATE TABLE config_turma_comportamento_grau (
    turma_id  integer NOT NULL REFERENCES turma,
    grau      integer NOT NULL,
    descricao text NOT NULL DEFAULT '',
    positiva  boolean NOT NULL DEFAULT false,
    ativo     boolean NOT NULL DEFAULT true,
    PRIMARY KEY (turma_id, grau)
);

CREATE TABLE config_turma_comportamento_email (
    turma_id integer NOT NULL REFERENCES turma,
    email    text NOT NULL,
    PRIMARY KEY (turma_id, email)
);

CREATE TABLE motivo_disciplinar (
    id        serial PRIMARY KEY,
    escola_id integer NOT NULL REFERENCES escola,
    codigo    text NOT NULL,
    descricao text NOT NULL
);

CREATE TABLE pena_disciplinar (
    id        serial PRIMARY KEY,
    escola_id integer NOT NULL REFERENCES escola,
    codigo    text NOT NULL,
    descricao text NOT NULL
);

-- Disciplinary record; student, class and school year come from its enrolment.
CREATE TABLE registo_disciplinar (
    id                     serial PRIMARY KEY,
    matricula_id           integer NOT NULL REFERENCES matricula,
    app_item               smallint NOT NULL,
    num_processo           varchar(50) NOT NULL,
    data_ocorrencia        date NOT NULL,
    observacoes_ocorrencia text NOT NULL DEFAULT '',
    motivo_id              integer REFERENCES motivo_disciplinar,
    pena_id                integer REFERENCES pena_disciplinar,
    data_pena              date,
    observacoes_pena       text NOT NULL DEFAULT '',
    relator_id             integer REFERENCES professor
);

-- Files attached to a disciplinary record (deleted with it).
CREATE TABLE registo_disciplinar_ficheiro (
    id                     serial PRIMARY KEY,
    id_file                text NOT NULL,
    registo_disciplinar_id integer NOT NULL REFERENCES registo_disciplinar ON DELETE CASCADE,
    file_name              text NOT NULL,
    description            text NOT NULL DEFAULT '',
    content                bytea NOT NULL
);

-- A behaviour sent to the guardian by e-mail: who sent it and to whom.
CREATE TABLE registo_dt (
    id              serial PRIMARY KEY,
    enviado_em      timestamp NOT NULL,
    assunto         text NOT NULL,
    texto           text NOT NULL,
    utilizador_id   integer,
    tipo_utilizador integer,
    utilizador_nome text,
    professor_id    integer REFERENCES professor,
    ip              text
);

CREATE TABLE registo_dt_destinatario (
    id            serial PRIMARY KEY,
    registo_dt_id integer NOT NULL REFERENCES registo_dt,
    nome          text,
    email         text NOT NULL,
    tipo          text NOT NULL
);

-- Behaviour record of an enrolment. Deleting a disciplinary record unlinks its behaviours.
CREATE TABLE comportamento (
    id                     serial PRIMARY KEY,
    matricula_id           integer NOT NULL REFERENCES matricula,
    professor_id           integer NOT NULL REFERENCES professor,
    disciplina_id          integer NOT NULL REFERENCES disciplina,
    app_item               smallint NOT NULL,
    data                   date NOT NULL,
    hora_inicio            text NOT NULL DEFAULT '',
    hora_termo             text NOT NULL DEFAULT '',
    texto                  text NOT NULL,
    grau                   integer NOT NULL,
    grau_descricao         text NOT NULL DEFAULT '',
    grau_positivo          boolean NOT NULL DEFAULT false,
    disponivel_ee          boolean NOT NULL DEFAULT false,
    conhecimento_direcao   boolean NOT NULL DEFAULT false,
    registo_dt_id          integer REFERENCES registo_dt,
    registo_disciplinar_id integer REFERENCES registo_disciplinar ON DELETE SET NULL
);

-- Who changed what, from where (the user/IP arguments of the services).
CREATE TABLE log_operacao (
    id          serial PRIMARY KEY,
    quando      timestamp NOT NULL DEFAULT now(),
    utilizador  text,
    ip          text,
    operacao    text NOT NULL,
    tabela      text NOT NULL,
    registo_id  integer
);

-- Host side: the application user and the permission flags the host puts in its context
-- (ConfigExtra.* and ConfiguracaoDeAcesso.PCriar/PEditar/PApagar).
CREATE TABLE utilizador (
    id                                  serial PRIMARY KEY,
    nome                                text NOT NULL,
    tipo                                integer NOT NULL,
    professor_id                        integer REFERENCES professor,
    coordenador_escola                  boolean NOT NULL DEFAULT false,
    acoes_disc_aluno_controlo_total         boolean NOT NULL DEFAULT false,
    acoes_disc_aluno_turma_controlo_total   boolean NOT NULL DEFAULT false,
    acoes_disc_aluno_turma_apenas_consulta  boolean NOT NULL DEFAULT false,
    acoes_disc_relator_controlo_total       boolean NOT NULL DEFAULT false,
    acoes_disc_relator_consulta             boolean NOT NULL DEFAULT false,
    acoes_disc_add_edit_controlo_total      boolean NOT NULL DEFAULT false,
    acoes_disc_add_edit_edicao_avancada     boolean NOT NULL DEFAULT false,
    acoes_disc_add_edit_usa_comportamentos  boolean NOT NULL DEFAULT false,
    acoes_disc_add_edit_usa_relator         boolean NOT NULL DEFAULT false,
    comport_aluno_add_edit_controlo_total   boolean NOT NULL DEFAULT false,
    comport_aluno_matric_controlo_total     boolean NOT NULL DEFAULT false,
    pesquisa_docentes_controlo_total        boolean NOT NULL DEFAULT false,
    p_criar                             boolean NOT NULL DEFAULT false,
    p_editar                            boolean NOT NULL DEFAULT false,
    p_apagar                            boolean NOT NULL DEFAULT false
);
