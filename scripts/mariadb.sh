#!/usr/bin/env bash
# Brings up the MySQL server that Form1.WriteTomysql writes to: MariaDB on 127.0.0.1:3307 with its
# own data folder, the database, user and table of Form1.DbConnString, and a hosts-file line that
# maps db-server.example to this machine. Running it again leaves a running server as it is.
set -euo pipefail
here=$(cd "$(dirname "$0")/.." && pwd)
data=${KEYPRESS_DB_DIR:-/var/tmp/keypresstest-mariadb}
sock=$data/mysqld.sock

command -v mariadbd >/dev/null || PATH=$PATH:/usr/sbin
if ! command -v mariadbd >/dev/null; then
  apt-get update -qq && DEBIAN_FRONTEND=noninteractive apt-get install -y -qq mariadb-server mariadb-client >/dev/null
  PATH=$PATH:/usr/sbin
fi
grep -q 'db-server\.example' /etc/hosts || echo '127.0.0.1 db-server.example' >> /etc/hosts

if ! mariadb --socket="$sock" -uroot -e 'SELECT 1' >/dev/null 2>&1; then
  if [ ! -d "$data/mysql" ]; then
    mkdir -p "$data"
    mariadb-install-db --no-defaults --user=root --datadir="$data" --auth-root-authentication-method=socket >/dev/null
  fi
  mariadbd --no-defaults --user=root --datadir="$data" --socket="$sock" --pid-file="$data/mysqld.pid" \
    --port=3307 --bind-address=127.0.0.1 --skip-name-resolve --log-error="$data/error.log" >/dev/null 2>&1 &
  for _ in $(seq 60); do
    mariadb --socket="$sock" -uroot -e 'SELECT 1' >/dev/null 2>&1 && break
    sleep 1
  done
fi

mariadb --socket="$sock" -uroot < "$here/002_TemperatureControlKeyPressTest/src/Database/keypresstest.sql"
mariadb --socket="$sock" -uroot -e "CREATE USER IF NOT EXISTS 'keypress_user'@'%' IDENTIFIED BY '<password>';
  GRANT ALL PRIVILEGES ON keypresstest.* TO 'keypress_user'@'%';"
echo "MariaDB ready on 127.0.0.1:3307 (data in $data)"
