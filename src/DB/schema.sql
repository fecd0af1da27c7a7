-- MT1218 tables. PostgreSQL stands in for the store system's Oracle server.
CREATE TABLE IF NOT EXISTS m_tenpo (
    kaisya   integer      NOT NULL,
    cd       integer      NOT NULL,
    nm       varchar(40)  NOT NULL,
    PRIMARY KEY (kaisya, cd)
);
CREATE TABLE IF NOT EXISTS m_tanto (
    kaisya   integer      NOT NULL,
    cd       bigint       NOT NULL,
    nm       varchar(40)  NOT NULL,
    level    integer      NOT NULL DEFAULT 0,
    password integer      NOT NULL DEFAULT 0,   -- 0 = no password
    PRIMARY KEY (kaisya, cd)
);
CREATE TABLE IF NOT EXISTS m_syohn (
    kaisya   integer      NOT NULL,
    tenpo    integer      NOT NULL,
    cd       bigint       NOT NULL,             -- JAN
    nm       varchar(40)  NOT NULL,
    bumon    integer      NOT NULL DEFAULT 0,
    dkins    numeric(9)   NOT NULL DEFAULT 0,
    ukins    numeric(9)   NOT NULL DEFAULT 0,
    mix      integer      NOT NULL DEFAULT 0,   -- 0 = in no mix
    PRIMARY KEY (kaisya, tenpo, cd)
);
CREATE TABLE IF NOT EXISTS m_mixmt (
    kaisya   integer      NOT NULL,
    tenpo    integer      NOT NULL,
    cd       integer      NOT NULL,
    nm       varchar(40)  NOT NULL DEFAULT '',
    strdate  integer      NOT NULL DEFAULT 0,   -- yyyymmdd
    strtime  integer      NOT NULL DEFAULT 0,   -- hhmmss
    enddate  integer      NOT NULL DEFAULT 0,
    endtime  integer      NOT NULL DEFAULT 0,
    kosu1    integer      NOT NULL DEFAULT 0,
    kin1     integer      NOT NULL DEFAULT 0,
    kosu2    integer      NOT NULL DEFAULT 0,
    kin2     integer      NOT NULL DEFAULT 0,
    kosu3    integer      NOT NULL DEFAULT 0,
    kin3     integer      NOT NULL DEFAULT 0,
    tnmtno   integer      NOT NULL DEFAULT 0,
    pgmid    varchar(10)  NOT NULL DEFAULT '',
    tanto    bigint       NOT NULL DEFAULT 0,
    upddt    timestamp    NOT NULL DEFAULT now(),
    PRIMARY KEY (kaisya, tenpo, cd)
);
CREATE TABLE IF NOT EXISTS m_msg (
    kind     integer      NOT NULL,
    no       integer      NOT NULL,
    msg      varchar(200) NOT NULL,
    PRIMARY KEY (kind, no)
);
-- One row per record that the store's registers must receive.
CREATE TABLE IF NOT EXISTS t_send (
    seq      serial       PRIMARY KEY,
    file     varchar(10)  NOT NULL,             -- MIXMT / SYOHN
    kbn      integer      NOT NULL,             -- 1 register / 2 delete
    kaisya   integer      NOT NULL,
    tenpo    integer      NOT NULL,
    cd       bigint       NOT NULL,
    tnmtno   integer      NOT NULL,
    pgmid    varchar(10)  NOT NULL,
    senddt   timestamp    NOT NULL DEFAULT now()
);
INSERT INTO m_msg (kind, no, msg) VALUES
    (90, 90, '画面定義ファイルの指定に誤りがあります。')
ON CONFLICT DO NOTHING;
