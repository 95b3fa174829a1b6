-- database: pexdm pexdm2101 pexmam
-- Stands in for the P-Ex (Proactis) main database tables that the FenbeNix.Common replacement reads and writes:
-- versions, companies, licence details, users and their groups, system / Proactis Extra / workflow settings, network
-- locations, logged-on users, numbering sequences and the audit trail. The per-database values are in 11_ to 13_.
-- Idempotent. psql variable os_users: the operating-system users (integrated logons), separated by spaces.

CREATE TABLE IF NOT EXISTS system_versions (
    version_name   text PRIMARY KEY,             -- ProactisVersion, ProactisExtraVersion, DreamVersion
    version_number integer NOT NULL
);

CREATE TABLE IF NOT EXISTS companies (
    company_code text PRIMARY KEY,
    company_name text NOT NULL,
    is_default   boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS licence_details (
    id           integer PRIMARY KEY DEFAULT 1 CHECK (id = 1),
    company_name text NOT NULL,
    licence_no   text NOT NULL
);

CREATE TABLE IF NOT EXISTS user_groups (
    group_code         text PRIMARY KEY,
    description        text NOT NULL,
    group_is_read_only char(1) NOT NULL DEFAULT 'N'
);

-- user_name is the PostgreSQL role (lower case) of the logon.
CREATE TABLE IF NOT EXISTS users (
    user_name  text PRIMARY KEY,
    full_name  text NOT NULL,
    user_group text NOT NULL REFERENCES user_groups (group_code)
);

-- company_code '' applies to every company.
CREATE TABLE IF NOT EXISTS system_settings (
    company_code  text NOT NULL,
    setting_name  text NOT NULL,
    setting_value text NOT NULL,
    PRIMARY KEY (company_code, setting_name)
);

CREATE TABLE IF NOT EXISTS px_system_settings (
    setting_name  text PRIMARY KEY,
    setting_value text NOT NULL
);

CREATE TABLE IF NOT EXISTS px_network_locations (
    location_name text PRIMARY KEY,
    location_path text NOT NULL
);

CREATE TABLE IF NOT EXISTS px_workflow_settings (
    setting_name  text PRIMARY KEY,
    setting_value text NOT NULL
);

CREATE TABLE IF NOT EXISTS current_users (
    user_id           text NOT NULL,
    logon_application text NOT NULL,
    computer          text NOT NULL,
    logon_time        timestamp NOT NULL,
    logon_seq         integer NOT NULL,
    logon_version     text NOT NULL DEFAULT '',
    PRIMARY KEY (user_id, logon_application)
);

CREATE TABLE IF NOT EXISTS sequences (
    sequence_key text PRIMARY KEY,
    next_value   integer NOT NULL
);

CREATE TABLE IF NOT EXISTS audit_log (
    audit_id    serial PRIMARY KEY,
    user_name   text NOT NULL,
    action_code text NOT NULL,
    object_code text NOT NULL,
    computer    text NOT NULL DEFAULT '',
    application text NOT NULL DEFAULT '',
    audit_time  timestamp NOT NULL DEFAULT now()
);

INSERT INTO user_groups (group_code, description, group_is_read_only) VALUES
    ('SQSDBA', 'System administrators', 'N'),
    ('STAFF',  'Staff', 'N'),
    ('VIEWERS', 'Read-only users', 'Y')
ON CONFLICT (group_code) DO UPDATE SET description = EXCLUDED.description, group_is_read_only = EXCLUDED.group_is_read_only;

INSERT INTO users (user_name, full_name, user_group) VALUES
    ('sqsdba', 'System Administrator', 'SQSDBA'),
    ('clerk',  'Stock Clerk', 'STAFF')
ON CONFLICT (user_name) DO UPDATE SET full_name = EXCLUDED.full_name, user_group = EXCLUDED.user_group;

INSERT INTO users (user_name, full_name, user_group)
SELECT lower(u), 'Integrated logon ' || u, 'STAFF'
FROM unnest(string_to_array(:'os_users', ' ')) AS u
WHERE u <> ''
ON CONFLICT (user_name) DO NOTHING;

INSERT INTO px_system_settings (setting_name, setting_value) VALUES ('SmtpServer', 'localhost')
ON CONFLICT (setting_name) DO UPDATE SET setting_value = EXCLUDED.setting_value;

INSERT INTO px_network_locations (location_name, location_path) VALUES
    ('Reports', '/tmp/pex/reports'),
    ('Imports', '/tmp/pex/imports')
ON CONFLICT (location_name) DO UPDATE SET location_path = EXCLUDED.location_path;

INSERT INTO px_workflow_settings (setting_name, setting_value) VALUES ('UseCorporatePackageInvoices', 'N')
ON CONFLICT (setting_name) DO UPDATE SET setting_value = EXCLUDED.setting_value;

INSERT INTO sequences (sequence_key, next_value) VALUES ('LOGON', 1)
ON CONFLICT (sequence_key) DO NOTHING;
