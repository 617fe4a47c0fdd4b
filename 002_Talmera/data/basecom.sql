-- Schema of basecom.mdb, an SQLite file opened through the DAO stand-in (stubs/DAO); see hprim.sql for the
-- conventions (DAO types, AutoNumber, index "table|name", "table|name|primary").
-- Shared practice data: doctors, the biology/variable/paramedical/imaging catalogues, drug forms, versions.

CREATE TABLE medecin_base (num LONG NOT NULL, nom VARCHAR(50), prenom VARCHAR(50), num_compte VARCHAR(50), code_key VARCHAR(50),
  num_radiation SHORT, annule BIT NOT NULL DEFAULT 0, commentaire LONGTEXT);
CREATE UNIQUE INDEX "medecin_base|num|primary" ON medecin_base (num);
CREATE INDEX "medecin_base|nom" ON medecin_base (nom);
CREATE TABLE bio_base (num LONG NOT NULL, nom VARCHAR(50), libelle_ordo VARCHAR(255), unite VARCHAR(50), num_forme LONG, code VARCHAR(50),
  couleur LONG, clasthe00 LONG, clasthe01 LONG, saisie BIT, calcul BIT, suivie BIT, "unique" BIT, non_prescriptible BIT,
  liste_detaillee BIT, titre_cache BIT, rmo BIT, annule BIT NOT NULL DEFAULT 0, coeff DOUBLE, param1 VARCHAR(255), param2 VARCHAR(255),
  descriptif LONGTEXT, lettre_clef VARCHAR(10), base_remboursement CURRENCY, prix CURRENCY, date_emis DATETIME, fichier VARCHAR(255));
CREATE UNIQUE INDEX "bio_base|num|primary" ON bio_base (num);
CREATE INDEX "bio_base|nom" ON bio_base (nom);
CREATE INDEX "bio_base|annule-nom" ON bio_base (annule, nom);
CREATE INDEX "bio_base|code" ON bio_base (code);
CREATE TABLE var_base (num LONG NOT NULL, nom VARCHAR(50), libelle_ordo VARCHAR(255), unite VARCHAR(50), num_forme LONG, code VARCHAR(50),
  couleur LONG, clasthe00 LONG, clasthe01 LONG, saisie BIT, calcul BIT, suivie BIT, "unique" BIT, non_prescriptible BIT,
  liste_detaillee BIT, titre_cache BIT, rmo BIT, annule BIT NOT NULL DEFAULT 0, coeff DOUBLE, param1 VARCHAR(255), param2 VARCHAR(255),
  descriptif LONGTEXT, lettre_clef VARCHAR(10), base_remboursement CURRENCY, prix CURRENCY, date_emis DATETIME, fichier VARCHAR(255));
CREATE UNIQUE INDEX "var_base|num|primary" ON var_base (num);
CREATE INDEX "var_base|nom" ON var_base (nom);
CREATE INDEX "var_base|annule-nom" ON var_base (annule, nom);
CREATE INDEX "var_base|code" ON var_base (code);
CREATE TABLE var_maq_base (num LONG NOT NULL, nom VARCHAR(50), libelle_ordo VARCHAR(255), unite VARCHAR(50), num_forme LONG, code VARCHAR(50),
  couleur LONG, clasthe00 LONG, clasthe01 LONG, saisie BIT, calcul BIT, suivie BIT, "unique" BIT, non_prescriptible BIT,
  liste_detaillee BIT, titre_cache BIT, rmo BIT, annule BIT NOT NULL DEFAULT 0, coeff DOUBLE, param1 VARCHAR(255), param2 VARCHAR(255),
  descriptif LONGTEXT, lettre_clef VARCHAR(10), base_remboursement CURRENCY, prix CURRENCY, date_emis DATETIME, fichier VARCHAR(255));
CREATE UNIQUE INDEX "var_maq_base|num|primary" ON var_maq_base (num);
CREATE INDEX "var_maq_base|nom" ON var_maq_base (nom);
CREATE INDEX "var_maq_base|annule-nom" ON var_maq_base (annule, nom);
CREATE INDEX "var_maq_base|code" ON var_maq_base (code);
CREATE TABLE para_base (num LONG NOT NULL, nom VARCHAR(50), libelle_ordo VARCHAR(255), unite VARCHAR(50), num_forme LONG, code VARCHAR(50),
  couleur LONG, clasthe00 LONG, clasthe01 LONG, saisie BIT, calcul BIT, suivie BIT, "unique" BIT, non_prescriptible BIT,
  liste_detaillee BIT, titre_cache BIT, rmo BIT, annule BIT NOT NULL DEFAULT 0, coeff DOUBLE, param1 VARCHAR(255), param2 VARCHAR(255),
  descriptif LONGTEXT, lettre_clef VARCHAR(10), base_remboursement CURRENCY, prix CURRENCY, date_emis DATETIME, fichier VARCHAR(255));
CREATE UNIQUE INDEX "para_base|num|primary" ON para_base (num);
CREATE INDEX "para_base|nom" ON para_base (nom);
CREATE INDEX "para_base|annule-nom" ON para_base (annule, nom);
CREATE INDEX "para_base|code" ON para_base (code);
CREATE TABLE image_base (num LONG NOT NULL, nom VARCHAR(50), libelle_ordo VARCHAR(255), unite VARCHAR(50), num_forme LONG, code VARCHAR(50),
  couleur LONG, clasthe00 LONG, clasthe01 LONG, saisie BIT, calcul BIT, suivie BIT, "unique" BIT, non_prescriptible BIT,
  liste_detaillee BIT, titre_cache BIT, rmo BIT, annule BIT NOT NULL DEFAULT 0, coeff DOUBLE, param1 VARCHAR(255), param2 VARCHAR(255),
  descriptif LONGTEXT, lettre_clef VARCHAR(10), base_remboursement CURRENCY, prix CURRENCY, date_emis DATETIME, fichier VARCHAR(255));
CREATE UNIQUE INDEX "image_base|num|primary" ON image_base (num);
CREATE INDEX "image_base|nom" ON image_base (nom);
CREATE INDEX "image_base|annule-nom" ON image_base (annule, nom);
CREATE INDEX "image_base|code" ON image_base (code);

CREATE TABLE med_forme (num LONG NOT NULL, nom VARCHAR(50));
CREATE UNIQUE INDEX "med_forme|num|primary" ON med_forme (num);
CREATE TABLE cour_marque (num INTEGER PRIMARY KEY AUTOINCREMENT, nom VARCHAR(50), interne BIT);
CREATE UNIQUE INDEX "cour_marque|num|primary" ON cour_marque (num);
CREATE TABLE version (num LONG NOT NULL, version VARCHAR(20), date DATETIME, commentaire LONGTEXT);
CREATE UNIQUE INDEX "version|num|primary" ON version (num);

-- A new install: the titular doctor (num 100) with no name, no licence key (demo mode) and the host's
-- demonstration account.
INSERT INTO medecin_base (num, nom, prenom, num_compte, code_key, num_radiation, annule) VALUES (100, '', '', 'démo', '', 0, 0);
INSERT INTO version (num, version, date) VALUES (1, '1.0', '2000-01-01 00:00:00');
-- Lab variable 1: the blank, masked one that the variable screen shows for a new variable.
INSERT INTO bio_base (num, nom, libelle_ordo, unite, num_forme, code, couleur, clasthe00, clasthe01, saisie, calcul, suivie, "unique", non_prescriptible,
  liste_detaillee, titre_cache, rmo, annule, coeff, param1, param2, descriptif, lettre_clef) VALUES (1, '', '0', '', 5, '', 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, -1, 0, '', '', '', '');
-- Custom table properties the record layer reads (basbase*.vb, bascombo.vb, frmdefvar1.vb): no demo zone
-- (sep_demo = 0), writable and deletable; nom = the table's label, base = the database it lives in.
CREATE TABLE MSysDaoProperties (nom_table VARCHAR(64) NOT NULL, nom VARCHAR(64) NOT NULL, type SHORT, valeur, PRIMARY KEY (nom_table, nom));
INSERT INTO MSysDaoProperties VALUES ('medecin_base','sep_demo',4,0),('medecin_base','max_demo',4,0),('medecin_base','rw_demo',1,-1),('medecin_base','delete_demo',1,-1),('medecin_base','rw',1,-1),('medecin_base','delete',1,-1),('medecin_base','nom',10,'le médecin'),('medecin_base','base',10,'basecom');
INSERT INTO MSysDaoProperties VALUES ('bio_base','sep_demo',4,0),('bio_base','max_demo',4,0),('bio_base','rw_demo',1,-1),('bio_base','delete_demo',1,-1),('bio_base','rw',1,-1),('bio_base','delete',1,-1),('bio_base','nom',10,'la biologie'),('bio_base','base',10,'basecom');
INSERT INTO MSysDaoProperties VALUES ('var_base','sep_demo',4,0),('var_base','max_demo',4,0),('var_base','rw_demo',1,-1),('var_base','delete_demo',1,-1),('var_base','rw',1,-1),('var_base','delete',1,-1),('var_base','nom',10,'la variable'),('var_base','base',10,'basecom');
INSERT INTO MSysDaoProperties VALUES ('var_maq_base','sep_demo',4,0),('var_maq_base','max_demo',4,0),('var_maq_base','rw_demo',1,-1),('var_maq_base','delete_demo',1,-1),('var_maq_base','rw',1,-1),('var_maq_base','delete',1,-1),('var_maq_base','nom',10,'le masque'),('var_maq_base','base',10,'basecom');
INSERT INTO MSysDaoProperties VALUES ('para_base','sep_demo',4,0),('para_base','max_demo',4,0),('para_base','rw_demo',1,-1),('para_base','delete_demo',1,-1),('para_base','rw',1,-1),('para_base','delete',1,-1),('para_base','nom',10,'le paramédical'),('para_base','base',10,'basecom');
INSERT INTO MSysDaoProperties VALUES ('image_base','sep_demo',4,0),('image_base','max_demo',4,0),('image_base','rw_demo',1,-1),('image_base','delete_demo',1,-1),('image_base','rw',1,-1),('image_base','delete',1,-1),('image_base','nom',10,'l''imagerie'),('image_base','base',10,'basecom');
