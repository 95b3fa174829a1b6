-- database: pexdm
-- Stands in for the values of the first customer's P-Ex database: Proactis below 2101 (no logon records kept, so
-- the user-count licence is not checked), PSF (Dream) finance, two companies, licensed to the staff-system company
-- (so the Janice staff database is joined). psql variables epl_licence and peppers_licence come from FenbeNix.settings.

INSERT INTO system_versions (version_name, version_number) VALUES
    ('ProactisVersion', 2090),
    ('ProactisExtraVersion', 310),
    ('DreamVersion', 620)
ON CONFLICT (version_name) DO UPDATE SET version_number = EXCLUDED.version_number;

INSERT INTO companies (company_code, company_name, is_default) VALUES
    ('01', 'Contoso Engineering', true),
    ('02', 'Contoso Services', false)
ON CONFLICT (company_code) DO UPDATE SET company_name = EXCLUDED.company_name, is_default = EXCLUDED.is_default;

INSERT INTO licence_details (id, company_name, licence_no) VALUES (1, :'epl_licence', 'CEL-2090-0001')
ON CONFLICT (id) DO UPDATE SET company_name = EXCLUDED.company_name, licence_no = EXCLUDED.licence_no;

INSERT INTO system_settings (company_code, setting_name, setting_value) VALUES
    ('', 'DreamIsPSF', 'Y'),
    ('01', 'CompanyName', 'Contoso Engineering'),
    ('02', 'CompanyName', 'Contoso Services')
ON CONFLICT (company_code, setting_name) DO UPDATE SET setting_value = EXCLUDED.setting_value;
