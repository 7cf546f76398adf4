#!/usr/bin/env bash
# Builds the program, starts a local MariaDB on 127.0.0.1 if none runs, loads the schema into
# the database "cytano" and starts the program as its launcher does:
#   cytano.exe <server> <database> <user> <password> <port> <employee darid> <mission> [<document>]
# under the current display, or under Xvfb where there is none. CYTANO_DOCUMENT gives the 8th
# argument, uzid(<order id>) or scnid(<invoice id>), for the Templates window.
set -euo pipefail
cd "$(dirname "$0")"
export MONO_IOMAP=all
dotnet build cytano.slnx -c Release -nologo -v q
# Extra .sql files (e.g. tests/data/*.sql) are loaded into a fresh database.
.ci/db.sh ${1:+--fresh} cytano "$@"
# The FTP server that catalogue_login (xftpserv 127.0.0.1:2121) names, for the activity documents'
# files; it ends with the program.
ftp="${CYTANO_FTP_DIR:-$HOME/.cytano/ftp}"; mkdir -p "$ftp"
/usr/bin/python3 -m pyftpdlib -i 127.0.0.1 -p 2121 -w -d "$ftp" -u cytano -P cytano >/dev/null 2>&1 &
trap "kill $! 2>/dev/null || true" EXIT
# The analysis tools run the stand-ins under stubs/ (parameters already set are kept).
mysql -uroot cytano -e "INSERT IGNORE INTO acc_tbl_parameters (code, darid, computer, par_value) VALUES ('PythonPath', '', '', 'python3'), ('PrognosisProgram', '', '', '$PWD/stubs/Prognosis/main.py'), ('EfficiencyProgram', '', '', '$PWD/stubs/Efficiency/main.py')"
cd 002_cytano/src/bin/Release
args=(127.0.0.1 cytano cytano cytano 3306 "${CYTANO_DARID:-1}" cytano ${CYTANO_DOCUMENT:+"$CYTANO_DOCUMENT"})
if [ -n "${DISPLAY:-}" ]; then mono cytano.exe "${args[@]}"; else xvfb-run -a -s "-screen 0 1600x1000x24" mono cytano.exe "${args[@]}"; fi
