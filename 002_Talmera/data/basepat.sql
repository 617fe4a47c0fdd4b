-- Schema of basepat.mdb, an SQLite file opened through the DAO stand-in (stubs/DAO); see hprim.sql for the
-- conventions (DAO types, AutoNumber, index "table|name", "table|name|primary").
-- Patient files: identity and history, biology results and their lines, received HPRIM data.

CREATE TABLE patient_data (num LONG NOT NULL, nom VARCHAR(50), prenom VARCHAR(50), nom_naissance VARCHAR(50), date_nais DATETIME,
  sexe SHORT, nir VARCHAR(20), annule BIT NOT NULL DEFAULT 0, ant_med LONGTEXT, ant_chir LONGTEXT, ant_famil LONGTEXT, post_it LONGTEXT,
  fact_famil LONGTEXT, fact_pro LONGTEXT, num_medecin LONG, adr_rue VARCHAR(255), Allergie LONGTEXT, Pathologie LONGTEXT);
CREATE UNIQUE INDEX "patient_data|num|primary" ON patient_data (num);
CREATE INDEX "patient_data|nom" ON patient_data (nom);
CREATE INDEX "patient_data|annule-nom" ON patient_data (annule, nom);
-- A new install: patient 1, the blank (cancelled) one that the record layer copies for a new patient.
INSERT INTO patient_data (num, nom, prenom, nom_naissance, sexe, nir, annule, ant_med, ant_chir, ant_famil, post_it, fact_famil, fact_pro, num_medecin, adr_rue, Allergie, Pathologie)
  VALUES (1, '', '', '', 0, '', -1, '', '', '', '', '', '', 0, '', '', '');

CREATE TABLE bio_data (num LONG NOT NULL, num_patient LONG, num_medecin LONG, num_consult LONG, num_document LONG, date DATETIME,
  date_preleve VARCHAR(10), nom VARCHAR(255), entete LONGTEXT, composition LONGTEXT, saisie BIT, annule BIT NOT NULL DEFAULT 0, bio_com LONGTEXT);
CREATE UNIQUE INDEX "bio_data|num|primary" ON bio_data (num);
CREATE INDEX "bio_data|num_patient" ON bio_data (num_patient);
CREATE INDEX "bio_data|num_patient-date_preleve" ON bio_data (num_patient, date_preleve);
CREATE INDEX "bio_data|num_consult" ON bio_data (num_consult);
-- A new install: exam 1, the blank one that the lab entry screen and the record layer copy for a new exam.
INSERT INTO bio_data (num, num_patient, num_medecin, num_consult, num_document, date, nom, entete, composition, saisie, annule, bio_com) VALUES (1, 0, 0, 0, 0, '2000-01-01 00:00:00', '', '', '', 0, 0, '');

CREATE TABLE dessin_data (num LONG NOT NULL, num_patient LONG, num_medecin LONG, num_consult LONG, date DATETIME,
  nom VARCHAR(255), extension VARCHAR(10), annule BIT NOT NULL DEFAULT 0);
CREATE UNIQUE INDEX "dessin_data|num|primary" ON dessin_data (num);

CREATE TABLE BioLigneExamen (num INTEGER PRIMARY KEY AUTOINCREMENT, id_exam LONG, num_var LONG, valeur VARCHAR(255), unite VARCHAR(50));
CREATE UNIQUE INDEX "BioLigneExamen|num|primary" ON BioLigneExamen (num);
CREATE INDEX "BioLigneExamen|id_exam" ON BioLigneExamen (id_exam);

CREATE TABLE hprim_data (num LONG NOT NULL, num_patient LONG, num_medecin LONG, date_emis DATETIME, nom VARCHAR(255), fichier VARCHAR(255),
  contenu LONGTEXT);
CREATE UNIQUE INDEX "hprim_data|num|primary" ON hprim_data (num);
-- Custom table properties the record layer reads (basbase*.vb, bascombo.vb, frmdefvar1.vb): no demo zone
-- (sep_demo = 0), writable and deletable; nom = the table's label, base = the database it lives in.
CREATE TABLE MSysDaoProperties (nom_table VARCHAR(64) NOT NULL, nom VARCHAR(64) NOT NULL, type SHORT, valeur, PRIMARY KEY (nom_table, nom));
INSERT INTO MSysDaoProperties VALUES ('patient_data','sep_demo',4,0),('patient_data','max_demo',4,0),('patient_data','rw_demo',1,-1),('patient_data','delete_demo',1,-1),('patient_data','rw',1,-1),('patient_data','delete',1,-1),('patient_data','nom',10,'le patient'),('patient_data','base',10,'basepat');
INSERT INTO MSysDaoProperties VALUES ('bio_data','sep_demo',4,0),('bio_data','max_demo',4,0),('bio_data','rw_demo',1,-1),('bio_data','delete_demo',1,-1),('bio_data','rw',1,-1),('bio_data','delete',1,-1),('bio_data','nom',10,'la biologie'),('bio_data','base',10,'basepat');
INSERT INTO MSysDaoProperties VALUES ('dessin_data','sep_demo',4,0),('dessin_data','max_demo',4,0),('dessin_data','rw_demo',1,-1),('dessin_data','delete_demo',1,-1),('dessin_data','rw',1,-1),('dessin_data','delete',1,-1),('dessin_data','nom',10,'le document joint'),('dessin_data','base',10,'basepat');
INSERT INTO MSysDaoProperties VALUES ('hprim_data','sep_demo',4,0),('hprim_data','max_demo',4,0),('hprim_data','rw_demo',1,-1),('hprim_data','delete_demo',1,-1),('hprim_data','rw',1,-1),('hprim_data','delete',1,-1),('hprim_data','nom',10,'le message HPRIM'),('hprim_data','base',10,'basepat');
