-- Schema of basedocu.mdb, an SQLite file opened through the DAO stand-in (stubs/DAO); see hprim.sql for the
-- conventions (DAO types, AutoNumber, index "table|name", "table|name|primary").
-- Documents of the patient files (prescriptions, letters...).

CREATE TABLE docu_data (num LONG NOT NULL, num_patient LONG, num_medecin LONG, num_consult LONG, num_rubrique LONG, classe SHORT,
  date DATETIME, nom VARCHAR(255), titre VARCHAR(255), texte LONGTEXT, chronique BIT NOT NULL DEFAULT 0, annule BIT NOT NULL DEFAULT 0);
CREATE UNIQUE INDEX "docu_data|num|primary" ON docu_data (num);
CREATE INDEX "docu_data|classe-num_patient" ON docu_data (classe, num_patient);
CREATE INDEX "docu_data|num_patient" ON docu_data (num_patient);
-- Custom table properties the record layer reads (basbase*.vb, bascombo.vb, frmdefvar1.vb): no demo zone
-- (sep_demo = 0), writable and deletable; nom = the table's label, base = the database it lives in.
CREATE TABLE MSysDaoProperties (nom_table VARCHAR(64) NOT NULL, nom VARCHAR(64) NOT NULL, type SHORT, valeur, PRIMARY KEY (nom_table, nom));
INSERT INTO MSysDaoProperties VALUES ('docu_data','sep_demo',4,0),('docu_data','max_demo',4,0),('docu_data','rw_demo',1,-1),('docu_data','delete_demo',1,-1),('docu_data','rw',1,-1),('docu_data','delete',1,-1),('docu_data','nom',10,'le document'),('docu_data','base',10,'basedocu');
