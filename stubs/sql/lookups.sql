-- database: pexdm
-- Stands in for the maker's lookup tables behind the DataMining pick list (clsFenbeNixDmAction.PopupLookup): the
-- codes and descriptions offered for a sheet column, by the field name the add-in passes. Nominal, VAT Code, Ledger
-- and the Account lookups read nominal/vat_code/account (posting.sql); every other field reads lookup_value.
-- module: '' (offered everywhere), a module (PU/ST/SA, for Item Group) or the scope the add-in passes as Using
-- (ITEMS/GENERIC_ITEMS for Text_Field_n, SUPPLIERS/CUSTOMERS for reference_n, the UoM group for Module UoM).
-- Idempotent: run as often as wanted.

CREATE TABLE IF NOT EXISTS lookup_value (
    field_name  varchar(40)  NOT NULL,
    module      varchar(20)  NOT NULL DEFAULT '',
    code        varchar(20)  NOT NULL,
    description varchar(100) NOT NULL,
    PRIMARY KEY (field_name, module, code)
);

INSERT INTO lookup_value (field_name, module, code, description) VALUES
    ('Currency', '', 'GBP', 'Pound sterling'),
    ('Currency', '', 'EUR', 'Euro'),
    ('Currency', '', 'USD', 'US dollar'),
    ('Location', '', 'MAIN', 'Main store'),
    ('Location', '', 'NORTH', 'North depot'),
    ('Location', '', 'SOUTH', 'South depot'),
    ('Sublocation', '', 'A1', 'Aisle A, bay 1'),
    ('Sublocation', '', 'A2', 'Aisle A, bay 2'),
    ('Sublocation', '', 'B1', 'Aisle B, bay 1'),
    ('UoM Group', '', 'EACH', 'Counted items'),
    ('UoM Group', '', 'WEIGHT', 'Weighed items'),
    ('Module UoM', 'EACH', 'EA', 'Each'),
    ('Module UoM', 'EACH', 'BOX10', 'Box of 10'),
    ('Module UoM', 'WEIGHT', 'KG', 'Kilogram'),
    ('Module UoM', 'WEIGHT', 'G', 'Gram'),
    ('Commodity Code', '', '4820', 'Stationery'),
    ('Commodity Code', '', '8471', 'Computers'),
    ('ABC Class', '', 'A', 'High value'),
    ('ABC Class', '', 'B', 'Medium value'),
    ('ABC Class', '', 'C', 'Low value'),
    ('A/C Status', '', 'A', 'Active'),
    ('A/C Status', '', 'H', 'On hold'),
    ('A/C Status', '', 'C', 'Closed'),
    ('Contact Type', '', 'EMAIL', 'E-mail'),
    ('Contact Type', '', 'PHONE', 'Telephone'),
    ('Contact Type', '', 'POST', 'Post'),
    ('Preference', '', 'IN', 'Opted in'),
    ('Preference', '', 'OUT', 'Opted out'),
    ('GDPR Basis', '', 'CONSENT', 'Consent'),
    ('GDPR Basis', '', 'CONTRACT', 'Contract'),
    ('GDPR Basis', '', 'LEGIT', 'Legitimate interest'),
    ('EU Country', '', 'DE', 'Germany'),
    ('EU Country', '', 'FR', 'France'),
    ('EU Country', '', 'IE', 'Ireland'),
    ('Country Of Origin', '', 'CN', 'China'),
    ('Country Of Origin', '', 'DE', 'Germany'),
    ('Country Of Origin', '', 'GB', 'United Kingdom'),
    ('Item Group', 'PU', 'PSTAT', 'Stationery purchases'),
    ('Item Group', 'PU', 'PIT', 'IT purchases'),
    ('Item Group', 'ST', 'SCONS', 'Consumables stock'),
    ('Item Group', 'ST', 'SSPARE', 'Spares stock'),
    ('Item Group', 'SA', 'SRETAIL', 'Retail sales'),
    ('Item Group', 'SA', 'STRADE', 'Trade sales'),
    ('Text_Field_1', 'ITEMS', 'RED', 'Red'),
    ('Text_Field_1', 'ITEMS', 'BLUE', 'Blue'),
    ('Text_Field_2', 'ITEMS', 'S', 'Small'),
    ('Text_Field_2', 'ITEMS', 'L', 'Large'),
    ('Text_Field_4', 'GENERIC_ITEMS', 'Y', 'Yes'),
    ('Text_Field_4', 'GENERIC_ITEMS', 'N', 'No'),
    ('reference_1', 'SUPPLIERS', 'FRAME', 'Framework agreement'),
    ('reference_1', 'SUPPLIERS', 'SPOT', 'Spot buy'),
    ('reference_2', 'SUPPLIERS', 'LOCAL', 'Local supplier'),
    ('reference_2', 'SUPPLIERS', 'NATIONAL', 'National supplier'),
    ('reference_1', 'CUSTOMERS', 'RETAIL', 'Retail customer'),
    ('reference_1', 'CUSTOMERS', 'TRADE', 'Trade customer')
ON CONFLICT (field_name, module, code) DO NOTHING;
