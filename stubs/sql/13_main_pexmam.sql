-- database: pexmam
-- Stands in for the values of a MAM customer's Dream database: a Dream version and no Proactis version (the
-- add-in takes its Dream branch), one company, and the branches table whose region2 column marks MAM.

INSERT INTO system_versions (version_name, version_number) VALUES ('DreamVersion', 450)
ON CONFLICT (version_name) DO UPDATE SET version_number = EXCLUDED.version_number;

INSERT INTO companies (company_code, company_name, is_default) VALUES ('01', 'F1 Galtavan', true)
ON CONFLICT (company_code) DO UPDATE SET company_name = EXCLUDED.company_name, is_default = EXCLUDED.is_default;

CREATE SCHEMA IF NOT EXISTS dbo;
CREATE TABLE IF NOT EXISTS dbo.branches (
    branch_code text PRIMARY KEY,
    branch_name text NOT NULL,
    region      text NOT NULL DEFAULT '',
    region2     text NOT NULL DEFAULT ''
);

INSERT INTO dbo.branches (branch_code, branch_name, region, region2) VALUES
    ('B01', 'Head Office', 'North', 'North West'),
    ('B02', 'Service Centre', 'South', 'South East')
ON CONFLICT (branch_code) DO NOTHING;

GRANT USAGE ON SCHEMA dbo TO pex_users;
GRANT SELECT ON ALL TABLES IN SCHEMA dbo TO pex_users;
