-- Schema of report.accdb for the OleDb stand-in (stubs/OleDb/OleDb.vb): run once, when the file is created.
CREATE TABLE dataReport (ID INTEGER PRIMARY KEY AUTOINCREMENT, TimeCol TEXT, Tipo INTEGER, QuotaAsseOrizzontale INTEGER, QuotaAsseVerticale INTEGER);
CREATE TABLE tipoPizza (idPizza INTEGER PRIMARY KEY, tipoPizza TEXT, tipoPizza_en_GB TEXT);
INSERT INTO tipoPizza VALUES (1, 'NORMALE', 'NORMAL');
INSERT INTO tipoPizza VALUES (2, 'BABY', 'BABY');
