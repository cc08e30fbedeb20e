-- The Bravo database for the SQL Server stand-in: the tables that BRAVO_SCRI (FrmBravoExport,
-- bravo2020.vb) writes and does not create itself. Operatori, Parametri, Clienti_Articoli and
-- the QtaEvasa column of BDE_36 are added by the program when its window opens.
CREATE TABLE BDE_02_ItemCategories (IdERP nvarchar(20) NOT NULL PRIMARY KEY, Name nvarchar(50), Description nvarchar(255), IdERPItemMacroCategory nvarchar(20));
CREATE TABLE BDE_04_UoM (IdERP nvarchar(10) NOT NULL PRIMARY KEY, Symbol nvarchar(10), Name nvarchar(50), Notes nvarchar(255));
CREATE TABLE BDE_10_Items (IdERP nvarchar(25) NOT NULL PRIMARY KEY, Name nvarchar(255), Description nvarchar(255), PropositionTypeFinalBalance int, Nature int, IdERPUnitOfMeasure nvarchar(10), IdERPItemMacroCategory nvarchar(20), IdERPItemCategory nvarchar(20), IdERPItemSubCategory nvarchar(20), Codean nvarchar(25), TestoEtic1 nvarchar(255), TestoEtic2 nvarchar(255), TestoEtic3 nvarchar(255));
CREATE TABLE BDE_12_ItemsCosts (IdERPItem nvarchar(25) NOT NULL, CostDate smalldatetime, StandardCost real, LastCost real, AverageCost real);
CREATE TABLE BDE_15_CustSupp (IdERP nvarchar(20) NOT NULL PRIMARY KEY, TypeCustSupp bit, CompanyName nvarchar(255), Address nvarchar(255), ZIPCode nvarchar(10), City nvarchar(100), Province nvarchar(5));
CREATE TABLE BDE_35_CUstomerOrders (OrderNumber nvarchar(30) NOT NULL PRIMARY KEY, IdCustSupp nvarchar(20), IdJob nvarchar(30), OrderDate datetime, CreationDate datetime);
CREATE TABLE BDE_36_CUstomerOrderEntries (OrderNumber nvarchar(30) NOT NULL, OrderRow int NOT NULL, IdItem nvarchar(25), IdJob nvarchar(30), ExpectedDeliveryDate datetime, ConfirmedDeliveryDate datetime, IdUnitOfMeasure nvarchar(10), RequiredQuantity real, Annullato bit, PRIMARY KEY (OrderNumber, OrderRow));
CREATE TABLE Vettori (IdERP nvarchar(10) NOT NULL PRIMARY KEY, Ragionesoc nvarchar(100), Indirizzo nvarchar(100), CAp nvarchar(10), Citta nvarchar(100), Prov nvarchar(5), PARTITAIVA nvarchar(20), NUMISCRIZIONE nvarchar(30));
CREATE TABLE ASPBENI (IdERP nvarchar(10) NOT NULL PRIMARY KEY, Descrizione nvarchar(100));
CREATE TABLE DESTINAZIONI (IdERP nvarchar(30) NOT NULL PRIMARY KEY, DESCRIZIONE1 nvarchar(100), DESCRIZIONE2 nvarchar(100), DESCRIZIONE3 nvarchar(100));
