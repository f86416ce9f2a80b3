#!/usr/bin/env bash
# Stand-in for the ERP's SQL database: a MariaDB server on 127.0.0.1, reached as the program
# reaches the ERP database, through unixODBC and MariaDB Connector/ODBC under the DSN "erpdb".
# Sets up and starts the server, loads table tssoc206 from tssoc206.sql and registers the DSN.
# Run it again to start afresh with the sample rows.
set -e
here=$(cd "$(dirname "$0")" && pwd)
data=/tmp/correctionprog-erpdb
port=3407
root=(mariadb -uroot --socket="$data/mysqld.sock")

if ! "${root[@]}" -e "SELECT 1" >/dev/null 2>&1; then
  [ -d "$data/mysql" ] || mariadb-install-db --user=root --datadir="$data" >/dev/null 2>&1
  # ORACLE mode runs the program's BEGIN...END blocks; the program names the table in both cases.
  mariadbd --user=root --datadir="$data" --socket="$data/mysqld.sock" --pid-file="$data/mysqld.pid" \
    --bind-address=127.0.0.1 --port="$port" --skip-name-resolve \
    --sql-mode=ORACLE --lower-case-table-names=1 >"$data/mysqld.log" 2>&1 &
  for _ in $(seq 60); do "${root[@]}" -e "SELECT 1" >/dev/null 2>&1 && break; sleep 1; done
fi

"${root[@]}" <<'SQL'
CREATE DATABASE IF NOT EXISTS erpdb;
CREATE USER IF NOT EXISTS 'erp'@'127.0.0.1' IDENTIFIED BY 'erp-pass';
GRANT ALL ON erpdb.* TO 'erp'@'127.0.0.1';
SQL
"${root[@]}" erpdb <"$here/tssoc206.sql"

# OPTION=67108864 lets one command carry several statements.
odbcinst -i -s -l -r >/dev/null <<EOF2
[erpdb]
Driver=MariaDB Unicode
SERVER=127.0.0.1
PORT=$port
DATABASE=erpdb
OPTION=67108864
EOF2
echo "ERP database stand-in ready: DSN erpdb, user erp, password erp-pass, port $port"
