-- database: @JaniceDatabase
-- Stands in for the Janice staff system's database (named by JaniceDatabase in FenbeNix.settings) behind the
-- maker's FenbeNix.Janbo: employees (found by Windows login), user groups and their roles. Idempotent.
-- psql variable os_users: the operating-system users (integrated logons), separated by spaces.

CREATE TABLE IF NOT EXISTS user_groups (
    id         integer PRIMARY KEY,
    group_name text NOT NULL,
    active     smallint NOT NULL DEFAULT 1
);

CREATE TABLE IF NOT EXISTS user_group_roles (
    user_group_id integer NOT NULL REFERENCES user_groups (id),
    role_name     text NOT NULL,
    PRIMARY KEY (user_group_id, role_name)
);

CREATE TABLE IF NOT EXISTS employees (
    employee_id             serial PRIMARY KEY,
    windows_login           text NOT NULL UNIQUE,
    employee_code           text NOT NULL DEFAULT '',
    full_name               text NOT NULL,
    user_group_id           integer NOT NULL REFERENCES user_groups (id),
    secondary_user_group_id integer NOT NULL DEFAULT 0,
    last_logon_dm           timestamp,
    last_version_dm         text
);

INSERT INTO user_groups (id, group_name, active) VALUES
    (1, 'Management', 1),
    (2, 'Engineers', 1),
    (3, 'Leavers', 0)
ON CONFLICT (id) DO UPDATE SET group_name = EXCLUDED.group_name, active = EXCLUDED.active;

INSERT INTO user_group_roles (user_group_id, role_name) VALUES
    (1, 'SystemAdmin'),
    (1, 'SalesManagement'),
    (2, 'ViewWorkload')
ON CONFLICT DO NOTHING;

INSERT INTO employees (windows_login, employee_code, full_name, user_group_id, secondary_user_group_id) VALUES
    ('DevUser', 'DEV01', 'Development User', 1, 0),
    ('leaver', 'LEA01', 'Former Employee', 3, 0)
ON CONFLICT (windows_login) DO NOTHING;

-- The integrated logons: engineers, also in management as their second group.
INSERT INTO employees (windows_login, employee_code, full_name, user_group_id, secondary_user_group_id)
SELECT u, '', 'Integrated logon ' || u, 2, 1
FROM unnest(string_to_array(:'os_users', ' ')) AS u
WHERE u <> ''
ON CONFLICT (windows_login) DO NOTHING;
