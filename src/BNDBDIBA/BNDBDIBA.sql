-- Schema della distinta base (PostgreSQL). Ogni tabella ha la colonna codditt (ditta).
-- I valori di default delle colonne sono anche i default delle nuove righe nelle griglie.

DROP TABLE IF EXISTS distbas, movdis, cicli, artico, tabumis, tabmaga, tabcent, tablavo, anagra, commess,
  artfasi, tabtagl, tabform, movdistt, movdistc, movdispk, distnote CASCADE;

-- Testate distinta base
CREATE TABLE distbas (
  codditt      varchar(12) NOT NULL,
  db_coddb     varchar(20) NOT NULL,
  db_fascialiv integer     NOT NULL DEFAULT 0,
  db_gruppo    char(1)     NOT NULL DEFAULT 'N',
  db_fantasma  char(1)     NOT NULL DEFAULT 'N',
  PRIMARY KEY (codditt, db_coddb)
);

-- Materiali (legami padre/componente)
CREATE TABLE movdis (
  codditt       varchar(12)   NOT NULL,
  md_coddb      varchar(20)   NOT NULL,
  md_riga       numeric(15,4) NOT NULL,
  md_codfigli   varchar(20)   NOT NULL DEFAULT '',
  md_unmis      varchar(3)    NOT NULL DEFAULT '',
  md_quant      numeric(18,5) NOT NULL DEFAULT 1,
  md_ump        varchar(3)    NOT NULL DEFAULT '',
  md_quantump   numeric(18,5) NOT NULL DEFAULT 0,
  md_sfrido     numeric(18,5) NOT NULL DEFAULT 0,
  md_perpz      numeric(18,2) NOT NULL DEFAULT 1,
  md_formula    varchar(50)   NOT NULL DEFAULT '',
  md_proven     char(1)       NOT NULL DEFAULT 'M',
  md_codmaga    integer       NOT NULL DEFAULT 0,
  md_ultmaga    integer       NOT NULL DEFAULT 0,
  md_ritardo    integer       NOT NULL DEFAULT 0,
  md_faseiniz   integer       NOT NULL DEFAULT 0,
  md_filtart    varchar(20)   NOT NULL DEFAULT '',
  md_filtart2   varchar(20)   NOT NULL DEFAULT '',
  md_dtinval    date          NOT NULL DEFAULT '1900-01-01',
  md_dtfival    date          NOT NULL DEFAULT '2099-12-31',
  md_coclie     integer       NOT NULL DEFAULT 0,
  md_commeca    integer       NOT NULL DEFAULT 0,
  md_lottoin    integer       NOT NULL DEFAULT 0,
  md_lottofi    integer       NOT NULL DEFAULT 999999999,
  md_perpian    numeric(18,2) NOT NULL DEFAULT 0,
  md_perpian2   numeric(18,2) NOT NULL DEFAULT 0,
  md_note       text          NOT NULL DEFAULT '',
  md_tipofigl   varchar(20)   NOT NULL DEFAULT '',
  md_sottopr    char(1)       NOT NULL DEFAULT 'N',
  md_interr     char(1)       NOT NULL DEFAULT 'N',
  md_misura1    numeric(18,4) NOT NULL DEFAULT 0,
  md_misura2    numeric(18,4) NOT NULL DEFAULT 0,
  md_misura3    numeric(18,4) NOT NULL DEFAULT 0,
  md_fasefigli  integer       NOT NULL DEFAULT 0,
  md_formqta    integer       NOT NULL DEFAULT 0,
  md_formmis1   integer       NOT NULL DEFAULT 0,
  md_formmis2   integer       NOT NULL DEFAULT 0,
  md_formmis3   integer       NOT NULL DEFAULT 0,
  md_fvallegame integer       NOT NULL DEFAULT 0,
  md_fistanza   integer       NOT NULL DEFAULT 0,
  md_fllapcp3   char(1)       NOT NULL DEFAULT 'N',
  md_flconvccp3 char(1)       NOT NULL DEFAULT 'N',
  md_flqtavcp3  char(1)       NOT NULL DEFAULT 'N',
  md_flqtaccp3  char(1)       NOT NULL DEFAULT 'N',
  md_tctipo     char(1)       NOT NULL DEFAULT ' ',
  md_tctaglia   varchar(10)   NOT NULL DEFAULT '',
  md_tcindtagl  integer       NOT NULL DEFAULT 0,
  md_tccodtap   integer       NOT NULL DEFAULT 0,
  md_tccodtaf   integer       NOT NULL DEFAULT 0,
  md_ultagg     date,
  md_opnome     varchar(20)   NOT NULL DEFAULT '',
  md_aggcp2     char(1)       NOT NULL DEFAULT 'N',
  PRIMARY KEY (codditt, md_coddb, md_riga)
);

-- Cicli di lavorazione (tempi in ore)
CREATE TABLE cicli (
  codditt       varchar(12)   NOT NULL,
  dd_coddb      varchar(20)   NOT NULL,
  dd_riga       numeric(15,4) NOT NULL,
  dd_fase       integer       NOT NULL DEFAULT 0,
  dd_codlavo    integer       NOT NULL DEFAULT 0,
  dd_terzista   char(1)       NOT NULL DEFAULT 'N',
  dd_codterz    integer       NOT NULL DEFAULT 0,
  dd_costopz    numeric(18,4) NOT NULL DEFAULT 0,
  dd_codcent    integer       NOT NULL DEFAULT 0,
  dd_temptra    numeric(18,6) NOT NULL DEFAULT 0,
  dd_tempatt    numeric(18,6) NOT NULL DEFAULT 0,
  dd_tempese    numeric(18,6) NOT NULL DEFAULT 0,
  dd_tempattmo  numeric(18,6) NOT NULL DEFAULT 0,
  dd_tempesemo  numeric(18,6) NOT NULL DEFAULT 0,
  dd_relazsuc   char(2)       NOT NULL DEFAULT 'FI',
  dd_filtart    varchar(20)   NOT NULL DEFAULT '',
  dd_filtart2   varchar(20)   NOT NULL DEFAULT '',
  dd_dtinval    date          NOT NULL DEFAULT '1900-01-01',
  dd_dtfival    date          NOT NULL DEFAULT '2099-12-31',
  dd_coclie     integer       NOT NULL DEFAULT 0,
  dd_commeca    integer       NOT NULL DEFAULT 0,
  dd_lottoin    integer       NOT NULL DEFAULT 0,
  dd_lottofi    integer       NOT NULL DEFAULT 999999999,
  dd_disegno    varchar(30)   NOT NULL DEFAULT '',
  dd_note       text          NOT NULL DEFAULT '',
  dd_indfraz    numeric(18,2) NOT NULL DEFAULT 0,
  dd_indsovr    numeric(18,2) NOT NULL DEFAULT 0,
  dd_livrecu    integer       NOT NULL DEFAULT 0,
  dd_codrepa    integer       NOT NULL DEFAULT 0,
  dd_perqta     numeric(18,2) NOT NULL DEFAULT 1,
  dd_magcent    integer       NOT NULL DEFAULT 0,
  dd_magtran    integer       NOT NULL DEFAULT 0,
  dd_fvallegame integer       NOT NULL DEFAULT 0,
  dd_fdesnote   integer       NOT NULL DEFAULT 0,
  dd_ftempatt   integer       NOT NULL DEFAULT 0,
  dd_ftempese   integer       NOT NULL DEFAULT 0,
  dd_aggcp2     char(1)       NOT NULL DEFAULT 'N',
  PRIMARY KEY (codditt, dd_coddb, dd_riga)
);

-- Articoli: ar_coddb codice distinta, ar_gesfasi S/N, ar_tipoopz (Q configuratore, G gruppo, C configurato),
-- ar_makebuy (' ', M, B), ar_forn fornitore abituale, ar_codtagl scala taglie, ar_codroot articolo root della variante
CREATE TABLE artico (
  codditt    varchar(12) NOT NULL,
  ar_codart  varchar(20) NOT NULL,
  ar_descr   varchar(60) NOT NULL DEFAULT '',
  ar_desint  varchar(60) NOT NULL DEFAULT '',
  ar_codalt  varchar(20) NOT NULL DEFAULT '',
  ar_unmis   varchar(3)  NOT NULL DEFAULT '',
  ar_unmis2  varchar(3)  NOT NULL DEFAULT '',
  ar_coddb   varchar(20) NOT NULL DEFAULT '',
  ar_gesfasi char(1)     NOT NULL DEFAULT 'N',
  ar_tipoopz char(1)     NOT NULL DEFAULT ' ',
  ar_makebuy char(1)     NOT NULL DEFAULT ' ',
  ar_magprod integer     NOT NULL DEFAULT 0,
  ar_forn    integer     NOT NULL DEFAULT 0,
  ar_codtagl integer     NOT NULL DEFAULT 0,
  ar_codroot varchar(20) NOT NULL DEFAULT '',
  ar_note    text        NOT NULL DEFAULT '',
  PRIMARY KEY (codditt, ar_codart)
);

CREATE TABLE tabumis (
  codditt    varchar(12) NOT NULL,
  tb_codumis varchar(3)  NOT NULL,
  tb_desumis varchar(30) NOT NULL DEFAULT '',
  PRIMARY KEY (codditt, tb_codumis)
);

CREATE TABLE tabmaga (
  codditt     varchar(12) NOT NULL,
  tb_codmaga  integer     NOT NULL,
  tb_desmaga  varchar(40) NOT NULL DEFAULT '',
  tb_magconto integer     NOT NULL DEFAULT 0,
  PRIMARY KEY (codditt, tb_codmaga)
);

-- Centri di lavoro: tb_tipocent I interno / E esterno, tb_codforn fornitore associato, costi orari
CREATE TABLE tabcent (
  codditt     varchar(12)   NOT NULL,
  tb_codcent  integer       NOT NULL,
  tb_descent  varchar(40)   NOT NULL DEFAULT '',
  tb_tipocent char(1)       NOT NULL DEFAULT 'I',
  tb_magterz  integer       NOT NULL DEFAULT 0,
  tb_codforn  integer       NOT NULL DEFAULT 0,
  tb_costmac  numeric(18,4) NOT NULL DEFAULT 0,
  tb_costmo   numeric(18,4) NOT NULL DEFAULT 0,
  PRIMARY KEY (codditt, tb_codcent)
);

-- Lavorazioni
CREATE TABLE tablavo (
  codditt    varchar(12) NOT NULL,
  tb_codlavo integer     NOT NULL,
  tb_deslavo varchar(40) NOT NULL DEFAULT '',
  PRIMARY KEY (codditt, tb_codlavo)
);

-- Clienti (an_tipo C) e fornitori/terzisti (an_tipo F)
CREATE TABLE anagra (
  codditt   varchar(12) NOT NULL,
  an_conto  integer     NOT NULL,
  an_tipo   char(1)     NOT NULL DEFAULT 'C',
  an_descr1 varchar(60) NOT NULL DEFAULT '',
  PRIMARY KEY (codditt, an_conto)
);

-- Commesse
CREATE TABLE commess (
  codditt   varchar(12) NOT NULL,
  co_comme  integer     NOT NULL,
  co_descr1 varchar(60) NOT NULL DEFAULT '',
  co_conto  integer     NOT NULL DEFAULT 0,
  PRIMARY KEY (codditt, co_comme)
);

-- Fasi articolo
CREATE TABLE artfasi (
  codditt   varchar(12) NOT NULL,
  af_codart varchar(20) NOT NULL,
  af_fase   integer     NOT NULL,
  af_descr  varchar(60) NOT NULL DEFAULT '',
  PRIMARY KEY (codditt, af_codart, af_fase)
);

-- Taglie: scala tb_codtagl, posizione tb_indtagl
CREATE TABLE tabtagl (
  codditt    varchar(12) NOT NULL,
  tb_codtagl integer     NOT NULL,
  tb_indtagl integer     NOT NULL,
  tb_destagl varchar(10) NOT NULL DEFAULT '',
  PRIMARY KEY (codditt, tb_codtagl, tb_indtagl)
);

-- Formule/funzioni del configuratore: tb_tiposez sezione, tb_tipo E espressione / F funzione
CREATE TABLE tabform (
  codditt    varchar(12) NOT NULL,
  tb_codform integer     NOT NULL,
  tb_desform varchar(60) NOT NULL DEFAULT '',
  tb_tiposez char(1)     NOT NULL DEFAULT ' ',
  tb_tipo    char(1)     NOT NULL DEFAULT 'E',
  PRIMARY KEY (codditt, tb_codform)
);

-- Abbinamenti taglie di una riga materiali: taglia padre -> taglia componente (posizioni nelle scale)
CREATE TABLE movdistt (
  codditt     varchar(12)   NOT NULL,
  mt_coddb    varchar(20)   NOT NULL,
  mt_riga     numeric(15,4) NOT NULL,
  mt_indtagp  integer       NOT NULL,
  mt_indtagf  integer       NOT NULL DEFAULT 0,
  PRIMARY KEY (codditt, mt_coddb, mt_riga, mt_indtagp)
);

-- Abbinamenti colori di una riga materiali: colore padre -> colore componente
CREATE TABLE movdistc (
  codditt    varchar(12)   NOT NULL,
  mc_coddb   varchar(20)   NOT NULL,
  mc_riga    numeric(15,4) NOT NULL,
  mc_colorp  varchar(10)   NOT NULL,
  mc_colorf  varchar(10)   NOT NULL DEFAULT '',
  PRIMARY KEY (codditt, mc_coddb, mc_riga, mc_colorp)
);

-- Chiavi di percorso di una riga materiali (pk_tipo M) o di una riga ciclo (pk_tipo C)
CREATE TABLE movdispk (
  codditt    varchar(12)   NOT NULL,
  pk_tipo    char(1)       NOT NULL,
  pk_coddb   varchar(20)   NOT NULL,
  pk_riga    numeric(15,4) NOT NULL,
  pk_chiave  varchar(30)   NOT NULL,
  PRIMARY KEY (codditt, pk_tipo, pk_coddb, pk_riga, pk_chiave)
);

-- Note di versione della distinta per data, articolo padre, cliente, commessa e lotto
CREATE TABLE distnote (
  codditt     varchar(12) NOT NULL,
  dn_coddb    varchar(20) NOT NULL,
  dn_dtinval  date        NOT NULL,
  dn_codpadre varchar(20) NOT NULL DEFAULT '',
  dn_coclie   integer     NOT NULL DEFAULT 0,
  dn_commeca  integer     NOT NULL DEFAULT 0,
  dn_lottoin  integer     NOT NULL DEFAULT 0,
  dn_note     text        NOT NULL DEFAULT '',
  PRIMARY KEY (codditt, dn_coddb, dn_dtinval, dn_codpadre, dn_coclie, dn_commeca, dn_lottoin)
);
