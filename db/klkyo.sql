-- The portal's database (DSN klkyo): users, their logins, the years each part is open for, and
-- the system locks. Names unquoted: PostgreSQL folds them to lower case as it does the code's SQL.

-- ==== 005_ALLANEX (portal) ====
CREATE TABLE kluser (
    id        varchar(20) PRIMARY KEY,
    pass      varchar(20) NOT NULL,
    name      varchar(60) NOT NULL DEFAULT '',
    tcd       integer NOT NULL,
    hcd       integer NOT NULL,
    ken       varchar(1) NOT NULL DEFAULT '0',   -- 1: prefecture user
    gap       varchar(1) NOT NULL DEFAULT '0',
    titan     varchar(1) NOT NULL DEFAULT '0',
    opt1      varchar(1) NOT NULL DEFAULT '0',
    opt2      varchar(1) NOT NULL DEFAULT '0',
    opt3      varchar(1) NOT NULL DEFAULT '0',
    klgetu    varchar(1) NOT NULL DEFAULT '0',
    klnen     varchar(1) NOT NULL DEFAULT '0',
    klhen     varchar(1) NOT NULL DEFAULT '0',
    kljis     varchar(1) NOT NULL DEFAULT '0',
    klbet2    varchar(1) NOT NULL DEFAULT '0',
    allanex   varchar(1) NOT NULL DEFAULT '0',
    chkiban   varchar(1) NOT NULL DEFAULT '0',
    elnorix   varchar(1) NOT NULL DEFAULT '0',
    telvenia  varchar(1) NOT NULL DEFAULT '0',
    chjigyo   varchar(1) NOT NULL DEFAULT '0',
    chhen     varchar(1) NOT NULL DEFAULT '0',
    gyomu     varchar(1) NOT NULL DEFAULT '0',
    nofu      varchar(1) NOT NULL DEFAULT '0',
    udate     timestamp
);

CREATE TABLE kllogin (
    id    varchar(20) NOT NULL,
    name  varchar(60),
    kbn   varchar(1),           -- 1: login, 2: password change
    date  timestamp NOT NULL
);

-- recseq 1 holds, for each part, the last year (yyyy) it is open for.
CREATE TABLE klnendo (
    recseq    integer PRIMARY KEY,
    klgetu    varchar(4) NOT NULL DEFAULT '0000',
    klnen     varchar(4) NOT NULL DEFAULT '0000',
    klhen     varchar(4) NOT NULL DEFAULT '0000',
    kljis     varchar(4) NOT NULL DEFAULT '0000',
    klbet2    varchar(4) NOT NULL DEFAULT '0000',
    allanex   varchar(4) NOT NULL DEFAULT '0000',
    chkiban   varchar(4) NOT NULL DEFAULT '0000',
    elnorix   varchar(4) NOT NULL DEFAULT '0000',
    telvenia  varchar(4) NOT NULL DEFAULT '0000',
    chjigyo   varchar(4) NOT NULL DEFAULT '0000',
    chhen     varchar(4) NOT NULL DEFAULT '0000',
    titan     varchar(4) NOT NULL DEFAULT '0000',
    gyomu     varchar(4) NOT NULL DEFAULT '0000',
    nofu      varchar(4) NOT NULL DEFAULT '0000'
);

-- One row per insurer: a part's flag 1 locks it for that insurer from the month in *_YM.
CREATE TABLE klsyslock (
    tcd integer NOT NULL, hcd integer NOT NULL, hnm varchar(60),
    klget integer DEFAULT 0, klget_ym varchar(10),
    klnen integer DEFAULT 0, klnen_ym varchar(10),
    klhen integer DEFAULT 0, klhen_ym varchar(10),
    kljis integer DEFAULT 0, kljis_ym varchar(10),
    klbet integer DEFAULT 0, klbet_ym varchar(10),
    allanex integer DEFAULT 0, allanex_ym varchar(10),
    klgyo integer DEFAULT 0, klgyo_ym varchar(10),
    chtui integer DEFAULT 0, chtui_ym varchar(10),
    chkib integer DEFAULT 0, chkib_ym varchar(10),
    elnorix integer DEFAULT 0, elnorix_ym varchar(10),
    telvenia integer DEFAULT 0, telvenia_ym varchar(10),
    chjig integer DEFAULT 0, chjig_ym varchar(10),
    chhen integer DEFAULT 0, chhen_ym varchar(10),
    chgyo integer DEFAULT 0, chgyo_ym varchar(10),
    klnou integer DEFAULT 0, klnou_ym varchar(10),
    kltan integer DEFAULT 0, kltan_ym varchar(10),
    klibu integer DEFAULT 0, klibu_ym varchar(10)
);

-- Seed: an insurer user of insurer 1 and a prefecture user, prefecture 13, every part open.
INSERT INTO kluser (id, pass, name, tcd, hcd, ken, gap, klgetu, klnen, klhen, kljis, klbet2, allanex,
                    chkiban, elnorix, telvenia, chjigyo, chhen, gyomu, nofu)
VALUES ('hoken001', 'pass001', '保険者一', 13, 1, '0', '0', '1', '1', '1', '1', '1', '1', '1', '1', '1', '1', '1', '1', '1'),
       ('hoken002', 'pass002', '保険者二', 13, 2, '0', '0', '1', '1', '1', '1', '1', '1', '1', '1', '1', '1', '1', '1', '1'),
       ('ken13',    'pass13',  '東京都担当', 13, 0, '1', '0', '1', '1', '1', '1', '1', '1', '1', '1', '1', '1', '1', '1', '1');

INSERT INTO klnendo VALUES (1, '2099', '2099', '2099', '2099', '2099', '2099', '2099', '2099', '2099', '2099', '2099', '2099', '2099', '2099');

INSERT INTO klsyslock (tcd, hcd, hnm) VALUES (13, 1, '一番市'), (13, 2, '二番町'), (13, 3, '三番村');
