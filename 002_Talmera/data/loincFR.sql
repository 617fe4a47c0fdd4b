-- Schema of loincFR.mdb, an SQLite file opened through the DAO stand-in (stubs/DAO); see hprim.sql for the
-- conventions (DAO types, AutoNumber, index "table|name", "table|name|primary").
-- LOINC codes in French (mVSMTeltarex: a lab code's French name and scale); filled from the LOINC tables.

CREATE TABLE TableLoinc (CodeLOINC VARCHAR(20) NOT NULL, Composant_francais VARCHAR(255), Echelle VARCHAR(50), Unite VARCHAR(50));
CREATE UNIQUE INDEX "TableLoinc|CodeLOINC|primary" ON TableLoinc (CodeLOINC);
