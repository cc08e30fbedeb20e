-- The terminal database (SQL Server stand-in, stubs/SqlServer), catalog SvilSelnoTo_Velrania as
-- TERMINALE_EXP names it: the articles table that its Articoli button empties.
CREATE TABLE Articoli (codart nvarchar(50), desart nvarchar(255), codean nvarchar(50));
