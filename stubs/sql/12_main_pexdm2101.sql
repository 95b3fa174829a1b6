-- database: pexdm2101
-- Stands in for the values of the second customer's P-Ex database: Proactis 2101 (logon records kept, so the
-- user-count licence is checked, and refuses while licences stay in force), no Dream (the finance tab reads
-- "System"), one company, licensed to the customer with the Dynamic Kitting utilities.

INSERT INTO system_versions (version_name, version_number) VALUES
    ('ProactisVersion', 2101),
    ('ProactisExtraVersion', 310),
    ('DreamVersion', 0)
ON CONFLICT (version_name) DO UPDATE SET version_number = EXCLUDED.version_number;

INSERT INTO companies (company_code, company_name, is_default) VALUES ('01', 'Northwind Traders', true)
ON CONFLICT (company_code) DO UPDATE SET company_name = EXCLUDED.company_name, is_default = EXCLUDED.is_default;

INSERT INTO licence_details (id, company_name, licence_no) VALUES (1, :'peppers_licence', 'NWT-2101-0002')
ON CONFLICT (id) DO UPDATE SET company_name = EXCLUDED.company_name, licence_no = EXCLUDED.licence_no;

INSERT INTO system_settings (company_code, setting_name, setting_value) VALUES
    ('', 'DreamIsPSF', 'N'),
    ('01', 'CompanyName', 'Northwind Traders')
ON CONFLICT (company_code, setting_name) DO UPDATE SET setting_value = EXCLUDED.setting_value;
