#!/usr/bin/env bash
# Starts a local MariaDB on 127.0.0.1 if none answers, makes the database and its user, and
# loads the program's schema (tables are kept, routines replaced).
# Usage: .ci/db.sh [--fresh] <database> [extra .sql files loaded after it]
set -euo pipefail
fresh=""; [ "${1:-}" = "--fresh" ] && { fresh=1; shift; }
db="${1:-cytano}"; shift || true
root="$(cd "$(dirname "$0")/.." && pwd)"
if ! mysqladmin ping --silent 2>/dev/null; then
  service mariadb start >/dev/null 2>&1 || service mysql start >/dev/null
  for i in $(seq 1 30); do mysqladmin ping --silent 2>/dev/null && break; sleep 1; done
fi
mysql -uroot <<SQL
${fresh:+DROP DATABASE IF EXISTS \`$db\`;}
CREATE DATABASE IF NOT EXISTS \`$db\` DEFAULT CHARACTER SET utf8mb4 COLLATE utf8mb4_general_ci;
CREATE USER IF NOT EXISTS 'cytano'@'127.0.0.1' IDENTIFIED BY 'cytano';
CREATE USER IF NOT EXISTS 'cytano'@'localhost' IDENTIFIED BY 'cytano';
GRANT ALL ON \`$db\`.* TO 'cytano'@'127.0.0.1';
GRANT ALL ON \`$db\`.* TO 'cytano'@'localhost';
SQL
sql="$root/002_cytano/sql"
for f in "$sql"/tables/*.sql "$sql"/00_core.sql "$sql"/routines/*.sql "$@"; do
  mysql -uroot --default-character-set=utf8mb4 "$db" < "$f" || { echo "schema: $f failed" >&2; exit 1; }
done
