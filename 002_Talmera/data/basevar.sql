-- Schema of basevar.mdb, an SQLite file opened through the DAO stand-in (stubs/DAO); see hprim.sql for the
-- conventions (DAO types, AutoNumber, index "table|name", "table|name|primary").
-- Values of the follow-up variables of each patient.

CREATE TABLE var_data (num INTEGER PRIMARY KEY AUTOINCREMENT, num_patient LONG, num_medecin LONG, num_var LONG, num_origine LONG,
  date DATETIME, valeur VARCHAR(255));
CREATE UNIQUE INDEX "var_data|num|primary" ON var_data (num);
CREATE INDEX "var_data|num_patient-num_var-date" ON var_data (num_patient, num_var, date);
CREATE INDEX "var_data|num_origine" ON var_data (num_origine);
-- Custom table properties the record layer reads (basbase*.vb, bascombo.vb, frmdefvar1.vb): no demo zone
-- (sep_demo = 0), writable and deletable; nom = the table's label, base = the database it lives in.
CREATE TABLE MSysDaoProperties (nom_table VARCHAR(64) NOT NULL, nom VARCHAR(64) NOT NULL, type SHORT, valeur, PRIMARY KEY (nom_table, nom));
INSERT INTO MSysDaoProperties VALUES ('var_data','sep_demo',4,0),('var_data','max_demo',4,0),('var_data','rw_demo',1,-1),('var_data','delete_demo',1,-1),('var_data','rw',1,-1),('var_data','delete',1,-1),('var_data','nom',10,'la variable'),('var_data','base',10,'basevar');
