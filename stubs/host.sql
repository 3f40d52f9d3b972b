-- The suite's tables that the component and the stand-ins read and write, with a small sample
-- data set: company C1, season 2026/2027, weekly periods A46 (2026-11-09) to B19 (2027-05-16).
-- Dates are text 'yyyy-MM-dd HH:mm:ss'. Sector groups have Type 'SEC', business groups 'BUS';
-- Calendar.Type 1 is the cashier calendar; Unit.RefUnit 0 = article, 1 = day, 2 = hour.
CREATE TABLE Company (Code TEXT PRIMARY KEY, Name TEXT, PostCode TEXT, Town TEXT, PriceGroup_CompanyCode TEXT, PriceGroup_Code TEXT, IsOtherConfigSuppliers BOOLEAN);
CREATE TABLE Season (Code TEXT PRIMARY KEY, Label TEXT, StartDate DATETIME, EndDate DATETIME);
CREATE TABLE Currency (CompanyCode TEXT, Code TEXT, Label TEXT, IsMain BOOLEAN, Decimals INTEGER);
CREATE TABLE Groups (CompanyCode TEXT, Type TEXT, Code TEXT, Label TEXT);
CREATE TABLE Unit (CompanyCode TEXT, Code TEXT, Label TEXT, NumberOfRefUnit DOUBLE, RefUnit INTEGER);
CREATE TABLE Ticket (CompanyCode TEXT, Code TEXT, MinUnit INTEGER, Label TEXT, Unit_CompanyCode TEXT, Unit_Code TEXT, ProrataPrice BOOLEAN, DefaultPrice BOOLEAN);
CREATE TABLE GroupTicket (CompanyCode TEXT, Group_CompanyCode TEXT, Group_Type TEXT, Group_Code TEXT, Ticket_Code TEXT, Ticket_MinUnit INTEGER);
CREATE TABLE Calendar (CompanyCode TEXT, Code TEXT, Type INTEGER, Label TEXT, PeriodType_Code TEXT);
CREATE TABLE PeriodType (CompanyCode TEXT, Calendar_Code TEXT, Calendar_Type INTEGER, Code TEXT, Label TEXT, ExternalRef TEXT);
CREATE TABLE Period (CompanyCode TEXT, Calendar_Code TEXT, Calendar_Type INTEGER, PeriodType_Code TEXT, StartDate DATETIME, EndDate DATETIME);
CREATE TABLE PriceGroup (CompanyCode TEXT, Code TEXT, Label TEXT, PGType INTEGER, Group_CompanyCode TEXT, Group_Type TEXT, Group_Code TEXT, Calendar_CompanyCode TEXT, Calendar_Code TEXT, Calendar_Type INTEGER, BPriceGroup_CompanyCode TEXT, BPriceGroup_Code TEXT, Exclusive BOOLEAN, IsDefault BOOLEAN);
CREATE TABLE Price (CompanyCode TEXT, PriceGroup_CompanyCode TEXT, PriceGroup_Code TEXT, Ticket_CompanyCode TEXT, Ticket_Code TEXT, Ticket_MinUnit INTEGER, PeriodType_CompanyCode TEXT, PeriodType_Cal TEXT, PeriodType_CalType INTEGER, PeriodType_Code TEXT, TCurrency_CompanyCode TEXT, TCurrency_Code TEXT, Price DOUBLE, MoreUnitPrice DOUBLE, DiscountPrice DOUBLE, DiscountMoreUnitPrice DOUBLE, InsertDate DATETIME, UpdateDate DATETIME, ExternalRef TEXT);
CREATE TABLE InfoListItem (CompanyCode TEXT, InfoList_Code TEXT, Code TEXT, Label TEXT);
CREATE TABLE ContractCustomer (CompanyCode TEXT, Code TEXT, Name TEXT, Nationality TEXT, CustomerType_CompanyCode TEXT, CustomerType TEXT, OrderEntry BOOLEAN, ContractType INTEGER, Contract_CompanyCode TEXT, Contract_Code TEXT);
CREATE TABLE RideContract (CompanyCode TEXT, Code TEXT);
CREATE TABLE RideContractPriceGroup (CompanyCode TEXT, Contract_Code TEXT, SalePriceGroup_CompanyCode TEXT, SalePriceGroup_Code TEXT, ValPriceGroup_CompanyCode TEXT, ValPriceGroup_Code TEXT);
CREATE TABLE Tax (CompanyCode TEXT, Code TEXT, Label TEXT);
CREATE TABLE TaxRate (CompanyCode TEXT, Tax_Code TEXT, StartDate DATETIME, Rate DOUBLE);
CREATE TABLE Cashier (CompanyCode TEXT, Code TEXT, Name TEXT);
CREATE TABLE CashierRight (CompanyCode TEXT, Cashier_Code TEXT, RightCode TEXT);
CREATE TABLE SaleOperation (TicketCompanyCode TEXT, TicketCode TEXT, TicketMinUnit INTEGER, TicketUsage INTEGER, PriceGroupCompanyCode TEXT, PriceGroupCode TEXT, ContractCustomerCompanyCode TEXT, ContractCustomerCode TEXT, TicketQuantity INTEGER, Amount DOUBLE, StartValidityDate DATETIME);
CREATE TABLE OrderOperation (TicketCompanyCode TEXT, TicketCode TEXT, TicketMinUnit INTEGER, TicketUsage INTEGER, PriceGroupCompanyCode TEXT, PriceGroupCode TEXT, ContractCustomerCompanyCode TEXT, ContractCustomerCode TEXT, TicketQuantity INTEGER, Amount DOUBLE, StartValidityDate DATETIME);
CREATE TABLE AdjustmentOperation (CompanyCode TEXT, ContractCustomerCode TEXT, CurrencyCode TEXT, Label TEXT, Reference TEXT, TaxCode TEXT, Amount DOUBLE, TaxRate DOUBLE, AccountingDate DATETIME);

INSERT INTO Company VALUES ('C1', 'Domaine des Trois Sommets', '73120', 'Courchevel', 'C1', 'PUB', 0);
INSERT INTO Season VALUES ('S2627', 'Saison 2026/2027', '2026-07-01 00:00:00', '2027-06-30 00:00:00');
INSERT INTO Currency VALUES ('C1', 'EUR', 'Euro', 1, 2);
INSERT INTO Groups VALUES ('C1', 'SEC', 'STA', 'Station'), ('C1', 'SEC', 'VAL', 'Vallée'), ('C1', 'SEC', 'TRV', 'Trois Vallées'), ('C1', 'BUS', 'HC', 'Hors contrat');
INSERT INTO Unit VALUES ('C1', 'J1', 'Journée', 1, 0), ('C1', 'J6', 'Six jours', 6, 0), ('C1', 'H4', 'Quatre heures', 4, 2);
INSERT INTO Ticket VALUES ('C1', 'STA1', 1, 'Forfait Station jour', 'C1', 'J1', 0, 0), ('C1', 'STA6', 1, 'Forfait Station 6 jours', 'C1', 'J6', 0, 0),
  ('C1', 'VAL1', 1, 'Forfait Vallée jour', 'C1', 'J1', 0, 0), ('C1', 'TRV1', 1, 'Forfait 3 Vallées jour', 'C1', 'J1', 0, 0),
  ('C1', 'TRV6', 1, 'Forfait 3 Vallées 6 jours', 'C1', 'J6', 0, 0), ('C1', 'HC1', 1, 'Activité hors contrat', 'C1', 'J1', 0, 0),
  ('C1', 'PRO4', 1, 'Forfait heures', 'C1', 'H4', 1, 0), ('C1', 'SAIS', 1, 'Forfait saison', 'C1', 'J1', 0, 1);
INSERT INTO GroupTicket VALUES ('C1', 'C1', 'SEC', 'STA', 'STA1', 1), ('C1', 'C1', 'SEC', 'STA', 'STA6', 1), ('C1', 'C1', 'SEC', 'VAL', 'VAL1', 1),
  ('C1', 'C1', 'SEC', 'TRV', 'TRV1', 1), ('C1', 'C1', 'SEC', 'TRV', 'TRV6', 1), ('C1', 'C1', 'SEC', 'STA', 'HC1', 1), ('C1', 'C1', 'BUS', 'HC', 'HC1', 1);
INSERT INTO Calendar VALUES ('C1', 'CAL', 1, 'Calendrier de saison', 'SAI');
INSERT INTO PeriodType VALUES ('C1', 'CAL', 1, 'SAI', 'Saison', '');
INSERT INTO PeriodType VALUES ('C1', 'CAL', 1, 'A46', 'Semaine A46', '');
INSERT INTO PeriodType VALUES ('C1', 'CAL', 1, 'A47', 'Semaine A47', '');
INSERT INTO PeriodType VALUES ('C1', 'CAL', 1, 'A48', 'Semaine A48', '');
INSERT INTO PeriodType VALUES ('C1', 'CAL', 1, 'A49', 'Semaine A49', '');
INSERT INTO PeriodType VALUES ('C1', 'CAL', 1, 'A50', 'Semaine A50', '');
INSERT INTO PeriodType VALUES ('C1', 'CAL', 1, 'A51', 'Semaine A51', '');
INSERT INTO PeriodType VALUES ('C1', 'CAL', 1, 'A52', 'Semaine A52', '');
INSERT INTO PeriodType VALUES ('C1', 'CAL', 1, 'A53', 'Semaine A53', '');
INSERT INTO PeriodType VALUES ('C1', 'CAL', 1, 'B01', 'Semaine B01', '');
INSERT INTO PeriodType VALUES ('C1', 'CAL', 1, 'B02', 'Semaine B02', '');
INSERT INTO PeriodType VALUES ('C1', 'CAL', 1, 'B03', 'Semaine B03', '');
INSERT INTO PeriodType VALUES ('C1', 'CAL', 1, 'B04', 'Semaine B04', '');
INSERT INTO PeriodType VALUES ('C1', 'CAL', 1, 'B05', 'Semaine B05', '');
INSERT INTO PeriodType VALUES ('C1', 'CAL', 1, 'B06', 'Semaine B06', '');
INSERT INTO PeriodType VALUES ('C1', 'CAL', 1, 'B07', 'Semaine B07', '');
INSERT INTO PeriodType VALUES ('C1', 'CAL', 1, 'B08', 'Semaine B08', '');
INSERT INTO PeriodType VALUES ('C1', 'CAL', 1, 'B09', 'Semaine B09', '');
INSERT INTO PeriodType VALUES ('C1', 'CAL', 1, 'B10', 'Semaine B10', '');
INSERT INTO PeriodType VALUES ('C1', 'CAL', 1, 'B11', 'Semaine B11', '');
INSERT INTO PeriodType VALUES ('C1', 'CAL', 1, 'B12', 'Semaine B12', '');
INSERT INTO PeriodType VALUES ('C1', 'CAL', 1, 'B13', 'Semaine B13', '');
INSERT INTO PeriodType VALUES ('C1', 'CAL', 1, 'B14', 'Semaine B14', '');
INSERT INTO PeriodType VALUES ('C1', 'CAL', 1, 'B15', 'Semaine B15', '');
INSERT INTO PeriodType VALUES ('C1', 'CAL', 1, 'B16', 'Semaine B16', '');
INSERT INTO PeriodType VALUES ('C1', 'CAL', 1, 'B17', 'Semaine B17', '');
INSERT INTO PeriodType VALUES ('C1', 'CAL', 1, 'B18', 'Semaine B18', '');
INSERT INTO PeriodType VALUES ('C1', 'CAL', 1, 'B19', 'Semaine B19', '');
INSERT INTO Period VALUES ('C1', 'CAL', 1, 'A46', '2026-11-09 00:00:00', '2026-11-15 23:59:59');
INSERT INTO Period VALUES ('C1', 'CAL', 1, 'A47', '2026-11-16 00:00:00', '2026-11-22 23:59:59');
INSERT INTO Period VALUES ('C1', 'CAL', 1, 'A48', '2026-11-23 00:00:00', '2026-11-29 23:59:59');
INSERT INTO Period VALUES ('C1', 'CAL', 1, 'A49', '2026-11-30 00:00:00', '2026-12-06 23:59:59');
INSERT INTO Period VALUES ('C1', 'CAL', 1, 'A50', '2026-12-07 00:00:00', '2026-12-13 23:59:59');
INSERT INTO Period VALUES ('C1', 'CAL', 1, 'A51', '2026-12-14 00:00:00', '2026-12-20 23:59:59');
INSERT INTO Period VALUES ('C1', 'CAL', 1, 'A52', '2026-12-21 00:00:00', '2026-12-27 23:59:59');
INSERT INTO Period VALUES ('C1', 'CAL', 1, 'A53', '2026-12-28 00:00:00', '2027-01-03 23:59:59');
INSERT INTO Period VALUES ('C1', 'CAL', 1, 'B01', '2027-01-04 00:00:00', '2027-01-10 23:59:59');
INSERT INTO Period VALUES ('C1', 'CAL', 1, 'B02', '2027-01-11 00:00:00', '2027-01-17 23:59:59');
INSERT INTO Period VALUES ('C1', 'CAL', 1, 'B03', '2027-01-18 00:00:00', '2027-01-24 23:59:59');
INSERT INTO Period VALUES ('C1', 'CAL', 1, 'B04', '2027-01-25 00:00:00', '2027-01-31 23:59:59');
INSERT INTO Period VALUES ('C1', 'CAL', 1, 'B05', '2027-02-01 00:00:00', '2027-02-07 23:59:59');
INSERT INTO Period VALUES ('C1', 'CAL', 1, 'B06', '2027-02-08 00:00:00', '2027-02-14 23:59:59');
INSERT INTO Period VALUES ('C1', 'CAL', 1, 'B07', '2027-02-15 00:00:00', '2027-02-21 23:59:59');
INSERT INTO Period VALUES ('C1', 'CAL', 1, 'B08', '2027-02-22 00:00:00', '2027-02-28 23:59:59');
INSERT INTO Period VALUES ('C1', 'CAL', 1, 'B09', '2027-03-01 00:00:00', '2027-03-07 23:59:59');
INSERT INTO Period VALUES ('C1', 'CAL', 1, 'B10', '2027-03-08 00:00:00', '2027-03-14 23:59:59');
INSERT INTO Period VALUES ('C1', 'CAL', 1, 'B11', '2027-03-15 00:00:00', '2027-03-21 23:59:59');
INSERT INTO Period VALUES ('C1', 'CAL', 1, 'B12', '2027-03-22 00:00:00', '2027-03-28 23:59:59');
INSERT INTO Period VALUES ('C1', 'CAL', 1, 'B13', '2027-03-29 00:00:00', '2027-04-04 23:59:59');
INSERT INTO Period VALUES ('C1', 'CAL', 1, 'B14', '2027-04-05 00:00:00', '2027-04-11 23:59:59');
INSERT INTO Period VALUES ('C1', 'CAL', 1, 'B15', '2027-04-12 00:00:00', '2027-04-18 23:59:59');
INSERT INTO Period VALUES ('C1', 'CAL', 1, 'B16', '2027-04-19 00:00:00', '2027-04-25 23:59:59');
INSERT INTO Period VALUES ('C1', 'CAL', 1, 'B17', '2027-04-26 00:00:00', '2027-05-02 23:59:59');
INSERT INTO Period VALUES ('C1', 'CAL', 1, 'B18', '2027-05-03 00:00:00', '2027-05-09 23:59:59');
INSERT INTO Period VALUES ('C1', 'CAL', 1, 'B19', '2027-05-10 00:00:00', '2027-05-16 23:59:59');
INSERT INTO PriceGroup VALUES
  ('C1', 'PUB', 'Prix public', 0, '', '', '', 'C1', 'CAL', 1, '', '', 0, 0),
  ('C1', 'DEF', 'Tarif par défaut', 0, '', '', '', 'C1', 'CAL', 1, '', '', 0, 1),
  ('C1', 'BAS', 'Tarif de base', 1, '', '', '', 'C1', 'CAL', 1, 'C1', 'PUB', 0, 0),
  ('C1', 'RI', 'Remisable individuel', 0, '', '', '', 'C1', 'CAL', 1, '', '', 0, 0),
  ('C1', 'RG', 'Remisable groupe', 0, '', '', '', 'C1', 'CAL', 1, '', '', 0, 0),
  ('C1', 'NI', 'Net individuel', 0, '', '', '', 'C1', 'CAL', 1, '', '', 0, 0),
  ('C1', 'NG', 'Net groupe', 0, '', '', '', 'C1', 'CAL', 1, '', '', 0, 0),
  ('C1', 'OC', 'Hors contrat', 0, '', '', '', 'C1', 'CAL', 1, '', '', 0, 0);
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'STA1', 1, 'C1', 'CAL', 1, 'A46', 'C1', 'EUR', 45, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'STA1', 1, 'C1', 'CAL', 1, 'A47', 'C1', 'EUR', 45, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'STA1', 1, 'C1', 'CAL', 1, 'A48', 'C1', 'EUR', 45, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'STA1', 1, 'C1', 'CAL', 1, 'A49', 'C1', 'EUR', 45, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'STA1', 1, 'C1', 'CAL', 1, 'A50', 'C1', 'EUR', 45, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'STA1', 1, 'C1', 'CAL', 1, 'A51', 'C1', 'EUR', 45, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'STA1', 1, 'C1', 'CAL', 1, 'A52', 'C1', 'EUR', 45, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'STA1', 1, 'C1', 'CAL', 1, 'A53', 'C1', 'EUR', 45, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'STA1', 1, 'C1', 'CAL', 1, 'B01', 'C1', 'EUR', 45, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'STA1', 1, 'C1', 'CAL', 1, 'B02', 'C1', 'EUR', 45, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'STA1', 1, 'C1', 'CAL', 1, 'B03', 'C1', 'EUR', 45, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'STA1', 1, 'C1', 'CAL', 1, 'B04', 'C1', 'EUR', 45, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'STA1', 1, 'C1', 'CAL', 1, 'B05', 'C1', 'EUR', 45, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'STA1', 1, 'C1', 'CAL', 1, 'B06', 'C1', 'EUR', 45, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'STA1', 1, 'C1', 'CAL', 1, 'B07', 'C1', 'EUR', 45, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'STA1', 1, 'C1', 'CAL', 1, 'B08', 'C1', 'EUR', 45, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'STA1', 1, 'C1', 'CAL', 1, 'B09', 'C1', 'EUR', 45, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'STA1', 1, 'C1', 'CAL', 1, 'B10', 'C1', 'EUR', 45, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'STA1', 1, 'C1', 'CAL', 1, 'B11', 'C1', 'EUR', 45, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'STA1', 1, 'C1', 'CAL', 1, 'B12', 'C1', 'EUR', 45, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'STA1', 1, 'C1', 'CAL', 1, 'B13', 'C1', 'EUR', 45, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'STA1', 1, 'C1', 'CAL', 1, 'B14', 'C1', 'EUR', 45, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'STA1', 1, 'C1', 'CAL', 1, 'B15', 'C1', 'EUR', 45, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'STA1', 1, 'C1', 'CAL', 1, 'B16', 'C1', 'EUR', 45, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'STA1', 1, 'C1', 'CAL', 1, 'B17', 'C1', 'EUR', 45, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'STA1', 1, 'C1', 'CAL', 1, 'B18', 'C1', 'EUR', 45, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'STA1', 1, 'C1', 'CAL', 1, 'B19', 'C1', 'EUR', 45, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'STA6', 1, 'C1', 'CAL', 1, 'A46', 'C1', 'EUR', 230, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'STA6', 1, 'C1', 'CAL', 1, 'A47', 'C1', 'EUR', 230, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'STA6', 1, 'C1', 'CAL', 1, 'A48', 'C1', 'EUR', 230, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'STA6', 1, 'C1', 'CAL', 1, 'A49', 'C1', 'EUR', 230, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'STA6', 1, 'C1', 'CAL', 1, 'A50', 'C1', 'EUR', 230, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'STA6', 1, 'C1', 'CAL', 1, 'A51', 'C1', 'EUR', 230, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'STA6', 1, 'C1', 'CAL', 1, 'A52', 'C1', 'EUR', 230, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'STA6', 1, 'C1', 'CAL', 1, 'A53', 'C1', 'EUR', 230, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'STA6', 1, 'C1', 'CAL', 1, 'B01', 'C1', 'EUR', 230, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'STA6', 1, 'C1', 'CAL', 1, 'B02', 'C1', 'EUR', 230, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'STA6', 1, 'C1', 'CAL', 1, 'B03', 'C1', 'EUR', 230, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'STA6', 1, 'C1', 'CAL', 1, 'B04', 'C1', 'EUR', 230, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'STA6', 1, 'C1', 'CAL', 1, 'B05', 'C1', 'EUR', 230, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'STA6', 1, 'C1', 'CAL', 1, 'B06', 'C1', 'EUR', 230, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'STA6', 1, 'C1', 'CAL', 1, 'B07', 'C1', 'EUR', 230, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'STA6', 1, 'C1', 'CAL', 1, 'B08', 'C1', 'EUR', 230, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'STA6', 1, 'C1', 'CAL', 1, 'B09', 'C1', 'EUR', 230, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'STA6', 1, 'C1', 'CAL', 1, 'B10', 'C1', 'EUR', 230, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'STA6', 1, 'C1', 'CAL', 1, 'B11', 'C1', 'EUR', 230, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'STA6', 1, 'C1', 'CAL', 1, 'B12', 'C1', 'EUR', 230, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'STA6', 1, 'C1', 'CAL', 1, 'B13', 'C1', 'EUR', 230, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'STA6', 1, 'C1', 'CAL', 1, 'B14', 'C1', 'EUR', 230, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'STA6', 1, 'C1', 'CAL', 1, 'B15', 'C1', 'EUR', 230, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'STA6', 1, 'C1', 'CAL', 1, 'B16', 'C1', 'EUR', 230, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'STA6', 1, 'C1', 'CAL', 1, 'B17', 'C1', 'EUR', 230, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'STA6', 1, 'C1', 'CAL', 1, 'B18', 'C1', 'EUR', 230, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'STA6', 1, 'C1', 'CAL', 1, 'B19', 'C1', 'EUR', 230, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'VAL1', 1, 'C1', 'CAL', 1, 'A46', 'C1', 'EUR', 50, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'VAL1', 1, 'C1', 'CAL', 1, 'A47', 'C1', 'EUR', 50, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'VAL1', 1, 'C1', 'CAL', 1, 'A48', 'C1', 'EUR', 50, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'VAL1', 1, 'C1', 'CAL', 1, 'A49', 'C1', 'EUR', 50, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'VAL1', 1, 'C1', 'CAL', 1, 'A50', 'C1', 'EUR', 50, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'VAL1', 1, 'C1', 'CAL', 1, 'A51', 'C1', 'EUR', 50, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'VAL1', 1, 'C1', 'CAL', 1, 'A52', 'C1', 'EUR', 50, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'VAL1', 1, 'C1', 'CAL', 1, 'A53', 'C1', 'EUR', 50, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'VAL1', 1, 'C1', 'CAL', 1, 'B01', 'C1', 'EUR', 50, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'VAL1', 1, 'C1', 'CAL', 1, 'B02', 'C1', 'EUR', 50, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'VAL1', 1, 'C1', 'CAL', 1, 'B03', 'C1', 'EUR', 50, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'VAL1', 1, 'C1', 'CAL', 1, 'B04', 'C1', 'EUR', 50, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'VAL1', 1, 'C1', 'CAL', 1, 'B05', 'C1', 'EUR', 50, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'VAL1', 1, 'C1', 'CAL', 1, 'B06', 'C1', 'EUR', 50, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'VAL1', 1, 'C1', 'CAL', 1, 'B07', 'C1', 'EUR', 50, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'VAL1', 1, 'C1', 'CAL', 1, 'B08', 'C1', 'EUR', 50, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'VAL1', 1, 'C1', 'CAL', 1, 'B09', 'C1', 'EUR', 50, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'VAL1', 1, 'C1', 'CAL', 1, 'B10', 'C1', 'EUR', 50, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'VAL1', 1, 'C1', 'CAL', 1, 'B11', 'C1', 'EUR', 50, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'VAL1', 1, 'C1', 'CAL', 1, 'B12', 'C1', 'EUR', 50, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'VAL1', 1, 'C1', 'CAL', 1, 'B13', 'C1', 'EUR', 50, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'VAL1', 1, 'C1', 'CAL', 1, 'B14', 'C1', 'EUR', 50, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'VAL1', 1, 'C1', 'CAL', 1, 'B15', 'C1', 'EUR', 50, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'VAL1', 1, 'C1', 'CAL', 1, 'B16', 'C1', 'EUR', 50, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'VAL1', 1, 'C1', 'CAL', 1, 'B17', 'C1', 'EUR', 50, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'VAL1', 1, 'C1', 'CAL', 1, 'B18', 'C1', 'EUR', 50, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'VAL1', 1, 'C1', 'CAL', 1, 'B19', 'C1', 'EUR', 50, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'TRV1', 1, 'C1', 'CAL', 1, 'A46', 'C1', 'EUR', 60, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'TRV1', 1, 'C1', 'CAL', 1, 'A47', 'C1', 'EUR', 60, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'TRV1', 1, 'C1', 'CAL', 1, 'A48', 'C1', 'EUR', 60, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'TRV1', 1, 'C1', 'CAL', 1, 'A49', 'C1', 'EUR', 60, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'TRV1', 1, 'C1', 'CAL', 1, 'A50', 'C1', 'EUR', 60, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'TRV1', 1, 'C1', 'CAL', 1, 'A51', 'C1', 'EUR', 60, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'TRV1', 1, 'C1', 'CAL', 1, 'A52', 'C1', 'EUR', 60, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'TRV1', 1, 'C1', 'CAL', 1, 'A53', 'C1', 'EUR', 60, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'TRV1', 1, 'C1', 'CAL', 1, 'B01', 'C1', 'EUR', 60, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'TRV1', 1, 'C1', 'CAL', 1, 'B02', 'C1', 'EUR', 60, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'TRV1', 1, 'C1', 'CAL', 1, 'B03', 'C1', 'EUR', 60, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'TRV1', 1, 'C1', 'CAL', 1, 'B04', 'C1', 'EUR', 60, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'TRV1', 1, 'C1', 'CAL', 1, 'B05', 'C1', 'EUR', 60, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'TRV1', 1, 'C1', 'CAL', 1, 'B06', 'C1', 'EUR', 60, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'TRV1', 1, 'C1', 'CAL', 1, 'B07', 'C1', 'EUR', 60, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'TRV1', 1, 'C1', 'CAL', 1, 'B08', 'C1', 'EUR', 60, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'TRV1', 1, 'C1', 'CAL', 1, 'B09', 'C1', 'EUR', 60, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'TRV1', 1, 'C1', 'CAL', 1, 'B10', 'C1', 'EUR', 60, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'TRV1', 1, 'C1', 'CAL', 1, 'B11', 'C1', 'EUR', 60, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'TRV1', 1, 'C1', 'CAL', 1, 'B12', 'C1', 'EUR', 60, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'TRV1', 1, 'C1', 'CAL', 1, 'B13', 'C1', 'EUR', 60, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'TRV1', 1, 'C1', 'CAL', 1, 'B14', 'C1', 'EUR', 60, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'TRV1', 1, 'C1', 'CAL', 1, 'B15', 'C1', 'EUR', 60, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'TRV1', 1, 'C1', 'CAL', 1, 'B16', 'C1', 'EUR', 60, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'TRV1', 1, 'C1', 'CAL', 1, 'B17', 'C1', 'EUR', 60, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'TRV1', 1, 'C1', 'CAL', 1, 'B18', 'C1', 'EUR', 60, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'TRV1', 1, 'C1', 'CAL', 1, 'B19', 'C1', 'EUR', 60, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'TRV6', 1, 'C1', 'CAL', 1, 'A46', 'C1', 'EUR', 300, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'TRV6', 1, 'C1', 'CAL', 1, 'A47', 'C1', 'EUR', 300, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'TRV6', 1, 'C1', 'CAL', 1, 'A48', 'C1', 'EUR', 300, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'TRV6', 1, 'C1', 'CAL', 1, 'A49', 'C1', 'EUR', 300, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'TRV6', 1, 'C1', 'CAL', 1, 'A50', 'C1', 'EUR', 300, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'TRV6', 1, 'C1', 'CAL', 1, 'A51', 'C1', 'EUR', 300, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'TRV6', 1, 'C1', 'CAL', 1, 'A52', 'C1', 'EUR', 300, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'TRV6', 1, 'C1', 'CAL', 1, 'A53', 'C1', 'EUR', 300, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'TRV6', 1, 'C1', 'CAL', 1, 'B01', 'C1', 'EUR', 300, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'TRV6', 1, 'C1', 'CAL', 1, 'B02', 'C1', 'EUR', 300, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'TRV6', 1, 'C1', 'CAL', 1, 'B03', 'C1', 'EUR', 300, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'TRV6', 1, 'C1', 'CAL', 1, 'B04', 'C1', 'EUR', 300, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'TRV6', 1, 'C1', 'CAL', 1, 'B05', 'C1', 'EUR', 300, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'TRV6', 1, 'C1', 'CAL', 1, 'B06', 'C1', 'EUR', 300, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'TRV6', 1, 'C1', 'CAL', 1, 'B07', 'C1', 'EUR', 300, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'TRV6', 1, 'C1', 'CAL', 1, 'B08', 'C1', 'EUR', 300, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'TRV6', 1, 'C1', 'CAL', 1, 'B09', 'C1', 'EUR', 300, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'TRV6', 1, 'C1', 'CAL', 1, 'B10', 'C1', 'EUR', 300, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'TRV6', 1, 'C1', 'CAL', 1, 'B11', 'C1', 'EUR', 300, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'TRV6', 1, 'C1', 'CAL', 1, 'B12', 'C1', 'EUR', 300, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'TRV6', 1, 'C1', 'CAL', 1, 'B13', 'C1', 'EUR', 300, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'TRV6', 1, 'C1', 'CAL', 1, 'B14', 'C1', 'EUR', 300, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'TRV6', 1, 'C1', 'CAL', 1, 'B15', 'C1', 'EUR', 300, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'TRV6', 1, 'C1', 'CAL', 1, 'B16', 'C1', 'EUR', 300, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'TRV6', 1, 'C1', 'CAL', 1, 'B17', 'C1', 'EUR', 300, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'TRV6', 1, 'C1', 'CAL', 1, 'B18', 'C1', 'EUR', 300, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'TRV6', 1, 'C1', 'CAL', 1, 'B19', 'C1', 'EUR', 300, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'HC1', 1, 'C1', 'CAL', 1, 'A46', 'C1', 'EUR', 25, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'HC1', 1, 'C1', 'CAL', 1, 'A47', 'C1', 'EUR', 25, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'HC1', 1, 'C1', 'CAL', 1, 'A48', 'C1', 'EUR', 25, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'HC1', 1, 'C1', 'CAL', 1, 'A49', 'C1', 'EUR', 25, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'HC1', 1, 'C1', 'CAL', 1, 'A50', 'C1', 'EUR', 25, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'HC1', 1, 'C1', 'CAL', 1, 'A51', 'C1', 'EUR', 25, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'HC1', 1, 'C1', 'CAL', 1, 'A52', 'C1', 'EUR', 25, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'HC1', 1, 'C1', 'CAL', 1, 'A53', 'C1', 'EUR', 25, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'HC1', 1, 'C1', 'CAL', 1, 'B01', 'C1', 'EUR', 25, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'HC1', 1, 'C1', 'CAL', 1, 'B02', 'C1', 'EUR', 25, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'HC1', 1, 'C1', 'CAL', 1, 'B03', 'C1', 'EUR', 25, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'HC1', 1, 'C1', 'CAL', 1, 'B04', 'C1', 'EUR', 25, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'HC1', 1, 'C1', 'CAL', 1, 'B05', 'C1', 'EUR', 25, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'HC1', 1, 'C1', 'CAL', 1, 'B06', 'C1', 'EUR', 25, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'HC1', 1, 'C1', 'CAL', 1, 'B07', 'C1', 'EUR', 25, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'HC1', 1, 'C1', 'CAL', 1, 'B08', 'C1', 'EUR', 25, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'HC1', 1, 'C1', 'CAL', 1, 'B09', 'C1', 'EUR', 25, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'HC1', 1, 'C1', 'CAL', 1, 'B10', 'C1', 'EUR', 25, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'HC1', 1, 'C1', 'CAL', 1, 'B11', 'C1', 'EUR', 25, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'HC1', 1, 'C1', 'CAL', 1, 'B12', 'C1', 'EUR', 25, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'HC1', 1, 'C1', 'CAL', 1, 'B13', 'C1', 'EUR', 25, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'HC1', 1, 'C1', 'CAL', 1, 'B14', 'C1', 'EUR', 25, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'HC1', 1, 'C1', 'CAL', 1, 'B15', 'C1', 'EUR', 25, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'HC1', 1, 'C1', 'CAL', 1, 'B16', 'C1', 'EUR', 25, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'HC1', 1, 'C1', 'CAL', 1, 'B17', 'C1', 'EUR', 25, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'HC1', 1, 'C1', 'CAL', 1, 'B18', 'C1', 'EUR', 25, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'PUB', 'C1', 'HC1', 1, 'C1', 'CAL', 1, 'B19', 'C1', 'EUR', 25, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO Price VALUES ('C1', 'C1', 'DEF', 'C1', 'SAIS', 1, 'C1', 'CAL', 1, 'SAI', 'C1', 'EUR', 900, NULL, NULL, NULL, '2026-07-01 00:00:00', '2026-07-01 00:00:00', '');
INSERT INTO InfoListItem VALUES ('C1', 'CCTYPE', 'TO', 'Tour-opérateur'), ('C1', 'CCTYPE', 'CE', 'Comité d''entreprise'), ('C1', 'CCTYPE', 'AG', 'Agence');
INSERT INTO ContractCustomer VALUES ('C1', 'TO001', 'Alpes Voyages', 'FR', 'C1', 'TO', 0, 0, '', ''),
  ('C1', 'TO002', 'Snow Tours Ltd', 'GB', 'C1', 'TO', 1, 0, '', ''),
  ('C1', 'CE001', 'CE Industries Réunies', 'FR', 'C1', 'CE', 0, 0, '', ''),
  ('C1', 'AG001', 'Agence du Lac', 'CH', 'C1', 'AG', 0, 0, '', '');
INSERT INTO Tax VALUES ('C1', 'TVA10', 'TVA 10 %'), ('C1', 'TVA20', 'TVA 20 %');
INSERT INTO TaxRate VALUES ('C1', 'TVA10', '2014-01-01 00:00:00', 10), ('C1', 'TVA20', '2014-01-01 00:00:00', 20);
INSERT INTO Cashier VALUES ('C1', 'ADMIN', 'Responsable'), ('C1', 'CAISSE', 'Caissier');
INSERT INTO CashierRight VALUES ('C1', 'ADMIN', 'SFConfigUpd');
INSERT INTO SaleOperation VALUES
  ('C1', 'STA1', 1, 1, 'C1', 'RI', 'C1', 'TO001', 10, 400, '2026-12-01 00:00:00'),
  ('C1', 'VAL1', 1, 1, 'C1', 'RG', 'C1', 'TO001', 5, 225, '2026-12-02 00:00:00'),
  ('C1', 'TRV6', 1, 1, 'C1', 'NI', 'C1', 'TO001', 2, 540, '2026-12-03 00:00:00'),
  ('C1', 'STA6', 1, 1, 'C1', 'RI', 'C1', 'TO001', 3, 621, '2026-12-08 00:00:00'),
  ('C1', 'TRV1', 1, 1, 'C1', 'NG', 'C1', 'TO001', 4, 216, '2026-12-09 00:00:00'),
  ('C1', 'HC1', 1, 1, 'C1', 'PUB', 'C1', 'TO001', 2, 50, '2026-12-10 00:00:00'),
  ('C1', 'STA1', 1, 1, 'C1', 'PUB', 'C1', 'TO001', 6, 270, '2026-12-14 00:00:00'),
  ('C1', 'VAL1', 1, 1, 'C1', 'RI', 'C1', 'CE001', 8, 360, '2026-12-01 00:00:00'),
  ('C1', 'TRV1', 1, 1, 'C1', 'RG', 'C1', 'CE001', 3, 162, '2026-12-15 00:00:00'),
  ('C1', 'VAL1', 1, 2, 'C1', 'RG', 'C1', 'CE001', 3, 270, '2026-12-09 00:00:00'),
  ('C1', 'STA1', 1, 1, 'C1', 'OC', 'C1', 'CE001', 2, 80, '2026-12-15 00:00:00');
INSERT INTO OrderOperation VALUES
  ('C1', 'STA1', 1, 1, 'C1', 'RI', 'C1', 'TO002', 12, 486, '2026-12-08 00:00:00'),
  ('C1', 'VAL1', 1, 1, 'C1', 'NI', 'C1', 'TO002', 4, 180, '2026-12-14 00:00:00');
