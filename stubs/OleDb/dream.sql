-- The tables and columns of the Access file that the jobs use, for the Access stand-in
-- (stubs/OleDb): `sqlite3 <file> < dream.sql` makes an empty file. One CREATE TABLE a table.
-- Column types tell the stand-in what a column holds: DATETIME (ISO text 'yyyy-MM-dd HH:mm:ss'),
-- INTEGER, DOUBLE, BIT (yes/no), TEXT. Text is COLLATE NOCASE, as Jet compares text.
CREATE TABLE piacon (RIFCONTO TEXT COLLATE NOCASE PRIMARY KEY, Ragsoc TEXT COLLATE NOCASE, Indirizzo TEXT COLLATE NOCASE, Citta TEXT COLLATE NOCASE);
CREATE TABLE Coupon (Id INTEGER PRIMARY KEY AUTOINCREMENT, Data DATETIME, CodCliente TEXT COLLATE NOCASE, DataScadenza DATETIME, DataRitiro DATETIME, Status TEXT COLLATE NOCASE);
CREATE TABLE configurazione (comando TEXT COLLATE NOCASE, parametro TEXT COLLATE NOCASE);
