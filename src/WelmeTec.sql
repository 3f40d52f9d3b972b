-- The component's own tables (Init creates Patch).
CREATE TABLE Config (CompanyCode CHAR(5) NOT NULL, Sector1_CompanyCode CHAR(5), Sector1_Code VARCHAR(10),
  Sector2_CompanyCode CHAR(5), Sector2_Code VARCHAR(10), Sector3_CompanyCode CHAR(5), Sector3_Code VARCHAR(10),
  Tax_CompanyCode CHAR(5), Tax_Code VARCHAR(10), Calendar_CompanyCode CHAR(5), Calendar_Code VARCHAR(10), IgnoreMinValues BOOLEAN);
CREATE TABLE GenericItem (CompanyCode CHAR(5) NOT NULL, Code VARCHAR(10) NOT NULL, ItemType VARCHAR(20) NOT NULL);
CREATE TABLE ContractCustomerType (CompanyCode CHAR(5) NOT NULL, InfoListItem_CompanyCode CHAR(5) NOT NULL, InfoListItem_Code VARCHAR(10) NOT NULL);
