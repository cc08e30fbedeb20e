-- The SelnoTo database of a company (catalogs GARLERIX_SelnoTo, CYBENIA_SelnoTo, AMARETTI_SelnoTo,
-- QUADAVEX_SelnoTo): the tables and columns that frmSelnoto's jobs (SELNOTO_S, SELNOTO_AUTO,
-- SELNOTO_PARTITE) write. Made with: SqlServer --run CYBENIA_SelnoTo schema/SelnoTo.sql <data folder>
CREATE TABLE Piacon (mastro nvarchar(10), codice nvarchar(20), ragsoc nvarchar(30), denominazione nvarchar(60), indirizzo nvarchar(40), cap nvarchar(10), citta nvarchar(50), provincia nvarchar(5), partitaiva nvarchar(20), codfisc nvarchar(20), area nvarchar(10), banca nvarchar(50), pagamento nvarchar(10), iva nvarchar(10), listino int, sconto1 int, sconto2 int, fido int, telefono1 nvarchar(30), telefono2 nvarchar(30), fax nvarchar(30), email nvarchar(100), tiposogg nvarchar(10), codage nvarchar(10), rifconto nvarchar(20), disattivato bit, username nvarchar(50), password nvarchar(50), CodiceinPantawin nvarchar(10), ApplicationId nvarchar(100));
CREATE TABLE Articoli (codart nvarchar(30), desart nvarchar(40), unmis nvarchar(10), aliva nvarchar(10), catmerce nvarchar(10), codean nvarchar(30), ragsta nvarchar(20), note nvarchar(255), marca nvarchar(30), prezzo1 real, prezzo2 real, prezzo3 real, prezzo4 real, prezzo5 real, prezzo6 real, prezzo7 real, prezzo8 real, prezzo9 real, ultimocosto real, dataultcar date, datainsvar date, fornitore nvarchar(20), flg_attivoweb bit, ID_codart int, pezcon int, pezban int);
CREATE TABLE Articoli_immagini (codart nvarchar(30), descrizione nvarchar(100), url nvarchar(255));
CREATE TABLE tipiclifo (codice nvarchar(10), descrizione nvarchar(50));
CREATE TABLE Catmerce (codice nvarchar(10), descrizione nvarchar(50));
CREATE TABLE Pagamenti (codice nvarchar(10), descrizione nvarchar(50));
CREATE TABLE Aspbeni (codice nvarchar(10), descrizione nvarchar(50));
CREATE TABLE Artforn (codartf nvarchar(30), codconto nvarchar(20), ultimoprezzo real, sconto1 real, sconto2 real, sconto3 real, codicealternativo nvarchar(30));
CREATE TABLE Agenti (codage nvarchar(10), nomeAge nvarchar(50), UserName nvarchar(50), Password nvarchar(50), Email nvarchar(100), IsAdmin bit, ApplicationID nvarchar(100));
CREATE TABLE Partite (Id int IDENTITY(1,1) PRIMARY KEY, codconto nvarchar(20), anno int, datdoc datetime, numdoc nvarchar(20), dare float, avere float, saldo float, suffisso nvarchar(10), tipopag nvarchar(10), descrizione nvarchar(100), DATSCA datetime);
