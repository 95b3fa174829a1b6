#!/usr/bin/env bash
# Stands in for the customer's SQL server: sets up PostgreSQL on this machine for the FenbeNix.Common replacement.
# Idempotent; run as root. Installs PostgreSQL if missing, starts it, lets the operating-system user(s) in from
# localhost without a password (integrated logon) and password roles with scram, creates the roles and databases,
# and runs stubs/sql/*.sql in name order. Each SQL file's first line names its databases:
#   -- database: <name> [<name> ...]      (a name @Key is the value of Key in FenbeNix.settings)
# Names and passwords come from stubs/FenbeNix.Common/FenbeNix.settings.
set -euo pipefail
export PGOPTIONS="--client-min-messages=warning"

HERE="$(cd "$(dirname "${BASH_SOURCE[0]}")" && pwd)"
SETTINGS="$HERE/FenbeNix.Common/FenbeNix.settings"
SQLDIR="$HERE/sql"

setting() {  # setting KEY [DEFAULT]
    local v
    v="$(sed -n "s/^[[:space:]]*$1[[:space:]]*=[[:space:]]*//p" "$SETTINGS" | tail -n 1 | sed 's/[[:space:]]*$//')"
    printf '%s' "${v:-${2:-}}"
}

MAIN_DBS="pexdm pexdm2101 pexmam"
SECURITY_DB="$(setting SecurityDatabase quavivik)"
JANICE_DB="$(setting JaniceDatabase janice)"
SA_USER="$(setting SaUser sa)"
PORT="$(setting Port 5432)"

# The operating-system users that log on integrated: root, and the user who ran sudo.
OS_USERS="root"
if [ -n "${SUDO_USER:-}" ] && [ "${SUDO_USER}" != "root" ]; then OS_USERS="$OS_USERS $(echo "$SUDO_USER" | tr 'A-Z' 'a-z')"; fi

if ! command -v pg_ctlcluster >/dev/null 2>&1 || ! ls /usr/lib/postgresql/*/bin/postgres >/dev/null 2>&1; then
    apt-get update
    DEBIAN_FRONTEND=noninteractive apt-get install -y postgresql
fi

service postgresql start >/dev/null
for _ in $(seq 1 30); do
    pg_isready -q -h 127.0.0.1 -p "$PORT" && break
    sleep 1
done

psql_su() { su postgres -c "psql -X -q -v ON_ERROR_STOP=1 -p $PORT $*"; }
q() { su postgres -c "psql -X -qtA -p $PORT -d postgres -c \"$1\""; }

# pg_hba: our block first (trust for the OS users only, scram for everyone else over localhost).
HBA="$(q 'SHOW hba_file')"
TMP="$(mktemp)"
{
    echo "# BEGIN FenbeNix replacement (stubs/setup-db.sh)"
    for u in $OS_USERS; do
        echo "host all $u 127.0.0.1/32 trust"
        echo "host all $u ::1/128 trust"
    done
    echo "host all all 127.0.0.1/32 scram-sha-256"
    echo "host all all ::1/128 scram-sha-256"
    echo "# END FenbeNix replacement"
    sed '/^# BEGIN FenbeNix replacement/,/^# END FenbeNix replacement/d' "$HBA"
} > "$TMP"
cat "$TMP" > "$HBA"
rm -f "$TMP"
q "SELECT pg_reload_conf()" >/dev/null

# Roles: a group holding the table rights, the seeded logons, the server administrator, the OS users.
su postgres -c "psql -X -q -v ON_ERROR_STOP=1 -p $PORT -d postgres \
    -v admin_pw='$(setting AdminPassword)' -v user_pw='$(setting UserPassword)' -v sa_pw='$(setting SaPassword)' \
    -v sa_user='$SA_USER' -v os_users='$OS_USERS'" <<'SQL'
SET password_encryption = 'scram-sha-256';
SELECT 'CREATE ROLE pex_users NOLOGIN' WHERE NOT EXISTS (SELECT 1 FROM pg_roles WHERE rolname = 'pex_users') \gexec
SELECT 'CREATE ROLE sqsdba LOGIN' WHERE NOT EXISTS (SELECT 1 FROM pg_roles WHERE rolname = 'sqsdba') \gexec
SELECT 'CREATE ROLE clerk LOGIN' WHERE NOT EXISTS (SELECT 1 FROM pg_roles WHERE rolname = 'clerk') \gexec
SELECT format('CREATE ROLE %I LOGIN SUPERUSER', :'sa_user') WHERE NOT EXISTS (SELECT 1 FROM pg_roles WHERE rolname = :'sa_user') \gexec
SELECT format('CREATE ROLE %I LOGIN', u) FROM unnest(string_to_array(:'os_users', ' ')) AS u
    WHERE NOT EXISTS (SELECT 1 FROM pg_roles WHERE rolname = u) \gexec
ALTER ROLE sqsdba WITH LOGIN PASSWORD :'admin_pw';
ALTER ROLE clerk WITH LOGIN PASSWORD :'user_pw';
SELECT format('ALTER ROLE %I WITH LOGIN SUPERUSER PASSWORD %L', :'sa_user', :'sa_pw') \gexec
GRANT pex_users TO sqsdba, clerk;
SELECT format('GRANT pex_users TO %I', u) FROM unnest(string_to_array(:'os_users', ' ')) AS u \gexec
SQL

# Databases.
for db in $MAIN_DBS "$SECURITY_DB" "$JANICE_DB"; do
    if [ -z "$(q "SELECT 1 FROM pg_database WHERE datname = '$db'")" ]; then
        su postgres -c "createdb -p $PORT '$db'"
    fi
done

# SQL files in name order, each into the databases its first line names.
for f in $(LC_ALL=C ls "$SQLDIR"/*.sql); do
    line="$(head -n 1 "$f")"
    case "$line" in
        "-- database:"*) ;;
        *) echo "setup-db: $f: first line must be '-- database: <names>'" >&2; exit 1 ;;
    esac
    for name in ${line#-- database:}; do
        case "$name" in @*) name="$(setting "${name#@}")" ;; esac
        chmod o+r "$f"
        su postgres -c "psql -X -q -v ON_ERROR_STOP=1 -p $PORT -d '$name' \
            -v os_users='$OS_USERS' -v epl_licence='$(setting EPLLicenceName)' -v peppers_licence='$(setting PeppersLicenceName)' \
            -f '$f'" >/dev/null
    done
done

# Table rights for the logons, in every database (also on tables other helpers' files created).
for db in $MAIN_DBS "$SECURITY_DB" "$JANICE_DB"; do
    su postgres -c "psql -X -q -v ON_ERROR_STOP=1 -p $PORT -d '$db'" <<'SQL'
GRANT USAGE ON SCHEMA public TO pex_users;
GRANT SELECT, INSERT, UPDATE, DELETE ON ALL TABLES IN SCHEMA public TO pex_users;
GRANT USAGE, SELECT, UPDATE ON ALL SEQUENCES IN SCHEMA public TO pex_users;
SQL
done

echo "setup-db: PostgreSQL ready on port $PORT: databases $MAIN_DBS $SECURITY_DB $JANICE_DB; integrated logons: $OS_USERS"
