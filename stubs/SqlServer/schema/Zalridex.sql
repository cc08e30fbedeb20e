-- Zalridex database (SQL Server stand-in, stubs/SqlServer): the brands and supplier codes of the
-- articles that ZALRIDEX_INVI writes, numbered from 1.
CREATE TABLE ARTICOLI_MARCHE (id int NOT NULL, codart nvarchar(50), codice nvarchar(50));
CREATE TABLE ARTICOLI_CODICI (id int NOT NULL, codart nvarchar(50), codice nvarchar(50));
