-- The program's database: daq.mdb, and daqArchive.mdb (the empty archive the projects window
-- copies), both built from this script next to the executable (Database.targets).
-- The files are SQLite databases, opened through the Access engine's stand-in (stubs/OleDb).
-- Column types are the Access ones the program's own DDL uses: int = Long, smallint = Integer,
-- bit = Yes/No (True stored as -1), decimal, varchar = Text, memo, datetime, longbinary = OLE
-- Object; an AutoNumber (Counter) key is written as SQLite's "integer primary key autoincrement",
-- and text compares without regard to case as in Access (COLLATE NOCASE).

CREATE TABLE progetto (
  pro_id integer PRIMARY KEY AUTOINCREMENT,
  pro_codice varchar(255) COLLATE NOCASE,
  pro_descrizione varchar(255) COLLATE NOCASE,
  pro_tempoInserimento datetime,
  pro_nascosto smallint NOT NULL DEFAULT 0
);

CREATE TABLE sottoprogetto (
  spr_id integer PRIMARY KEY AUTOINCREMENT,
  pro_id int,
  spr_descrizione varchar(255) COLLATE NOCASE,
  spr_tempoInserimento datetime
);

CREATE TABLE tipologiaCampione (
  tip_id integer PRIMARY KEY AUTOINCREMENT,
  tip_codice varchar(255) COLLATE NOCASE,
  tip_descrizione varchar(255) COLLATE NOCASE,
  tip_tempoInserimento datetime,
  tip_sampletime int,
  tip_samplememories int,
  tip_samplemaxmcl int,
  tip_riservato bit DEFAULT 0
);

CREATE TABLE tipologiaAnalisiParametri (
  tip_id int NOT NULL,
  tip_visualizzazione varchar(255) COLLATE NOCASE,
  ana_tipo varchar(50) COLLATE NOCASE,
  tip_YRif1 decimal(9,2), tip_YRif2 decimal(9,2), tip_YRif3 decimal(9,2), tip_YRif4 decimal(9,2), tip_YRif5 decimal(9,2),
  tip_coloreBanda1 int, tip_coloreBanda2 int, tip_coloreBanda3 int, tip_coloreBanda4 int,
  tip_testoBanda1 varchar(255) COLLATE NOCASE, tip_testoBanda2 varchar(255) COLLATE NOCASE, tip_testoBanda3 varchar(255) COLLATE NOCASE, tip_testoBanda4 varchar(255) COLLATE NOCASE,
  tip_minX decimal(9,2),
  tip_maxX decimal(9,2),
  tip_sampletime int,
  tip_samplememories int
);

CREATE TABLE analisi (
  ana_id integer PRIMARY KEY AUTOINCREMENT,
  pro_id int,
  spr_id int,
  tip_id int,
  ist_id int,
  ana_codiceCampione varchar(255) COLLATE NOCASE,
  ana_descrizione varchar(255) COLLATE NOCASE,
  ana_tipo varchar(10) COLLATE NOCASE,
  ana_tempoInizio datetime,
  ana_tempoFine datetime,
  ana_tempoInserimento datetime,
  ana_formatoScala varchar(50) COLLATE NOCASE,
  ana_conduttivitaInizio decimal(18,4),
  ana_conduttivitaFine decimal(18,4),
  ana_abbattimentoFinale decimal(18,4),
  ana_abbattimentoPrevisto4 decimal(18,4),
  ana_abbattimentoPrevisto12 decimal(18,4),
  ana_abbattimentoPrevisto24 decimal(18,4),
  ana_abbattimentoPrevistoINF decimal(18,4),
  ana_temperaturaSaturazione decimal(18,4),
  ana_ipt decimal(18,4),
  ana_frequenza int,
  ana_commento memo COLLATE NOCASE,
  ana_duratatotale int,
  ana_areadif decimal(18,4),
  ana_startbattery decimal(18,4),
  ana_endbattery decimal(18,4),
  ana_interrotta smallint NOT NULL DEFAULT 0,
  ana_nascosta smallint NOT NULL DEFAULT 0,
  ana_simstabilab bit DEFAULT 0
);

CREATE TABLE analisi_campione (
  ana_id int NOT NULL,
  ana_cam_consecutivo int,
  ana_cam_tempo datetime,
  ana_cam_temperaturaMC decimal(18,4),
  ana_cam_conduttivitaMC decimal(18,4),
  ana_cam_formatoScalaMC varchar(50) COLLATE NOCASE,
  ana_cam_conduttivitaConKHT decimal(18,4),
  ana_cam_conduttivitaSenzaKHT decimal(18,4),
  ana_cam_formatoScalaSAT varchar(50) COLLATE NOCASE,
  ana_cam_temperaturaCampione decimal(18,4)
);
CREATE INDEX analisi_campione_ana_id ON analisi_campione (ana_id);

CREATE TABLE device (
  dev_matricola varchar(50) COLLATE NOCASE,
  dev_meseCostruzione smallint,
  dev_annoCostruzione smallint,
  dev_porta varchar(50) COLLATE NOCASE,
  dev_ip varchar(50) COLLATE NOCASE,
  dev_mac varchar(50) COLLATE NOCASE,
  dev_tipo varchar(50) COLLATE NOCASE,
  dev_nome varchar(255) COLLATE NOCASE,
  dev_dosatore bit DEFAULT 0,
  dev_fattoreCorrezioneMin decimal(5,2),
  dev_fattoreCorrezioneMax decimal(5,2),
  dev_top decimal(9,2),
  dev_left decimal(9,2),
  dev_mclConFC bit DEFAULT 0,
  dev_mclConAutoScala bit DEFAULT 0,
  dev_beepCount int,
  dev_mcoexpmode varchar(50) COLLATE NOCASE,
  dev_mclexpmode varchar(50) COLLATE NOCASE,
  dev_mccexpmode varchar(50) COLLATE NOCASE,
  dev_fstexpmode varchar(50) COLLATE NOCASE,
  dev_satexpmode varchar(50) COLLATE NOCASE,
  dev_istexpmode varchar(50) COLLATE NOCASE,
  dev_testmode varchar(50) COLLATE NOCASE,
  dev_ordine int,
  dev_lun datetime, dev_mar datetime, dev_mer datetime, dev_gio datetime, dev_ven datetime, dev_sab datetime, dev_dom datetime,
  dev_chiusurabeker bit DEFAULT 0,
  dev_errors int,
  dev_txOk int,
  dev_simstabilab bit DEFAULT 0
);

-- A snapshot of the instrument and its probe when an analysis or calibration starts.
CREATE TABLE istantanea (
  ist_id integer PRIMARY KEY AUTOINCREMENT,
  ist_tempoInserimento datetime,
  dev_matricola varchar(50) COLLATE NOCASE,
  dev_meseCostruzione smallint,
  dev_annoCostruzione smallint,
  dev_firmware varchar(50) COLLATE NOCASE,
  dev_porta varchar(50) COLLATE NOCASE,
  dev_ip varchar(50) COLLATE NOCASE,
  dev_mac varchar(50) COLLATE NOCASE,
  dev_tipo varchar(50) COLLATE NOCASE,
  son_matricola varchar(50) COLLATE NOCASE,
  ist_usuraSonda smallint,
  ist_sondaCalibrata bit DEFAULT 0,
  ist_dataCalibrazione datetime,
  son_costanteCella decimal(18,4),
  cal_id int,
  ist_numeroAnalisiMCsonda int, ist_numeroAnalisiSATsonda int, ist_numeroAnalisiMCLsonda int,
  ist_numeroAnalisiMCdevice int, ist_numeroAnalisiSATdevice int, ist_numeroAnalisiMCLdevice int,
  ist_temperaturaLavoro decimal(18,4),
  ist_temperaturaStandBy decimal(18,4),
  ist_fattoreCorrezione decimal(18,4),
  ist_memorieMC int,
  ist_campionamentoMC int,
  ist_biasSondaCampione int,
  ist_slopeSondaCampione int,
  ist_offsetSondaCampione decimal(18,4),
  ist_biasSondaBagno int,
  ist_slopeSondaBagno int,
  ist_offsetSondaBagno decimal(18,4),
  ist_offsetNTC decimal(18,4),
  ist_temperaturaInfSAT decimal(18,4),
  ist_temperaturaSupSAT decimal(18,4),
  ist_fattore0SAT int,
  ist_fattore4SAT int,
  ist_primoPuntoCalSondaCampione decimal(18,4), ist_secondoPuntoCalSondaCampione decimal(18,4),
  ist_primoPuntoCalSondaBagno decimal(18,4), ist_secondoPuntoCalSondaBagno decimal(18,4),
  ist_heater bit DEFAULT 0,
  ist_cooler bit DEFAULT 0,
  ist_liquidLevel bit DEFAULT 0,
  ist_stabilitaTemperaturaCampione bit DEFAULT 0,
  ist_temperaturaCampione decimal(18,4),
  ist_temperaturaBagno decimal(18,4),
  ist_temperaturaAmbiente decimal(18,4),
  ist_conduttivita decimal(18,4),
  ist_formatoScala varchar(50) COLLATE NOCASE,
  ist_posizioneSonda varchar(50) COLLATE NOCASE,
  ist_deviceStatus varchar(50) COLLATE NOCASE,
  ist_step varchar(50) COLLATE NOCASE,
  ist_procedureStatus varchar(50) COLLATE NOCASE,
  ist_dosatore bit DEFAULT 0,
  ist_memorieMCL int,
  ist_campionamentiMCL int,
  ist_durataCalibrazione int,
  ist_scadenzaCalibrazione datetime,
  ist_satDifLimit decimal(18,4),
  ist_mclConFC bit DEFAULT 0,
  ist_mclConAutoScala bit DEFAULT 0,
  ist_esportazioneabilitata bit DEFAULT 0,
  ist_csvabilitato bit DEFAULT 0,
  ist_mclStabTime int,
  ist_mclStabRange decimal(18,4),
  ist_mclStabEnd bit DEFAULT 0,
  ist_esportatipi varchar(255) COLLATE NOCASE,
  ist_attachreport bit DEFAULT 0,
  ist_email1 varchar(255) COLLATE NOCASE, ist_email2 varchar(255) COLLATE NOCASE, ist_email3 varchar(255) COLLATE NOCASE, ist_email4 varchar(255) COLLATE NOCASE, ist_email5 varchar(255) COLLATE NOCASE,
  ist_modello varchar(50) COLLATE NOCASE,
  ist_bathspeed int,
  ist_chiusurabeker bit DEFAULT 0,
  ist_istcupenabled bit DEFAULT 0,
  ist_istcwaitingtime int,
  ist_istcuptemp decimal(18,4),
  ist_istcdowntemp decimal(18,4)
);

-- The conductivity probes (cells) and their life.
CREATE TABLE sonda (
  son_matricola varchar(50) COLLATE NOCASE,
  dev_matricola varchar(50) COLLATE NOCASE,
  son_dataInserimento datetime,
  son_dataSostituzione datetime,
  son_costanteCella decimal(18,4),
  son_numeroAnalisiSAT int,
  son_numeroAnalisiMC int,
  son_numeroAnalisiMCL int,
  son_versione varchar(50) COLLATE NOCASE
);

CREATE TABLE calibrazione (
  cal_id integer PRIMARY KEY AUTOINCREMENT,
  cal_data datetime,
  cal_valida bit DEFAULT 0,
  cal_operatore varchar(255) COLLATE NOCASE,
  cal_tipo varchar(50) COLLATE NOCASE,
  cal_scadenza datetime,
  ist_id int,
  cal_conduttivitaPrec decimal(9,2),
  cal_conduttivitaSucc decimal(9,2),
  cal_costantecella decimal(18,4),
  cal_usuracella decimal(18,4),
  cal_stabilitatemperatura bit DEFAULT 0,
  cal_temperaturacampione decimal(18,4),
  cal_sonmatricola varchar(50) COLLATE NOCASE,
  cal_devmatricola varchar(50) COLLATE NOCASE
);

-- Single-row settings: the coded password and the mail (SMTP) settings. The program inserts the
-- row when it first saves either, so none is shipped.
CREATE TABLE configurazione (
  cfg_password varchar(255) COLLATE NOCASE,
  cfg_smtpemail varchar(255) COLLATE NOCASE,
  cfg_smtpserver varchar(255) COLLATE NOCASE,
  cfg_smtplogin varchar(255) COLLATE NOCASE,
  cfg_smtppwd varchar(255) COLLATE NOCASE,
  cfg_smtpport smallint,
  cfg_smtpssl bit DEFAULT 0,
  cfg_notifyemail varchar(255) COLLATE NOCASE
);

CREATE TABLE certificatotemperature (
  crt_certificato varchar(50) COLLATE NOCASE,
  crt_fornitore varchar(255) COLLATE NOCASE,
  crt_cliente varchar(255) COLLATE NOCASE,
  crt_indirizzo varchar(255) COLLATE NOCASE,
  crt_tecnico varchar(255) COLLATE NOCASE,
  crt_tempAmbiente decimal(18,4),
  crt_data datetime,
  crt_risultatovalido bit DEFAULT 0,
  crt_tipo varchar(50) COLLATE NOCASE,
  crt_primoBagno decimal(18,4), crt_primoCampione decimal(18,4), crt_primoPrimario decimal(18,4), crt_primoTempo datetime,
  crt_secondoBagno decimal(18,4), crt_secondoCampione decimal(18,4), crt_secondoPrimario decimal(18,4), crt_secondoTempo datetime,
  ist_id int,
  crt_primaryMessage memo COLLATE NOCASE,
  crt_primaryPDF longbinary,
  crt_liquidPDF longbinary,
  crt_certificationPDF longbinary
);

CREATE TABLE punticertificato (
  crt_certificato varchar(50) COLLATE NOCASE NOT NULL,
  pcr_tempo datetime,
  pcr_templavoro decimal(18,4),
  pcr_tempbagno decimal(18,4),
  pcr_tempcampione decimal(18,4),
  pcr_tempprimario decimal(18,4),
  pcr_incertezzabagno decimal(18,4),
  pcr_incertezzacampione decimal(18,4),
  pcr_incertezzaprimario decimal(18,4),
  pcr_conduttivitaRif decimal(18,4),
  pcr_conduttivita decimal(18,4),
  pcr_valido bit DEFAULT 0
);

CREATE TABLE emails (
  ema_email varchar(255) COLLATE NOCASE NOT NULL,
  ema_name varchar(255) COLLATE NOCASE
);

-- Result messages of the sample types whose code starts with "Claristar" (by range and language).
CREATE TABLE claristar (
  tip_id int NOT NULL,
  limiteinf int,
  limitesup int,
  lang varchar(10) COLLATE NOCASE,
  messaggio memo COLLATE NOCASE
);

-- Sample type 1 is the one every new sample type copies its analysis parameters from
-- (SaveAnalysis, CreateSampleType, ImportSampleType): one row per analysis type and graph view.
-- Values: 1 s sample time and 240 memories as ImportSampleType gives a new type, graph axes from
-- 0 (X: 240 samples, Y: 2000), no limit bands.
INSERT INTO tipologiaCampione (tip_id, tip_codice, tip_descrizione, tip_tempoInserimento, tip_sampletime, tip_samplememories, tip_samplemaxmcl, tip_riservato)
  VALUES (1, 'DEFAULT', 'DEFAULT', datetime('now','localtime'), 1, 240, 14400, 0);

INSERT INTO tipologiaAnalisiParametri (tip_id, tip_visualizzazione, ana_tipo, tip_YRif1, tip_YRif5, tip_minX, tip_maxX, tip_sampletime, tip_samplememories)
  SELECT 1, v.column1, a.column1, 0, 2000, 0, 240, 1, 240
  FROM (VALUES ('MCO'), ('REL'), ('SAT'), ('DIF'), ('REP')) v,
       (VALUES ('MCO'), ('MCL'), ('DIT'), ('SAT'), ('MCC'), ('FST'), ('IST')) a;
-- The relative, repeat and differential views draw coloured bands (colours as blue*65536 + green*256 + red).
-- Relative and repeat: the axis runs from -50 to 50 (uS / %) round the first reading, and band 1 fills it.
UPDATE tipologiaAnalisiParametri SET tip_YRif1 = -50, tip_YRif5 = 50,
  tip_coloreBanda1 = 49152, tip_coloreBanda2 = 65535, tip_coloreBanda3 = 33023, tip_coloreBanda4 = 255,
  tip_testoBanda1 = '', tip_testoBanda2 = '', tip_testoBanda3 = '', tip_testoBanda4 = '' WHERE tip_visualizzazione IN ('REL', 'REP');
UPDATE tipologiaAnalisiParametri SET tip_coloreBanda1 = 49152, tip_coloreBanda2 = 255, tip_testoBanda1 = '', tip_testoBanda2 = '' WHERE tip_visualizzazione = 'DIF';
