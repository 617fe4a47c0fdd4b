-- Schema of basesemp.mdb, the drug base, an SQLite file opened through the DAO stand-in (stubs/DAO); see
-- hprim.sql for the conventions. Only the tables and columns the drug look-ups of the VSM (shared medical
-- summary) screen read (VidalOrdonnanceIntegre.Libelles.vb): drug classes and products (t4b), allergy classes (t00),
-- substances (t27, t54), class labels (t56), routes (t15), SEMP classes (t14), dose units (PosoUnite), CIM-10 pathologies (t4n).
-- fCache<n> hides a line for the doctors num <n>00 to <n>99. The drug data itself is the publisher's and
-- does not ship: the tables start empty.
CREATE TABLE t00 (num LONG NOT NULL, f0 VARCHAR(20), f1 VARCHAR(20), fg VARCHAR(255), fCache1 BIT, fCache2 BIT, fCache3 BIT, fCache4 BIT, fCache5 BIT, fCache6 BIT, fCache7 BIT, fCache8 BIT, fCache9 BIT);
CREATE UNIQUE INDEX "t00|num|primary" ON t00 (num);
CREATE INDEX "t00|f0" ON t00 (f0);
CREATE TABLE t4b (num LONG NOT NULL, f0 VARCHAR(20), f1 VARCHAR(20), f2 VARCHAR(255), f3 LONG, f4 LONG, f5 CURRENCY, f6 VARCHAR(255),
  f7 VARCHAR(255), f8 VARCHAR(255), f9 VARCHAR(255), fA VARCHAR(255), fB VARCHAR(255), fC VARCHAR(255), fD VARCHAR(255), fE VARCHAR(255),
  fp CURRENCY, fprixucd CURRENCY, fRetire BIT, fClasseSemp VARCHAR(20), fHopital BIT, fLibelleDci VARCHAR(255), fFlgDci BIT, physio VARCHAR(255),
  "gé" VARCHAR(20), fs VARCHAR(255), fg VARCHAR(255), fCache1 BIT, fCache2 BIT, fCache3 BIT, fCache4 BIT, fCache5 BIT, fCache6 BIT, fCache7 BIT, fCache8 BIT, fCache9 BIT);
CREATE UNIQUE INDEX "t4b|num|primary" ON t4b (num);
CREATE INDEX "t4b|f0" ON t4b (f0);
CREATE INDEX "t4b|gé" ON t4b ("gé");
CREATE TABLE t27 (num LONG NOT NULL, f0 VARCHAR(20), f1 VARCHAR(20), f2 VARCHAR(255));
CREATE UNIQUE INDEX "t27|num|primary" ON t27 (num);
CREATE INDEX "t27|f0" ON t27 (f0);
CREATE TABLE t54 (num LONG NOT NULL, f0 VARCHAR(20), f2 VARCHAR(255));
CREATE UNIQUE INDEX "t54|num|primary" ON t54 (num);
CREATE TABLE t56 (num LONG NOT NULL, f0 VARCHAR(20), f1 VARCHAR(255));
CREATE UNIQUE INDEX "t56|num|primary" ON t56 (num);
CREATE INDEX "t56|f0" ON t56 (f0);
CREATE TABLE t15 (num LONG NOT NULL, f0 VARCHAR(20), f1 VARCHAR(255));
CREATE UNIQUE INDEX "t15|num|primary" ON t15 (num);
CREATE TABLE t14 (num LONG NOT NULL, f0 VARCHAR(20), f1 VARCHAR(255));
CREATE UNIQUE INDEX "t14|num|primary" ON t14 (num);
CREATE TABLE PosoUnite (num LONG NOT NULL, nom VARCHAR(50));
CREATE UNIQUE INDEX "PosoUnite|num|primary" ON PosoUnite (num);
CREATE TABLE t4n (num LONG NOT NULL, f0 LONG, f2 VARCHAR(255), f3 VARCHAR(20));
CREATE UNIQUE INDEX "t4n|num|primary" ON t4n (num);
CREATE INDEX "t4n|f3" ON t4n (f3);
