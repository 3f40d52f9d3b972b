-- Sample configuration of company C1 in the component's database (after src/WelmeTec.sql).
INSERT INTO Config VALUES ('C1', 'C1', 'STA', 'C1', 'VAL', 'C1', 'TRV', 'C1', 'TVA10', 'C1', 'CAL', 0);
INSERT INTO GenericItem VALUES ('C1', 'RI', 'PgRemisableIndiv'), ('C1', 'RG', 'PgRemisableGroup'), ('C1', 'NI', 'PgNetIndiv'),
  ('C1', 'NG', 'PgNetGroup'), ('C1', 'OC', 'PgOutContract'), ('C1', 'HC', 'OutContractGroup'), ('C1', 'PUB', 'PublicPriceGroup');
INSERT INTO ContractCustomerType VALUES ('C1', 'C1', 'TO'), ('C1', 'C1', 'CE');
