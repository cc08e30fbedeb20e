-- ZenreRel: the web database of the web sync actions UPDATE/AUTOUPDATE (sent from the Access file)
-- and RICEVI (received into it), for the SQL Server stand-in: the tables and columns they use.
CREATE TABLE Catmerce (codice nvarchar(20), descrizione nvarchar(100));
CREATE TABLE Aspbeni (codice nvarchar(20), descrizione nvarchar(100));
CREATE TABLE RaggStatistici (codice nvarchar(20), descrizione nvarchar(100));
CREATE TABLE UMISURA (codice nvarchar(20), descrizione nvarchar(100));
CREATE TABLE CODIVA (codice nvarchar(20), descrizione nvarchar(100));
CREATE TABLE Marche (codice nvarchar(20), descrizione nvarchar(100));
CREATE TABLE Depositi (codice nvarchar(20), descrizione nvarchar(100), Indirizzo1 nvarchar(100), Indirizzo2 nvarchar(100), Indirizzo3 nvarchar(100));
CREATE TABLE Articoli (codart nvarchar(50), desart nvarchar(200), unmis nvarchar(10), aliva nvarchar(10), catmerce nvarchar(20),
  codean nvarchar(50), ragsta nvarchar(20), note nvarchar(1000), marca nvarchar(50),
  prezzo1 real, prezzo2 real, prezzo3 real, prezzo4 real, prezzo5 real, prezzo6 real, prezzo7 real, prezzo8 real, prezzo9 real,
  ultimocosto real, dataultcar datetime, datainsvar datetime, fornitore nvarchar(50), RifADR nvarchar(50),
  flg_attivoweb bit, Flg_Disattivato bit, ID_codart bigint, pezcon int, pezban int);
CREATE TABLE ARTFORN (codart nvarchar(50), barcode nvarchar(50), codconto nvarchar(20));
CREATE TABLE MOVMAG (NUMREG int IDENTITY(1,1) PRIMARY KEY, DATREG datetime, CODMOV nvarchar(10), CODMAG nvarchar(2), CLFR nvarchar(1),
  CODCF nvarchar(20), NUMDOC nvarchar(20), DATDOC datetime, CODART nvarchar(50), DESART nvarchar(200), SEGNO int, NUMLIS int,
  QUANTI real, COSTOUN real, COSTOAG real, SCONTO real, SCONTO2 real, SCONTO3 real, TOTALE real, RIGFAT real, F1 real,
  CODXFORN nvarchar(50), CODCOMM nvarchar(20), TAGLIA nvarchar(10), COLORE nvarchar(10), RIGOIVATO real, RIGOCOSTO real,
  CODPAZ nvarchar(20), PREZZOIVATO real, TIPOINCASSO int, INCASSO real, IDORDLAV bigint, FLAGVER int, ORE int, MIN int,
  RIFDOC nvarchar(50), DEPCREAZIONE nvarchar(2));
