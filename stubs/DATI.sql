-- Dati di prova della ditta DEMO (caricare dopo src/BNDBDIBA/BNDBDIBA.sql).
-- BICI001 ha una distinta con il semilavorato TELAIO01 (distinta propria), cicli e fasi; CARRELLO e le
-- materie prime non hanno distinta; MAGLIA01 usa le taglie; PORTA01 (configuratore) non ha materiali;
-- ARMADIO01 (articolo configurabile) ha un materiale e un ciclo per le chiavi di percorso.
-- Ogni controllo delle distinte (100..109) trova almeno una distinta che non lo supera.

INSERT INTO tabumis (codditt, tb_codumis, tb_desumis) VALUES
  ('DEMO','PZ','Pezzi'), ('DEMO','KG','Chilogrammi'), ('DEMO','MT','Metri'), ('DEMO','LT','Litri'), ('DEMO','NR','Numero');

INSERT INTO tabmaga (codditt, tb_codmaga, tb_desmaga, tb_magconto) VALUES
  ('DEMO',1,'Magazzino centrale',0), ('DEMO',2,'Magazzino prodotti finiti',0), ('DEMO',3,'Magazzino c/o terzista',501);

INSERT INTO tabcent (codditt, tb_codcent, tb_descent, tb_tipocent, tb_magterz, tb_codforn, tb_costmac, tb_costmo) VALUES
  ('DEMO',10,'Reparto taglio','I',0,0,30,25),
  ('DEMO',20,'Linea assemblaggio','I',0,0,0,0),
  ('DEMO',30,'Verniciatura esterna','E',3,501,40,0);

INSERT INTO tablavo (codditt, tb_codlavo, tb_deslavo) VALUES
  ('DEMO',1,'Taglio'), ('DEMO',2,'Saldatura'), ('DEMO',3,'Assemblaggio'), ('DEMO',4,'Verniciatura'), ('DEMO',5,'Collaudo');

INSERT INTO anagra (codditt, an_conto, an_tipo, an_descr1) VALUES
  ('DEMO',101,'C','Rossi Biciclette Srl'), ('DEMO',102,'C','Bianchi Sport Spa'),
  ('DEMO',501,'F','Verniciature Lombarde Srl'), ('DEMO',502,'F','Minuterie Venete Spa');

INSERT INTO commess (codditt, co_comme, co_descr1, co_conto) VALUES
  ('DEMO',1001,'Fornitura biciclette Rossi 2025',101), ('DEMO',1002,'Biciclette personalizzate Bianchi',102);

INSERT INTO tabtagl (codditt, tb_codtagl, tb_indtagl, tb_destagl) VALUES
  ('DEMO',1,1,'S'), ('DEMO',1,2,'M'), ('DEMO',1,3,'L'), ('DEMO',1,4,'XL'),
  ('DEMO',2,1,'38'), ('DEMO',2,2,'40'), ('DEMO',2,3,'42');

INSERT INTO tabform (codditt, tb_codform, tb_desform, tb_tiposez, tb_tipo) VALUES
  ('DEMO',1,'Quantità = larghezza x altezza','5','E'),
  ('DEMO',2,'Misura = larghezza + 10','6','E'),
  ('DEMO',3,'Funzione prelievo per colore','9','F'),
  ('DEMO',4,'Tempo di attrezzaggio per lotto','G','E');

INSERT INTO artico (codditt, ar_codart, ar_descr, ar_desint, ar_codalt, ar_unmis, ar_unmis2, ar_coddb, ar_gesfasi,
                    ar_tipoopz, ar_makebuy, ar_magprod, ar_forn, ar_codtagl, ar_codroot, ar_note) VALUES
  ('DEMO','BICI001','Bicicletta city 28"','Bici city uomo','BC-001','PZ','','BICI001','S',' ','M',2,0,0,'',''),
  ('DEMO','TELAIO01','Telaio in acciaio','Telaio saldato','TL-01','PZ','','TELAIO01','S',' ','M',1,501,0,'',''),
  ('DEMO','RUOTA01','Ruota 28 pollici','','','PZ','','','N',' ','B',1,502,0,'',''),
  ('DEMO','TUBO01','Tubo acciaio diametro 30','','','MT','KG','','N',' ','B',1,502,0,'',''),
  ('DEMO','VERN01','Vernice blu','','','LT','KG','','N',' ','B',1,501,0,'',''),
  ('DEMO','SELLA01','Sella in pelle','','','PZ','','','N',' ','B',1,502,0,'',''),
  ('DEMO','VITE01','Vite M6 zincata','','','PZ','NR','','N',' ','B',1,502,0,'','Usare solo viti zincate a caldo.'),
  ('DEMO','CARRELLO','Carrello portapacchi','','','PZ','','','N',' ','M',2,0,0,'',''),
  ('DEMO','MAGLIA01','Maglia ciclismo','','','PZ','','MAGLIA01','N',' ','M',2,502,1,'',''),
  ('DEMO','MAGLIA01-M','Maglia ciclismo taglia M','','','PZ','','','N',' ','M',2,0,1,'MAGLIA01',''),
  ('DEMO','TESSUTO01','Tessuto tecnico','','','MT','','','N',' ','B',1,502,2,'',''),
  ('DEMO','ZIP01','Cerniera','','','PZ','','','N',' ','B',1,502,0,'',''),
  ('DEMO','PORTA01','Porta su misura','','','PZ','','PORTA01','N','Q','M',2,0,0,'',''),
  ('DEMO','ARMADIO01','Armadio componibile','','','PZ','','ARMADIO01','N','C','M',2,0,0,'','');

INSERT INTO artfasi (codditt, af_codart, af_fase, af_descr) VALUES
  ('DEMO','BICI001',10,'Assemblaggio'), ('DEMO','BICI001',20,'Verniciatura'), ('DEMO','BICI001',30,'Collaudo'),
  ('DEMO','TELAIO01',10,'Taglio tubi'), ('DEMO','TELAIO01',20,'Saldatura');

INSERT INTO distbas (codditt, db_coddb, db_fascialiv, db_gruppo, db_fantasma) VALUES
  ('DEMO','BICI001',0,'N','N'), ('DEMO','TELAIO01',1,'N','N'), ('DEMO','MAGLIA01',0,'N','N'), ('DEMO','PORTA01',0,'N','S'),
  ('DEMO','ARMADIO01',0,'N','N');

INSERT INTO movdis (codditt, md_coddb, md_riga, md_codfigli, md_unmis, md_quant, md_codmaga, md_faseiniz,
                    md_dtinval, md_dtfival, md_coclie, md_commeca, md_note, md_tipofigl, md_tctipo, md_tccodtap, md_tccodtaf) VALUES
  ('DEMO','BICI001',1,'TELAIO01','PZ',1,1,10,'1900-01-01','2099-12-31',0,0,'','TELAIO01',' ',0,0),
  ('DEMO','BICI001',2,'RUOTA01','PZ',2,1,10,'1900-01-01','2099-12-31',0,0,'','',' ',0,0),
  ('DEMO','BICI001',3,'SELLA01','PZ',1,1,10,'1900-01-01','2099-12-31',0,0,'Sella standard','',' ',0,0),
  ('DEMO','BICI001',4,'VITE01','PZ',8,1,10,'1900-01-01','2020-12-31',0,0,'','',' ',0,0),
  ('DEMO','BICI001',5,'VITE01','PZ',10,1,10,'2021-01-01','2099-12-31',0,0,'','',' ',0,0),
  ('DEMO','BICI001',6,'CARRELLO','PZ',1,2,10,'1900-01-01','2099-12-31',101,0,'Solo per il cliente Rossi','',' ',0,0),
  ('DEMO','BICI001',7,'SELLA01','PZ',1,1,10,'1900-01-01','2099-12-31',0,1002,'Sella sportiva per commessa','',' ',0,0),
  ('DEMO','TELAIO01',1,'TUBO01','MT',2.5,1,10,'1900-01-01','2099-12-31',0,0,'','',' ',0,0),
  ('DEMO','TELAIO01',2,'VERN01','LT',0.2,1,20,'1900-01-01','2099-12-31',0,0,'','',' ',0,0),
  ('DEMO','MAGLIA01',1,'TESSUTO01','MT',1.2,1,0,'1900-01-01','2099-12-31',0,0,'','','G',1,2),
  ('DEMO','MAGLIA01',2,'TESSUTO01','MT',0.3,1,0,'1900-01-01','2099-12-31',0,0,'','','C',1,2),
  ('DEMO','MAGLIA01',3,'ZIP01','PZ',1,1,0,'1900-01-01','2099-12-31',0,0,'','','B',1,0),
  ('DEMO','ARMADIO01',1,'TUBO01','MT',4,1,0,'1900-01-01','2099-12-31',0,0,'','',' ',0,0);

INSERT INTO cicli (codditt, dd_coddb, dd_riga, dd_fase, dd_codlavo, dd_terzista, dd_codterz, dd_codcent,
                   dd_tempatt, dd_tempese, dd_magcent) VALUES
  ('DEMO','BICI001',1,10,3,'N',0,20,0.5,0.25,0),
  ('DEMO','BICI001',2,20,4,'S',501,30,0,1,3),
  ('DEMO','TELAIO01',1,10,1,'N',0,10,0.25,0.1,0),
  ('DEMO','TELAIO01',2,20,2,'N',0,10,0,0,0),
  ('DEMO','MAGLIA01',1,10,1,'S',501,30,0,0.5,3),
  ('DEMO','MAGLIA01',2,20,3,'S',502,10,0,0.2,0),
  ('DEMO','ARMADIO01',1,10,3,'N',0,20,0,0.5,0);

INSERT INTO movdistt (codditt, mt_coddb, mt_riga, mt_indtagp, mt_indtagf) VALUES
  ('DEMO','MAGLIA01',2,1,1), ('DEMO','MAGLIA01',2,2,2), ('DEMO','MAGLIA01',2,3,3), ('DEMO','MAGLIA01',2,4,3);

INSERT INTO distnote (codditt, dn_coddb, dn_dtinval, dn_codpadre, dn_note) VALUES
  ('DEMO','BICI001','2021-01-01','','Versione 2021: viti M6 da 10 pezzi.');
