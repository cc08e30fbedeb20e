-- RistoWeb: the restaurant web database that the web sync action RISTOWEB fills (its catalog is the
-- Access file's DRWEB_DB), for the SQL Server stand-in: the tables and columns it writes.
CREATE TABLE Articoli (codart nvarchar(50), desart nvarchar(200), unmis nvarchar(10), aliva nvarchar(10), catmerce nvarchar(20),
  codean nvarchar(50), ragsta nvarchar(20), note nvarchar(1000), marca nvarchar(50),
  prezzo1 real, prezzo2 real, prezzo3 real, prezzo4 real, prezzo5 real, prezzo6 real, prezzo7 real, prezzo8 real, prezzo9 real,
  ultimocosto real, dataultcar datetime, datainsvar datetime, fornitore nvarchar(50),
  flg_attivoweb bit, Flg_Disattivato bit, ID_codart bigint);
CREATE TABLE Catmerce (codice nvarchar(20), descrizione nvarchar(100));
CREATE TABLE Sale (codice nvarchar(20), descrizione nvarchar(100));
CREATE TABLE TAVOLI (codice nvarchar(20), descrizione nvarchar(100), Idsala nvarchar(20));
