-- SmartDoc database (SQL Server stand-in, stubs/SqlServer): the readings of the SmartDoc reader,
-- one row a line (rigo 0 heads a reading), listed, exported and deleted by SMARTDOC_L, SMARTINV and
-- SMARTDOC_D; the articles table that SMARTDOC_S empties.
CREATE TABLE Letture (chiave nvarchar(50) NOT NULL, rigo int NOT NULL, Data datetime, time nvarchar(8), codart nvarchar(50), codean nvarchar(50), desart nvarchar(255), Qta float);
CREATE TABLE Articoli (codart nvarchar(50), desart nvarchar(255), unmis nvarchar(10), aliva nvarchar(10), catmerce nvarchar(50), codean nvarchar(50), marca nvarchar(50), prezzo1 float, ultcos float, codultf nvarchar(50), ragsoc nvarchar(255));
