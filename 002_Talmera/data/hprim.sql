-- Schema of hprim.mdb (the HPRIM base: received messages, correspondences, laboratories, licence state),
-- an SQLite file opened through the DAO stand-in (stubs/DAO). Columns and indexes come from the code
-- that reads and writes them (frmNomMed, frmHPRIM2*, frmChoixUtil, frmParametres, frmLabo, moduleCommun,
-- mVSMTeltarex). DAO types: BIT, SHORT, LONG, DATETIME, VARCHAR(n), LONGTEXT; an AutoNumber is
-- INTEGER PRIMARY KEY AUTOINCREMENT; the DAO index "name" of a table is the SQLite index "table|name"
-- ("table|name|primary" for the primary key).
CREATE TABLE hprim (numMess INTEGER PRIMARY KEY AUTOINCREMENT, contenu LONGTEXT, dateEnvoi DATETIME, num_hprim_data LONG,
  extension VARCHAR(10), traite BIT NOT NULL DEFAULT 0, messTraites2 VARCHAR(255), consulte2 VARCHAR(255), prop2 VARCHAR(255),
  pat_connu2 VARCHAR(255), MessageID VARCHAR(255), uuid VARCHAR(255), id VARCHAR(255), commentaires LONGTEXT, criticite SHORT,
  lu BIT NOT NULL DEFAULT 0);
CREATE UNIQUE INDEX "hprim|PrimaryKey|primary" ON hprim (numMess);
CREATE INDEX "hprim|uuid" ON hprim (uuid);

CREATE TABLE hprimCorresp (num INTEGER PRIMARY KEY AUTOINCREMENT, numBioBase LONG, nom VARCHAR(255), unite VARCHAR(50));
CREATE UNIQUE INDEX "hprimCorresp|num|primary" ON hprimCorresp (num);
CREATE INDEX "hprimCorresp|nom" ON hprimCorresp (nom);

CREATE TABLE medecinCorresp (num INTEGER PRIMARY KEY AUTOINCREMENT, nom_med_labo VARCHAR(50), num_med_teltarex LONG);
CREATE UNIQUE INDEX "medecinCorresp|num|primary" ON medecinCorresp (num);
CREATE INDEX "medecinCorresp|nom_med_labo" ON medecinCorresp (nom_med_labo);

CREATE TABLE patientCorresp (num INTEGER PRIMARY KEY AUTOINCREMENT, nom_pat_labo VARCHAR(100), num_pat_teltarex LONG);
CREATE UNIQUE INDEX "patientCorresp|num|primary" ON patientCorresp (num);
CREATE INDEX "patientCorresp|nom_med_labo" ON patientCorresp (nom_pat_labo);

CREATE TABLE hprimLabo (num INTEGER PRIMARY KEY AUTOINCREMENT, nomLabo VARCHAR(255), mDP VARCHAR(255));
CREATE UNIQUE INDEX "hprimLabo|num|primary" ON hprimLabo (num);

-- One row (num = 1): the practice and the locks. A new install starts locked and unnamed.
CREATE TABLE tableCode (num LONG NOT NULL, nom VARCHAR(50), prenom VARCHAR(50), noTel VARCHAR(20), cabinet VARCHAR(50),
  verrouTalmera BIT NOT NULL DEFAULT -1, verrouHPRIM BIT NOT NULL DEFAULT -1, verrouBioServ BIT NOT NULL DEFAULT -1, VersTeltarex VARCHAR(20));
CREATE UNIQUE INDEX "tableCode|num|primary" ON tableCode (num);
INSERT INTO tableCode (num, nom, prenom, noTel, cabinet) VALUES (1, '', '', '', '');
